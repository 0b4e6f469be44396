' Finds and fixes misspelled words in the active Word document. The text is copied out through the
' clipboard, split into words and counted, and the words that the chosen engine rejects are
' listed. The engine is Hunspell when it is configured and its .aff and .dic files exist,
' otherwise Word. Selecting a listed word finds it in Word and fills the suggestions. Replace,
' Ignore, Add to dictionary and Exclude then change the document or the in-memory lists and drop
' the word from the list. The constructor must finish before PreLoad lets the checkbox and combo
' handlers rebuild anything, and Exit writes the user dictionary and any new exclusions back to
' disk with .bck copies.
Imports System.IO
Imports Dordara.TDialog

Public Class frmCS1
    ''' <summary>
    ''' Folder of Word's active custom dictionary, with a trailing backslash. It must be set before
    ''' CheckExclusion builds ExcludeFile from it, and GetUserDic uses it for the custom.dic
    ''' fallback.
    ''' </summary>
    Private UserDicDirW As String
    ''' <summary>
    ''' These two flags are read once, when the form instance is created, so a later change to
    ''' SpellingLang has no effect until a new form is made. Hunspell is used only when both flags
    ''' are true and SpellingEngine is false, and that same test is repeated in New,
    ''' load_dictionary2 and GetSuggestions.
    ''' </summary>
    Private HunspellLangFileExist As Boolean = System.IO.File.Exists(Helper.LangDir & ConfigOpt.GetString("SpellingLang") & ".dic")
    Private HunspellAffixFileExist As Boolean = System.IO.File.Exists(Helper.LangDir & ConfigOpt.GetString("SpellingLang") & ".aff")
    Private UserDic As List(Of String)
    Private CurrentDic As String
    ''' <summary>
    ''' Holds the misspelled words and their counts, which is the default list view. It is rebuilt
    ''' by load_dictionary2, shrinks as words are replaced, ignored or added, and grows through
    ''' AddToExclude.
    ''' </summary>
    Private WordCount As SortedDictionary(Of String, Integer) 'Dictionary of start words and occurences
    ''' <summary>
    ''' Every counted word with its number of occurrences. When case-insensitive, the keys are
    ''' lowercase because GetWords lowercases them.
    ''' </summary>
    Private AllWords As SortedDictionary(Of String, Integer)
    ''' <summary>
    ''' Maps each dictionary's full path to its file name without extension. The combo shows the
    ''' values, and selection maps a value back to a path.
    ''' </summary>
    Private CustomDic As SortedDictionary(Of String, String)
    ''' <summary>
    ''' Words removed from Hunspell's dictionary each time the engine is created, so they are
    ''' reported as errors. They are written to ExcludeFile on exit only when ExclusionAdded is set.
    ''' </summary>
    Private ExcludeWords As New List(Of String)
    ''' <summary>
    ''' Words skipped by the spelling pass in load_dictionary2 for the rest of the session. They
    ''' only reach disk briefly while btnEditIgnore_Click lets the user edit them.
    ''' </summary>
    Private IgnoreWords As New List(Of String)

    ''' <summary>
    ''' True shows WordCount (the errors) and False shows AllWords. cbAllWords toggles it, and
    ''' SaveList exports whichever set it selects.
    ''' </summary>
    Private selection As Boolean = True
    ''' <summary>
    ''' Chooses the grouping (GetWordsCS or GetWords), Word's MatchCase in Find and Replace, and
    ''' whether the filter text is lowercased.
    ''' </summary>
    Private CaseSensitive As Boolean = True
    Private hunspell As NHunspell.Hunspell
    ''' <summary>
    ''' Stays false until the constructor ends, so the change handlers fired while controls are
    ''' being set up (cbCaseSensitive.Checked, cbUserDic.SelectedItem in FillUserDic) neither save
    ''' files nor rebuild lists.
    ''' </summary>
    Private PreLoad As Boolean = False
    Private Context As ContextMenuStrip
    ''' <summary>
    ''' Copies of Word's proofing options. Each is read in New and again on exit, and they decide
    ''' which words load_dictionary2 drops.
    ''' </summary>
    Private SpellingIgnoreUppercase As Boolean
    Private WordsWithNumbers As Boolean
    Private IgnoreInternet As Boolean

    Private langUI As System.Globalization.CultureInfo
    ''' <summary>
    ''' The last mouse click position in the list's client coordinates. RightClick shows its menu
    ''' only when the focused item's bounds contain this point. While it is still empty, the Apps
    ''' key does nothing.
    ''' </summary>
    Private SelectedWord As Point
    Private ExcludeFile As String
    Private ExclusionAdded As Boolean = False
    ''' <summary>
    ''' Gives single-key shortcuts for the buttons, with a different letter set for a Dutch UI.
    ''' keyData includes modifier flags, so Ctrl or Alt with a letter matches no case. Every path
    ''' returns False, so normal key processing still follows. While a text box has focus, no
    ''' shortcut runs, so typing there is not intercepted.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As Message, keyData As Keys) As Boolean
        If tbManualCorrection.Focused = True Or tbFilter.Focused = True Then
            Return False
        End If
        Select Case langUI.TwoLetterISOLanguageName ' twee letter code
            Case "nl"
                Select Case keyData

                    Case Keys.Apps 'N rechts
                        If Not SelectedWord.IsEmpty Then ' only if something in listview is selected
                            RightClick()
                        End If
                    Case Keys.N 'Ignore
                        btnIgnore.PerformClick()
                    Case Keys.I 'Find Next
                        btnFindNext.PerformClick()
                    Case Keys.V 'Replace
                        btnReplace.PerformClick()
                    Case Keys.O 'undo
                        btnUndo.PerformClick()
                    Case Keys.A 'exit
                        btnExit.PerformClick()
                    Case Keys.T 'AddToDic
                        btnAddToDic.PerformClick()
                End Select
            Case Else
                Select Case keyData

                    Case Keys.Apps 'N rechts
                        If Not SelectedWord.IsEmpty Then ' only if something in listview is selected
                            RightClick()
                        End If
                    Case Keys.I 'Ignore
                        btnIgnore.PerformClick()
                    Case Keys.N 'Find Next
                        btnFindNext.PerformClick()
                    Case Keys.R 'Replace
                        btnReplace.PerformClick()
                    Case Keys.U 'undo
                        btnUndo.PerformClick()
                    Case Keys.X 'exit
                        btnExit.PerformClick()
                    Case Keys.A 'AddToDic
                        btnAddToDic.PerformClick()
                End Select
        End Select
        Return False
    End Function
    ''' <summary>
    ''' The order matters here. The UI culture is set before InitializeComponent and before any
    ''' resource lookup so that localized text follows it. Word's options are captured next.
    ''' CheckExclusion runs before Hunspell is created so that the excluded words can be removed
    ''' from the fresh dictionary. FillUserDic runs before GetUserDic, which searches CustomDic and
    ''' adds the user words to the Hunspell instance created just before.
    ''' </summary>
    Public Sub New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        'Override the the thread UI if custom language is set
        If Not ConfigOpt.GetString("UILang") = "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        langUI = System.Threading.Thread.CurrentThread.CurrentUICulture
        InitializeComponent()
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        SpellingIgnoreUppercase = Helper.wordapp.Options.IgnoreUppercase
        WordsWithNumbers = Helper.wordapp.Options.IgnoreMixedDigits
        IgnoreInternet = Helper.wordapp.Options.IgnoreInternetAndFileAddresses

        lblSpellingEngine.Text = rm.GetString("UsingWordspelling")
        ' The exclusion file path and the custom.dic fallback are both built from this folder, so
        ' it must be read before CheckExclusion.
        UserDicDirW = Helper.wordapp.CustomDictionaries.ActiveCustomDictionary.Path & "\"
        CheckExclusion()
        ' When this test fails, hunspell stays Nothing and the label keeps the Word text. Later
        ' code uses that Nothing to decide whether to feed or rebuild Hunspell.
        If ConfigOpt.GetBool("SpellingEngine") = False And HunspellLangFileExist = True And HunspellAffixFileExist = True Then
            Helper.LogAppEvent("Using Hunspell as spelling engine", True)
            lblSpellingEngine.Text = rm.GetString("UsingHunspell")
            hunspell = New NHunspell.Hunspell(Helper.LangDir & ConfigOpt.GetString("SpellingLang") & ".aff", Helper.LangDir & ConfigOpt.GetString("SpellingLang") & ".dic")
            For Each dicword In ExcludeWords
                hunspell.Remove(dicword)
            Next
        End If

        ' For German settings the keys compare by UTF-16 code values. Otherwise they follow
        ' current-culture rules, which also decide which two spellings count as the same key when
        ' words are added.
        If ConfigOpt.GetString("SpellingLang").Contains("de_DE") Then
            WordCount = New SortedDictionary(Of String, Integer)(StringComparer.Ordinal)
            AllWords = New SortedDictionary(Of String, Integer)(StringComparer.Ordinal)
            CustomDic = New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        Else
            WordCount = New SortedDictionary(Of String, Integer)(StringComparer.CurrentCulture)
            AllWords = New SortedDictionary(Of String, Integer)(StringComparer.CurrentCulture)
            CustomDic = New SortedDictionary(Of String, String)(StringComparer.CurrentCulture)
        End If
        FillUserDic()

        UserDic = GetUserDic()
        ' Setting Checked fires cbCaseSensitive_CheckedChanged, which does nothing here because
        ' PreLoad is still false.
        cbCaseSensitive.Checked = CaseSensitive


        PreLoad = True
    End Sub

    ''' <summary>
    ''' Copies CurrentDic to a .bck file, overwriting any older one, then rewrites it as UTF-16 with
    ''' one UserDic word per line. The exclusion file is rewritten the same way, but only if
    ''' AddToExclude ran this session. The Word proofing options are read again at the end.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        'Save changes to file and close form.
        Dim oldFile As String
        forms.closeCS1()
        If Not hunspell Is Nothing Then hunspell.Dispose()
        oldFile = CurrentDic
        System.IO.File.Copy(oldFile, IO.Path.ChangeExtension(oldFile, ".bck"), True)    'bck is No Valid Extension
        Dim writer As New StreamWriter(oldFile, False, System.Text.Encoding.Unicode)
        For Each dicword In UserDic
            writer.WriteLine(dicword)
        Next
        writer.Close()
        If ExclusionAdded = True Then
            Dim newfile As String = ExcludeFile
            If System.IO.File.Exists(newfile) Then System.IO.File.Copy(newfile, IO.Path.ChangeExtension(newfile, ".bck"), True)    'bck is No Valid Extension
            Dim Schrijver As New StreamWriter(newfile, False, System.Text.Encoding.Unicode)
            For Each Letter As String In ExcludeWords
                Schrijver.WriteLine(Letter)
            Next
            Schrijver.Close()
        End If
        SpellingIgnoreUppercase = Helper.wordapp.Options.IgnoreUppercase
        WordsWithNumbers = Helper.wordapp.Options.IgnoreMixedDigits
        IgnoreInternet = Helper.wordapp.Options.IgnoreInternetAndFileAddresses
    End Sub

    ''' <summary>
    ''' The saved position is clamped into the working area. For example, with CS1x=5000, a right
    ''' edge of 1920 and a width of 600, x becomes Max(0, Min(5000, 1320)) = 1320. After the
    ''' captions are localized, clicking Refresh builds the first word list.
    ''' </summary>
    Private Sub frmCS1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        ConfigOpt.Initialize(Helper.cfgFileName)

        Dim scr As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.Location = New System.Drawing.Point(Math.Max(scr.Left, Math.Min(ConfigOpt.GetInteger("CS1x"), scr.Right - Me.Width)), Math.Max(scr.Top, Math.Min(ConfigOpt.GetInteger("CS1y"), scr.Bottom - Me.Height)))
        btnFindNext.Text = rm.GetString("btnFindNext")
        btnReplace.Text = rm.GetString("btnReplace")
        btnExit.Text = rm.GetString("btnExit")
        btnIgnore.Text = rm.GetString("btnIgnore")
        lblManCor.Text = rm.GetString("lblManualCorr")
        lblSuggestion.Text = rm.GetString("lblSuggestion")
        lstWoord.Columns(0).Text = rm.GetString("lstWoord")
        lstWoord.Columns(1).Text = rm.GetString("lstAantal")
        cbAllWords.Text = rm.GetString("cbAllWords")
        lblFilter.Text = rm.GetString("lblFilter")
        cbCaseSensitive.Text = rm.GetString("cbCaseSensitive")
        btnUndo.Text = rm.GetString("btnUndo")
        lblUserDic.Text = rm.GetString("lblUserDic")
        btnAddToDic.Text = rm.GetString("btnAddToDic")
        btnRefresh.PerformClick()
    End Sub
    ''' <summary>
    ''' Splitting on whole-word matches gives one more piece than there are matches. For example, "a
    ''' cat, the cat" split on \bcat\b yields 3 pieces, so the result is 2. The find text is used as
    ''' a regex pattern as given.
    ''' </summary>
    Public Function StrCount(ByVal FullStory As String, ByVal find As String) As Integer
        Return System.Text.RegularExpressions.Regex.Split(FullStory, "\b" & find & "\b").Length - 1
    End Function
    ''' <summary>
    ''' Rebuilds the list view from WordCount or AllWords, keeping only keys that start with the
    ''' filter text. An empty filter keeps every key. In case-insensitive mode the filter is
    ''' lowercased to match the lowercase keys from GetWords. Items are gathered first and added in
    ''' one AddRange between BeginUpdate and EndUpdate, and the count column is shown as text.
    ''' </summary>
    Public Sub load_list()
        Dim fontName As String = ConfigOpt.GetString("MonoFont")
        ' The size is read as a string and converted implicitly to Single, so a non-numeric
        ' setting throws here.
        Dim Fontsize As Single = ConfigOpt.GetString("MonoFontSize")
        Dim _font As Font
        _font = New Font(fontName, Fontsize, FontStyle.Regular)
        Dim listViewItems = New List(Of ListViewItem)()
        lstWoord.Items.Clear()
        Dim sd As SortedDictionary(Of String, Integer)

        If selection Then
            sd = WordCount
        Else
            sd = AllWords
        End If
        Dim comp As String
        If CaseSensitive = False Then
            comp = tbFilter.Text.ToLower
        Else
            comp = tbFilter.Text
        End If
        For Each myKey As String In sd.Keys
            If myKey.StartsWith(comp) Then
                Dim lvi As New ListViewItem(New String() {myKey, sd(myKey)})
                If ConfigOpt.GetBool("UseMonoFont") Then
                    lvi.Font = _font
                End If
                listViewItems.Add(lvi)
            End If
        Next
        lstWoord.BeginUpdate()
        lstWoord.Items.AddRange(listViewItems.ToArray())
        lstWoord.EndUpdate()
        lstWoord.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub

    ''' <summary>
    ''' Fills the correction box and the suggestions for the first selected word, then moves Word's
    ''' cursor to the start of the document so that FindWord selects the word's first occurrence. An
    ''' empty selection, as happens while the list is being rebuilt, leaves everything unchanged.
    ''' </summary>
    Private Sub lstWoord_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstWoord.SelectedIndexChanged
        'show and find selected word
        'Fill suggestionsbox, clear lbsuggestions and add new suggestions.
        Dim selWoord As String = ""
        If Not lstWoord.SelectedIndices.Count = 0 Then
            selWoord = lstWoord.SelectedItems(0).Text
            tbManualCorrection.Text = selWoord
        Else
            Exit Sub
        End If
        Dim suggestions As List(Of String) = GetSuggestions(selWoord)
        lbSuggestions.Items.Clear()
        'Add new items in list.
        lbSuggestions.BeginUpdate()
        For Each suggestie As String In suggestions
            lbSuggestions.Items.Add(suggestie)
        Next
        lbSuggestions.EndUpdate()
        Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        FindWord(selWoord)
    End Sub
    ''' <summary>
    ''' Selects the next whole-word, literal occurrence in Word after the current selection. Wrap
    ''' continue means the search goes on from the top after the end. MatchCase follows
    ''' CaseSensitive, so in case-insensitive mode a lowercase key also finds capitalized forms.
    ''' </summary>
    Public Sub FindWord(ByVal selWoord As String)
        With Helper.wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = selWoord
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            If CaseSensitive = True Then
                .MatchCase = True
            Else : .MatchCase = False
            End If
            .MatchWholeWord = True
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()
        End With
    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        'Replace current word with suggestion word

        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        Dim selWoord As String = ""
        Dim RepWord As String = ""

        'Get the word to replace and the replacement

        ConfigOpt.Initialize(Helper.cfgFileName)

        If Not lstWoord.SelectedIndices.Count = 0 Then
            selWoord = lstWoord.SelectedItems(0).Text
        Else
            Exit Sub
        End If

        ' A suggestion still selected only counts if the user has not typed.
        ' lbSuggestions_SelectedIndexChanged copies the choice into the text box, so in practice
        ' the text box usually supplies RepWord.
        If Not IsNothing(lbSuggestions.SelectedItem) And lbSuggestions.Items.Count > 0 Then
            RepWord = lbSuggestions.SelectedItem.ToString
        End If
        ' Typed text overrides a selected suggestion whenever it differs from the listed word. If
        ' neither gives a replacement, or it is the no-suggestions placeholder, nothing is replaced.
        If tbManualCorrection.Text <> selWoord Then
            RepWord = tbManualCorrection.Text
        End If

        ' The placeholder shown when there are no suggestions is never written into the document.
        If RepWord.Length = 0 Or RepWord = rm.GetString("nosugg") Then Exit Sub

        'Ask user for replacement.

        If ConfigOpt.GetBool("SkipSpellingReplace") = False Then
            ' Asks for confirmation unless the SkipSpellingReplace option is set. Cancel leaves
            ' the document and the list untouched.
            If TDialog.Show(rm.GetString("replace") & selWoord & vbNewLine & rm.GetString("RepBy") & RepWord, rm.GetString("question"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The search settings mirror FindWord, so the replacement hits exactly the occurrences
        ' Find would select: whole words, literal text, case as configured.
        With Helper.wordapp.Selection.Find
            .Text = selWoord
            .Replacement.Text = RepWord
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            If CaseSensitive = True Then
                .MatchCase = True
            Else : .MatchCase = False
            End If
            .MatchWholeWord = True
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With

        With Helper.wordapp.Selection.Find
            ' Replace-all changes every matching occurrence in the document in one step.
            ' btnUndo_Click later reverts it with Word's Undo.
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With
        ' The index is taken before the word is removed, because the next item then slides into
        ' that slot and gets selected. For example, after replacing item 5 of 10, the former item
        ' 6 becomes item 5. When the last item is replaced, Count equals the index and nothing is
        ' selected.
        Dim selectedIndex As Integer
        If Not lstWoord.SelectedIndices.Count = 0 Then
            selectedIndex = lstWoord.SelectedIndices(0)
        Else
            selectedIndex = 0
        End If
        ' Only WordCount and the list view lose the word. AllWords keeps it until the next
        ' rebuild.
        WordCount.Remove(selWoord)
        RemoveFromList(selWoord)
        If lstWoord.Items.Count > selectedIndex And lstWoord.Items.Count > 0 Then
            lstWoord.Items(selectedIndex).Selected = True
            Me.SetItemFocus(lstWoord, lstWoord.Items(selectedIndex), 4)

        End If
        btnUndo.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides the word for the rest of the session, because load_dictionary2 skips every word in
    ''' IgnoreWords. The next item moves into the same index and is selected.
    ''' </summary>
    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        'Add word to list of ignored words (DordaraIgnore.txt)
        Dim selWoord As String = ""
        If lstWoord.SelectedIndices.Count = 0 Then Exit Sub
        Dim curIndex As Integer = lstWoord.SelectedIndices(0)
        If Not lstWoord.SelectedIndices.Count = 0 Then
            selWoord = lstWoord.SelectedItems(0).Text
        End If
        WordCount.Remove(selWoord)
        IgnoreWords.Add(selWoord)
        RemoveFromList(selWoord)
        If curIndex < lstWoord.Items.Count Then
            lstWoord.Items(curIndex).Selected = True
            lstWoord.Items(curIndex).EnsureVisible()
        End If
    End Sub

    Private Sub lbSuggestions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSuggestions.SelectedIndexChanged
        Dim selWoord As String = ""
        If Not IsNothing(lbSuggestions.SelectedItem) Then
            selWoord = lbSuggestions.SelectedItem.ToString
            ' When this changes the text, tbManualCorrection_TextChanged clears this list's
            ' selection, so btnReplace_Click takes the replacement from the text box.
            tbManualCorrection.Text = selWoord
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Shows the progress window, removes soft hyphens from the document, rebuilds AllWords and
    ''' WordCount, refills the list, and enables the action buttons. result is set to Yes just
    ''' above, so the block runs on every click.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        'Parse file to dictionary.
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        Dim result As DialogResult = DialogResult.Yes
        If result = Windows.Forms.DialogResult.Yes Then
            forms.callPB1()
            forms.updPB1(rm.GetString("remhyphens"), 0)
            voorbewerken.RemSoftHyphen()
            forms.updPB1(rm.GetString("createwordlist"), 0)
            load_dictionary2()
            forms.updPB1(rm.GetString("buildlist"), 0)
            load_list()
            btnIgnore.Enabled = True
            btnReplace.Enabled = True
            btnFindNext.Enabled = True
            forms.closePB1()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection makes a typed correction the only source of the replacement.
    ''' </summary>
    Private Sub tbManualCorrection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbManualCorrection.TextChanged
        'if user types, clear lbsuggestions
        lbSuggestions.ClearSelected()
    End Sub

    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        'Find word in lstwoord
        Dim selWoord As String
        If lstWoord.SelectedItems.Count = 0 Then Exit Sub
        selWoord = lstWoord.SelectedItems(0).Text
        FindWord(selWoord)
    End Sub

    ''' <summary>
    ''' Selects the item and scrolls so that it sits about iVisibleIndex rows from the edge it moved
    ''' towards, not flush against it. For example, with 10 rows visible (last index 9), top 0,
    ''' selected item 15 and 30 items: 15+9=24 fits, so item 15+9-4=20 is scrolled into view,
    ''' leaving 15 a few rows above the bottom. Any exception, such as GetItemRect(0) on an empty
    ''' list, is swallowed, and True is returned either way.
    ''' </summary>
    Public Function SetItemFocus(ByRef ctlListview As ListView, oLVItem As ListViewItem, Optional iVisibleIndex As Integer = 3) As Boolean
        Try
            Dim i_sel_item As Integer = oLVItem.Index
            With ctlListview
                .SelectedItems.Clear() 'removes any current selection
                .Items(i_sel_item).Selected = True
                .FocusedItem = oLVItem
                Dim i_top_visible_index As Integer = .TopItem.Index
                ' Integer division gives the number of whole rows that fit, minus one. A 200-pixel
                ' client area with 20-pixel rows gives 9.
                Dim i_last_visible_index As Integer = (.ClientSize.Height \ .GetItemRect(0).Height) - 1
                If (i_top_visible_index >= i_sel_item) Or (i_sel_item > i_top_visible_index + i_last_visible_index) Then
                    If (i_top_visible_index < i_sel_item) Then
                        If i_sel_item + i_last_visible_index > (.Items.Count() - 1) Then
                            .Items(.Items.Count() - 1).EnsureVisible()
                        Else
                            If (i_sel_item > 3) Then
                                .Items(i_sel_item + i_last_visible_index - iVisibleIndex).EnsureVisible()
                            Else
                                .Items(i_sel_item + i_last_visible_index - 1).EnsureVisible()
                            End If
                        End If
                    Else
                        If (i_sel_item > 3) Then
                            .Items(i_sel_item - iVisibleIndex).EnsureVisible()
                        Else
                            oLVItem.EnsureVisible()
                        End If
                    End If
                End If
            End With
            Return True
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The document is saved first, and if saving fails the lists stay as they were. The whole text
    ''' passes through the clipboard, which is cleared afterwards. The text is split into words,
    ''' filtered, grouped and counted into AllWords, and each distinct word is then spell-checked
    ''' into WordCount while the progress bar advances.
    ''' </summary>
    Public Sub load_dictionary2()
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)


        Try
            Helper.wordapp.ActiveDocument.Save()
        Catch ex As Exception
            Return
        End Try

        Helper.LogAppEvent("Getting complete text", True)
        'Copy complete story
        Helper.wordapp.Selection.WholeStory()
        Helper.wordapp.Selection.Copy()
        Dim fullStory As String = Clipboard.GetText
        Helper.wordapp.Selection.Collapse()

        Clipboard.Clear()

        'remove internetaddresses if needed
        If IgnoreInternet = True Then
            fullStory = Global.Dordara.TorviZo.StringManipulation.RemoveURL(fullStory)
        End If

        'Empty Shared dictionary
        If Not WordCount Is Nothing Then
            WordCount.Clear()
        End If

        Helper.LogAppEvent("Splitting text into words", True)
        Dim OW As New List(Of String)()
        ' Splits on runs of anything except word characters, digits, hyphens and the right single
        ' quote. So "e-mail" and "don’t" stay whole, while "it's" with a straight apostrophe
        ' becomes "it" and "s". Empty pieces at the ends are dropped by the check on empty words
        ' below.
        Dim words() As String = System.Text.RegularExpressions.Regex.Split(fullStory, "[^\w\d\-\’]+")
        Dim checknumbers As System.Text.RegularExpressions.Regex
        ' With Word's ignore-mixed-digits option on, words containing a digit or a plus sign are
        ' dropped. Otherwise the words dropped are those containing any non-word character or a
        ' plus, such as a hyphen kept by the split.
        If WordsWithNumbers = True Then
            checknumbers = New System.Text.RegularExpressions.Regex("[\d+]")
        Else : checknumbers = New System.Text.RegularExpressions.Regex("[\W+]")
        End If

        'Fill tempList with all words separated by ' ' Exclude all small suff
        For Each word In words
            word = Global.Dordara.TorviZo.StringManipulation.WordTrim(word)
            Dim uppercaseWord As Boolean = False
            ' With Word's ignore-uppercase option on, all-caps words such as "NATO" are skipped.
            ' Pure numbers are dropped by the IsNumeric test that follows.
            If word = word.ToUpper() And SpellingIgnoreUppercase = True Then uppercaseWord = True
            If Not IsNumeric(word) And Not word = "" And Not checknumbers.IsMatch(word) And uppercaseWord = False Then
                OW.Add(word)
            End If
        Next

        Helper.LogAppEvent("Count occurences of the words", True)
        If CaseSensitive = True Then
            GetWordsCS(OW)
        Else
            GetWords(OW)
        End If
        WordCount.Clear()
        Helper.LogAppEvent("Check if words are correctly spelled", True)

        Dim cur As Integer = 1
        Dim curPer, lastPer As Integer : lastPer = 0
        ' In the Hunspell branch, user-dictionary words were added to Hunspell by GetUserDic, so
        ' Spell already accepts them. The Word branch has to test UserDic explicitly instead.
        If ConfigOpt.GetBool("SpellingEngine") = False And HunspellLangFileExist = True And HunspellAffixFileExist = True Then 'generate wordcount from the shared list
            For Each W In AllWords.Keys
                'check spelling here
                If (hunspell.Spell(W) = False) And Not IgnoreWords.Contains(W) Then 'True If Correct
                    WordCount.Add(W, AllWords(W))
                End If
                ' Assigning the Double to an Integer rounds to the nearest value, with ties going
                ' to the even number. For example, word 3 of 8 gives 37.5, which rounds to 38. The
                ' bar is updated only when this whole percentage changes.
                curPer = (CDbl(cur) / CDbl(AllWords.Count)) * 100
                If (lastPer <> curPer) Then

                    forms.updPB1(rm.GetString("createwordlist"), curPer)
                    lastPer = curPer
                End If
                cur += 1
            Next
        Else
            For Each W In AllWords.Keys
                If (Not Helper.wordapp.CheckSpelling(W) And Not IgnoreWords.Contains(W) And Not UserDic.Contains(W)) Then
                    WordCount.Add(W, AllWords(W))
                End If
                curPer = (CDbl(cur) / CDbl(AllWords.Count)) * 100
                If (lastPer <> curPer) Then
                    forms.updPB1(rm.GetString("createwordlist"), curPer)
                    lastPer = curPer
                End If
                cur += 1
            Next
        End If
        Helper.LogAppEvent("Generate list", True)
    End Sub

    ''' <summary>
    ''' Switches the view between errors and all words without re-reading the document.
    ''' </summary>
    Private Sub cbAllWords_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAllWords.CheckedChanged
        If PreLoad = True Then
            If cbAllWords.Checked = True Then
                selection = False
                load_list()
            Else
                selection = True
                load_list()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list on every keystroke, filtering by prefix.
    ''' </summary>
    Private Sub tbFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFilter.TextChanged
        load_list()
    End Sub

    ''' <summary>
    ''' Groups case-insensitively and stores the lowercase key. For example, "The" once and "the"
    ''' twice become "the" with a count of 3, and the spelling check then runs on "the".
    ''' </summary>
    Private Sub GetWords(ByVal tempwords As List(Of String))
        AllWords.Clear()
        Dim groups = From str As String In tempwords Group str By str.ToLower() Into g = Group Select g
        For Each grp In groups
            AllWords.Add(grp(0).ToLower, grp.Count)
        Next
    End Sub
    ''' <summary>
    ''' Groups by exact text. For example, "The" once and "the" twice stay as separate keys with
    ''' counts 1 and 2.
    ''' </summary>
    Private Sub GetWordsCS(ByVal tempwords As List(Of String))
        AllWords.Clear()
        Dim groups2 = From str As String In tempwords Group str By str Into g = Group Select g
        For Each grp In groups2
            AllWords.Add(grp(0), grp.Count)
        Next
    End Sub

    ''' <summary>
    ''' After the constructor, a change re-reads and regroups the document, but only once a word
    ''' list exists.
    ''' </summary>
    Private Sub cbCaseSensitive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCaseSensitive.CheckedChanged
        If PreLoad = True Then
            If cbCaseSensitive.Checked = True Then
                CaseSensitive = True
            Else
                CaseSensitive = False
            End If
            If AllWords.Count > 0 Then
                load_dictionary2()
                load_list()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reverts Word's last action, normally the replace-all, then rebuilds both lists. The button
    ''' is disabled again, so only one replacement can be undone this way.
    ''' </summary>
    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        Helper.wordapp.ActiveDocument.Undo()
        load_dictionary2()
        load_list()
        btnUndo.Enabled = False
    End Sub

    ''' <summary>
    ''' The position is stored for every button, so the Apps key can reuse the last left-click
    ''' position.
    ''' </summary>
    Private Sub lstWoord_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstWoord.MouseClick
        'Get Clicked location, for the context menu.
        SelectedWord = e.Location
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        RightClick()
    End Sub
    ''' <summary>
    ''' Builds a new menu on each call. It holds the suggestions under a replace submenu, plus
    ''' ignore, add to dictionary, copy and save list, and adds exclude only in the all-words view.
    ''' The menu is shown at the cursor only when the last click fell inside the focused item. Every
    ''' entry routes to ContextClick.
    ''' </summary>
    Private Sub RightClick()
        'If you right-click on an item in the listbox. Create a context menu
        'with certain options. Also figure out what to show in the submenu replace
        'by.
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        If lstWoord.SelectedItems.Count = 0 Then Exit Sub
        Dim selWord As String = lstWoord.SelectedItems(0).Text
        Dim Separator1 As New ToolStripSeparator()

        'Get the suggestions
        Dim ReplaceBy As New ToolStripMenuItem
        ReplaceBy.Text = rm.GetString("ContextReplaceBy")
        Dim ToReplace As String = selWord
        Dim suggestions As List(Of String) = GetSuggestions(ToReplace)

        'Make the first submenu: Manual replacement
        Dim subMani As New ToolStripMenuItem(rm.GetString("ManualReplace"), Nothing, New System.EventHandler(AddressOf ContextClick))
        ReplaceBy.DropDownItems.Add(subMani)
        ReplaceBy.DropDownItems.Add(New ToolStripSeparator())

        'Add the suggestions
        For Each suggestie As String In suggestions
            Dim sub1 As New ToolStripMenuItem(suggestie, Nothing, New System.EventHandler(AddressOf ContextClick))
            sub1.Text = suggestie
            ReplaceBy.DropDownItems.Add(sub1)
        Next
        'Additional functions
        Dim subIgnore As New ToolStripMenuItem(rm.GetString("ContextIgnore"), Nothing, New System.EventHandler(AddressOf ContextClick))
        Dim subAddDic As New ToolStripMenuItem(rm.GetString("AddToDictionary"), Nothing, New System.EventHandler(AddressOf ContextClick))
        Dim subAddExc As New ToolStripMenuItem(rm.GetString("AddToExclude"), Nothing, New System.EventHandler(AddressOf ContextClick))
        Dim subCopy As New ToolStripMenuItem(rm.GetString("CopyToClipboard"), Nothing, New System.EventHandler(AddressOf ContextClick))
        Dim subSave As New ToolStripMenuItem(rm.GetString("SaveList"), Nothing, New System.EventHandler(AddressOf ContextClick))

        'Make new menu and show it.
        Context = New ContextMenuStrip
        If lstWoord.FocusedItem.Bounds.Contains(SelectedWord) = True Then
            Context.Items.Add(ReplaceBy)
            Context.Items.Add(subIgnore)
            Context.Items.Add(subAddDic)
            If cbAllWords.Checked = True Then Context.Items.Add(subAddExc)
            Context.Items.Add(Separator1)
            Context.Items.Add(subCopy)
            Context.Items.Add(subSave)
            Context.Show(Windows.Forms.Cursor.Position)
        End If
    End Sub
    ''' <summary>
    ''' Returns at least one entry. When the active engine has no suggestions, the list holds only
    ''' the localized placeholder, which btnReplace_Click and ContextClick refuse to apply. Word's
    ''' suggestion collection is 1-based.
    ''' </summary>
    Function GetSuggestions(ByVal orgWoord As String) As List(Of String)
        'Get autocorrect suggestions for a word and return them as a list.
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        Dim sug As Microsoft.Office.Interop.Word.SpellingSuggestions
        Dim suglist As List(Of String)
        Dim list As New List(Of String)
        If ConfigOpt.GetBool("SpellingEngine") = False And HunspellLangFileExist = True And HunspellAffixFileExist = True Then
            suglist = hunspell.Suggest(orgWoord)
            If suglist.Count > 0 Then
                For Each W In suglist
                    list.Add(W)
                Next
            Else
                list.Add(rm.GetString("nosugg"))
            End If
        Else
            sug = Helper.wordapp.GetSpellingSuggestions(orgWoord)

            'If not found, add it.
            If sug.Count > 0 Then
                For i As Integer = 1 To sug.Count
                    list.Add(sug.Item(i).Name)
                Next
            Else
                list.Add(rm.GetString("nosugg"))
            End If
        End If
        'Return the made listview
        Return list
    End Function

    ''' <summary>
    ''' Dispatches on the clicked item's caption, comparing it with the command strings in the order
    ''' below. Any caption that matches none of them and is not the placeholder is treated as a
    ''' suggestion.
    ''' </summary>
    Sub ContextClick(ByVal sender As Object, ByVal e As System.EventArgs)
        'Handle items from the context clicks.
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        ' sender is Object, so Text is resolved late-bound at run time.
        Dim text As String = sender.text
        If text = rm.GetString("ContextIgnore") Then 'ignore
            btnIgnore.PerformClick()
        ElseIf text = rm.GetString("ManualReplace") Then
            tbManualCorrection.Focus()
        ElseIf text = rm.GetString("CopyToClipboard") Then 'copy to clipboard
            Dim str As String = lstWoord.SelectedItems(0).Text
            Clipboard.SetText(str)
        ElseIf text = rm.GetString("AddToDictionary") Then
            btnAddToDic.PerformClick()
        ElseIf text = rm.GetString("AddToExclude") Then
            Call AddToExclude()
        ElseIf text = rm.GetString("SaveList") Then
            SaveList()
        Else
            If Not text = rm.GetString("nosugg") Then
                ' The typed text now differs from the listed word, so btnReplace_Click uses it as
                ' the replacement.
                tbManualCorrection.Text = text
                btnReplace.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Exports the current view as "word;count" lines separated by newlines, with no header row.
    ''' For example, a word found 3 times gives "huis;3". The same content is written whether .csv
    ''' or .txt is chosen.
    ''' </summary>
    Sub SaveList()
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        Dim csv As String
        Dim sd As SortedDictionary(Of String, Integer)
        If selection = True Then
            sd = WordCount
        Else
            sd = AllWords
        End If
        csv = String.Join(Environment.NewLine, (From d As KeyValuePair(Of String, Integer) In sd Select d.Key & ";" & Convert.ToString(d.Value)))
        Dim win As New SaveFileDialog()
        win.Title = rm.GetString("SaveWordlist")
        win.Filter = "CSV|*.csv|TXT|*.txt"
        If win.ShowDialog() = DialogResult.OK Then
            System.IO.File.WriteAllText(win.FileName, csv)
        End If
    End Sub

    ''' <summary>
    ''' With the default argument, the dictionary is looked up by the configured UserDic name in
    ''' CustomDic, ignoring case, and the last match wins. If that file is missing, default.dic in
    ''' UserDicDirH is tried, then Word's custom.dic. Each line is trimmed, added to Hunspell when
    ''' active, and duplicates are removed. CurrentDic changes only when a file is actually read.
    ''' </summary>
    Function GetUserDic(Optional ByVal Dic As String = "DordaraOptional") As List(Of String)
        Dim newList As New List(Of String)
        Dim file As String = Dic
        If Dic = "DordaraOptional" Then
            For Each dicword In CustomDic.Keys
                If CustomDic(dicword).ToLower = ConfigOpt.GetString("UserDic").ToLower Then
                    file = dicword
                End If
            Next
        End If
        If System.IO.File.Exists(file) = False And IO.File.Exists(Helper.UserDicDirH & "default.dic") Then
            file = Helper.UserDicDirH & "default.dic"
        ElseIf System.IO.File.Exists(file) = False And IO.File.Exists(UserDicDirW & "custom.dic") Then
            file = UserDicDirW & "custom.dic"
        End If
        If System.IO.File.Exists(file) Then
            'Read the usre defined list into a list.
            Dim temp As String
            Dim reader As New StreamReader(file)
            Do While Not reader.EndOfStream() = True
                temp = reader.ReadLine()
                temp = Global.Dordara.TorviZo.StringManipulation.WordTrim(temp)
                newList.Add(temp)
                ' Adding the word makes Hunspell accept it, so user words drop out of the error
                ' list.
                If Not hunspell Is Nothing Then hunspell.Add(temp)
            Loop
            reader.Close()
            CurrentDic = file
        End If
        ' Distinct keeps the first occurrence of each word, in file order.
        If newList.Count > 0 Then newList = newList.Distinct.ToList()
        Return newList
    End Function

    ''' <summary>
    ''' Lists Word's custom dictionaries that have a .dic extension, then the .dic files in
    ''' UserDicDirH whose full path is not already a key. It selects the configured name if present,
    ''' and otherwise "CUSTOM" for Word or "default" when Hunspell is active. In the constructor
    ''' this runs while PreLoad is false, so the selection change does nothing.
    ''' </summary>
    Sub FillUserDic()
        CustomDic.Clear()
        cbUserDic.Items.Clear()
        For Each d As Microsoft.Office.Interop.Word.Dictionary In Helper.wordapp.CustomDictionaries
            Dim file As String = d.Path & "\" & d.Name
            If System.IO.Path.GetExtension(d.Name).ToLower = ".dic" Then
                CustomDic.Add(file, System.IO.Path.GetFileNameWithoutExtension(d.Name))
            End If
        Next
        For Each file As String In System.IO.Directory.GetFiles(Helper.UserDicDirH)
            If System.IO.Path.GetExtension(file).ToLower = ".dic" And Not CustomDic.ContainsKey(file) Then
                CustomDic.Add(file, System.IO.Path.GetFileNameWithoutExtension(file))
            End If
        Next
        cbUserDic.BeginUpdate()
        For Each dicName In CustomDic.Values
            cbUserDic.Items.Add(dicName)
        Next
        cbUserDic.EndUpdate()
        If cbUserDic.Items.Contains(ConfigOpt.GetString("UserDic")) Then
            cbUserDic.SelectedItem = ConfigOpt.GetString("UserDic")
        Else
            If hunspell Is Nothing Then
                cbUserDic.SelectedItem = "CUSTOM"
            Else
                cbUserDic.SelectedItem = "default"
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a user change, the current words are saved to the old dictionary with a .bck copy.
    ''' Hunspell is then rebuilt from its base files, so the previous user words drop out, and the
    ''' excluded words are removed again. Finally, the dictionary whose display name matches is
    ''' loaded and the lists are rebuilt. If two files share a display name, the last one in
    ''' CustomDic wins.
    ''' </summary>
    Private Sub cbUserDic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUserDic.SelectedIndexChanged
        If PreLoad = True Then
            Dim oldFile As String
            oldFile = CurrentDic
            System.IO.File.Copy(oldFile, IO.Path.ChangeExtension(oldFile, ".bck"), True)      'bck is No Valid Extension
            Dim writer As New StreamWriter(oldFile, False, System.Text.Encoding.Unicode)
            For Each dicword In UserDic
                writer.WriteLine(dicword)
            Next
            writer.Close()
            If Not hunspell Is Nothing Then
                hunspell.Dispose()
                hunspell = New NHunspell.Hunspell(Helper.LangDir & ConfigOpt.GetString("SpellingLang") & ".aff", Helper.LangDir & ConfigOpt.GetString("SpellingLang") & ".dic")
                For Each dicword In ExcludeWords
                    hunspell.Remove(dicword)
                Next
            End If
            For Each dicword In CustomDic.Keys
                If CustomDic(dicword) = cbUserDic.SelectedItem.ToString Then
                    UserDic = GetUserDic(dicword)
                End If
            Next
            load_dictionary2()
            load_list()
        End If
    End Sub
    ''' <summary>
    ''' Removes only the first list item whose text equals the word. The dictionaries are left
    ''' unchanged.
    ''' </summary>
    Sub RemoveFromList(ByVal woord As String)
        Dim tobeRemoved As ListViewItem = Nothing
        For Each itm As ListViewItem In lstWoord.Items
            If itm.Text = woord Then
                tobeRemoved = itm
                Exit For
            End If
        Next
        If tobeRemoved IsNot Nothing Then
            lstWoord.Items.Remove(tobeRemoved)
        End If
    End Sub

    ''' <summary>
    ''' Writes IgnoreWords to a temporary file, opens it for editing, and reads it back trimmed and
    ''' de-duplicated after showEL1 returns. It then deletes the file and rebuilds the lists so the
    ''' edited set takes effect.
    ''' </summary>
    Private Sub btnEditIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditIgnore.Click
        Dim file As String = Helper.UserDicDirH + "DordaraIgnore.txt"
        Dim Schrijver As New StreamWriter(file, False, System.Text.Encoding.Unicode)
        For Each Letter As String In IgnoreWords
            Schrijver.WriteLine(Letter)
        Next
        Schrijver.Close()
        forms.showEL1(file)
        IgnoreWords.Clear()
        Dim Rooster As New StreamReader(file)
        Dim tempWoord As String
        Do Until Rooster.EndOfStream 'neemt de tijd die nodig is om te laden in beslag!
            tempWoord = Rooster.ReadLine
            tempWoord = Global.Dordara.TorviZo.StringManipulation.WordTrim(tempWoord)
            IgnoreWords.Add(tempWoord)
        Loop
        Rooster.Close()
        If IgnoreWords.Count > 0 Then IgnoreWords = IgnoreWords.Distinct.ToList()
        System.IO.File.Delete(file)
        load_dictionary2()
        load_list()
    End Sub
    Private Sub CheckExclusion()
        Helper.wordapp.Selection.WholeStory()
        ' Word reports wdUndefined for the whole story when its language is not uniform or not
        ' set. In that case the language is set and read again.
        Dim storyLanguage As Microsoft.Office.Interop.Word.WdLanguageID = Helper.wordapp.Selection.LanguageID
        Helper.wordapp.Selection.Collapse()
        If storyLanguage = Microsoft.Office.Interop.Word.WdConstants.wdUndefined Then
            voorbewerken.setLanguage()
            Helper.wordapp.Selection.WholeStory()
            Helper.wordapp.Selection.Collapse()
            storyLanguage = Helper.wordapp.Selection.LanguageID
        End If
        Dim x As Integer = CInt(storyLanguage)
        ' Formats the language ID as four lowercase hexadecimal digits, zero-padded. For example,
        ' 2057 gives "0809" and 3082 gives "0c0a".
        Dim y As String = x.ToString("x4")
        ' For example LCID 1043 with the code "nl" gives ExcludeDictionaryNL0413.lex in Word's
        ' custom dictionary folder.
        ExcludeFile = UserDicDirW & "ExcludeDictionary" & Global.Dordara.TorviZo.Language.TwoLetterISOLCID(storyLanguage).ToUpper & y & ".lex"
        ' The list is emptied first, so a missing file leaves no exclusions.
        ExcludeWords.Clear()
        If System.IO.File.Exists(ExcludeFile) Then
            Dim Rooster As New StreamReader(ExcludeFile)
            Dim tempWoord As String
            Do Until Rooster.EndOfStream 'neemt de tijd die nodig is om te laden in beslag!
                tempWoord = Rooster.ReadLine()
                tempWoord = Global.Dordara.TorviZo.StringManipulation.WordTrim(tempWoord)
                ExcludeWords.Add(tempWoord)
            Loop
            Rooster.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds the word to UserDic, which is saved on exit or on a dictionary switch, and to Hunspell
    ''' at once when active. The word leaves the error list, and the next item moves into its slot
    ''' and is selected.
    ''' </summary>
    Private Sub btnAddToDic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToDic.Click
        If lstWoord.SelectedItems.Count = 0 Then Exit Sub
        If Not hunspell Is Nothing Then hunspell.Add(lstWoord.SelectedItems(0).Text)
        UserDic.Add(lstWoord.SelectedItems(0).Text)
        UserDic = UserDic.Distinct.ToList()
        Dim selectedIndex As Integer = lstWoord.SelectedIndices(0)
        Dim selWoord As String = lstWoord.SelectedItems(0).Text
        WordCount.Remove(selWoord)
        RemoveFromList(selWoord)
        If selectedIndex < lstWoord.Items.Count Then
            lstWoord.Items(selectedIndex).Selected = True
            lstWoord.Items(selectedIndex).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Only works in the all-words view. It records the word in ExcludeWords, copies its count into
    ''' WordCount so the word shows as an error when switching back, and sets ExclusionAdded so Exit
    ''' writes the file. Hunspell itself drops the word only when the engine is next created.
    ''' </summary>
    Private Sub AddToExclude()
        'add words to Exclude list
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly)
        If cbAllWords.Checked = True Then
            ExcludeWords.Add(lstWoord.SelectedItems(0).Text)
            ExcludeWords = ExcludeWords.Distinct.ToList
            ' A word already in WordCount keeps its entry.
            WordCount(lstWoord.SelectedItems(0).Text) = AllWords(lstWoord.SelectedItems(0).Text)
            load_list()
            ExclusionAdded = True

        Else
            TDialog.Show(rm.GetString("ExclusionNotAll"), rm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Marks every character key as handled, so the letters used as shortcuts in ProcessCmdKey are
    ''' not also passed to the list's own key handling.
    ''' </summary>
    Private Sub lstWoord_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstWoord.KeyPress
        e.Handled = True
    End Sub
End Class
