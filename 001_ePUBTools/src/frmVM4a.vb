''' <summary>
''' A warning window shown during a search and replace run. Back disposes it, sets
''' vervang.VM4Doorstarten so the waiting run goes on, and has forms close it. Load fills the texts
''' from stringcol and places the window at the saved VM4ax and VM4ay, kept inside the screen's
''' working area. The message panel gets a single gray line along its bottom.
''' </summary>
Public Class frmVM4a

    Public Sub New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The UI culture is set before InitializeComponent and the Load lookups; "default" keeps
        ' the system culture.
        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        InitializeComponent()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Dispose()
        ' No result flag is set, so the search/replace run asks about the same match again.
        vervang.VM4Doorstarten = True
        forms.closeVM4a()
    End Sub

    Private Sub frmVM4a_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        ConfigOpt.Initialize(Helper.cfgFileName)
        Dim scr As Rectangle = Screen.FromControl(Me).WorkingArea
        ' Min keeps the right or bottom edge on screen, then Max keeps the left or top: a form 400
        ' wide saved at x 1800 on a 1920-wide area lands at 1520.
        Me.Location = New System.Drawing.Point(Math.Max(scr.Left, Math.Min(ConfigOpt.GetInteger("VM4ax"), scr.Right - Me.Width)), Math.Max(scr.Top, Math.Min(ConfigOpt.GetInteger("VM4ay"), scr.Bottom - Me.Height)))

        Me.LabelIcon.Image = Drawing.SystemIcons.Warning.ToBitmap()
        Me.lblTitle.Text = rm.GetString("Caution")
        Me.lblContent.Text = rm.GetString("BreakOutText")
        Me.lblExpContent.Text = rm.GetString("BreakOutExpText1") & vbCrLf & vbCrLf & rm.GetString("BreakOutExpText2")
        Me.btnBack.Text = rm.GetString("BackProc")
    End Sub

    Private Sub TLP_message_Paint(sender As Object, e As PaintEventArgs) Handles TLP_message.Paint
        ControlPaint.DrawBorder(e.Graphics, Me.TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub

End Class
