' Shows a caution dialog whose texts come from the stringcol resources in the configured UI
' language. The constructor applies the saved culture, the load handler restores a saved position
' inside the screen, and the back button disposes the form, sets two shared flags and calls
' closeCSSa.
Imports System.Globalization
Imports System.Threading
Imports System.Resources
Imports ePUBTools.Helper

Public Class frmCSSa

  Public Sub New()

    ConfigOpt.Initialize(cfgFileName)
    ' Setting the culture before InitializeComponent and the Load lookups makes them use it, while
    ' "default" keeps the system culture.
    If ConfigOpt.GetString("UILang") <> "default" Then
      Dim ci As CultureInfo = New CultureInfo(ConfigOpt.GetString("UILang"))
      Thread.CurrentThread.CurrentUICulture = ci
    End If
    ' This call is required by the designer.
    InitializeComponent()
  End Sub

    Private Sub frmCSSa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rm = New ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Dim screenRect As Rectangle = Screen.FromControl(Me).WorkingArea

        ConfigOpt.Initialize(cfgFileName)

        ' Each saved coordinate is clamped so the whole form stays in the working area, e.g. CSSax
        ' 5000, screen right 1920, width 400 gives 1520.
        Location = New Point(Math.Max(screenRect.Left, Math.Min(ConfigOpt.GetInteger("CSSax"), screenRect.Right - Me.Width)), Math.Max(screenRect.Top, Math.Min(ConfigOpt.GetInteger("CSSay"), screenRect.Bottom - Me.Height)))

        LabelIcon.Image = SystemIcons.Warning.ToBitmap()
        lblTitle.Text = rm.GetString("Caution")
        lblContent.Text = rm.GetString("BreakOutText")
        lblExpContent.Text = rm.GetString("BreakOutExpText1") & vbNewLine & vbNewLine & rm.GetString("BreakOutExpText2")
        btnBack.Text = rm.GetString("BackProc")
    End Sub


    Private Sub TLP_message_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim aColor As Color = Color.Gray
        ' Only the bottom edge is drawn, as a 1-pixel solid gray line.
        ControlPaint.DrawBorder(e.Graphics, TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, aColor, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Dispose()
        CSSDoorstarten = True
        CSSUitstapjeGemaakt = True
        closeCSSa()
    End Sub
End Class
