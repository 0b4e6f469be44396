' Lets the user create a new, empty custom dictionary file, chosen by two radio buttons to go
' either in the folder of Word's active custom dictionary or in the folder held in
' Helper.UserDicDirH. The constructor applies the configured UI language, reads the Word folder
' once into UserDicDirW and labels the controls. The create button then cleans the typed name,
' refuses an empty or existing name, writes the file and closes the form through forms.closeACD.
Imports System.IO
Imports System.Text
Imports System.Resources
Imports System.Globalization
Imports System.Threading
Public Class frmACD
    Dim Preload As Boolean = False
    Public Sub New()

        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The culture is set before InitializeComponent so the designer loads its resources in the
        ' configured language; "default" keeps the thread's current culture.
        If ConfigOpt.GetString("UILang") <> "default" Then
            Dim langUI As New CultureInfo(ConfigOpt.GetString("UILang"))
            Thread.CurrentThread.CurrentUICulture = langUI
        End If
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Don't call Initialize() again after InitializeComponent(), otherwise the UI language getting lost
        Dim resxMan As New ResourceManager("ePUBTools.stringcol", GetType(frmACD).Assembly)
        UserDicDirW = Helper.wordapp.CustomDictionaries.ActiveCustomDictionary.Path & "\"
        btnCreateCustomDic.Text = resxMan.GetString("btnCreateCustomDic")
        rbHunspell.text = resxMan.GetString("rbAddHunspell")
        rbWord.text = resxMan.GetString("rbAddWord")
        ' Set last so the radio-button handler ignores CheckedChanged events raised while the form
        ' is being built.
        Preload = True
    End Sub
    ''' <summary>
    ''' Handles both buttons and keeps exactly one of them checked, taking rbWord's state as the
    ''' deciding one.
    ''' </summary>
    Private Sub rbWord_CheckedChanged(sender As Object, e As EventArgs) Handles rbWord.CheckedChanged, rbHunspell.CheckedChanged
        If Preload = True Then
            If rbWord.Checked = True Then
                rbWord.Checked = True
                rbHunspell.Checked = False
            Else
                rbWord.Checked = False
                rbHunspell.Checked = True
            End If
        End If
    End Sub
    Private UserDicDirW As String
    Private Sub btnCreateCustomDic_Click(sender As Object, e As EventArgs) Handles btnCreateCustomDic.Click
        Dim resxMan As New ResourceManager("ePUBTools.stringcol", GetType(frmACD).Assembly)
        Dim UserDicDirH As String
        Dim dicname As String = ""
        If rbWord.Checked Then
            UserDicDirH = UserDicDirW
        Else
            UserDicDirH = Helper.UserDicDirH
        End If
        ' Written back so the user sees the name used, e.g. "my words" becomes "my_words.dic"; a
        ' character a file name can't hold becomes "_" too.
        tbCustomDicName.Text = String.Join("_", tbCustomDicName.Text.Replace(" ", "_").Split(Path.GetInvalidFileNameChars()))
        dicname = tbCustomDicName.Text & ".dic"
        If tbCustomDicName.Text = "" Then
            Global.Dordara.TDialog.TDialog.Show(resxMan.GetString("DicNoName"), resxMan.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf File.Exists(UserDicDirH & dicname) Then
            Global.Dordara.TDialog.TDialog.Show(resxMan.GetString("DicOtherName"), resxMan.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Opening with append set to False and closing at once creates the file with UTF-16
            ' encoding and no words in it.
            Dim sw As New StreamWriter(UserDicDirH & dicname, False, Encoding.Unicode)
            sw.Close()
            Global.Dordara.TDialog.TDialog.Show(resxMan.GetString("CustomDicCreated"), resxMan.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            forms.closeACD()
        End If
    End Sub

    Private Sub frmACD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(ConfigOpt.GetInteger("ACDx"), ConfigOpt.GetInteger("ACDy"))

    End Sub
End Class
