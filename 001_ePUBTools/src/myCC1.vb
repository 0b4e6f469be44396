Imports Microsoft.Office.Interop
Imports System.Windows.Forms


Public Class myCC1

    ''' <summary>
    ''' Name of the button the mouse last entered; ButtonMouseLeave compares against it so only that
    ''' button's border is cleared.
    ''' </summary>
    Private glb
    Private _kleur As String
    ''' <summary>
    ''' Holds the Name of the clicked button, such as "wdColorRed"; it stays unset if the form
    ''' closes without a click.
    ''' </summary>
    Public Property Kleur() As String
        Get
            Return _kleur
        End Get
        Set(ByVal value As String)
            _kleur = value
        End Set
    End Property


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SetButtonColors()
    End Sub


    ''' <summary>
    ''' Each control on the form must be a Button whose Name is a key of Helper.WordKleuren, because
    ''' the loop casts every control to Button and looks up its colour by name.
    ''' </summary>
    Private Sub SetButtonColors()
        Dim wdColor As Word.WdColor
        For Each ctrl As Button In Me.Controls
            wdColor = Helper.WordKleuren.Item(ctrl.Name)
            ctrl.BackColor = Helper.ConvertWdColorToSystemColor(wdColor)

            ' when setting these colors; no visual feedback
            ctrl.FlatAppearance.BorderSize = 0
            ctrl.FlatAppearance.BorderColor = Helper.ConvertWdColorToSystemColor(Word.WdColor.wdColorWhite)
            ' Hover and press keep the normal back colour, so the 1-pixel border added in
            ' ButtonMouseEnter is the only highlight.
            ctrl.FlatAppearance.MouseOverBackColor = Helper.ConvertWdColorToSystemColor(wdColor)
            ctrl.FlatAppearance.MouseDownBackColor = Helper.ConvertWdColorToSystemColor(wdColor)
        Next
    End Sub


    Private Sub ButtonMouseEnter(sender As Object, e As System.EventArgs) Handles wdColorYellow.MouseEnter, wdColorRed.MouseEnter, wdColorBlack.MouseEnter, _
        wdColorBlue.MouseEnter, wdColorBrightGreen.MouseEnter, wdColorDarkYellow.MouseEnter, wdColorDarkRed.MouseEnter, wdColorDarkBlue.MouseEnter, _
        wdColorGray25.MouseEnter, wdColorGray50.MouseEnter, wdColorGreen.MouseEnter, wdColorPink.MouseEnter, _
         wdColorTeal.MouseEnter, wdColorTurquoise.MouseEnter, wdColorViolet.MouseEnter

        ' sender is typed Object, so FlatAppearance and Name are resolved late-bound at run time.
        sender.FlatAppearance.BorderSize = 1
        glb = sender.Name
    End Sub

    Private Sub ButtonMouseLeave(sender As Object, e As System.EventArgs) Handles wdColorYellow.MouseLeave, wdColorRed.MouseLeave, wdColorBlack.MouseLeave, _
       wdColorBlue.MouseLeave, wdColorBrightGreen.MouseLeave, wdColorDarkYellow.MouseLeave, wdColorDarkRed.MouseLeave, wdColorDarkBlue.MouseLeave, _
       wdColorGray25.MouseLeave, wdColorGray50.MouseLeave, wdColorGreen.MouseLeave, wdColorPink.MouseLeave, _
        wdColorTeal.MouseLeave, wdColorTurquoise.MouseLeave, wdColorViolet.MouseLeave

        ' Only clears the border when leaving the button recorded on enter.
        If glb = sender.Name Then
            sender.FlatAppearance.BorderSize = 0
        End If
    End Sub

    Private Sub wdColorYellow_Click(sender As Object, e As System.EventArgs) Handles wdColorYellow.Click, wdColorRed.Click, wdColorBlack.Click, _
       wdColorBlue.Click, wdColorBrightGreen.Click, wdColorDarkYellow.Click, wdColorDarkRed.Click, wdColorDarkBlue.Click, _
       wdColorGray25.Click, wdColorGray50.Click, wdColorGreen.Click, wdColorPink.Click, _
        wdColorTeal.Click, wdColorTurquoise.Click, wdColorViolet.Click

        ' The caller reads Kleur after the form closes to learn which colour button was chosen.
        _kleur = sender.Name
        Me.Close()
    End Sub

    Private Sub myCC1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim rect As Rectangle = System.Windows.Forms.Screen.FromControl(Me).WorkingArea
        ' Centers the form in the working area, e.g. Top 0, Height 1040, form Height 200 gives 0 +
        ' CInt(520 - 100) = 420.
        Me.Top = rect.Top + CInt((rect.Height / 2) - (Me.Height / 2))
        Me.Left = rect.Left + CInt((rect.Width / 2) - (Me.Width / 2))
    End Sub

End Class
