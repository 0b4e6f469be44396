Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions

Public Module OperationsIO


	''' <summary>
	''' Passes Nothing as the extension, so any extension is accepted.
	''' </summary>
	Public Function FilenameIsOK(fileNameAndPath as String) as Boolean
		Return FilenameIsOK(fileNameAndPath,Nothing)
	End Function

	''' <summary>
	''' Check the fileNameAndPath is a valid name. 
	''' </summary>
	''' <param name="fileNameAndPath">path and filename of test file</param>
	''' <param name="extension">Optional. Must be same extension as asked or function return false</param>
	''' <returns></returns>
	Public Function FilenameIsOK(fileNameAndPath as String, extension as String) as Boolean
		 dim filename as string = Path.GetFileName(fileNameAndPath)
    dim pathname as string = Path.GetDirectoryName(fileNameAndPath)
    dim c as Char
    for each c in System.IO.Path.GetInvalidFileNameChars
        If filename.Contains(c.ToString) Then Return False
    Next
    For Each c In System.IO.Path.GetInvalidPathChars
        If pathname.Contains(c.ToString) Then Return False
    Next
    ' GetExtension keeps the leading dot and the match is case-sensitive, so ".txt" accepts
    ' "a.txt" but "txt" or ".TXT" does not.
    If extension IsNot Nothing AndAlso Path.GetExtension(fileNameAndPath) <> extension  Then Return False
    Return True
   End Function
  
   
	''' <summary>
	''' Return the path and filename of a temp directory.
	''' </summary>
	''' <returns>String</returns>
	Public Function GetTempDirectory() as String
   ' Only a random name under the temp folder is built and nothing is created, so the caller
   ' creates the directory. Each call gives a new name.
   Return Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
   End Function
	
	''' <summary>
   ''' Check if OS is Windows based
  ''' </summary>
  ''' <returns>Boolean</returns>
  ''' <remarks>Ex: Usage if OSWindows() then ...</remarks>
  Public Function OSWindows() As Boolean
    Select Case System.Environment.OSVersion.Platform
      ' Any platform value not listed here, including unknown ones, counts as Windows.
      Case PlatformID.Unix, PlatformID.MacOSX, CType(128, PlatformID)
        Return False
      Case Else
        Return True
    End Select
  End Function


  ''' <summary>
  ''' Write text to a file. No need to close file.
  ''' </summary>
  ''' <param name="FileName">File name and path to write the text in</param>
  ''' <param name="Text">Text to write</param>
  ''' <remarks>Uses System.IO.File object</remarks>
  Public Sub WriteStr2File(FileName As String, Text As String)
    ' Creates the file or overwrites all of it. Errors propagate to the caller.
    File.WriteAllText(FileName, Text)
  End Sub


  ''' <summary>
  ''' Write text to a file. No need to close file. Append text.
  ''' </summary>
  ''' <param name="FileName">File name and path to append to the text in</param>
  ''' <param name="Text">Text to append</param>
  ''' <remarks>Uses System.IO.File object</remarks>
  Public Sub AppendStr2File(FileName As String, Text As String)
    File.AppendAllText(FileName, Text)
  End Sub


  ''' <summary>
  ''' Read from a file and send back content. No need to close file.
  ''' </summary>
  ''' <param name="FileName">File name and path where the text in</param>
  ''' <remarks>Uses System.IO.File object</remarks>
  Public Function ReadFile2Str(FileName As String)
    Return System.IO.File.ReadAllText(FileName)
  End Function


  ''' <summary>
  ''' Launch a process and wait for it to complete.
  ''' </summary>
  ''' <param name="ProcessPath">Full path and name of process to launch</param>
  ''' <param name="Arguments">Arguments or switchs for the process</param>
  ''' <returns>Boolean. True if process is launched and completed. False in case of any errors</returns>
  ''' <remarks>Uses System.Diagnostics.Process object
  ''' For process name see Win32_Processor, CodeSet or FriendlyName properties</remarks>
  Public Function ShellandWait(ProcessPath As String, Arguments As String) As Boolean
    ' Starts True, so only an exception turns it False. The process's exit code is not read.
    ShellandWait = True
    Try
      Dim proc As New Diagnostics.Process
      proc.StartInfo.FileName = ProcessPath
      proc.StartInfo.Arguments = Arguments
      proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
      proc.Start()
      ' Blocks the calling thread, with no timeout, until the process ends.
      proc.WaitForExit()
      proc.Close()
    Catch
      ShellandWait = False
    End Try
  End Function


  ''' <summary>
  ''' Check if a file is in use
  ''' </summary>
  ''' <param name="sFile">File path and name to check</param>
  ''' <returns>Boolean. True if file is in use</returns>
  ''' <remarks></remarks>
  Public Function FileInUse(ByVal sFile As String) As Boolean
    If String.IsNullOrEmpty(sFile) Then
      Return False
    End If
    Try
      ' Opening with the default read sharing fails while another handle has write access, and
      ' that failure marks the file as in use.
      Using fs As IO.FileStream = New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
      End Using
    Catch excIO As IO.IOException
      ' Only this exact type means the file is absent. Any other IOException, a missing directory
      ' included, counts as in use, and other exception types propagate.
      If excIO.GetType.Name = "FileNotFoundException" Then
        Return False
      End If
      Return True
    End Try
    Return False
  End Function


  ''' <summary>
  ''' Check if the path is correct
  ''' </summary>
  ''' <param name="pathString">String: A full path</param>
  ''' <returns>Boolean: True if path is OK. False is path is non existing</returns>
  ''' <example>IsPathValid("C:\Temp") = True ; IsPathValid("C:\Temp/1") = False</example>
  ''' <remarks>http://www.codeproject.com/Tips/662798/How-to-Check-Whether-Provided-Paths-as-String-are</remarks>
  Function IsPathValid(pathString As String) As Boolean
    Dim rootPathCheck As New Regex("^[a-zA-Z]:\\$")

    ' pathString must be at least three characters long, or Substring throws.
    If Not rootPathCheck.IsMatch(pathString.Substring(0, 3)) Then
      Return False
    End If

    Dim fileNamePortionOfPath As String = New String(Path.GetInvalidPathChars())
    ' The colon is forbidden here because the first three characters, such as "C:\", are skipped
    ' below.
    fileNamePortionOfPath += ":/?*"""

    Dim hasOthercharacters As New Regex("[" + Regex.Escape(fileNamePortionOfPath) + "]")

    ' Checks from index 3 on, e.g. "C:\Temp/1" is tested as "Temp/1", and its "/" gives False.
    If hasOthercharacters.IsMatch(pathString.Substring(3, pathString.Length - 3)) Then
      Return False
    End If
    Return True
  End Function

End Module
