Option Strict On

Imports System.Resources
Public Class UC_tag
    Dim Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_search).Assembly)

        ' Each assignment fires Element_Changed. Without the Preload guard, setting cbBold first
        ' would store the still-unloaded italic and underline boxes as False.
        Me.cbBold.Checked = SettingsDialog.tagbold
        Me.cbItalic.Checked = SettingsDialog.tagitalic
        Me.cbUnderline.Checked = SettingsDialog.tagunderline

        Me.gbTagFormat.Text = RM.GetString("gbTagFormat")
        Me.cbBold.Text = RM.GetString("cbBold")
        Me.cbItalic.Text = RM.GetString("cbItalic")
        Me.cbUnderline.Text = RM.GetString("cbUnderline")

        ' We use preload to avoid the event getting triggered at loading time of the control
        ' preload will be changed when the control is fully loaded
        Preload = True
    End Sub

    ''' <summary>
    ''' All three flags are stored on every change, so the settings always match the checkboxes.
    ''' </summary>
    Private Sub Element_Changed(sender As System.Object, e As System.EventArgs) Handles cbUnderline.CheckedChanged, cbItalic.CheckedChanged, cbBold.CheckedChanged
        If Preload Then
            SettingsDialog.tagitalic = Me.cbItalic.Checked
            SettingsDialog.tagbold = Me.cbBold.Checked
            SettingsDialog.tagunderline = Me.cbUnderline.Checked
        End If

    End Sub
End Class
