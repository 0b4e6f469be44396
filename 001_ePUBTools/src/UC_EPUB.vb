Imports System.Resources

''' <summary>
''' A page of the settings dialog for ePUB output: the constructor copies the SettingsDialog values
''' into the controls and sets their localized texts, and Element_Changed copies the controls back
''' on each change.
''' </summary>
Public Class UC_EPUB
    ''' <summary>
    ''' False while the constructor fills the controls, because each assignment raises the change
    ''' events; without it Element_Changed would copy half-loaded controls back into SettingsDialog.
    ''' </summary>
    Private Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_EPUB).Assembly)

        ' Neither DefaultStyleSheet nor GenStyle set means the own stylesheet in OwnStylesheet.
        rbStyleDefault.Checked = SettingsDialog.DefaultStyleSheet
        rbSSgenerate.Checked = SettingsDialog.GenStyle
        rbStyleOwn.Checked = Not (SettingsDialog.DefaultStyleSheet Or SettingsDialog.GenStyle)
        tbOwnStylesheet.Text = SettingsDialog.OwnStylesheet
        cbWhiteLines.Checked = SettingsDialog.WhiteLine
        cbFontStyles.Checked = SettingsDialog.FontInStyles

        ' The four split buttons each keep their own setting, so SettingsDialog holds four
        ' Booleans rather than one choice.
        rbSplitChap.Checked = SettingsDialog.ChapterSplit
        rbSplitMarker.Checked = SettingsDialog.MarkerSplit
        rbSigilSplit.Checked = SettingsDialog.SigilSplit
        rbNoSplit.Checked = SettingsDialog.NoSplit
        ' SplitChapter is the index of the heading level: 0 is h1, 5 is h6.
        cbSplitChapter.SelectedIndex = SettingsDialog.SplitChapter

        ' NotesLocation True puts the notes at the end of each chapter.
        rbEndOfChapter.Checked = SettingsDialog.NotesLocation
        ' Each pair of radio buttons comes from one Boolean, and only one button of each pair
        ' (rbEndOfChapter, rbDoctype, rbAssociated, rbePUB3) is read back.
        rbEndofBook.Checked = Not SettingsDialog.NotesLocation
        cbNotesinTable.Checked = SettingsDialog.NotesinTable
        rbDoctype.Checked = SettingsDialog.doctype
        rbNoDoctype.Checked = Not SettingsDialog.doctype

        cbOpenePUB.Checked = SettingsDialog.OpenePUB
        rbAssociated.Checked = SettingsDialog.OpenAssociated
        rbWithSelected.Checked = Not SettingsDialog.OpenAssociated
        tbOpenSelected.Text = SettingsDialog.OpenSelected
        cbCloseWord.Checked = SettingsDialog.CloseWord
        cbPrefill.Checked = SettingsDialog.PreFill
        cbAutomaticHTML.Checked = SettingsDialog.AutomaticHTML
        cbPrefOutput.Checked = SettingsDialog.PrefOutputDirBool
        tbPrefOutput.Text = SettingsDialog.PrefOutputDir
        ' The language names are the keys of Helper.LCID, as for the document language.
        cbePUBLang.Items.AddRange(Helper.LCID.Keys.ToArray())
        cbLangePUB.Checked = SettingsDialog.SetePUBLang
        cbePUBLang.Text = SettingsDialog.ePUBLang
        rbePUB3.Checked = SettingsDialog.ePUB3
        rbePUB2.Checked = Not SettingsDialog.ePUB3
        cbMathML.Checked = SettingsDialog.MathML
        ' filenamesuggest is the index of the suggested name: document name, Author - Title, Title - Author.
        cbFileName.SelectedIndex = SettingsDialog.filenamesuggest

        ' The resource keys equal the control names, except cbMathML, whose text comes from
        ' UseMathML; the strings follow the current UI culture.
        gbStyleSheet.Text = RM.GetString("gbStyleSheet")
        rbStyleDefault.Text = RM.GetString("rbStyleDefault")
        rbStyleOwn.Text = RM.GetString("rbStyleOwn")
        rbSSgenerate.Text = RM.GetString("rbSSgenerate")
        cbWhiteLines.Text = RM.GetString("cbWhiteLines")
        cbFontStyles.Text = RM.GetString("cbFontStyles")
        gbChapters.Text = RM.GetString("gbChapters")
        rbSplitChap.Text = RM.GetString("rbSplitChap")
        rbSplitMarker.Text = RM.GetString("rbSplitMarker")
        rbSigilSplit.Text = RM.GetString("rbSigilSplit")
        rbNoSplit.Text = RM.GetString("rbNoSplit")
        gbNotes.Text = RM.GetString("gbNotes")
        rbEndOfChapter.Text = RM.GetString("rbEndOfChapter")
        rbEndofBook.Text = RM.GetString("rbEndofBook")
        cbNotesinTable.Text = RM.GetString("cbNotesinTable")
        gbDocType.Text = RM.GetString("gbDocType")
        rbDoctype.Text = RM.GetString("rbDoctype")
        rbNoDoctype.Text = RM.GetString("rbNoDoctype")
        gbOpenePUB.Text = RM.GetString("gbOpenePUB")
        cbOpenePUB.Text = RM.GetString("cbOpenePUB")
        rbAssociated.Text = RM.GetString("rbAssociated")
        rbWithSelected.Text = RM.GetString("rbWithSelected")
        gbCloseWord.Text = RM.GetString("gbCloseWord")
        cbCloseWord.Text = RM.GetString("cbCloseWord")
        gbPrefill.Text = RM.GetString("gbPrefill")
        cbPrefill.Text = RM.GetString("cbPrefill")
        cbAutomaticHTML.Text = RM.GetString("cbAutomaticHTML")
        cbPrefOutput.Text = RM.GetString("cbPrefOutput")
        cbLangePUB.Text = RM.GetString("cbLangePUB")
        rbePUB2.Text = RM.GetString("rbePUB2")
        rbePUB3.Text = RM.GetString("rbePUB3")
        cbMathML.Text = RM.GetString("UseMathML")
        lblFileName.Text = RM.GetString("lblFileName")

        ' From here on every change event updates SettingsDialog.
        Preload = True
    End Sub

    ''' <summary>
    ''' Any change copies every control to SettingsDialog. A new control must be added both to the
    ''' Handles list and to this body.
    ''' </summary>
    Private Sub Element_Changed(sender As Object, e As EventArgs) Handles rbStyleDefault.CheckedChanged, rbStyleOwn.CheckedChanged, rbSSgenerate.CheckedChanged, tbOwnStylesheet.TextChanged, cbWhiteLines.CheckedChanged, cbFontStyles.CheckedChanged, _
        rbSplitChap.CheckedChanged, rbSplitMarker.CheckedChanged, rbSigilSplit.CheckedChanged, rbNoSplit.CheckedChanged, cbSplitChapter.SelectedIndexChanged, _
        rbEndOfChapter.CheckedChanged, cbNotesinTable.CheckedChanged, rbDoctype.CheckedChanged, cbOpenePUB.CheckedChanged, rbAssociated.CheckedChanged, tbOpenSelected.TextChanged, _
        cbCloseWord.CheckedChanged, cbPrefill.CheckedChanged, cbAutomaticHTML.CheckedChanged, cbPrefOutput.CheckedChanged, tbPrefOutput.TextChanged, _
        cbLangePUB.CheckedChanged, cbePUBLang.TextChanged, rbePUB3.CheckedChanged, cbMathML.CheckedChanged, cbFileName.SelectedIndexChanged
        ' Every call rewrites all values, not only the sender's, so it does not matter which event
        ' fired.
        If Preload Then
            SettingsDialog.DefaultStyleSheet = rbStyleDefault.Checked
            SettingsDialog.GenStyle = rbSSgenerate.Checked
            SettingsDialog.OwnStylesheet = tbOwnStylesheet.Text
            SettingsDialog.WhiteLine = cbWhiteLines.Checked
            SettingsDialog.FontInStyles = cbFontStyles.Checked
            SettingsDialog.ChapterSplit = rbSplitChap.Checked
            SettingsDialog.MarkerSplit = rbSplitMarker.Checked
            SettingsDialog.SigilSplit = rbSigilSplit.Checked
            SettingsDialog.NoSplit = rbNoSplit.Checked
            SettingsDialog.SplitChapter = cbSplitChapter.SelectedIndex
            ' rbEndofBook is not in the Handles list; when the pair switches, rbEndOfChapter also
            ' raises CheckedChanged and stores the new value, and the same holds for rbNoDoctype,
            ' rbWithSelected and rbePUB2.
            SettingsDialog.NotesLocation = rbEndOfChapter.Checked
            SettingsDialog.NotesinTable = cbNotesinTable.Checked
            SettingsDialog.doctype = rbDoctype.Checked
            SettingsDialog.OpenePUB = cbOpenePUB.Checked
            SettingsDialog.OpenAssociated = rbAssociated.Checked
            SettingsDialog.OpenSelected = tbOpenSelected.Text
            SettingsDialog.CloseWord = cbCloseWord.Checked
            SettingsDialog.PreFill = cbPrefill.Checked
            SettingsDialog.AutomaticHTML = cbAutomaticHTML.Checked
            SettingsDialog.PrefOutputDirBool = cbPrefOutput.Checked
            SettingsDialog.PrefOutputDir = tbPrefOutput.Text
            SettingsDialog.SetePUBLang = cbLangePUB.Checked
            SettingsDialog.ePUBLang = cbePUBLang.Text
            SettingsDialog.ePUB3 = rbePUB3.Checked
            SettingsDialog.MathML = cbMathML.Checked
            ' With no item selected SelectedIndex is -1, and that is the value stored.
            SettingsDialog.filenamesuggest = cbFileName.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the three browse buttons and tells them apart by sender.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnOwnStylesheet.Click, btnOpenSelected.Click, btnPrefOutput.Click
        If sender Is btnPrefOutput Then
            ' Only btnPrefOutput picks a folder; the other two pick a file.
            Dim fbd As New FolderBrowserDialog
            ' Cancel leaves the text box as it was.
            If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then tbPrefOutput.Text = fbd.SelectedPath
        Else
            Dim odlg As New OpenFileDialog
            ' Only the stylesheet browse is limited to CSS files; the tbOpenSelected browse has no
            ' filter.
            If sender Is btnOwnStylesheet Then odlg.Filter = "CSS|*.css"
            If odlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If sender Is btnOwnStylesheet Then
                    ' Setting Text raises TextChanged, so Element_Changed stores the chosen path
                    ' with no further code here.
                    tbOwnStylesheet.Text = odlg.FileName
                Else
                    tbOpenSelected.Text = odlg.FileName
                End If
            End If
        End If
    End Sub
End Class
