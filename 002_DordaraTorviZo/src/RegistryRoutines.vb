Imports Microsoft.Win32

Public Module RegistryRoutines
	''' <summary>
  ''' Read and return a value from the registry
  ''' </summary>
  ''' <param name="Hive">The hive key to check, ex HKLM, HKCU (examples: RegistryHive.LocalMachine, RegistryHive.CurrentUser) (See https://msdn.microsoft.com/en-us/library/microsoft.win32.registryhive.aspx)</param>
  ''' <param name="Key">The key where the value to check: ex "SOFTWARE\Microsoft\" </param>
  ''' <param name="ValueName">The name of the value to check</param>
  ''' <param name="ErrInfo">Optional. If an error occurs, no exception will be thrown and error message will be return in this variable</param>
  ''' <returns>String containing value</returns>
  ''' <example>ReadRegValue(RegistryHive.LocalMachine,"SOFTWARE\Microsoft\VBasic", "toto") ' Read HKLM\SOFTWARE\Microsoft\VBasic\toto</example>
  ''' <remarks>See http://www.java2s.com/Code/VBNET/File-Directory/ReadRegistryHiveKeyandValue.htm </remarks>
  Public Function ReadRegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String


    ' Any hive not handled below falls back to CurrentUser.
    Dim objRegKey As RegistryKey = Registry.CurrentUser
    Dim TmpKey As RegistryKey
    Dim ReturnValue As String = ""
    Dim IsFound As Boolean
   
    'https://msdn.microsoft.com/en-us/library/microsoft.win32.registryhive.aspx
    Select Case Hive
      Case RegistryHive.ClassesRoot
        objRegKey = Microsoft.Win32.Registry.ClassesRoot
      Case RegistryHive.CurrentConfig
        objRegKey = Microsoft.Win32.Registry.CurrentConfig
      Case RegistryHive.CurrentUser
        objRegKey = Microsoft.Win32.Registry.CurrentUser
      Case RegistryHive.DynData
        objRegKey = Microsoft.Win32.Registry.DynData
      Case RegistryHive.LocalMachine
        objRegKey = Microsoft.Win32.Registry.LocalMachine
      Case RegistryHive.PerformanceData
        objRegKey = Microsoft.Win32.Registry.PerformanceData
      Case RegistryHive.Users
        objRegKey = Microsoft.Win32.Registry.Users
    End Select
    Try
      ' Opens read-only and returns Nothing for a missing key, which leaves ReturnValue empty.
      TmpKey = objRegKey.OpenSubKey(Key)
      IsFound = TmpKey IsNot Nothing
      If IsFound = True Then
        ' The Object is converted to String, so numbers come back as text. A value that cannot
        ' convert raises an error, and its message goes to ErrInfo.
        ReturnValue = TmpKey.GetValue(ValueName)
      End If
    Catch ex As Exception
      ErrInfo = ex.Message
    Finally
      ' A missing value yields Nothing, which equals "" here, so it gets this message too, as does
      ' a stored empty string. An error message already set is kept.
      If ErrInfo = "" And ReturnValue = "" Then ErrInfo = "No value found for requested registry key"
      If TmpKey IsNot Nothing Then TmpKey.Close()
    End Try
    Return ReturnValue
  End Function

End Module
