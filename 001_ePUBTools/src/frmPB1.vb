' Shows a progress window whose text and bar callers update as work advances. The constructor
' reads the configured UI language before InitializeComponent, so the designer's resources load in
' that culture. On Load the form centers itself on the screen's working area and adds a maze-style
' progress bar. After that, callers report each step through ProgressChanged.
Imports GAW

Public Class frmPB1

    Dim amaze As New AmazingProgressBar()

    Public Sub New()
        MyBase.New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        InitializeComponent()
    End Sub

    Private Sub PB1_Startup() Handles MyBase.Load

        'Center window
        Dim screenBounds As Rectangle = Screen.FromControl(Me).WorkingArea
        ' Half the free space goes above the form: with a 1000-pixel-high working area and a
        ' 200-pixel form, Top is 400 below the working area's top.
        Me.Top = screenBounds.Top + CInt((screenBounds.Height / 2) - (Me.Height / 2))
        Me.Left = screenBounds.Left + CInt((screenBounds.Width / 2) - (Me.Width / 2))

        amaze.Location = New Point(10, 10)
        amaze.Size = New Size(30, 70)
        amaze.MazeStyle = AmazingProgressBar.MazeStyleType.Level
        amaze.Style = ProgressBarStyle.Continuous
        amaze.RowCount = 10
        amaze.Maximum = 100

        Me.Controls.Add(amaze)
    End Sub

    Public Sub ProgressChanged(ByVal ProgressStep As String, ByVal value As Integer)
        lblStep.Text = ProgressStep
        ' The bar's Maximum is set to 100 on Load, so value is read on a 0–100 scale.
        amaze.Value = value
    End Sub

End Class
