' Stand-in for the GAW AmazingProgressBar control: a ProgressBar that, in the Level maze style,
' draws its value as RowCount rows filling up from the bottom.
Imports System.Drawing
Imports System.Windows.Forms

Namespace GAW

    Public Class AmazingProgressBar
        Inherits ProgressBar

        Public Enum MazeStyleType
            Level
        End Enum

        Public Property MazeStyle As MazeStyleType = MazeStyleType.Level
        Public Property RowCount As Integer = 1

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim rowHeight As Single = CSng(Height / RowCount)
            Dim filledRows As Integer = CInt(Math.Floor(RowCount * (Value - Minimum) / Math.Max(1, Maximum - Minimum)))
            e.Graphics.Clear(BackColor)
            For row As Integer = 0 To filledRows - 1
                e.Graphics.FillRectangle(SystemBrushes.Highlight, 1, Height - (row + 1) * rowHeight + 1, Width - 2, rowHeight - 2)
            Next
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        End Sub

    End Class

End Namespace
