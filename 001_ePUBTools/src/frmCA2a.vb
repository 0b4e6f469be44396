''' <summary>
''' Shows a localized warning dialog. The constructor applies the configured UI culture before
''' building controls, unless it is "default"; the Load handler places the form from stored
''' coordinates and fills its labels. Back disposes the form, sets two flags and calls closeCA2a.
''' </summary>
Public Class frmCA2a

    Sub New()
        ConfigOpt.Initialize(cfgFileName)
        If ConfigOpt.GetString("UILang") = "default" Then
        Else
            ' This runs before InitializeComponent, so the designer's resources load in this
            ' culture.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        InitializeComponent()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        'dispose form, set the flags and close
        Me.Dispose()
        CA2Doorstarten = True
        CA2UitstapjeGemaakt = True
        closeCA2a()
    End Sub

    Private Sub frmCA2a_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Get strings
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        'Deterime place
        Dim screen1 As Rectangle = Screen.FromControl(Me).WorkingArea
        ' The stored position is clamped into the working area. For example, a CA2ax of 5000 on an
        ' area whose right edge is 1920, with a 400-wide form, gives x = 1520.
        ConfigOpt.Initialize(cfgFileName)
        'Set place
        Me.Location = New System.Drawing.Point(Math.Max(screen1.Left, Math.Min(ConfigOpt.GetInteger("CA2ax"), screen1.Right - Me.Width)),
                                                Math.Max(screen1.Top, Math.Min(ConfigOpt.GetInteger("CA2ay"), screen1.Bottom - Me.Height)))
        'set fields and text at right places:
        Me.LabelIcon.Image = Drawing.SystemIcons.Warning.ToBitmap()
        Me.lblTitle.Text = rm.GetString("Caution")
        Me.lblContent.Text = rm.GetString("BreakOutText")
        Me.lblExpContent.Text = rm.GetString("BreakOutExpText1") & vbCrLf & vbCrLf & rm.GetString("BreakOutExpText2")
        Me.btnBack.Text = rm.GetString("BackProc")
    End Sub

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs)
        ' Only the bottom edge is drawn, as a one-pixel gray line.
        ControlPaint.DrawBorder(e.Graphics, Me.TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub

End Class
