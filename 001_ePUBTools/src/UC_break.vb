' Settings panel that shows the break options held in SettingsDialog, labels its controls from the
' ePUBTools.stringcol resources, and copies each later edit back to SettingsDialog. Preload stays
' False until the constructor finishes, so the handler ignores the change events raised while the
' controls are first filled.
Imports System.Resources

Public Class UC_break

    Dim Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim rmStr As New Resources.ResourceManager("ePUBTools.stringcol", _
                                                       GetType(UC_break).Assembly)

        If SettingsDialog.InsertBreak = True Then
            rbBefore.Checked = True
        Else
            rbAfter.Checked = True
        End If

        tbSplitMarker.Text = SettingsDialog.SplitMarker
        tbTag.Text = SettingsDialog.scTag

        gbInsBreak.Text = rmStr.GetString("gbInsBreak")
        rbAfter.Text = rmStr.GetString("rbAfter")
        rbBefore.Text = rmStr.GetString("rbBefore")
        lblChapBreak.Text = rmStr.GetString("lblChapBreak")
        lblScBreak.Text = rmStr.GetString("lblScBreak")

        ' Set last: from here on, any radio or text change writes all three values to
        ' SettingsDialog.
        Preload = True

    End Sub

    Private Sub Element_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        rbAfter.CheckedChanged, rbBefore.CheckedChanged, _
        tbSplitMarker.TextChanged, tbTag.TextChanged
        If Preload = True Then
            ' Only the Before choice maps to True; the After state writes False.
            If rbBefore.Checked = True Then
                SettingsDialog.InsertBreak = True
            Else
                SettingsDialog.InsertBreak = False
            End If
            SettingsDialog.SplitMarker = tbSplitMarker.Text
            SettingsDialog.scTag = tbTag.Text
        End If
    End Sub


End Class
