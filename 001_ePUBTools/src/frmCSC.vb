' A dialog that asks the user how to handle the current item of a check run elsewhere, and records
' the answer as Boolean flags on add_tools before closing itself through forms. Each button and
' its shortcut key route to the same private handler, which sets CSCDoorstarten plus one answer
' flag and then closes the dialog. The pause handler instead clears CSCDoorstarten, hides the
' dialog and opens another one through forms.callCSCa. The constructor applies the configured UI
' culture before InitializeComponent, and that culture later decides which letter keys map to
' which answers.
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports NHunspell
Imports System.Linq
Imports System.IO.Packaging
Imports System.Windows.Forms.ControlPaint

Public Class frmCSC

    ' Reporteert bovenstaande toetsaanslagbewerkingen
    Protected Overrides Function ProcessCmdKey(ByRef message As Message, ByVal keyData As Keys) As Boolean
        ' Shortcut letters follow the two-letter UI language: Dutch uses J, N, T, E, O and G, and
        ' every other language uses Y, N, A, E, P and I. Because keyData includes modifier bits,
        ' only an unmodified letter matches a case.
        Select Case Helper.langUI.TwoLetterISOLanguageName
            Case "nl"
                Select Case keyData
                    Case Keys.J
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
                    Case Keys.O
                        Break_Click()
                        Return False
                    Case Keys.G
                        Ignore_Click()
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
                    Case Keys.A
                        Tag_Click()
                        Return False
                    Case Keys.E
                        End_click()
                        Return False
                    Case Keys.P
                        Break_Click()
                        Return False
                    Case Keys.I
                        Ignore_Click()
                        Return False
                End Select
        End Select
        ' Every branch returns False without calling the base method, so no key is ever reported
        ' as handled here.
        Return False
    End Function


    Public Sub New()

        ' Make sure that the interface language matches the current setting by overriding the current UI culture
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The value "default" keeps the thread's current UI culture; any other value must be a
        ' culture name that CultureInfo accepts.
        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(ConfigOpt.GetString("UILang"))
        End If

        ' This must run before InitializeComponent so localized resources load in the chosen
        ' culture, and ProcessCmdKey reads it to pick its key set.
        Helper.langUI = System.Threading.Thread.CurrentThread.CurrentUICulture

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resStringCollection As ResourceManager =
                New ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)


        ' Get location of the screen preventing the main form to be rendered out of sight
        Dim screenArea = System.Windows.Forms.Screen.FromControl(Me).WorkingArea

        ' Retrieve position from config to restore position window
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The saved position is clamped so the whole form stays inside the working area. For
        ' example, with an area 1920 wide, a form 400 wide and a saved CSCx of 1800, Min gives
        ' 1520, so the form sits flush with the right edge. A negative saved value is raised to
        ' the left edge.
        Me.Location = New Point(Math.Max(screenArea.Left, Math.Min(ConfigOpt.GetInteger("CSCx"), screenArea.Right - Me.Width)), Math.Max(screenArea.Top, Math.Min(ConfigOpt.GetInteger("CSCy"), screenArea.Bottom - Me.Height)))

        LabelIcon.Image = SystemIcons.Question.ToBitmap

        btnCSC_break.Text = resStringCollection.GetString("btnPause")
        btnCSC_end.Text = resStringCollection.GetString("btnEnd")
        btnCSC_file.Text = resStringCollection.GetString("btnYesAdd")
        btnCSC_ja.Text = resStringCollection.GetString("btnYes")
        btnCSC_nee.Text = resStringCollection.GetString("btnNo")
        btnCSC_Ignore.Text = resStringCollection.GetString("btnIgnore")

    End Sub

    Private Sub btnCSC_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSC_end.Click
        End_click()
    End Sub

    ''' <summary>
    ''' Each answer handler sets CSCDoorstarten to True together with exactly one answer flag before
    ''' closing, so the caller can tell both that an answer was given and which one.
    ''' </summary>
    Private Sub End_click()
        add_tools.CSCDoorstarten = True
        add_tools.CSCANN = True
        forms.closeCSC()
    End Sub

    Private Sub btnCSC_ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSC_ja.Click
        Ja_Click()
    End Sub

    Private Sub Ja_Click()
        add_tools.CSCDoorstarten = True
        add_tools.CSCOK = True
        forms.closeCSC()
    End Sub

    Private Sub btnCSC_tag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSC_file.Click
        Tag_Click()
    End Sub

    Private Sub Tag_Click()
        add_tools.CSCDoorstarten = True
        add_tools.CSCAF = True
        forms.closeCSC()
    End Sub

    Private Sub btnCSC_nee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSC_nee.Click
        Nee_Click()
    End Sub

    Private Sub Nee_Click()
        add_tools.CSCDoorstarten = True
        add_tools.CSCNO = True
        forms.closeCSC()
    End Sub

    Private Sub btnCSC_break_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSC_break.Click
        Break_Click()
    End Sub

    Private Sub Break_Click()
        Dim resStringCollection As ResourceManager =
            New ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)

        ' Pausing is the only handler that sets CSCDoorstarten to False. It hides this dialog
        ' instead of closing it and shows a second dialog with the CheckSC text.
        add_tools.CSCDoorstarten = False
        forms.hideCSC()
        forms.callCSCa(resStringCollection.GetString("CheckSC"))
    End Sub

    Public Sub Ignore_Click()
        add_tools.CSCDoorstarten = True
        add_tools.CSCIGNORE = True
        forms.closeCSC()
    End Sub

    Private Sub btnCSC_Ignore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSC_Ignore.Click
        Ignore_Click()
    End Sub

    Private Sub TableLayoutPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TLP_message.Paint
        ' Only the bottom edge is drawn, as a 1-pixel solid gray line, because the other three
        ' sides have width 0 and style None.
        ControlPaint.DrawBorder(e.Graphics, TLP_message.ClientRectangle, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Transparent, 0, ButtonBorderStyle.None, Color.Gray, 1, ButtonBorderStyle.Solid)
    End Sub
End Class
