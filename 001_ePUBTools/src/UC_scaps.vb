Imports System.Resources

Public Class UC_scaps
    ''' <summary>
    ''' False while the constructor loads the saved values into the controls, so the change events
    ''' those loads raise do not write a half-loaded state back; it turns True as the constructor's
    ''' last step.
    ''' </summary>
    Private Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_scaps).Assembly)

        ' 0 means the default of 3 capitals (add_tools.check_smallcaps).
        nudMinChar.Value = SettingsDialog.scapsnum
        cbAutoSCList.Checked = SettingsDialog.autoSC
        cbSCIgnore.Checked = SettingsDialog.ignoreSC

        gbSmallCaps.Text = RM.GetString("gbSmallCaps")
        lblMinChar.Text = RM.GetString("lblMinChar")
        cbAutoSCList.Text = RM.GetString("cbAutoSCList")
        cbSCIgnore.Text = RM.GetString("cbSCIgnore")
        btnEditSmallcaps.Text = RM.GetString("btnEditSmallcaps")

        Preload = True
    End Sub

    ''' <summary>
    ''' Once loading is done, a change in any of the three controls writes all three back to the
    ''' SettingsDialog fields at once, with the decimal count stored as an Integer.
    ''' </summary>
    Private Sub Element_Changed(sender As Object, e As EventArgs) Handles nudMinChar.ValueChanged, cbAutoSCList.CheckedChanged, cbSCIgnore.CheckedChanged
        If Preload Then
            SettingsDialog.scapsnum = CInt(nudMinChar.Value)
            SettingsDialog.autoSC = cbAutoSCList.Checked
            SettingsDialog.ignoreSC = cbSCIgnore.Checked
        End If
    End Sub

    Private Sub btnEditSmallcaps_Click(sender As Object, e As EventArgs) Handles btnEditSmallcaps.Click
        forms.showEL1(Helper.SmallCapsFile)
    End Sub
End Class
