''' <summary>
''' A warning dialog whose texts come from the stringcol resources and whose position comes from the
''' config; either button disposes it and sets VB1DoorStarten to True, and only Abort sets VB1Abort
''' to True.
''' </summary>
Public Class frmVB1
    Sub New()

        ConfigOpt.Initialize(cfgFileName)
        ' The UI culture is set before InitializeComponent so the form's localized resources load
        ' in the configured language.
        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        InitializeComponent()

        ' Voeg eventuele initialisaties achter de InitializeComponent()-aanroep toe.

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Dispose()
        VB1DoorStarten = True
        VB1Abort = False
    End Sub
    Private Sub frmVB1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim stringcol As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Dim workingArea As Rectangle = Screen.FromControl(Me).WorkingArea

        ConfigOpt.Initialize(cfgFileName)
        ' Saved coordinates are clamped so the form stays in the working area, e.g. VB1x 5000 with
        ' Right 1920 and Width 400 gives x 1520.
        Me.Location = New Point(Math.Max(workingArea.Left, Math.Min(ConfigOpt.GetInteger("VB1x"), workingArea.Right - Me.Width)), Math.Max(workingArea.Top, Math.Min(ConfigOpt.GetInteger("VB1y"), workingArea.Bottom - Me.Height)))
        LabelIcon.Image = System.Drawing.SystemIcons.Warning.ToBitmap
        lblTitle.Text = stringcol.GetString("Caution")
        lblContent.Text = stringcol.GetString("FrameText")
        lblExpContent.Text = stringcol.GetString("FrameExpText1") & vbNewLine & vbNewLine & _
            stringcol.GetString("FrameExpText2")

        btnBack.Text = stringcol.GetString("BackProc")
    End Sub

    Private Sub TLP_message_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TLP_message.Paint
        ' Only the bottom edge gets a 1-pixel gray line; the other three sides use width 0 and
        ' style None.
        ControlPaint.DrawBorder(e.Graphics, TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        Me.Dispose()
        VB1DoorStarten = True
        VB1Abort = True
    End Sub
End Class
