''' <summary>
''' Asks a four-way question (yes, no, yes to all, no to all) and stores the answer in
''' voorbewerken.LT1Result as 1, 2, 3 or 4. The constructor loads the configuration first and may
''' set the thread's UI culture before InitializeComponent, so the designer resources use that
''' language. It also saves the culture in Helper.langUI, which ProcessCmdKey uses to pick the
''' keyboard shortcuts. On Load the form is placed at its saved position inside the screen, and its
''' texts come from the "ePUBTools.stringcol" resources. Both buttons and keys go through the same
''' four routines, and the two "all" answers ask for confirmation first.
''' </summary>
Public Class frmLT1
    ''' <summary>
    ''' The function returns False on every path, so a key that triggers an answer still goes on to
    ''' normal processing. keyData includes modifier flags, so Shift+Y, for example, does not match
    ''' Keys.Y.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As Message, ByVal keyData As Keys) As Boolean
        Select Case Helper.langUI.TwoLetterISOLanguageName
            ' With a Dutch UI the letters are J, N, A and E; with any other UI they are Y, N, E
            ' and O. E therefore means yes-to-all in one layout and no-to-all in the other.
            Case "nl"
                Select Case keyData
                    Case Keys.J
                        Ja_Click()
                        Return False
                    Case Keys.N
                        Nee_Click()
                        Return False
                    Case Keys.A
                        YesAll_Click()
                        Return False
                    Case Keys.E
                        NoAll_click()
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
                    Case Keys.E
                        YesAll_Click()
                        Return False
                    Case Keys.O
                        NoAll_click()
                        Return False
                End Select
        End Select
        Return False
    End Function

    Public Sub New()

        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The value "default" leaves the thread culture unchanged; any other value must be a
        ' culture name that CultureInfo accepts.
        If ConfigOpt.GetString("UILang") <> "default" Then System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        Helper.langUI = System.Threading.Thread.CurrentThread.CurrentUICulture
        InitializeComponent()
    End Sub

    Private Sub frmLT1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmLT1).Assembly)


        Dim scrn As Rectangle = Screen.FromControl(Me).WorkingArea
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' Same clamping as the other saved-position forms: LT1x and LT1y are limited so the whole
        ' dialog stays inside the working area.
        Me.Location = New System.Drawing.Point(Math.Max(scrn.Left, Math.Min(ConfigOpt.GetInteger("LT1x"), scrn.Right - Me.Width)), Math.Max(scrn.Top, Math.Min(ConfigOpt.GetInteger("LT1y"), scrn.Bottom - Me.Height)))
        lblExpContent.Text = resources.GetString("ListorText")
        LabelIcon.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        BtnYes.Text = resources.GetString("btnYes")
        btnNo.Text = resources.GetString("btnNo")
        btnNoAll.Text = resources.GetString("btnNoAll")
        btnYesAll.Text = resources.GetString("btnYesAll")
    End Sub

    Private Sub Ja_Click()
        ' Result codes are 1 yes, 2 no, 3 yes to all and 4 no to all.
        voorbewerken.LT1Result = 1
        closeLT1()
    End Sub
    Private Sub Nee_Click()
        voorbewerken.LT1Result = 2
        closeLT1()
    End Sub
    Private Sub YesAll_Click()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmLT1).Assembly)
        Dim q As MsgBoxResult
        q = MsgBox(resources.GetString("SuretoAll"), MsgBoxStyle.YesNo)
        ' If the confirmation is declined, LT1Result is left as it was and the dialog stays open.
        If q = MsgBoxResult.Yes Then
            voorbewerken.LT1Result = 3
            closeLT1()
        End If
    End Sub
    Private Sub NoAll_click()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmLT1).Assembly)
        Dim q As MsgBoxResult
        q = MsgBox(resources.GetString("SuretoAll"), MsgBoxStyle.YesNo)
        If q = MsgBoxResult.Yes Then
            voorbewerken.LT1Result = 4
            closeLT1()
        End If
    End Sub

    Private Sub BtnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnYes.Click
        Ja_Click()
    End Sub

    Private Sub btnYesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYesAll.Click
        YesAll_Click()
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Nee_Click()
    End Sub

    Private Sub btnNoAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNoAll.Click
        NoAll_click()
    End Sub
    Private Sub TLP_message_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Only the fourth edge set gets a visible style, a solid one-pixel gray line; the other
        ' three are drawn with width 0 and style None.
        ControlPaint.DrawBorder(e.Graphics, TLP_message.ClientRectangle, _
                                Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub
End Class
