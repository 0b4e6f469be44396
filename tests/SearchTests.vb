Imports ePUBTools
Imports Word = Microsoft.Office.Interop.Word

<Collection("AddIn")>
Public Class SearchTests
    Public Sub New(fixture As AddInFixture)
    End Sub

    ' A rule file as the add-in reads it: table 1 the index (Tabnr|Description), table n the rules of
    ' set n (Wildcards|Ask|CaseSensitive|WholeWord|Search|Replace|Description), cells split on "|".
    Private Shared Function RuleFile(name As String, ParamArray tables As String()()) As String
        Dim file As String = Path.Combine(AddInFixture.Home, name)
        If file.EndsWith(".xml") Then
            Dim ds As New DataSet("SRRules")
            For n = 1 To tables.Length
                Dim t = ds.Tables.Add(If(n = 1, "TabelVolgorde", "Rules" & n))
                For Each c In If(n = 1, {"Tabnr", "Description"}, {"Wildcards", "Permission", "CaseSensitive", "WholeWord", "Search", "Replace", "Description"})
                    t.Columns.Add(c)
                Next
                For Each row In tables(n - 1)
                    t.Rows.Add(row.Split("|"c))
                Next
            Next
            ds.WriteXml(file)
        Else
            Dim doc As Word.Document = AddInFixture.App.Documents.Add()
            For Each rows In tables
                Dim r As Word.Range = doc.Content
                r.InsertParagraphAfter()
                r.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                Dim tbl = doc.Tables.Add(r, rows.Length, rows(0).Split("|"c).Length)
                For i = 0 To rows.Length - 1
                    Dim cells = rows(i).Split("|"c)
                    For j = 0 To cells.Length - 1
                        tbl.Cell(i + 1, j + 1).Range.Text = cells(j)
                    Next
                Next
            Next
            doc.SaveAs(file)
            doc.Close()
        End If
        Return file
    End Function

    ' A mark file: rows Wildcards|CaseSensitive|WholeWord|Search.
    Private Shared Function MarkFile(name As String, ParamArray rows As String()) As String
        Dim ds As New DataSet("MarkRules")
        Dim t = ds.Tables.Add("Rule")
        For Each c In {"Wildcards", "CaseSensitive", "WholeWord", "Search"}
            t.Columns.Add(c)
        Next
        For Each row In rows
            t.Rows.Add(row.Split("|"c))
        Next
        ds.WriteXml(Path.Combine(AddInFixture.Home, name))
        Return Path.Combine(AddInFixture.Home, name)
    End Function

    Private Shared Function Chosen(file As String) As String
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetString("locVervang", file)
        ConfigOpt.Store()
        Return file
    End Function

    ' The tables of a rule XML, e.g. "TabelVolgorde=2|Spaces;Rules2=0|0|0|0|  | |double space".
    Private Shared Function Dump(file As String) As String
        Dim ds As New DataSet
        ds.ReadXml(file)
        Return String.Join(";", ds.Tables.Cast(Of DataTable).Select(Function(t) t.TableName & "=" & String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))))
    End Function

    Private Shared Function Text() As String
        Return AddInFixture.App.ActiveDocument.Content.Text.TrimEnd(vbCr(0))
    End Function

    ' Works a window after the driver's step has returned: Mono does not tick a timer again while its
    ' tick runs, so the windows that the work opens are answered only this way.
    Private Shared Function Later(work As Action(Of Form)) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(work, f)
    End Function

    ' The prompt saved at a position off the screen opens inside the screen's working area.
    <Fact>
    Public Sub SearchReplace_runs_the_rule_sets_of_a_docx_and_asks_for_the_rules_that_ask()
        Chosen(RuleFile("rules1.docx", {"2|Spaces", "3|Names"}, {"0|0|0|0|  | |double space"}, {"0|1|1|1|Anna|Anne|name"}))
        ConfigOpt.SetString("VM4x", "3000")
        ConfigOpt.SetString("VM4y", "2500")
        ConfigOpt.Store()
        AddInFixture.OpenDocument("Anna  met Anna  en Anna en Anna.")
        Dim shown As Drawing.Rectangle
        Dim yes As Action(Of Form) = Sub(f)
                                         shown = f.Bounds
                                         DialogDriver.Press(f, "btnVM4_ja")
                                     End Sub
        Using d As New DialogDriver("OK", "Yes", "Yes", "Yes", yes, "btnVM4_break", "btnBack", "btnVM4_nee", "btnVM4_volgende", "OK")
            d.Modeless.Add("frmVM4a")
            AddInFixture.Ribbon.btnZoekVervang.PerformClick()
        End Using
        Assert.Equal("Anne met Anna en Anna en Anna.", Text())
        Assert.True(Screen.PrimaryScreen.WorkingArea.Contains(shown), shown.ToString())
        AddInFixture.CloseAll()
    End Sub

    ' After "replace all occurrences", a match brought back by Pause and Back is asked again.
    <Fact>
    Public Sub SearchReplace_with_an_xml_rule_file_ignores_replaces_all_ends_and_resumes()
        Chosen(RuleFile("rules2.xml", {"2|Names"}, {"0|1|1|1|Bob|Rob|r1", "0|1|1|1|Ann|Anne|r2", "0|1|1|1|cat|dog|r3"}))
        AddInFixture.OpenDocument("Bob Bob Ann Ann cat cat")
        Using d As New DialogDriver("OK", "Yes", "Yes", "btnVM4_ignore", "Yes", "btnVM4_repAll", "Yes", "btnVM4_break", "btnBack", "btnVM4_nee", "btnVM4_end", "OK")
            d.Modeless.Add("frmVM4a")
            AddInFixture.Ribbon.btnZoekVervang.PerformClick()
        End Using
        Assert.Equal("Bob Bob Anne Anne cat cat", Text())
        ' Cancelled at rule 3 with the position saved, the next run offers to resume there.
        Using New DialogDriver("Yes", "No", "No", "Cancel", "Yes", "OK", "Yes", "Yes", "btnVM4_ja", "btnVM4_ja", "OK")
            AddInFixture.Ribbon.btnZoekVervang.PerformClick()
            AddInFixture.Ribbon.btnZoekVervang.PerformClick()
        End Using
        Assert.Equal("Bob Bob Anne Anne dog dog", Text())
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Changed_rule_file_rebuilds_the_working_xml_and_one_set_runs_from_the_menu()
        Dim file = RuleFile("rules3.docx", {"2|Spaces"}, {"0|0|0|0|  | |double space"})
        AddInFixture.OpenDocument("A--B  C")
        ' A run that stops at once (rule file missing) must not keep the detector waiting.
        Chosen(file & ".missing")
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.btnZoekVervang.PerformClick()
        End Using
        ' Leaving the settings starts the detector on the chosen rule file.
        Chosen(file)
        Using New DialogDriver("btnExit")
            AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
        End Using
        ' Each longer new version goes over the watched file in one write, so the watcher sees one change;
        ' the second comes a moment after the first.
        Dim spaces = "0|0|0|0|  | |double space", dashes = "0|0|0|0|--|" & ChrW(&H2014) & "|dash"
        Dim versions = {RuleFile("rules3b.docx", {"2|Spaces", "3|Dashes"}, {spaces}, {dashes}),
                        RuleFile("rules3c.docx", {"2|Spaces", "3|Dashes", "4|Names"}, {spaces}, {dashes}, {"0|0|0|0|Anna|Anne|name"})}
        For Each version In versions
            Dim bytes = IO.File.ReadAllBytes(version), added = If(version = versions(0), "Dashes", "Names")
            Using fs As New FileStream(file, FileMode.Open)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            ' The detector rebuilds the working XML on a task; it is read without locking it.
            Dim xml = "", limit = Now.AddSeconds(15)
            While Not (xml.Contains(added) AndAlso xml.TrimEnd().EndsWith("</SRRules>")) AndAlso Now < limit
                Threading.Thread.Sleep(200)
                If Not IO.File.Exists(Helper.xmlSRFile) Then Continue While
                Using r As New StreamReader(New FileStream(Helper.xmlSRFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    xml = r.ReadToEnd()
                End Using
            End While
            Assert.Contains(added, xml)
        Next
        Helper.FillDropDownRibbonRuleset()
        Using New DialogDriver("Yes", "OK")
            AddInFixture.Ribbon.mnRulesets.Items.First(Function(b) b.Label = "Dashes").PerformClick()
        End Using
        Assert.Equal("A" & ChrW(&H2014) & "B  C", Text())
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Settings_pane_chooses_converts_and_edits_the_rule_file_as_docx_and_as_xml()
        Dim docx = RuleFile("rules4.docx", {"2|Spaces", "3|Names"}, {"0|0|0|0|  | |double space"}, {"False|True|True|True|Anna|Anne|name", "0|0|0|0|--|-|dash", "0|0|0|0|xx|yy|typo"})
        ' The .xml of an earlier conversion, which the conversion below replaces.
        RuleFile("rules4.xml", {"2|Old"}, {"0|0|0|0|a|b|old"})
        Dim converted = "", chosen = "", loaded = 0
        ' Chosen and stored first, so the editor finds the working XML made at exit; choosing again
        ' and cancelling keeps it.
        Dim choose = Later(Sub(f)
                               DirectCast(f, SettingsDialog).lvOptions.Items(3).Selected = True
                               Dim pane = DialogDriver.FindAll(Of UC_search)(f).First()
                               pane.btnVervang.PerformClick()
                               pane.btnVervang.PerformClick()
                               chosen = pane.tbVervangDoc.Text
                               DialogDriver.Press(f, "btnExit")
                           End Sub)
        Using New DialogDriver(choose, DialogDriver.FileName(docx), "Cancel", "OK")
            AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
        End Using
        Assert.Equal(docx, chosen)
        Dim settings = Later(Sub(f)
                                 DirectCast(f, SettingsDialog).lvOptions.Items(3).Selected = True
                                 Dim pane = DialogDriver.FindAll(Of UC_search)(f).First()
                                 pane.btnEditDoc.PerformClick()
                                 ' A failed conversion is shown by the assert below, and the test goes on.
                                 Try
                                     pane.btnConvert.PerformClick()
                                     converted = Dump(pane.tbVervangDoc.Text)
                                 Catch ex As Exception
                                     converted = ex.Message
                                 End Try
                                 pane.btnEditDoc.PerformClick()
                                 DialogDriver.Press(f, "btnExit")
                             End Sub)
        ' In the .docx: a rule moved up, one deleted, one moved to a new set, which moves up.
        Dim editDocx = Later(Sub(f)
                                 Dim editor = DirectCast(f, frmVE1)
                                 editor.lbRulesets.SelectedIndex = 1
                                 editor.btnRuleSetLoad.PerformClick()
                                 editor.dgvRules.CurrentCell = editor.dgvRules(0, 1)
                                 editor.btnRuleUp.PerformClick()
                                 editor.dgvRules.ClearSelection()
                                 editor.dgvRules.Rows(2).Selected = True
                                 editor.btnDelRows.PerformClick()
                                 editor.btnAddRuleSet.PerformClick()
                                 editor.dgvRules.ClearSelection()
                                 editor.dgvRules.Rows(0).Selected = True
                                 editor.btnMove.PerformClick()
                                 editor.lbRulesets.SelectedIndex = 2
                                 editor.btnRuleSetUp.PerformClick()
                                 editor.btnSave.PerformClick()
                             End Sub)
        Dim newSet As Action(Of Form) = Sub(f)
                                            DialogDriver.FindAll(Of TextBox)(f).First().Text = "Extra"
                                            DialogDriver.Press(f, "OK")
                                        End Sub
        Dim target As Action(Of Form) = Sub(f)
                                            DirectCast(f, frmVE2).cbTables.SelectedIndex = 2
                                            DialogDriver.Press(f, "btnOK")
                                        End Sub
        ' In the .xml: the first set deleted, then the new first set loaded.
        Dim editXml = Later(Sub(f)
                                Dim editor = DirectCast(f, frmVE1)
                                editor.lbRulesets.SelectedIndex = 0
                                editor.btnDelRuleSet.PerformClick()
                                editor.lbRulesets.SelectedIndex = 0
                                editor.btnRuleSetLoad.PerformClick()
                                loaded = editor.dgvRules.Rows.Count
                                editor.btnSave.PerformClick()
                            End Sub)
        Using New DialogDriver(settings, editDocx, newSet, target, "OK", "OK", editXml, "Yes")
            AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
        End Using
        Assert.Equal("TabelVolgorde=2|Spaces,4|Extra,3|Names;Rules2=0|0|0|0|  | |double space;Rules3=0|1|1|1|Anna|Anne|name;Rules4=0|0|0|0|--|-|dash", converted)
        Assert.Equal(2, loaded)
        Assert.Equal("TabelVolgorde=3|Extra,2|Names;Rules2=0|1|1|1|Anna|Anne|name;Rules3=0|0|0|0|--|-|dash", Dump(Path.ChangeExtension(docx, ".xml")))
    End Sub

    <Fact>
    Public Sub Mark_files_listed_and_edited_in_the_settings_tag_and_highlight_every_hit_from_the_menu()
        Dim marks = MarkFile("marks.xml", "False|False|True|hij", "False|True|False|Jan", "False|False|False|zz")
        Dim bad = MarkFile("bad.xml", "maybe|False|False|x")
        Dim settings = Later(Sub(f)
                                 DirectCast(f, SettingsDialog).lvOptions.Items(9).Selected = True
                                 Dim pane = DialogDriver.FindAll(Of UC_mark)(f).First()
                                 pane.btnAdd.PerformClick()
                                 pane.btnAdd.PerformClick()
                                 pane.btnAdd.PerformClick()
                                 pane.lbMarkFiles.SelectedIndex = pane.lbMarkFiles.Items.Count - 1
                                 pane.btnRemove.PerformClick()
                                 pane.lbMarkFiles.SelectedIndex = pane.lbMarkFiles.Items.Count - 1
                                 ' While the working copy is locked, the editor says that the copy failed and closes.
                                 Using New FileStream(Helper.xmlMarkFile, FileMode.OpenOrCreate, FileAccess.Read, FileShare.None)
                                     pane.btnEditDoc.PerformClick()
                                 End Using
                                 pane.btnEditDoc.PerformClick()
                                 DialogDriver.Press(f, "btnExit")
                             End Sub)
        ' The editor deletes the third rule.
        Dim edit = Later(Sub(f)
                             Dim editor = DirectCast(f, frmME1)
                             editor.dgvRules.Rows(2).Selected = True
                             editor.btnDelRows.PerformClick()
                             editor.btnSave.PerformClick()
                         End Sub)
        ' The invalid file is refused; the file added twice is removed once.
        Using d As New DialogDriver(settings, DialogDriver.FileName(marks), DialogDriver.FileName(bad), "OK", DialogDriver.FileName(marks), "OK", edit)
            AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
            Assert.Contains("Copying the mark file failed", d.Seen(5))
        End Using
        ' Settings saved on exit keep the hash of the mark file as the editor saved it.
        ConfigOpt.Initialize(Helper.cfgFileName)
        Assert.Equal(Global.Dordara.TorviZo.Encryption.CRC32_hash(marks), ConfigOpt.GetString("CRC32hashMark"))
        Helper.FillDropDownRibbonMark()
        Assert.Equal(1, AddInFixture.Ribbon.mnMark.Items.Count)
        AddInFixture.OpenDocument("hij zag Jan, jan en hijzelf zz.")
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.mnMark.Items(0).PerformClick()
        End Using
        Assert.Equal("[DordaraMark]hij[/DordaraMark] zag [DordaraMark]Jan[/DordaraMark], jan en hijzelf zz.", Text())
        Assert.Equal(Word.WdColorIndex.wdPink, AddInFixture.App.ActiveDocument.Range(13, 16).HighlightColorIndex)
        Assert.Equal(Word.WdColorIndex.wdNoHighlight, AddInFixture.App.ActiveDocument.Range(31, 34).HighlightColorIndex)
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Validation_accepts_the_rule_and_mark_files_as_written_and_refuses_others()
        Dim rules = RuleFile("valid.xml", {"2|Set"}, {"0|1|True|False|a|b|c"})
        Assert.Equal("Valid", Validate_XML.ValidateSRR(rules))
        Assert.NotEqual("Valid", Validate_XML.ValidateSRR(RuleFile("invalid.xml", {"2|Set"}, {"yes|1|0|0|a|b|c"})))
        Assert.Equal("Valid", Validate_XML.ValidateMark(MarkFile("valid-mark.xml", "False|True|1|x")))
        Assert.NotEqual("Valid", Validate_XML.ValidateMark(rules))
    End Sub

    ' Opens the rule editor from Settings > Search/Replace on the rule file, works it, then leaves the
    ' settings unsaved (the pane's rule file type stays as the other tests chose it).
    Private Shared Sub EditRules(file As String, work As Action(Of frmVE1), ParamArray answers As Object())
        Chosen(file)
        ' The editor first builds the working XML of a rule file new to it and says so (OK). A .docx is
        ' built here instead: the driver would take the editor, shown while it reads one, for that message.
        Dim built As Object() = {"OK"}
        If file.EndsWith(".docx") Then
            ProcessVervangDoc.CreateVervangXML()
            built = {}
        End If
        Dim settings = Later(Sub(f)
                                 DirectCast(f, SettingsDialog).lvOptions.Items(3).Selected = True
                                 DialogDriver.FindAll(Of UC_search)(f).First().btnEditDoc.PerformClick()
                                 DirectCast(f, SettingsDialog).cbSaveExit.Checked = False
                                 DialogDriver.Press(f, "btnExit")
                             End Sub)
        ' A failure closes the editor, so that the settings still close and the test ends.
        Dim failure As Exception = Nothing
        Dim edit = Later(Sub(f)
                             Try
                                 work(DirectCast(f, frmVE1))
                             Catch ex As Exception
                                 failure = ex
                                 f.Close()
                             End Try
                         End Sub)
        Using New DialogDriver(New Object() {settings}.Concat(built).Concat({edit}).Concat(answers).ToArray())
            AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
        End Using
        If failure IsNot Nothing Then Throw failure
    End Sub

    ' Rules typed into the blank row at the end, with no description, are saved and Search and Replace runs them,
    ' also the first rule of a set added with Add.
    <Fact>
    Public Sub Rule_editor_keeps_the_rules_typed_in_the_blank_row_at_the_end_and_Search_and_Replace_runs_them()
        Dim file = RuleFile("rules6.xml", {"2|Typos"}, {"0|0|1|1|teh|the|teh"})
        Dim newSet As Action(Of Form) = Sub(f)
                                            DialogDriver.FindAll(Of TextBox)(f).First().Text = "Cities"
                                            DialogDriver.Press(f, "OK")
                                        End Sub
        EditRules(file, Sub(editor)
                            editor.btnAddRuleSet.PerformClick()
                            Dim grid = editor.dgvRules
                            editor.lbRulesets.SelectedIndex = 1
                            editor.btnRuleSetLoad.PerformClick()
                            For Each rule In {"Tehran|Teheran", "adn|and"}
                                Dim row = grid.Rows.Count - 1
                                For col = 4 To 5
                                    grid.CurrentCell = grid(col, row)
                                    grid.BeginEdit(True)
                                    grid.EditingControl.Text = rule.Split("|"c)(col - 4)
                                Next
                                grid.CurrentCell = grid(6, row)
                                Application.DoEvents()
                            Next
                            editor.btnSave.PerformClick()
                        End Sub, newSet)
        Assert.Equal("TabelVolgorde=2|Typos,3|Cities;Rules2=0|0|1|1|teh|the|teh;Rules3=False|False|False|False|Tehran|Teheran| ,False|False|False|False|adn|and| ", Dump(file))
        AddInFixture.OpenDocument("teh trip to Tehran adn back")
        Using New DialogDriver("Yes", "Yes", "OK")
            AddInFixture.Ribbon.btnZoekVervang.PerformClick()
        End Using
        Assert.Equal("the trip to Teheran and back", Text())
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Rule_editor_moves_the_last_rule_up()
        Dim file = RuleFile("rules7.xml", {"2|Typos"}, {"0|1|0|0|teh|the|teh", "0|1|0|0|adn|and|adn"})
        EditRules(file, Sub(editor)
                            editor.lbRulesets.SelectedIndex = 0
                            editor.btnRuleSetLoad.PerformClick()
                            editor.dgvRules.CurrentCell = editor.dgvRules(0, 1)
                            editor.btnRuleUp.PerformClick()
                            editor.btnSave.PerformClick()
                        End Sub)
        Assert.Equal("TabelVolgorde=2|Typos;Rules2=0|1|0|0|adn|and|adn,0|1|0|0|teh|the|teh", Dump(file))
    End Sub

    ' The list and the saved order (the order Search and Replace runs the sets in) follow Down and Up.
    <Fact>
    Public Sub Rule_editor_moves_rule_sets_down_and_up_in_the_list_and_the_saved_order()
        Dim file = RuleFile("rules8.xml", {"2|A", "3|B", "4|C"}, {"0|1|0|0|a|b|c"}, {"0|1|0|0|d|e|f"}, {"0|1|0|0|g|h|i"})
        Dim shown = ""
        EditRules(file, Sub(editor)
                            editor.lbRulesets.SelectedIndex = 0
                            editor.btnRuleSetDown.PerformClick()
                            editor.lbRulesets.SelectedIndex = 2
                            editor.btnRuleSetUp.PerformClick()
                            shown = String.Join("|", editor.lbRulesets.Items.Cast(Of String))
                            editor.btnSave.PerformClick()
                        End Sub)
        Assert.Equal("B|C|A", shown)
        Assert.StartsWith("TabelVolgorde=3|B,4|C,2|A;", Dump(file))
    End Sub

    ' Saved to a .docx: a rule typed with no replacement in place of the first rule leaves no old text in
    ' its cells. A save that fails (no rule set left, or the file gone) leaves the .docx as it was and
    ' Word closed; a set can then still be added.
    <Fact>
    Public Sub Rule_editor_saves_an_empty_cell_to_a_docx_and_a_failed_save_leaves_the_docx_alone()
        Dim file = RuleFile("rules10.docx", {"2|Names", "3|Typos"}, {"0|0|0|0|Anna|Anne|name"}, {"0|0|0|0|teh|the|teh"})
        EditRules(file, Sub(editor)
                            Dim grid = editor.dgvRules
                            editor.lbRulesets.SelectedIndex = 0
                            editor.btnRuleSetLoad.PerformClick()
                            grid.ClearSelection()
                            grid.Rows(0).Selected = True
                            editor.btnDelRows.PerformClick()
                            grid.CurrentCell = grid(4, 0)
                            grid.BeginEdit(True)
                            grid.EditingControl.Text = "zz"
                            grid.CurrentCell = grid(6, 0)
                            Application.DoEvents()
                            editor.btnSave.PerformClick()
                        End Sub)
        Chosen(file)
        ProcessVervangDoc.CreateVervangXML()
        Assert.Equal("TabelVolgorde=2|Names,3|Typos;Rules2=0|0|0|0|zz|| ;Rules3=0|0|0|0|teh|the|teh", Dump(Helper.xmlSRFile))
        file = RuleFile("rules11.docx", {"2|Names", "3|Typos"}, {"0|0|0|0|Anna|Anne|name"}, {"0|0|0|0|teh|the|teh"})
        Dim before = IO.File.ReadAllBytes(file), shown = ""
        Dim newSet As Action(Of Form) = Sub(f)
                                            DialogDriver.FindAll(Of TextBox)(f).First().Text = "Extra"
                                            DialogDriver.Press(f, "OK")
                                        End Sub
        EditRules(file, Sub(editor)
                            editor.lbRulesets.SelectedIndex = 0
                            editor.btnDelRuleSet.PerformClick()
                            editor.lbRulesets.SelectedIndex = 0
                            editor.btnDelRuleSet.PerformClick()
                            editor.btnSave.PerformClick()
                            editor.btnAddRuleSet.PerformClick()
                            shown = String.Join("|", editor.lbRulesets.Items.Cast(Of String))
                            editor.btnCancel.PerformClick()
                        End Sub, "Yes", "Yes", "OK", newSet)
        Assert.Equal("Extra", shown)
        Assert.Equal(before, IO.File.ReadAllBytes(file))
        file = RuleFile("rules12.docx", {"2|Names"}, {"0|0|0|0|Anna|Anne|name"})
        EditRules(file, Sub(editor)
                            IO.File.Delete(file)
                            editor.btnSave.PerformClick()
                            editor.btnCancel.PerformClick()
                        End Sub, "OK")
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub RuleSet_menu_prompt_names_the_set_that_runs()
        Dim file = RuleFile("rules9.xml", {"2|Typos", "3|Names", "4|Quotes"}, {"0|0|0|0|teh|the|teh"}, {"0|0|0|0|x|y|xy"}, {"0|1|0|0|--|-|dash"})
        EditRules(file, Sub(editor) editor.btnSave.PerformClick())
        Helper.FillDropDownRibbonRuleset()
        AddInFixture.OpenDocument("A--B")
        Using d As New DialogDriver("Yes", "No", "OK")
            AddInFixture.Ribbon.mnRulesets.Items.First(Function(b) b.Label = "Quotes").PerformClick()
            Assert.Contains(d.Seen, Function(s) s.Contains("Rule set 4, rule 1"))
        End Using
        AddInFixture.CloseAll()
    End Sub
End Class
