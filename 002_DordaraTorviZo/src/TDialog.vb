Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Dordara.TDialog

    ' The numbers are those of DialogResult, so callers can compare with vbYes, vbNo and vbCancel.
    Public Enum TDialogResult
        None = 0
        OK = 1
        Cancel = 2
        Retry = 4
        Yes = 6
        No = 7
        Close = 8
    End Enum

    ' The numbers are those of MessageBoxIcon.
    Public Enum TDialogIcon
        None = 0
        [Error] = 16
        Question = 32
        Warning = 48
        Information = 64
    End Enum

    ''' <summary>
    ''' Each value is compared with the index into Buttons in Show, so Button1 means Buttons(0). A
    ''' value with no matching index, such as Button3 with two buttons, sets no Enter button.
    ''' </summary>
    Public Enum TDialogDefaultButton
        Button1 = 0
        Button2 = 1
        Button3 = 2
    End Enum

    ''' <summary>
    ''' One button of the dialog. When it is clicked, Show copies Result into TDialog.Result, and
    ''' Caption is the button's text.
    ''' </summary>
    Public Class TDialogButton
        Public Result As TDialogResult
        Public Caption As String
        Public ShowElevationIcon As Boolean

        ''' <summary>
        ''' The caption defaults to the enum name, so TDialogResult.Yes gives a button labelled Yes.
        ''' </summary>
        Public Sub New(ByVal Result As TDialogResult, ByVal ShowElevationIcon As Boolean)
            Me.New(Result, Result.ToString, ShowElevationIcon)
        End Sub

        Public Sub New(ByVal Result As TDialogResult, ByVal Caption As String, ByVal ShowElevationIcon As Boolean)
            Me.Result = Result
            Me.Caption = Caption
            Me.ShowElevationIcon = ShowElevationIcon
        End Sub
    End Class

    ''' <summary>
    ''' The fields are set before Show is called. Each call to Show builds a new modal form and
    ''' returns the answer, which is also kept in Result. _xPosition and _yPosition are filled in
    ''' when the form closes, and a caller can copy them into xPosition and yPosition to open a
    ''' later dialog at the same place.
    ''' </summary>
    Public Class TDialog
        Public WindowTitle As String = ""
        Public MainIcon As TDialogIcon = TDialogIcon.None
        Public MainInstruction As String = ""
        Public Content As String = ""
        Public Buttons As TDialogButton() = {New TDialogButton(TDialogResult.OK, False)}
        Public DefaultButton As TDialogDefaultButton = TDialogDefaultButton.Button1
        ''' <summary>
        ''' Integer.MinValue means no position is set. Show places the form by hand only when both
        ''' coordinates differ from it; otherwise the form is centred on the screen.
        ''' </summary>
        Public xPosition As Integer = Integer.MinValue
        Public yPosition As Integer = Integer.MinValue
        ' Where the dialog stood when it was closed.
        Public _xPosition As Integer
        Public _yPosition As Integer
        Public Result As TDialogResult = TDialogResult.None

        ''' <summary>
        ''' A MessageBox-style entry point. Text, caption and icon are copied, and the button set
        ''' picks the TDialogButton array. Any other set, such as OK or RetryCancel, keeps the
        ''' default single OK button. Clicking No on YesNo gives TDialogResult.No, which is 7, and
        ''' that becomes DialogResult.No.
        ''' </summary>
        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
            Dim myD As New TDialog With {.WindowTitle = caption, .Content = text, .MainIcon = CType(icon, TDialogIcon)}
            Select Case buttons
                Case MessageBoxButtons.OKCancel
                    myD.Buttons = {New TDialogButton(TDialogResult.OK, False), New TDialogButton(TDialogResult.Cancel, False)}
                Case MessageBoxButtons.YesNo
                    myD.Buttons = {New TDialogButton(TDialogResult.Yes, False), New TDialogButton(TDialogResult.No, False)}
                Case MessageBoxButtons.YesNoCancel
                    myD.Buttons = {New TDialogButton(TDialogResult.Yes, False), New TDialogButton(TDialogResult.No, False), New TDialogButton(TDialogResult.Cancel, False)}
            End Select
            ' The cast keeps the number as it is, so it relies on the two enums sharing their
            ' values.
            Return CType(myD.Show(), DialogResult)
        End Function

        ''' <summary>
        ''' The layout is a two-column table. The icon sits in row 0 column 0, the texts in row 0
        ''' column 1, and the button row in row 1, spanning both columns. The form sizes itself
        ''' around the table.
        ''' </summary>
        Public Function Show() As TDialogResult
            Using frm As New Form With {.Text = WindowTitle, .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False,
                                        .ShowInTaskbar = False, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .StartPosition = FormStartPosition.CenterScreen}
                Dim body As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Padding = New Padding(10)}
                Dim sysIcon As Icon = Nothing
                ' None, or any value not listed here, leaves the icon cell empty.
                Select Case MainIcon
                    Case TDialogIcon.Error : sysIcon = SystemIcons.Error
                    Case TDialogIcon.Question : sysIcon = SystemIcons.Question
                    Case TDialogIcon.Warning : sysIcon = SystemIcons.Warning
                    Case TDialogIcon.Information : sysIcon = SystemIcons.Information
                End Select
                If sysIcon IsNot Nothing Then body.Controls.Add(New PictureBox With {.Image = sysIcon.ToBitmap, .Size = New Size(36, 36)}, 0, 0)
                Dim texts As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True}
                ' The main instruction is added only when it is not empty, in bold at 1.2 times
                ' the form font. Both labels wrap at 480 pixels wide and have no height limit.
                If MainInstruction <> "" Then texts.Controls.Add(New Label With {.Text = MainInstruction, .AutoSize = True, .MaximumSize = New Size(480, 0), .Font = New Font(frm.Font.FontFamily, frm.Font.Size * 1.2F, FontStyle.Bold)})
                texts.Controls.Add(New Label With {.Text = Content, .AutoSize = True, .MaximumSize = New Size(480, 0)})
                body.Controls.Add(texts, 1, 0)
                ' A right-to-left flow puts the first added button at the right. Adding from the
                ' last index down therefore shows Buttons in array order from left to right,
                ' aligned to the right edge: {Yes, No, Cancel} reads Yes No Cancel.
                Dim row As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Dock = DockStyle.Fill}
                For i As Integer = Buttons.Length - 1 To 0 Step -1
                    Dim tb As TDialogButton = Buttons(i)
                    Dim btn As New Button With {.Text = tb.Caption, .AutoSize = True}
                    ' tb is declared inside the loop, so each handler keeps its own button. The
                    ' handler stores that button's result before it closes the form, and this is
                    ' the value Show returns.
                    AddHandler btn.Click, Sub()
                                              Result = tb.Result
                                              frm.Close()
                                          End Sub
                    row.Controls.Add(btn)
                    ' The accept button answers the Enter key.
                    If i = DefaultButton Then frm.AcceptButton = btn
                Next
                body.Controls.Add(row, 0, 1)
                body.SetColumnSpan(row, 2)
                frm.Controls.Add(body)
                If xPosition <> Integer.MinValue AndAlso yPosition <> Integer.MinValue Then
                    frm.StartPosition = FormStartPosition.Manual
                    frm.Location = New Point(xPosition, yPosition)
                End If
                ' This runs on every close, whether by a button or by the title bar, so the last
                ' position is kept either way.
                AddHandler frm.FormClosing, Sub()
                                                _xPosition = frm.Left
                                                _yPosition = frm.Top
                                            End Sub
                ' Closed without a button, the dialog answers Cancel.
                Result = TDialogResult.Cancel
                ' This call blocks until a button handler or the user closes the form. Result is
                ' read after the Using block has disposed the form, which works because Result is
                ' a field of TDialog.
                frm.ShowDialog()
            End Using
            Return Result
        End Function
    End Class

End Namespace
