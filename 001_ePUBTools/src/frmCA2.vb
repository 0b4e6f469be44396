' Shows a question during the accent check and passes the user's answer back through flags on
' accenten. Each answer, given by a button or a letter key, sets accenten.CA2Doorstarten to True
' plus one answer flag and closes the form through forms.closeCA2. The pause answer instead hides
' the form and opens a follow-up window through forms.callCA2a. The configured UI culture decides
' both the button texts and which letter keys act as shortcuts.
Imports System.Globalization
Imports System.Resources
Imports System.Threading

Public Class frmCA2
    ''' <summary>
    ''' Holds the UI culture in force once the constructor finishes; ProcessCmdKey reads it to pick
    ''' the shortcut set.
    ''' </summary>
    Public langUI As CultureInfo
    ''' <summary>
    ''' keyData includes modifier keys, so Keys.J matches a bare J but not Shift+J. The function
    ''' returns its default False, so each key still goes on to normal handling after any shortcut
    ''' runs.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim userLang As String
        userLang = langUI.TwoLetterISOLanguageName
        ' A Dutch UI uses J, N, T, E and O for yes, no, add, end and pause; any other language
        ' uses Y, N, A, E and P.
        If userLang = "nl" Then
            Select Case keyData
                Case Keys.J
                    Ja_Click()
                Case Keys.N
                    Nee_Click()
                Case Keys.T
                    Tag_Click()
                Case Keys.E
                    End_click()
                Case Keys.O
                    Break_Click()
                Case Else
            End Select
        Else
            Select Case keyData
                Case Keys.Y
                    Ja_Click()
                Case Keys.N
                    Nee_Click()
                Case Keys.A
                    Tag_Click()
                Case Keys.E
                    End_click()
                Case Keys.P
                    Break_Click()
                Case Else
            End Select
        End If

    End Function
    Public Sub New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        If ConfigOpt.GetString("UILang") <> "default" Then
            Dim langUI As New CultureInfo(ConfigOpt.GetString("UILang"))
            Thread.CurrentThread.CurrentUICulture = langUI
        End If
        ' The langUI inside the If block is a local, so the field is filled here from the thread
        ' and holds either the configured culture or the one already in force.
        langUI = Thread.CurrentThread.CurrentUICulture

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim resxMan As New ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        Dim Screen As System.Drawing.Rectangle = Windows.Forms.Screen.FromControl(Me).WorkingArea
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' Clamps the saved position into the screen's working area. For example, CA2x 5000 on a
        ' working area from 0 to 1920 with a 400-wide form gives Min(5000, 1520) and then Max(0,
        ' 1520), which is 1520.
        Me.Location = New Point(Math.Max(Screen.Left, Math.Min(ConfigOpt.GetInteger("CA2x"), Screen.Right - Me.Width)), Math.Max(Screen.Top, Math.Min(ConfigOpt.GetInteger("CA2y"), Screen.Bottom - Me.Height)))

        LabelIcon.Image = SystemIcons.Question.ToBitmap()

        btnCA2_break.Text = resxMan.GetString("btnPause")
        btnCA2_end.Text = resxMan.GetString("btnEndProc")
        btnCA2_ja.Text = resxMan.GetString("btnYes")
        btnCA2_file.Text = resxMan.GetString("btnYesAdd")
        btnCA2_nee.Text = resxMan.GetString("btnNo")

    End Sub
    Private Sub btnCA2_end_Click(sender As Object, e As EventArgs) Handles btnCA2_end.Click
        End_click()
    End Sub
    Private Sub End_click()
        accenten.CA2Doorstarten = True
        accenten.CA2ANN = True
        forms.closeCA2()
    End Sub
    Private Sub btnCA2_ja_Click(sender As Object, e As EventArgs) Handles btnCA2_ja.Click
        Ja_Click()
    End Sub
    Private Sub Ja_Click()
        accenten.CA2Doorstarten = True
        accenten.CA2OK = True
        forms.closeCA2()
    End Sub
    Private Sub btnCA2_tag_Click(sender As Object, e As EventArgs) Handles btnCA2_file.Click
        Tag_Click()
    End Sub
    Private Sub Tag_Click()
        accenten.CA2Doorstarten = True
        accenten.CA2AF = True
        forms.closeCA2()
    End Sub
    Private Sub btnCA2_nee_Click(sender As Object, e As EventArgs) Handles btnCA2_nee.Click
        Nee_Click()
    End Sub
    Private Sub Nee_Click()
        accenten.CA2Doorstarten = True
        accenten.CA2NO = True
        forms.closeCA2()
    End Sub
    Private Sub btnCA2_break_Click(sender As Object, e As EventArgs) Handles btnCA2_break.Click
        Break_Click()
    End Sub
    Private Sub Break_Click()
        Dim resxMan As New ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)
        ' Unlike the other answers, this leaves CA2Doorstarten False and only hides the form
        ' instead of closing it.
        accenten.CA2Doorstarten = False
        forms.hideCA2()
        forms.callCA2a(resxMan.GetString("CheckAcc"))
    End Sub

    Private Sub lblCA2_Click(sender As Object, e As EventArgs)

    End Sub
End Class
