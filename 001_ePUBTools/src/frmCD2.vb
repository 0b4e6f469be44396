' A five-choice dialog (yes, no, paragraph, end, pause) that records the user's answer in shared
' flags instead of returning a result. Every choice except pause sets CD2Doorstarten to True plus
' one answer flag, then calls closeCD2. Pause sets CD2Doorstarten to False, hides the dialog with
' hideCD2 and passes a localized message to callCD2a. The flags are read by code outside this
' form. Keyboard letters for the choices follow the UI language chosen in the constructor.
Imports System.Globalization
Imports System.Resources

Public Class frmCD2
    Public langUI As CultureInfo

    ''' <summary>
    ''' Shortcut letters follow the UI language: J/N/A/E/O for Dutch and Y/N/T/E/P otherwise.
    ''' keyData carries modifier flags, so Shift+J, for example, never equals Keys.J. Every path
    ''' returns False, so the key still goes on to normal processing after the action runs.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case langUI.TwoLetterISOLanguageName
            Case "nl"
                Select Case keyData 'Check pressed key and assign to Case
                    Case Keys.J
                        Ja_Click()
                        Return False
                    Case Keys.N
                        Nee_Click()
                        Return False
                    Case Keys.A
                        Tag_Click()
                        Return False
                    Case Keys.E
                        End_click()
                        Return False
                    Case Keys.O
                        Break_Click()
                        Return False
                End Select
            Case Else
                Select Case keyData 'Check pressed key and assign to Case
                    Case Keys.Y
                        Ja_Click()
                        Return False
                    Case Keys.N
                        Nee_Click()
                        Return False
                    Case Keys.T
                        Tag_Click()
                        Return False
                    Case Keys.E
                        End_click()
                        Return False
                    Case Keys.P
                        Break_Click()
                        Return False
                End Select
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The culture is switched before InitializeComponent so that designer resources load in the
    ''' configured language. langUI keeps it for ProcessCmdKey.
    ''' </summary>
    Public Sub New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        If ConfigOpt.GetString("UILang") <> "default" Then Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(ConfigOpt.GetString("UILang"))
        langUI = Threading.Thread.CurrentThread.CurrentUICulture
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objResourceManager As New ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)

        Dim _Rect As Rectangle
        _Rect = Screen.FromControl(Me).WorkingArea

        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The dialog reopens where the saved settings put it, kept inside the working area.
        Me.Location = New Point(Math.Max(_Rect.Left, Math.Min(ConfigOpt.GetInteger("CD2x"), _Rect.Right - Me.Width)), Math.Max(_Rect.Top, Math.Min(ConfigOpt.GetInteger("CD2y"), _Rect.Bottom - Me.Height)))


        LabelIcon.Image = System.Drawing.SystemIcons.Question.ToBitmap

        btnCD2_break.Text = objResourceManager.GetString("btnPause")
        btnCD2_end.Text = objResourceManager.GetString("btnEndProc")
        btnCD2_ja.Text = objResourceManager.GetString("btnYes")
        btnCD2_tag.Text = objResourceManager.GetString("btnAlinea")
        btnCD2_nee.Text = objResourceManager.GetString("btnNo")

        ' The paragraph choice is offered only when CD2PARA is set.
        If CD2PARA Then
            btnCD2_tag.Visible = True
        Else : btnCD2_tag.Visible = False
        End If
    End Sub

    Private Sub btnCD2_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCD2_end.Click
        End_click()
    End Sub

    Private Sub End_click()
        CD2Doorstarten = True
        CD2ANN = True
        closeCD2()
    End Sub

    Private Sub btnCD2_ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCD2_ja.Click
        Ja_Click()
    End Sub

    Private Sub Ja_Click()
        CD2Doorstarten = True
        CD2OK = True
        closeCD2()
    End Sub

    Private Sub btnCD2_tag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCD2_tag.Click
        Tag_Click()
    End Sub

    ''' <summary>
    ''' This re-checks CD2PARA because the keyboard shortcut can still reach this method while the
    ''' button is hidden.
    ''' </summary>
    Private Sub Tag_Click()
        If CD2PARA Then
            CD2Doorstarten = True
            CD2AL = True
            closeCD2()
        End If
    End Sub

    Private Sub btnCD2_nee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCD2_nee.Click
        Nee_Click()
    End Sub

    Private Sub Nee_Click()
        CD2Doorstarten = True
        CD2NO = True
        closeCD2()
    End Sub

    Private Sub btnCD2_break_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCD2_break.Click
        Break_Click()
    End Sub

    ''' <summary>
    ''' Pause clears CD2Doorstarten and only hides the form rather than closing it.
    ''' </summary>
    Private Sub Break_Click()
        Dim mySF As ResourceManager
        mySF = New ResourceManager("ePUBTools.stringcol", GetType(frmCD2).Assembly)

        CD2Doorstarten = False
        hideCD2()
        callCD2a(mySF.GetString("CheckDia"))
    End Sub

End Class
