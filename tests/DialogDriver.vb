' Answers the modal windows that a job opens, as a user would: each answer names the button to press
' (or a callback that works the window), taken in order for each new window that comes to the front.
Public Class DialogDriver
    Implements IDisposable

    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents tick As New Timer With {.Interval = 150}
    Public ReadOnly Seen As New List(Of String)
    ' Names of non-modal windows (such as frmUS1) that are answered like the modal ones.
    Public ReadOnly Modeless As New List(Of String)

    Public Sub New(ParamArray steps() As Object)
        For Each s In steps
            If TypeOf s Is String Then
                Dim caption As String = s
                answers.Enqueue(Sub(f) Press(f, caption))
            Else
                answers.Enqueue(CType(s, Action(Of Form)))
            End If
        Next
        tick.Start()
    End Sub

    Public Shared Sub Press(f As Form, caption As String)
        Dim b = FindAll(Of Button)(f).FirstOrDefault(Function(x) x.Visible AndAlso x.Text.Replace("&", "") = caption)
        If b Is Nothing Then b = FindAll(Of Button)(f).First(Function(x) x.Name = caption)
        b.PerformClick()
    End Sub

    ' Answers a file dialog (under Mono a FileDialog shows a Form): types the path and presses Open/Save.
    Public Shared Function FileName(path As String) As Action(Of Form)
        Return Sub(f)
                   FindAll(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   FindAll(Of Button)(f).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Public Shared Function FindAll(Of T As Control)(c As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In c.Controls
            If TypeOf child Is T Then found.Add(CType(child, T))
            found.AddRange(FindAll(Of T)(child))
        Next
        Return found
    End Function

    Private Sub tick_Tick(sender As Object, e As EventArgs) Handles tick.Tick
        Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso (f.Modal OrElse Modeless.Contains(f.Name)) AndAlso Not handled.Contains(f))
        If top Is Nothing OrElse answers.Count = 0 Then Return
        handled.Add(top)
        ' Mono's MessageBox (MsgBox) paints its text, which it keeps in msgbox_text, instead of a Label.
        Dim boxText = top.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(top)
        Seen.Add(top.Text & ": " & String.Join(" | ", FindAll(Of Label)(top).Select(Function(l) l.Text)) & boxText)
        answers.Dequeue()(top)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tick.Stop()
        tick.Dispose()
    End Sub
End Class
