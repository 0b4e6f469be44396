''' <summary>
''' Shows a caution dialog with a warning icon, localized texts and one button that goes back. The
''' constructor loads the config file and applies the saved UI culture, unless it is "default",
''' before the designer builds the controls. Load then places the form at its saved position within
''' the screen's working area and fills the labels from the stringcol resources. Clicking back
''' disposes the form, sets two add_tools flags and calls forms.closeCSCa.
''' </summary>
Public Class frmCSCa

    Public Sub New()

        ConfigOpt.Initialize(Helper.cfgFileName)

        ' The culture has to be set before InitializeComponent, so that the designer's localized
        ' resources load in the chosen language.
        If Not ConfigOpt.GetString("UILang") = "default" Then
            ' Set the current thread's UI culture.
            System.Threading.Thread.CurrentThread.CurrentUICulture = _
                New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If

        ' Dit is noodzakelijk voor de Windows Forms-ontwerper.
        InitializeComponent()

        ' Voeg eventuele initialisaties toe na de InitializeComponent()-aanroep.
    End Sub


    Private Sub frmCSCa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim resources As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Dim r As Rectangle = Screen.FromControl(Me).WorkingArea

        ' Clamp example: working area from 0 to 1920, form width 400, saved x 1800 gives Min(1800,
        ' 1520) = 1520, then Max(0, 1520) = 1520.
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' Reopens at the position saved under CSCax and CSCay, kept inside the working area.
        Me.Location = New Point(Math.Max(r.Left, Math.Min(ConfigOpt.GetInteger("CSCax"), r.Right - Me.Width)), Math.Max(r.Top, Math.Min(ConfigOpt.GetInteger("CSCay"), r.Bottom - Me.Height)))

        LabelIcon.Image = SystemIcons.Warning.ToBitmap()

        lblTitle.Text = resources.GetString("Caution")
        lblContent.Text = resources.GetString("BreakOutText")
        ' Joins the two explanation texts with a blank line between them.
        lblExpContent.Text = resources.GetString("BreakOutExpText1") & vbCrLf & vbCrLf & resources.GetString("BreakOutExpText2")
        btnBack.Text = resources.GetString("BackProc")
    End Sub

    Private Sub TLP_message_Paint(sender As Object, e As PaintEventArgs)
        ' DrawBorder takes the left, top, right and bottom edges in that order, so only the bottom
        ' edge gets a 1-pixel solid gray line.
        ControlPaint.DrawBorder(e.Graphics, Me.TLP_message.ClientRectangle, _
                    Color.Transparent, _
                    0, ButtonBorderStyle.None, _
                    Color.Transparent, _
                    0, ButtonBorderStyle.None, _
                    Color.Transparent, _
                    0, ButtonBorderStyle.None, _
                    Color.Gray, _
                    1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Dispose()
        add_tools.CSCDoorstarten = True
        add_tools.CSCUitstapjeGemaakt = True
        forms.closeCSCa()
    End Sub
End Class
