''' <summary>
''' A prompt window offering yes, no, next, end, pause, ignore and replace-all choices for the
''' process driven through vervang. Each choice except pause sets VM4Doorstarten and one outcome
''' flag on vervang, then asks forms to close the window. Pause clears VM4Doorstarten, hides the
''' window and opens another one with vervang.VM4Titel. Keyboard shortcuts call the same handlers.
''' The constructor applies the configured UI culture before the controls are built, and Load
''' restores a saved position and fills button captions from localized resources.
''' </summary>
Public Class frmVM4
    ''' <summary>
    ''' Every handled key returns False, so the keystroke still goes on to normal processing. Keys
    ''' that match no case reach the end of the function, which returns the default False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case Helper.langUI.TwoLetterISOLanguageName
            Case "nl"
                Select Case keyData
                    Case Keys.J
                        Ja_Click()
                        Return False
                    Case Keys.N
                        Nee_Click()
                        Return False
                    Case Keys.D
                        Volgende_Click()
                        Return False
                    Case Keys.O
                        Break_Click()
                        Return False
                    Case Keys.E
                        Eind_click()
                        Return False
                    Case Keys.G
                        Ignore_Click()
                        Return False
                    Case Keys.V
                        repall_click()
                        Return False
                End Select
            Case Else
                Select Case keyData
                    Case Keys.Y
                        Ja_Click()
                        Return False
                    Case Keys.N
                        Nee_Click()
                        Return False
                    Case Keys.C
                        Volgende_Click()
                        Return False
                    Case Keys.E
                        Eind_click()
                        Return False
                    Case Keys.P
                        Break_Click()
                        Return False
                    Case Keys.I
                        Ignore_Click()
                        Return False
                    Case Keys.R
                        repall_click()
                        Return False
                End Select
        End Select

    End Function
    Public Sub New()
        MyBase.New()

        ' The culture is set on the thread before InitializeComponent, so the controls and
        ' resources load in the chosen language. The value "default" keeps the current culture.
        ConfigOpt.Initialize(Helper.cfgFileName)
        If ConfigOpt.GetString("UILang") <> "default" Then
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        ' This is recorded whichever branch ran, and ProcessCmdKey later reads it to choose the
        ' shortcut letters.
        Helper.langUI = Threading.Thread.CurrentThread.CurrentUICulture
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnVM4_break_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_break.Click
        Break_Click()
    End Sub
    Private Sub Break_Click()
        ConfigOpt.Initialize(Helper.cfgFileName)

        ' This is the only choice that sets VM4Doorstarten to False. It hides the window instead
        ' of closing it.
        vervang.VM4Doorstarten = False


        forms.hideVM4()
        forms.callVM4a(vervang.VM4Titel)

    End Sub

    Private Sub btnVM4_ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_ja.Click
        Ja_Click()
    End Sub
    Private Sub Ja_Click()
        ' Each answer handler sets VM4Doorstarten and only its own outcome flag, leaving the other
        ' flags unchanged.
        vervang.VM4Doorstarten = True
        vervang.VM4OK = True
        forms.closeVM4()
    End Sub

    Private Sub btnVM4_nee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_nee.Click
        Nee_Click()
    End Sub
    Private Sub Nee_Click()
        vervang.VM4Doorstarten = True
        vervang.VM4NO = True
        forms.closeVM4()
    End Sub

    Private Sub btnVM4_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_end.Click
        Eind_click()
    End Sub
    Private Sub Eind_click()
        vervang.VM4Doorstarten = True
        vervang.VM4ANN = True
        forms.closeVM4()
    End Sub

    Private Sub btnVM4_volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_volgende.Click
        Volgende_Click()
    End Sub
    Private Sub Volgende_Click()
        vervang.VM4Doorstarten = True
        vervang.VM4VOLG = True
        forms.closeVM4()
    End Sub

    Private Sub frmVM4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim locMan As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        Dim scr As Rectangle = Screen.FromControl(Me).WorkingArea

        ' For example, with a working area 1920 wide starting at 0, a form 400 wide and a saved
        ' VM4x of 1800, Min gives 1520 and Max keeps 1520, so the form stays fully visible.
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The position comes from the saved VM4x and VM4y settings, kept inside the working area.
        Me.Location = New Drawing.Point(Math.Max(scr.Left, Math.Min(ConfigOpt.GetInteger("VM4x"), scr.Right - Me.Width)), Math.Max(scr.Top, Math.Min(ConfigOpt.GetInteger("VM4y"), scr.Bottom - Me.Height)))

        Me.LabelIcon.Image = Drawing.SystemIcons.Question.ToBitmap
        ' Captions come from the stringcol resources, resolved against the UI culture set in the
        ' constructor.
        btnVM4_break.Text = locMan.GetString("btnPause")
        btnVM4_end.Text = locMan.GetString("btnEndProc")
        btnVM4_ja.Text = locMan.GetString("btnYes")

        btnVM4_volgende.Text = locMan.GetString("btnVolgende")
        btnVM4_nee.Text = locMan.GetString("btnNo")
    End Sub


    Private Sub btnVM4_ignore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_ignore.Click
        Ignore_Click()
    End Sub
    Sub Ignore_Click()

        vervang.VM4Doorstarten = True
        vervang.VM4IGNORE = True
        forms.closeVM4()
    End Sub


    Private Sub TLP_message_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TLP_message.Paint
        ' The arguments run left, top, right and bottom, so only a one-pixel gray line along the
        ' bottom edge is drawn.
        ControlPaint.DrawBorder(e.Graphics, TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub btnVM4_repAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVM4_repAll.Click
        repall_click()
    End Sub
    Sub repall_click()

        vervang.VM4Doorstarten = True
        vervang.VM4REPOCC = True
        forms.closeVM4()
    End Sub
End Class
