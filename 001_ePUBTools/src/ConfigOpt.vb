Imports System.IO

''' <summary>
''' The settings file that Ribbon1.CheckSettings writes: DataSet "ConfigOpt", table
''' "ConfigValues", one row per OptionName with its OptionValue as text. The poller thread reads
''' while the UI thread loads and stores, so every access takes the lock.
''' </summary>
Public Module ConfigOpt
    Private ReadOnly CfgLock As New Object
    Private CfgFile As String
    Private CfgTable As DataTable

    ''' <summary>
    ''' (Re)loads the file and drops values not stored. A missing file gives an empty table.
    ''' </summary>
    Public Sub Initialize(ByVal FileName As String)
        SyncLock CfgLock
            Dim WorkDS As New DataSet("ConfigOpt")
            If File.Exists(FileName) Then WorkDS.ReadXml(FileName)
            If WorkDS.Tables("ConfigValues") Is Nothing Then
                WorkDS.Tables.Add("ConfigValues")
                WorkDS.Tables("ConfigValues").Columns.Add("OptionName", GetType(String))
                WorkDS.Tables("ConfigValues").Columns.Add("OptionValue", GetType(String))
            End If
            CfgFile = FileName
            CfgTable = WorkDS.Tables("ConfigValues")
        End SyncLock
    End Sub

    Public Sub Store()
        SyncLock CfgLock
            CfgTable.DataSet.WriteXml(CfgFile)
        End SyncLock
    End Sub

#Region "Get"
    ''' <summary>
    ''' Names match without regard to case. An absent key gives "".
    ''' </summary>
    Public Function GetString(ByVal OptionName As String) As String
        SyncLock CfgLock
            Dim row As DataRow = FindRow(OptionName)
            If row Is Nothing Then Return ""
            Return row("OptionValue").ToString
        End SyncLock
    End Function

    ''' <summary>
    ''' "True" gives True; an absent key or "" gives False.
    ''' </summary>
    Public Function GetBool(ByVal OptionName As String) As Boolean
        Dim value As Boolean = False
        Boolean.TryParse(GetString(OptionName), value)
        Return value
    End Function

    ''' <summary>
    ''' An absent key or "" gives 0.
    ''' </summary>
    Public Function GetInteger(ByVal OptionName As String) As Integer
        Dim value As Integer = 0
        Integer.TryParse(GetString(OptionName), value)
        Return value
    End Function
#End Region

#Region "Set"
    ''' <summary>
    ''' Adds the key when it is absent. Nothing is written until Store.
    ''' </summary>
    Public Sub SetString(ByVal OptionName As String, ByVal OptionValue As String)
        SyncLock CfgLock
            Dim row As DataRow = FindRow(OptionName)
            If row Is Nothing Then
                row = CfgTable.NewRow()
                row("OptionName") = OptionName
                CfgTable.Rows.Add(row)
            End If
            row("OptionValue") = OptionValue
        End SyncLock
    End Sub

    Public Sub SetBool(ByVal OptionName As String, ByVal OptionValue As Boolean)
        SetString(OptionName, OptionValue.ToString)
    End Sub

    Public Sub SetInteger(ByVal OptionName As String, ByVal OptionValue As Integer)
        SetString(OptionName, OptionValue.ToString)
    End Sub
#End Region

    Private Function FindRow(ByVal OptionName As String) As DataRow
        For Each row As DataRow In CfgTable.Rows
            If String.Compare(row("OptionName").ToString, OptionName, True) = 0 Then Return row
        Next
        Return Nothing
    End Function

End Module
