' A spell-checking settings panel that takes its captions from the ePUBTools.stringcol resources
' and fills the font, Hunspell language and custom dictionary lists. It then copies each control
' change straight into SettingsDialog properties or into Word's spelling options. The constructor
' loads the stored settings into the controls before it sets Preload to True, and every change
' handler checks Preload, so the assignments made during loading are not written back. Custom
' dictionaries are gathered in CustomDic, keyed by full path, and the Edit and Add buttons map the
' selected display name back to its paths.
Imports System.IO
Imports Dordara.TDialog

Public Class UC_spelling
    ''' <summary>
    ''' Stays False until the constructor has copied every stored setting into the controls;
    ''' handlers ignore events raised while it is False.
    ''' </summary>
    Private Preload As Boolean = False
    ''' <summary>
    ''' Shared across instances; GetFontNames copies its contents only when a panel is constructed,
    ''' so later additions do not reach an existing panel.
    ''' </summary>
    Public Shared FontNames As New List(Of String)
    ''' <summary>
    ''' Maps a full dictionary path to its file name without extension, ordered by path under a
    ''' current-culture comparer. Two paths with the same file name give two identical entries in
    ''' the combo box.
    ''' </summary>
    Public CustomDic As New SortedDictionary(Of String, String)(System.StringComparer.CurrentCulture)
    Private UserDicDirW As String
    Public Sub New()
        InitializeComponent()
        Dim strings As New Resources.ResourceManager("ePUBTools.stringcol", GetType(UC_spelling).Assembly)
        cbFontName.Text = strings.GetString("cbFontName")
        lblFont.Text = strings.GetString("lblFont")
        lblFontSize.Text = strings.GetString("lblFontSize")
        lblExample.Text = strings.GetString("lblExample")
        gbEngine.Text = strings.GetString("gbEngine")
        gbFont.Text = strings.GetString("gbFont")
        rbWordEngine.Text = strings.GetString("rbWordEngine")
        rbHunspell.Text = strings.GetString("rbHunspell")
        cbUseMono.Text = strings.GetString("cbUseMono")
        lblCustomDic.Text = strings.GetString("lblCustomDic")
        btnAddCustomToWord.Text = strings.GetString("btnAddCustomToWord")
        cbSpellingIgnoreUppercase.Text = strings.GetString("cbSpellingIgnoreUppercase")
        cbWordsWithNumbers.Text = strings.GetString("cbWordsWithNumbers")
        cbIgnoreInternet.Text = strings.GetString("cbIgnoreInternet")
        cbSkipConfirmation.Text = strings.GetString("cbSkipConfirmation")
        ' Needs Word to have an active custom dictionary, and this runs before any list is filled.
        UserDicDirW = wordapp.CustomDictionaries.ActiveCustomDictionary.Path & "\"
        GetFontNames()
        GetLanguages()
        GetCustomDics()
        ' SpellingEngine True means Word's checker and False means Hunspell.
        If SettingsDialog.SpellingEngine = True Then
            rbWordEngine.Checked = True
            rbHunspell.Checked = False
        Else
            rbWordEngine.Checked = False
            rbHunspell.Checked = True
        End If
        ' A stored language with no matching .dic file in LangDir leaves the combo box unselected.
        If cbHunspellLang.Items.Contains(SettingsDialog.SpellingLang) = True Then
            cbHunspellLang.SelectedItem = SettingsDialog.SpellingLang
        End If
        cbUseMono.Checked = SettingsDialog.UseMonoFont
        Dim sz As Single = CSng(SettingsDialog.MonoFontSize)
        If sz >= 8 And sz <= 16 Then
            ' Inverse of the slider mapping in trackFontSize_ValueChanged. For example, size 12.5
            ' gives (12.5 - 8) * 4 = 18. Sizes outside 8 to 16 fail the test above, which leaves
            ' the slider at its designer value and the size box empty.
            trackFontSize.Value = CInt((sz - 8) * 4)
            tbFontSize.Text = CType(sz, String)
        End If
        cbFontName.SelectedItem = SettingsDialog.MonoFont
        cbSpellingIgnoreUppercase.Checked = Globals.ThisAddIn.Application.Options.IgnoreUppercase
        cbWordsWithNumbers.Checked = Globals.ThisAddIn.Application.Options.IgnoreMixedDigits
        cbIgnoreInternet.Checked = Globals.ThisAddIn.Application.Options.IgnoreInternetAndFileAddresses
        cbSkipConfirmation.Checked = SettingsDialog.SkipSpellingReplace
        ' From here on, handlers write back. ShowExample does not check Preload, so it is called
        ' once to apply the stored font, because the SelectedValueChanged raised while loading was
        ' ignored.
        Preload = True
        ShowExample()
    End Sub

    Private Sub trackFontSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackFontSize.ValueChanged
        If Preload = True Then
            Dim selectedSize As Single = 0
            ' The division is floating-point, so quarter-point steps survive; for example, slider
            ' value 18 gives 18 / 4 + 8 = 12.5 points.
            selectedSize = CSng((trackFontSize.Value / 4) + 8)
            tbFontSize.Text = CType(selectedSize, String)
            ' The size is stored as text, and the constructor converts it back with CSng.
            SettingsDialog.MonoFontSize = CType(selectedSize, String)
            ShowExample()
        End If
    End Sub

    Private Sub GetFontNames()
        cbFontName.BeginUpdate()
        For Each font As String In FontNames
            cbFontName.Items.Add(font)
        Next
        cbFontName.EndUpdate()
    End Sub

    Private Sub ShowExample()
        Dim selectedSize As Single = 0
        selectedSize = CSng((trackFontSize.Value / 4) + 8)
        Dim selectedFont As String = ""
        selectedFont = CStr(cbFontName.SelectedItem)
        ' With no font selected, CStr gives Nothing, which VB compares as equal to an empty
        ' string, so the label keeps its previous font.
        If selectedFont <> "" And selectedSize >= 8 And selectedSize <= 16 Then
            Dim myFont As New Font(selectedFont, selectedSize, FontStyle.Regular)
            lblExample.Font = myFont
        End If
    End Sub

    ''' <summary>
    ''' Shared by both combo boxes, so both settings are saved again whenever either one changes,
    ''' each only when it has a selection.
    ''' </summary>
    Private Sub Combobox_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFontName.SelectedValueChanged, cbHunspellLang.SelectedValueChanged
        If Preload = True Then
            If cbFontName.SelectedItem IsNot Nothing Then SettingsDialog.MonoFont = cbFontName.SelectedItem.ToString
            ShowExample()
            If cbHunspellLang.SelectedItem IsNot Nothing Then SettingsDialog.SpellingLang = cbHunspellLang.SelectedItem.ToString
        End If
    End Sub

    ''' <summary>
    ''' One handler serves five check boxes and writes all five values every time. The three Word
    ''' options change the running Word application's settings directly.
    ''' </summary>
    Private Sub cbUseMono_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUseMono.CheckedChanged, cbSpellingIgnoreUppercase.CheckedChanged, cbWordsWithNumbers.CheckedChanged, cbIgnoreInternet.CheckedChanged, cbSkipConfirmation.CheckedChanged
        If Preload = True Then
            SettingsDialog.UseMonoFont = cbUseMono.Checked
            SettingsDialog.SkipSpellingReplace = cbSkipConfirmation.Checked
            Globals.ThisAddIn.Application.Options.IgnoreUppercase = cbSpellingIgnoreUppercase.Checked
            Globals.ThisAddIn.Application.Options.IgnoreMixedDigits = cbWordsWithNumbers.Checked
            Globals.ThisAddIn.Application.Options.IgnoreInternetAndFileAddresses = cbIgnoreInternet.Checked
        End If
    End Sub

    ''' <summary>
    ''' Unchecking one button also raises this handler. Setting rbHunspell keeps the pair opposite,
    ''' and the re-entry it causes ends with the same values.
    ''' </summary>
    Private Sub Radiobuttons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWordEngine.CheckedChanged, rbHunspell.CheckedChanged
        If Preload = True Then
            If rbWordEngine.Checked = True Then
                SettingsDialog.SpellingEngine = True
                rbHunspell.Checked = False
            Else
                SettingsDialog.SpellingEngine = False
                rbHunspell.Checked = True
            End If
        End If
    End Sub

    Public Sub GetLanguages()
        ' Only an extension of exactly ".dic" counts, compared case-sensitively. For example,
        ' en_US.dic is listed as "en_US".
        Dim files() As String = Directory.GetFiles(LangDir)
        Dim langfile As String
        For Each langfile In files
            If Path.GetExtension(langfile) = ".dic" Then
                cbHunspellLang.Items.Add(Path.GetFileNameWithoutExtension(langfile))
            End If
        Next
    End Sub

    Private Sub cbCustomDic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCustomDic.SelectedIndexChanged
        If Preload Then
            ' Stores the display name rather than the path; GetCustomDics reselects the entry by
            ' that name.
            SettingsDialog.UserDic = cbCustomDic.SelectedItem.ToString
        End If
    End Sub

    Public Sub GetCustomDics()
        ' Both are cleared so that a repeated call, as after creating a dictionary, rebuilds the
        ' list from scratch.
        CustomDic.Clear()
        cbCustomDic.Items.Clear()
        Dim FullLoc As String
        For Each doc As Microsoft.Office.Interop.Word.Dictionary In wordapp.CustomDictionaries
            FullLoc = doc.Path & "\" & doc.Name
            ' Word's registered dictionaries come first, and here the extension test ignores case.
            If Path.GetExtension(doc.Name).ToLower = ".dic" Then
                CustomDic.Add(FullLoc, Path.GetFileNameWithoutExtension(doc.Name))
            End If
        Next
        Dim docFiles() As String = Directory.GetFiles(UserDicDirH)
        Dim docfile As String
        For Each docfile In docFiles
            ' Files in UserDicDirH are skipped when the same path string is already a key. The
            ' comparer is culture-aware and case-sensitive, so a path spelled in a different case
            ' is listed again.
            If Path.GetExtension(docfile).ToLower = ".dic" And Not CustomDic.ContainsKey(docfile) Then
                CustomDic.Add(docfile, Path.GetFileNameWithoutExtension(docfile))
            End If
        Next
        cbCustomDic.BeginUpdate()
        ' Values come out in path order, not in display-name order.
        For Each dic As String In CustomDic.Values
            cbCustomDic.Items.Add(dic)
        Next
        cbCustomDic.EndUpdate()
        If cbCustomDic.Items.Contains(SettingsDialog.UserDic) Then cbCustomDic.SelectedItem = SettingsDialog.UserDic
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        For Each key As String In CustomDic.Keys
            ' Finds paths by display name, so every path that shares the selected name is opened
            ' in turn.
            If CustomDic(key) = cbCustomDic.SelectedItem Then
                forms.showEL1(key)
            End If
        Next
    End Sub

    Private Sub btnAddCustomToWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCustomToWord.Click
        Dim strings As New Resources.ResourceManager("ePUBTools.stringcol", GetType(UC_spelling).Assembly)
        For Each key As String In CustomDic.Keys
            If CustomDic(key) = cbCustomDic.SelectedItem Then
                ' Registers each matching path with Word and shows one confirmation per path.
                wordapp.CustomDictionaries.Add(key)
                TDialog.Show(strings.GetString("CustomDicAdded"), strings.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Next
    End Sub

    Private Sub btnCreateCustomDic_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateCustomDic.Click
        ' Rebuilds the list afterwards so that a dictionary file newly placed in UserDicDirH
        ' appears.
        forms.showACD()
        GetCustomDics()
    End Sub
End Class
