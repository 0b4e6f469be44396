' Shows the HTML conversion options held in SettingsDialog and writes edits straight back to them.
' The constructor fills each control from its SettingsDialog value, sets the localized captions,
' and only then turns on Preload. From that point, a change in any control makes Element_Changed
' copy every control's current state back.
Imports System.Resources

Public Class UC_HTML
    ''' <summary>
    ''' Stays False while the constructor loads values, because setting Checked or Text there raises
    ''' the change events. Without this guard, the first event would write the still-default states
    ''' of controls not yet loaded over their saved settings.
    ''' </summary>
    Private Preload As Boolean = False

    'NOTE that the settingsdialog waggles with the controls!

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Requires to include 'ePUBTools.stringcol' to all projects!
        Dim msgset As New ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)

        ' Add any initialization after the InitializeComponent() call.
        chkBold.Checked = SettingsDialog.remBold
        chkUnderline.Checked = SettingsDialog.remUnderline
        cbRightAlign.Checked = SettingsDialog.RightAlign
        chkStyles.Checked = SettingsDialog.ownStyles
        cbBookmark.Checked = SettingsDialog.remBook
        chkScaps.Checked = SettingsDialog.chkScaps
        tbScaps.Text = SettingsDialog.StyleScaps
        tbStylesheet.Text = SettingsDialog.nameStylesheet
        ' SelectedIndex accepts only -1 or the index of an existing item, so NoteNumbering must
        ' fit the items cbNoteRef holds after InitializeComponent.
        cbNoteRef.SelectedIndex = SettingsDialog.NoteNumbering
        chkSaveOther.Checked = SettingsDialog.SaveOther
        cbEMSTRONG.Checked = SettingsDialog.UseEMSTRONG
        cbEquationsSVG.Checked = SettingsDialog.StoreEquationsSVG
        cbIgnoreCheck.Checked = SettingsDialog.IgnoreCheck
        cbHiddenText.Checked = SettingsDialog.RemoveHiddenText

        ' Add language calls
        chkBold.Text = msgset.GetString("chkBold")
        chkUnderline.Text = msgset.GetString("chkUnderline")
        cbRightAlign.Text = msgset.GetString("cbRightAlign")
        chkStyles.Text = msgset.GetString("chkStyles")
        cbBookmark.Text = msgset.GetString("cbBookmark")
        chkScaps.Text = msgset.GetString("chkScaps")
        lblStylesheet.Text = msgset.GetString("lblStylesheet")
        lblEndnote.Text = msgset.GetString("lblEndnote")
        chkSaveOther.Text = msgset.GetString("chkSaveOther")
        cbEMSTRONG.Text = msgset.GetString("cbEMSTRONG")
        cbEquationsSVG.Text = msgset.GetString("cbEquationsSVG")
        cbIgnoreCheck.Text = msgset.GetString("cbIgnoreCheck")
        ' The resource key here differs from the control name. GetString returns Nothing for a
        ' missing key, which leaves the caption empty.
        cbHiddenText.Text = msgset.GetString("cbRemoveHiddenText")

        Preload = True

    End Sub

    Private Sub Element_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles chkBold.CheckedChanged, chkUnderline.CheckedChanged, cbRightAlign.CheckedChanged, chkStyles.CheckedChanged, cbBookmark.CheckedChanged, tbStylesheet.TextChanged, tbScaps.TextChanged, chkScaps.CheckedChanged, cbNoteRef.SelectedIndexChanged, chkSaveOther.CheckedChanged, cbEMSTRONG.CheckedChanged, cbEquationsSVG.CheckedChanged, cbIgnoreCheck.CheckedChanged, cbHiddenText.CheckedChanged
        ' All fields are rewritten together, so which control raised the event does not matter.
        If Preload Then
            SettingsDialog.remBold = chkBold.Checked
            SettingsDialog.remUnderline = chkUnderline.Checked
            SettingsDialog.ownStyles = chkStyles.Checked
            SettingsDialog.RightAlign = cbRightAlign.Checked
            SettingsDialog.remBook = cbBookmark.Checked
            SettingsDialog.chkScaps = chkScaps.Checked
            SettingsDialog.StyleScaps = tbScaps.Text
            SettingsDialog.nameStylesheet = tbStylesheet.Text
            SettingsDialog.NoteNumbering = cbNoteRef.SelectedIndex
            SettingsDialog.SaveOther = chkSaveOther.Checked
            SettingsDialog.UseEMSTRONG = cbEMSTRONG.Checked
            SettingsDialog.StoreEquationsSVG = cbEquationsSVG.Checked
            SettingsDialog.IgnoreCheck = cbIgnoreCheck.Checked
            SettingsDialog.RemoveHiddenText = cbHiddenText.Checked
        End If
    End Sub
End Class
