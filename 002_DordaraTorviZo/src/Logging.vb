Imports System.IO
Public Module Logging

    Public Sub LogAppEvent(ByVal EventData As String)

        ' YOUR_APP_STARTUP_PATH
        '           \YOUR_APP_NAME
        '           \Logs
        '                 \EXCEPTION.htm
        '                 \EXCEPTION.txt
        'this is a total asshole to do
        Dim AppName As String
        ' GetCallingAssembly returns the assembly that called this method, so each program logs to
        ' a file named after its own executable or DLL.
        Dim ThisAsm As Reflection.Assembly = Reflection.Assembly.GetCallingAssembly
        Dim AsmName As String = ThisAsm.Location
        AppName = Path.GetFileNameWithoutExtension(AsmName)
        'C:\Users\     \AppData\Roaming\Dordara\
        Dim MainFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Dordara"
        Dim LogAppPath As String 'main log file (command line type)

        ' This is outside the Try, so a failure to create the folder reaches the caller.
        If System.IO.Directory.Exists(MainFolder) = False Then
            System.IO.Directory.CreateDirectory(MainFolder)
        End If

        LogAppPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Dordara\" & AppName & ".log"

        Try
            If System.IO.File.Exists(LogAppPath) Then
                'wait while the log is in use
                Dim Attempts As Integer = 1
                ' FileInUse is polled every 100 ms. After the tenth wait, about one second, the
                ' entry is dropped without any error.
                While FileInUse(LogAppPath)
                    System.Threading.Thread.Sleep(100)
                    If Attempts = 10 Then
                        Return 'max of ten tries or just give up 
                    End If
                    Attempts += 1
                End While
            End If
            ' AppendAllText creates the file if it is missing. The timestamp uses the current
            ' culture's format, and any write error is swallowed.
            System.IO.File.AppendAllText(LogAppPath, String.Format("[{0}] {1}" & vbNewLine, DateTime.Now.ToString, EventData))
        Catch ex As Exception
        End Try

    End Sub

End Module
