''' <summary>
''' Shows a palette of symbols from the configured "SymbolString" and lets the user put one into the
''' active Word document. The constructor adds one auto-sized label per character to tlpChars, in
''' the font of the current Word selection at 16 points, and records that font name in orgFont. A
''' click on a label copies its character to the clipboard. A left click also writes the character
''' over the Word selection in orgFont and moves past it. Hovering turns a label white until the
''' mouse leaves. On load the form opens at its saved coordinates, kept inside the screen.
''' </summary>
Public Class frmInsertChar
    Public NeutralBackColor As New Color
    Public orgFont As String = String.Empty
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Dim SymbolString As String = ConfigOpt.GetString("SymbolString")
        orgFont = Helper.wordapp.Selection.Range.Font.Name
        Dim myfont As New System.Drawing.Font(orgFont, 16, FontStyle.Regular)
        For i As Integer = 0 To SymbolString.Length - 1
            Dim mylabel As New Label
            mylabel.Text = SymbolString(i)
            mylabel.Name = "lbl" & i
            mylabel.Font = myfont
            mylabel.AutoSize = True
            ' Each label starts with the same default BackColor, so the value kept for
            ' un-highlighting does not depend on which label is last; with an empty symbol string
            ' it keeps its initial New Color value.
            NeutralBackColor = mylabel.BackColor
            AddHandler mylabel.MouseClick, AddressOf ClickLabel
            AddHandler mylabel.MouseEnter, AddressOf lblMouseEnter
            AddHandler mylabel.MouseLeave, AddressOf lblMouseLeave
            tlpChars.Controls.Add(mylabel)
        Next
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
        Me.AutoSize = True

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub ClickLabel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim mylabel As Label = sender
        ' The clipboard copy happens for any mouse button, while only the left button also inserts
        ' into the document.
        Clipboard.SetText(mylabel.Text)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim rng As Microsoft.Office.Interop.Word.Range = Helper.wordapp.Selection.Range
            ' orgFont was read when the form was built, so inserted symbols keep that font even if
            ' the selection's font has changed since.
            rng.Font.Name = orgFont
            rng.Text = mylabel.Text
            ' Moving one character forward leaves the cursor just after the inserted symbol, so
            ' repeated clicks add characters in sequence.
            Helper.wordapp.Selection.Move(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)

        End If
    End Sub

    Private Sub lblMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lborg As Label = sender
        lborg.BackColor = Color.White
    End Sub

    Private Sub lblMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lborg As Label = sender
        lborg.BackColor = NeutralBackColor
    End Sub

    Private Sub frmInsertChar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim scr As Rectangle = Screen.FromControl(Me).WorkingArea
        ' Each saved coordinate is clamped to the working area, e.g. InsertCharx 1800 with Right
        ' 1920 and Width 300 gives Min(1800, 1620) = 1620, and -50 gives Max(0, -50) = 0.
        Me.Location = New Point(Math.Max(scr.Left, Math.Min(ConfigOpt.GetInteger("InsertCharx"), scr.Right - Me.Width)), Math.Max(scr.Top, Math.Min(ConfigOpt.GetInteger("InsertChary"), scr.Bottom - Me.Height)))
    End Sub
End Class
