' Stand-in for the Windows Script runtime (scrrun.dll): Scripting.FileSystemObject with the members the
' add-in calls on it, and for VB's CreateObject, which has no COM here: it makes the class of the loaded
' program whose full name is the ProgId asked for. Declared in the add-in's namespace, so the add-in's
' calls bind to it before Microsoft.VisualBasic's.
Imports System.IO

Namespace ePUBTools
    Public Module ComObjects
        Public Function CreateObject(ProgId As String, Optional ServerName As String = "") As Object
            Dim t = AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(ProgId, False)).FirstOrDefault(Function(x) x IsNot Nothing)
            If t Is Nothing Then Throw New Exception("Cannot create ActiveX component.")
            Return Activator.CreateInstance(t)
        End Function
    End Module
End Namespace

Namespace Scripting
    Public Class FileSystemObject
        Public Function FileExists(FileSpec As String) As Boolean
            Return File.Exists(FileSpec)
        End Function

        ' The add-in reads (IOMode 1) in the system's default encoding (Format -2).
        Public Function OpenTextFile(FileName As String, Optional IOMode As Integer = 1, Optional Create As Boolean = False, Optional Format As Integer = 0) As TextStream
            Return New TextStream With {.Reader = New StreamReader(FileName, Text.Encoding.Default)}
        End Function

        Public Function CreateTextFile(FileName As String, Optional Overwrite As Boolean = True, Optional Unicode As Boolean = False) As TextStream
            Return New TextStream With {.Writer = New StreamWriter(FileName, False)}
        End Function
    End Class

    Public Class TextStream
        Friend Reader As StreamReader
        Friend Writer As StreamWriter

        Public ReadOnly Property AtEndOfStream As Boolean
            Get
                Return Reader.EndOfStream
            End Get
        End Property

        Public Function ReadLine() As String
            Return Reader.ReadLine()
        End Function

        Public Sub Close()
            Reader?.Dispose()
            Writer?.Dispose()
        End Sub
    End Class
End Namespace
