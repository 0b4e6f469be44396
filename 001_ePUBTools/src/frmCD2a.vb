' A warning dialog that fills its labels and buttons with strings from the stringcol resources and
' places itself at a saved position kept inside the screen. Back and Exit can be pressed by button
' or by a single letter key that depends on the UI language. Both store the form's position and
' set shared CD2 flags before calling closeCD2a. Three further buttons call the insert routines.
Imports System.Reflection
Imports System.Windows.Forms

Public Class frmCD2a
    Public langUI As System.Globalization.CultureInfo

    Protected Overrides Function ProcessCmdKey(ByRef message As System.Windows.Forms.Message, _
                                            ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Dutch uses T for Back, while every other language uses B; E means Exit in both.
        Dim lng As String = langUI.TwoLetterISOLanguageName
        If lng = "nl" Then
            Select Case keyData
                Case (Keys.T)
                    btnBack.PerformClick()
                    Return False
                Case (Keys.E)
                    btnExit.PerformClick()
                    Return False
            End Select
        Else
            Select Case keyData
                Case (Keys.B)
                    btnBack.PerformClick()
                    Return False
                Case (Keys.E)
                    btnExit.PerformClick()
                    Return False
            End Select
        End If
    End Function

    Public Sub New()
        ConfigOpt.Initialize(cfgFileName)
        ' The culture is set before langUI is captured and InitializeComponent runs, so both
        ' follow the configured language unless it is "default".
        If ConfigOpt.GetString("UILang") <> "default" Then
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        langUI = System.Threading.Thread.CurrentThread.CurrentUICulture
        ' Initialiseer de component.
        InitializeComponent()

    End Sub


    Private Sub frmCD2a_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Strings are looked up for the current UI culture, which the constructor may already have
        ' changed.
        Dim theManager As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Dim bounds As Rectangle = Screen.FromControl(Me).WorkingArea

        ConfigOpt.Initialize(cfgFileName)
        ' The saved point is clamped into the working area: with area 0–1920, width 400 and saved
        ' x 1800, Min gives 1520 and Max keeps 1520.
        Me.Location = New Point(Math.Max(bounds.Left, Math.Min(ConfigOpt.GetInteger("CD2ax"), bounds.Right - Me.Width)), Math.Max(bounds.Top, Math.Min(ConfigOpt.GetInteger("CD2ay"), bounds.Bottom - Me.Height)))

        Me.LabelIcon.Image = System.Drawing.SystemIcons.Warning.ToBitmap
        Me.lblTitle.Text = theManager.GetString("Caution")
        Me.lblContent.Text = theManager.GetString("BreakOutText")
        Me.lblExpContent.Text = theManager.GetString("BreakOutExpText1") & vbCrLf & vbCrLf & _
                                theManager.GetString("BreakOutExpText2") & vbCrLf & vbCrLf & _
                                theManager.GetString("BreakOutExpDialogue1") & vbCrLf & _
                                theManager.GetString("BreakOutExpDialogue2") & vbCrLf & _
                                theManager.GetString("BreakOutExpDialogue3")
        Me.btnBack.Text = theManager.GetString("BackProc")
        Me.btnExit.Text = theManager.GetString("btnEndProc")
        Me.btnPara.Text = "<A>"
        Me.btnOpen.Text = "<->"
        Me.btnClose.Text = "<>"
    End Sub

    Private Sub TableLayoutPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' DrawBorder takes sides in left, top, right, bottom order, so only a 1-pixel gray bottom
        ' line is drawn.
        ControlPaint.DrawBorder(e.Graphics, _
                                TLP_message.ClientRectangle, _
                                Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Transparent, 0, ButtonBorderStyle.None, _
                                Color.Gray, 1, ButtonBorderStyle.Solid)

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' The position is read before Dispose, so it can be reused the next time the dialog opens.
        CD2Links = Me.Left
        CD2Boven = Me.Top

        Me.Dispose()

        CD2Doorstarten = True
        ' Back differs from Exit only in these flags: UitstapjeGemaakt is True here, while Exit
        ' sets it False and sets CD2ANN.
        CD2UitstapjeGemaakt = True
        closeCD2a()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        CD2Links = Me.Left
        CD2Boven = Me.Top
        Me.Dispose()
        CD2Doorstarten = True
        CD2UitstapjeGemaakt = False
        CD2ANN = True
        closeCD2a()
    End Sub

    ''' <summary>
    ''' The button labels "&lt;A&gt;", "&lt;-&gt;" and "&lt;&gt;" are set at load time.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPara.Click
        InsertParaMark()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        InsertOpenMark()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        InsertCloseMark()
    End Sub

   End Class
