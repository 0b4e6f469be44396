' About panel that applies the configured UI language, shows the running version, centres its
' controls and opens web pages or a mail client from its link labels. On construction it loads the
' config file, sets the thread's UI culture, builds the designer controls, then starts a
' background version check unless SettingsDialog.ChkVer says one has already run. The check
' downloads a text file to a temporary path, compares each line with the current version and shows
' a message for any line that differs. CheckVersion repeats the same steps, with the version and
' address passed in.
Imports System.IO
Imports System.ComponentModel

Public Class UC_about
    Public version As String

    Private Sub llbltitle_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbltitle.LinkClicked
        Process.Start("http://publisher.example/e-book-tools-word-add-in")
    End Sub

    Private Sub llabHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llabHelp.LinkClicked
        Process.Start("http://www.publisher.example/helpen")
    End Sub

    Public Sub New()

        ' The config must be loaded before the UILang lookup below. The value "default" leaves the
        ' system UI culture in place.
        ConfigOpt.Initialize(Helper.cfgFileName)

        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        ' The culture is chosen before InitializeComponent, so the controls are built under it.
        ' Helper.langUI keeps a copy for other code.
        Helper.langUI = System.Threading.Thread.CurrentThread.CurrentUICulture

        ' Dit aanroep is vereist voor de Windows Form Designer.
        InitializeComponent()

        ' Voeg eventuele initialisatie toe na de aanroep InitializeComponent().
        Dim s As String = My.Application.Info.Version.ToString
        s = s.Substring(0, s.Length - 2)

        lblVersion2.Text = s

        PlaceComponents()

        backgroundWorker1 = New BackgroundWorker()

        ' ChkVer is set as soon as the worker starts, so later instances of this panel skip the
        ' check.
        If Not SettingsDialog.ChkVer Then
            backgroundWorker1.RunWorkerAsync()
            SettingsDialog.ChkVer = True
        End If
    End Sub

    Public Sub CheckVersion(ByRef curVer As String, ByRef versionInfoLink As String)

        Dim tf As String = Path.ChangeExtension(System.IO.Path.GetTempFileName, ".tzxt")

        ' Any failure, such as no network or an unreachable address, is caught and ignored, so the
        ' check just ends with no message.
        Try

            My.Computer.Network.DownloadFile(versionInfoLink, tf)

            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(SettingsDialog).Assembly)

            Using sr As New StreamReader(tf)
                Dim newVersiont As String
                Do
                    newVersiont = sr.ReadLine
                    ' At end of file ReadLine gives Nothing, which VB string comparison treats as
                    ' "", so the final pass shows no message.
                    If newVersiont <> curVer And newVersiont <> "" Then
                        MsgBox(rm.GetString("newversion") & newVersiont)
                    End If
                Loop Until newVersiont Is Nothing

            End Using

            My.Computer.FileSystem.DeleteFile(tf)

        Catch ex As Exception

        Finally
            ' Both the download and the empty .tmp file GetTempFileName made go, whatever happened.
            File.Delete(tf)
            File.Delete(Path.ChangeExtension(tf, ".tmp"))
        End Try

    End Sub

    Private WithEvents backgroundWorker1 As BackgroundWorker
    Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles backgroundWorker1.DoWork
        ' Do some time-consuming work on this thread.

        Dim tf As String = Path.ChangeExtension(System.IO.Path.GetTempFileName, ".tzxt")
        Dim versionInfoLink As String = "http://www.publisher.example/ePUBTools_version.txt"
        Dim curVersion As String = My.Application.Info.Version.ToString
        curVersion = curVersion.Substring(0, curVersion.Length - 2)

        Try

            My.Computer.Network.DownloadFile(versionInfoLink, tf)

            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(SettingsDialog).Assembly)

            Using sr As New StreamReader(tf)
                Dim newVersiont As String
                Do
                    newVersiont = sr.ReadLine
                    If newVersiont <> curVersion And newVersiont <> "" Then
                        MsgBox(rm.GetString("newversion") & newVersiont)
                    End If
                Loop Until newVersiont Is Nothing

            End Using

            My.Computer.FileSystem.DeleteFile(tf)

        Catch ex As Exception

        Finally
            ' Both the download and the empty .tmp file GetTempFileName made go, whatever happened.
            File.Delete(tf)
            File.Delete(Path.ChangeExtension(tf, ".tmp"))
        End Try

    End Sub

    Private Sub llabemail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llabemail.LinkClicked
        Process.Start("mailto:epub@publisher.example")
    End Sub

    ''' <summary>
    ''' Plaats de componenten van de UserControl
    ''' </summary>
    Sub PlaceComponents()
        Dim w = llbltitle.Width
        ' Centres each control horizontally at a fixed top offset. For example, a 200-wide label
        ' in a 400-wide panel lands at x 100.
        llbltitle.Location = New Point((Panel1.Width - w) / 2, 5)

        w = PictureBox1.Width
        PictureBox1.Location = New Point((Panel1.Width - w) / 2, 65)

        w = InfoPanel.Width
        InfoPanel.Location = New Point((Panel1.Width - w) / 2, 160)
    End Sub

End Class
