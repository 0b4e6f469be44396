''' <summary>
''' A user control for the mark settings: the mark tag text, the mark colour and a list of XML mark
''' files. It reads its starting values from SettingsDialog and writes each change straight back
''' there. The list box is bound to the "MarkFiles" table of SettingsDialog.MarkSet, so adding or
''' removing a file edits that shared table directly. Files must pass Validate_XML.ValidateMark
''' before they are added or opened for editing.
''' </summary>
Public Class UC_mark
    ''' <summary>
    ''' Stays False until the constructor has filled the controls, so the TextChanged event raised
    ''' by loading the saved tag is not written back.
    ''' </summary>
    Dim Preload As Boolean = False
    Dim CurrentDoc As String
    Dim RM As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(UC_mark).Assembly)
    Private _markfiles As DataTable

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        lblMark.Text = RM.GetString("lblMark")
        tbMarkTag.Text = SettingsDialog.MarkTag
        lblMarkTag.Text = RM.GetString("lblMarkTag")
        btnMarkColor.Text = RM.GetString("btnMarkColor")
        PictureBox1.BackColor = Helper.ConvertWdColorToSystemColor(Helper.WordKleuren(SettingsDialog.MarkColor))

        _markfiles = SettingsDialog.MarkSet.Tables("MarkFiles")

        ' Rows added to or removed from the table show up in the list through this binding, with
        ' the "File" column as the visible text.
        lbMarkFiles.DataSource = _markfiles
        lbMarkFiles.DisplayMember = "File"

        Preload = True
        SettingsDialog.MarkTag = tbMarkTag.Text

    End Sub

    Private Sub btnEditDoc_Click(sender As System.Object, e As System.EventArgs) Handles btnEditDoc.Click
        Dim Filename As String = String.Empty
        ' Editing needs exactly one selected file; with none selected the click does nothing.
        If lbMarkFiles.SelectedItems.Count = 1 Then
            Filename = TryCast(lbMarkFiles.SelectedItem, DataRowView).Item("File").ToString
        Else
            Exit Sub
        End If

        If Not Validate_XML.CheckTempFile(Filename) Then
            Exit Sub
        End If

        If Not Filename = "" And System.IO.File.Exists(Filename) Then
            Dim valid As String = Validate_XML.ValidateMark(Filename)
            ' ValidateMark returns the text "Valid" on success; any other result is shown to the
            ' user under the NoValidate message.
            If Not valid = "Valid" Then
                Global.Dordara.TDialog.TDialog.Show(RM.GetString("NoValidate") + vbCrLf + valid, RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            forms.callME1(Filename)
        Else
            Global.Dordara.TDialog.TDialog.Show(RM.GetString("replacedocnotexist"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub btnMarkColor_Click(sender As System.Object, e As System.EventArgs) Handles btnMarkColor.Click
        Dim CC As New myCC1
        Dim KleurNaam As String = ""
        CC.ShowDialog()
        ' The chosen name is the key passed to Helper.WordKleuren for both the preview colour and
        ' the saved MarkColor.
        KleurNaam = CC.Kleur
        CC.Dispose()
        PictureBox1.BackColor = Helper.ConvertWdColorToSystemColor(Helper.WordKleuren(KleurNaam))
        SettingsDialog.MarkColor = KleurNaam
    End Sub

    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Dim odlg As New OpenFileDialog

        With odlg
            .Filter = "XML File|*.xml"
            .Title = RM.GetString("SelMark")
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .FilterIndex = 2
            .CheckFileExists = True
        End With
        Dim result As System.Windows.Forms.DialogResult = odlg.ShowDialog(Me)
        If result = Windows.Forms.DialogResult.OK Then
            Dim valid As String = Validate_XML.ValidateMark(odlg.FileName)
            If Not valid = "Valid" Then
                Global.Dordara.TDialog.TDialog.Show(RM.GetString("NoValidate") + vbCrLf + valid, RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The path goes into the table's first column; nothing stops the same file from being
            ' added twice.
            _markfiles.Rows.Add(odlg.FileName)

        End If

    End Sub

    Private Sub tbMarkTag_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbMarkTag.TextChanged
        If Preload Then SettingsDialog.MarkTag = tbMarkTag.Text
    End Sub

    Private Sub btnRemove_Click(sender As System.Object, e As System.EventArgs) Handles btnRemove.Click
        Dim selectedavail As DataRowView = TryCast(lbMarkFiles.SelectedItem, DataRowView)
        If selectedavail Is Nothing Then Exit Sub
        ' Removes the row from the shared settings table itself, not just from the list display.
        _markfiles.Rows.Remove(selectedavail.Row)

    End Sub
End Class
