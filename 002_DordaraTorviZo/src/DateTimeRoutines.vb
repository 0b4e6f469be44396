Imports System.IO
Public Module DateTimeRoutines

    Public Function GetLastWriteDateFileS(ByVal FileName As String) As String
        ' The last write time of the file as text, "" when the file is missing.
        If Not File.Exists(FileName) Then Return ""
        Return File.GetLastWriteTime(FileName).ToString("yyyy-MM-dd HH:mm:ss")
    End Function

End Module
