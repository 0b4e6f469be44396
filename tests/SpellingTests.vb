Imports ePUBTools

''' <summary>
''' The Collection attribute puts these tests in xUnit's "AddIn" collection, so they share one
''' AddInFixture and never run in parallel with each other. Check and the tests reach the fixture
''' through its shared members.
''' </summary>
<Collection("AddIn")>
Public Class SpellingTests
    Public Sub New(fixture As AddInFixture)
    End Sub

    ' Opens the spelling checker on a document with known misspellings, with the engine given
    ' (True = Word's), Debian's en_US as the Hunspell language, an empty default user dictionary
    ' (newProfile: none yet) and no Word custom dictionary yet. xqzjvwk has no suggestions.
    Private Shared Function Check(wordEngine As Boolean, Optional newProfile As Boolean = False) As frmCS1
        ' Each run first closes what an earlier test left open, so the single frmCS1 found below
        ' belongs to this run.
        AddInFixture.CloseAll()
        For Each ext In {".aff", ".dic"}
            File.Copy("/usr/share/hunspell/en_US" & ext, Helper.LangDir & "en_US" & ext, True)
        Next
        If newProfile Then
            ' File.Delete does not throw when the file is already missing, so repeated new-profile
            ' runs work.
            File.Delete(Helper.UserDicDirH & "default.dic")
        Else
            File.WriteAllText(Helper.UserDicDirH & "default.dic", "", Text.Encoding.Unicode)
        End If
        ' Removing Word's active custom dictionary file lets a test read back exactly what Exit
        ' wrote there.
        File.Delete(AddInFixture.App.CustomDictionaries.ActiveCustomDictionary.FullName)
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetBool("SpellingEngine", wordEngine)
        ConfigOpt.SetString("SpellingLang", "en_US")
        ' The settings are stored before the ribbon click, and the label check below confirms the
        ' form came up with the chosen engine.
        ConfigOpt.Store()
        ' vbCr separates Word paragraphs, and Word's content text then ends with a final vbCr, as
        ' the replace test expects.
        AddInFixture.OpenDocument("Teh cat sat on teh mat." & vbCr & "Teh dog barkd at the cat xqzjvwk.")
        AddInFixture.Ribbon.btnSpellCheck.PerformClick()
        ' Single throws unless exactly one frmCS1 is open.
        Dim f = Application.OpenForms.OfType(Of frmCS1)().Single()
        Assert.EndsWith(If(wordEngine, "Word", "Hunspell"), f.lblSpellingEngine.Text)
        Return f
    End Function

    Private Shared Function Listed(f As frmCS1) As String
        ' Each row gives its word and the count from SubItems(1), for example "teh 1", joined in
        ' list order, so the asserts also check the order.
        Return String.Join(", ", f.lstWoord.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text))
    End Function

    <Fact>
    Public Sub Spelling_with_Words_engine_lists_the_misspellings_and_replaces_the_whole_words()
        Dim f = Check(True)
        ' The counts are case-sensitive: "Teh" is counted twice and "teh" once.
        Assert.Equal("barkd 1, teh 1, Teh 2, xqzjvwk 1", Listed(f))
        ' The no-suggestions placeholder replaces nothing.
        f.lstWoord.Items(3).Selected = True
        f.lbSuggestions.SelectedIndex = 0
        ' The DialogDriver answers with OK any dialog that the Replace click shows, so the test
        ' does not block.
        Using New DialogDriver("OK")
            f.btnReplace.PerformClick()
        End Using
        f.lstWoord.Items(1).Selected = True
        Assert.Contains("the", f.lbSuggestions.Items.Cast(Of String))
        f.lbSuggestions.SelectedItem = "the"
        Using New DialogDriver("OK")
            f.btnReplace.PerformClick()
        End Using
        Assert.Equal("barkd 1, Teh 2, xqzjvwk 1", Listed(f))
        ' Only the lowercase "teh" changed, and both "Teh" are still there.
        Assert.Equal("Teh cat sat on the mat." & vbCr & "Teh dog barkd at the cat xqzjvwk." & vbCr, AddInFixture.App.ActiveDocument.Content.Text)
        f.btnExit.PerformClick()
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Spelling_with_no_row_selected_leaves_Ignore_Add_to_dictionary_and_the_menu_key_alone()
        Dim f = Check(True)
        ' A click in the list sets where the menu key opens the menu; then no row is selected.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.lstWoord, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        f.lstWoord.SelectedItems.Clear()
        ' ProcessCmdKey is protected and is invoked with an empty Message and the Apps (menu) key.
        GetType(frmCS1).GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {New Message(), Keys.Apps})
        f.btnIgnore.PerformClick()
        f.btnAddToDic.PerformClick()
        Assert.Equal("barkd 1, teh 1, Teh 2, xqzjvwk 1", Listed(f))
        f.btnExit.PerformClick()
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Spelling_excludes_shown_words_into_a_new_exclusion_list_on_Exit()
        Dim folder = AddInFixture.App.CustomDictionaries.ActiveCustomDictionary.Path
        ' Clearing earlier ExcludeDictionary lists lets the Single after Exit find only this run's
        ' file.
        For Each lex In Directory.GetFiles(folder, "ExcludeDictionary*.lex")
            File.Delete(lex)
        Next
        Dim f = Check(True)
        Dim exclude As New ToolStripMenuItem(New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCS1).Assembly).GetString("AddToExclude"))
        ' Showing all words puts the correct word cat in the list.
        f.cbAllWords.Checked = True
        ' The context menu's item, on a misspelled word and on a correct one.
        For Each word In {"teh", "cat"}
            f.lstWoord.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = word).Selected = True
            f.ContextClick(exclude, EventArgs.Empty)
        Next
        f.cbAllWords.Checked = False
        ' cat stays listed with its count of 2 after the all-words option is turned off again.
        Assert.Equal("barkd 1, cat 2, teh 1, Teh 2, xqzjvwk 1", Listed(f))
        f.btnExit.PerformClick()
        Dim saved = Directory.GetFiles(folder, "ExcludeDictionary*.lex").Single()
        ' The lines come in click order, teh then cat.
        Assert.Equal({"teh", "cat"}, File.ReadAllLines(saved))
        File.Delete(saved)
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Spelling_with_Hunspell_counts_without_case_and_adds_to_the_user_dictionary()
        Dim f = Check(False)
        f.cbCaseSensitive.Checked = False
        ' Without case, teh and Teh merge: 1 + 2 = 3.
        Assert.Equal("barkd 1, teh 3, xqzjvwk 1", Listed(f))
        f.lstWoord.Items(0).Selected = True
        Assert.Contains("barked", f.lbSuggestions.Items.Cast(Of String))
        f.btnAddToDic.PerformClick()
        Assert.Equal("teh 3, xqzjvwk 1", Listed(f))
        f.btnExit.PerformClick()
        Assert.Equal({"barkd"}, File.ReadAllLines(Helper.UserDicDirH & "default.dic"))
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Spelling_on_a_new_profile_adds_to_Words_custom_dictionary_on_Exit()
        ' With a new profile there is no default.dic, and the word added from row 0 (barkd) ends
        ' up in Word's custom dictionary on Exit.
        Dim f = Check(True, True)
        f.lstWoord.Items(0).Selected = True
        f.btnAddToDic.PerformClick()
        f.btnExit.PerformClick()
        Assert.Equal({"barkd"}, File.ReadAllLines(AddInFixture.App.CustomDictionaries.ActiveCustomDictionary.FullName))
        AddInFixture.CloseAll()
    End Sub
End Class
