' Shows a question dialog whose buttons and single-key shortcuts record the user's choice in
' shared flags: CSSOK, CSSNO, CSSRS or CSSANN, each set together with CSSDoorstarten = True before
' closeCSS is called. The pause choice instead sets CSSDoorstarten to False, hides the form and
' calls callCSSa with a localized string. The constructor applies the configured UI culture and
' stores it in Helper.langUI, which later picks the shortcut letters. Load places the window at
' its saved position and sets the localized button captions.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Threading
Imports System.Reflection
Imports System.Globalization
Imports System.Resources

Public Class frmCSS

    ''' <summary>
    ''' Shortcut letters follow the UI language: Dutch uses J for yes and O for pause, while any
    ''' other language uses Y and P. keyData carries modifier flags, so Shift+J does not match
    ''' Keys.J. Every path returns False, so the key still goes on to normal processing after the
    ''' action runs.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case Helper.langUI.TwoLetterISOLanguageName
            Case "nl"
                Select Case keyData
                    Case Keys.J
                        Call Ja_Click()
                        Return False
                    Case Keys.N
                        Call Nee_Click()
                        Return False
                    Case Keys.S
                        Call RemSel_Click()
                        Return False
                    Case Keys.O
                        Call Break_Click()
                        Return False
                    Case Keys.E
                        Call Eind_click()
                        Return False
                End Select
            Case Else
                Select Case keyData
                    Case Keys.Y
                        Call Ja_Click()
                        Return False
                    Case Keys.N
                        Call Nee_Click()
                        Return False
                    Case Keys.S
                        Call RemSel_Click()
                        Return False
                    Case Keys.E
                        Call Eind_click()
                        Return False
                    Case Keys.P
                        Call Break_Click()
                        Return False
                End Select
        End Select
        Return False
    End Function

    Sub New()
        ConfigOpt.Initialize(ePUBTools.Helper.cfgFileName)

        ' When UILang is "default" the thread keeps its current culture. In either case langUI
        ' records the culture in effect before InitializeComponent runs.
        If Not ConfigOpt.GetString("UILang") = "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        Helper.langUI = System.Threading.Thread.CurrentThread.CurrentUICulture

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnCSS_break_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSS_break.Click
        Call Break_Click()
    End Sub

    ''' <summary>
    ''' This is the only choice that leaves CSSDoorstarten False. The form is hidden rather than
    ''' closed, and the localized "CheckSS" text is passed to callCSSa.
    ''' </summary>
    Private Sub Break_Click()
        Dim ensStrings As New ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        CSSDoorstarten = False
        hideCSS()
        callCSSa(ensStrings.GetString("CheckSS"))
    End Sub

    Private Sub btnCSS_ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSS_ja.Click
        Call Ja_Click()
    End Sub

    ''' <summary>
    ''' Each answer routine sets exactly one result flag plus CSSDoorstarten and then calls
    ''' closeCSS. Callers tell the answers apart by which flag is True.
    ''' </summary>
    Private Sub Ja_Click()

        CSSDoorstarten = True 'Indicates if the form is closed just to start something else (true) or that this form was closed by pressing one of the buttons (false)
        CSSOK = True
        closeCSS()
    End Sub

    Private Sub btnCSS_nee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSS_nee.Click
        Nee_Click()
    End Sub

    Private Sub Nee_Click()
        CSSDoorstarten = True
        CSSNO = True
        closeCSS()
    End Sub

    ''' <summary>
    ''' Reached from btnRemSel and from the S key in both languages.
    ''' </summary>
    Private Sub RemSel_Click()
        CSSDoorstarten = True
        CSSRS = True
        closeCSS()
    End Sub

    Private Sub btnCSS_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSS_end.Click
        Call Eind_click()
    End Sub

    Private Sub Eind_click()
        CSSDoorstarten = True 'Indicates if the form is closed just to start something else (true) or that this form was closed by pressing one of the buttons (false)
        CSSANN = True
        closeCSS()
    End Sub

    Private Sub frmCSS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ensStrings As New ResourceManager("ePUBTools.stringcol", GetType(frmCSS).Assembly)
        ' The saved CSSx is clamped between the working area's left edge and its right edge minus
        ' the form width. For example, with a working area from 0 to 1920 and a form 400 wide, a
        ' saved 1800 becomes 1520 and a saved -50 becomes 0.
        Dim scrnSize As Rectangle = Screen.FromControl(Me).WorkingArea

        ConfigOpt.Initialize(ePUBTools.Helper.cfgFileName)
        ' The position is taken from the saved CSSx and CSSy settings, kept inside the working area.
        Me.Location = New Point(Math.Max(scrnSize.Left, Math.Min(ConfigOpt.GetInteger("CSSx"), scrnSize.Right - Me.Width)), Math.Max(scrnSize.Top, Math.Min(ConfigOpt.GetInteger("CSSy"), scrnSize.Bottom - Me.Height)))
        LabelIcon.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        btnCSS_break.Text = ensStrings.GetString("btnPause")
        btnCSS_end.Text = ensStrings.GetString("btnEnd")
        btnCSS_ja.Text = ensStrings.GetString("btnRemFor")
        btnRemSel.Text = ensStrings.GetString("btnRemSel")
        btnCSS_nee.Text = ensStrings.GetString("btnNo")
    End Sub

    ''' <summary>
    ''' Only the bottom edge is drawn, as a 1-pixel solid gray line, because the other three sides
    ''' have width 0 and style None.
    ''' </summary>
    Private Sub TLP_message_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TLP_message.Paint
        ControlPaint.DrawBorder(e.Graphics, TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub btnRemSel_Click(sender As Object, e As EventArgs) Handles btnRemSel.Click
        Call RemSel_Click()
    End Sub
End Class
