Imports System.IO.Packaging
Imports ePUBTools
Imports Word = Microsoft.Office.Interop.Word

<Collection("AddIn")>
Public Class PrepTests
    Public Sub New(fixture As AddInFixture)
        ' xUnit creates the class anew for each test, so every test starts with no document open.
        AddInFixture.CloseAll()
    End Sub

    ' Saves the text as a .docx with the given runs (WordprocessingML) in place of each {} and opens it;
    ' a picture run refers to the embedded PNG as r:embed="rIdE" or to a PNG file as r:link="rIdL".
    Private Shared Function OpenWith(text As String, ParamArray runs() As String) As Word.Document
        ' The fixture saves the text as a document, which is then closed so its package file can
        ' be opened for writing.
        Dim doc = AddInFixture.OpenDocument(text)
        Dim file = doc.FullName, png = Path.ChangeExtension(file, ".png")
        doc.Close()
        Using b As New Drawing.Bitmap(4, 4)
            ' This 4 by 4 PNG beside the document is both copied into the package as e.png and
            ' used as the target of the external link.
            b.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        Using pkg = Package.Open(file, FileMode.Open)
            Dim part = pkg.GetPart(New Uri("/word/document.xml", UriKind.Relative))
            Dim img = pkg.CreatePart(New Uri("/word/media/e.png", UriKind.Relative), "image/png")
            Using s = IO.File.OpenRead(png)
                s.CopyTo(img.GetStream())
            End Using
            part.CreateRelationship(img.Uri, TargetMode.Internal, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/image", "rIdE")
            ' rIdL is an external relationship to the PNG's absolute file URI, so a picture using
            ' r:link stays linked to the file on disk.
            part.CreateRelationship(New Uri(png), TargetMode.External, "http://schemas.openxmlformats.org/officeDocument/2006/relationships/image", "rIdL")
            ' Each placeholder must sit inside one text run of the saved XML. For "A{}B" and run
            ' R, the writer emits "...A</w:t></w:r>R<w:r><w:t xml:space="preserve">B...", so the
            ' inserted run stands between two text runs. runs needs at least as many entries as
            ' there are placeholders.
            Dim body = New StreamReader(part.GetStream()).ReadToEnd().Split({"{}"}, StringSplitOptions.None)
            ' FileMode.Create truncates the part, so the rewritten XML replaces the old content
            ' instead of overwriting only its start.
            Using w As New StreamWriter(part.GetStream(FileMode.Create))
                w.Write(body(0))
                For i = 1 To body.Length - 1
                    w.Write("</w:t></w:r>" & runs(i - 1) & "<w:r><w:t xml:space=""preserve"">" & body(i))
                Next
            End Using
        End Using
        Return AddInFixture.App.Documents.Open(file)
    End Function

    <Fact>
    Public Sub PostOCR_joins_the_page_break_and_short_lines_drops_soft_hyphens_curls_quotes_and_keeps_italics()
        ' The leading vbCr makes an empty first paragraph, which gets Heading 1. ChrW(12) is the
        ' page break, ChrW(31) the optional hyphen and ChrW(11) a manual line break. Range 34 to
        ' 39 is Hello: 1 for the empty paragraph, 16 for "He walked to the", 1 for the break, 15
        ' for "door and said: " and 1 for the opening quote.
        Dim doc = AddInFixture.OpenDocument(vbCr & "He walked to the" & ChrW(12) & "door and said: ""Hello.""" & vbCr & "An extra" & ChrW(31) & "ordinary day." & ChrW(11) & "Night fell.",
                                            Sub(d)
                                                d.Paragraphs(1).Style = d.Styles(Word.WdBuiltinStyle.wdStyleHeading1)
                                                d.Range(34, 39).Font.Italic = True
                                                d.Bookmarks.Add("Mark", d.Range(1, 3))
                                            End Sub)
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.btnPostOCR.PerformClick()
        End Using
        ' The empty heading paragraph is gone, the page break became a space and the line break a
        ' paragraph mark. Hello therefore moves back one place to 33 to 38 and keeps its italics,
        ' while the curled opening quote at 32 to 33 stays upright.
        Assert.Equal("He walked to the door and said: " & ChrW(&H201C) & "Hello." & ChrW(&H201D) & vbCr & "An extraordinary day." & vbCr & "Night fell." & vbCr, doc.Content.Text)
        Assert.Equal("Hello", doc.Range(33, 38).Text)
        Assert.Equal(-1, doc.Range(33, 38).Font.Italic)
        Assert.Equal(0, doc.Range(32, 33).Font.Italic)
        ' The bookmark set on the first characters does not survive.
        Assert.Equal(0, doc.Bookmarks.Count)
    End Sub

    <Fact>
    Public Sub PostOCR_stops_at_a_text_box_when_aborted()
        ' The placeholder is replaced by a VML shape holding a text box with its own paragraph.
        Dim doc = OpenWith("He said: ""Hi"".{}", "<w:r><w:pict><v:shape><v:textbox><w:txbxContent><w:p><w:r><w:t>Boxed</w:t></w:r></w:p></w:txbxContent></v:textbox></v:shape></w:pict></w:r>")
        ' Pressing btnAbort on the text-frame warning ends the run, so the straight quotes in the
        ' main text stay as they were.
        Using d As New DialogDriver("btnAbort")
            d.Modeless.Add("frmVB1")
            AddInFixture.Ribbon.btnPostOCR.PerformClick()
            Assert.StartsWith("Textframe found!", d.Seen.Single())
        End Using
        ' The text box's own text is not part of the main story, so Content shows the sentence
        ' alone.
        Assert.Equal("He said: ""Hi""." & vbCr, doc.Content.Text)
    End Sub

    <Fact>
    Public Sub Tag_formatting_breaks_symbol_and_the_quote_and_field_code_toggles()
        ' Range 4 to 8 is "bold".
        Dim doc = AddInFixture.OpenDocument("One bold line." & vbCr & "Two.", Sub(d) d.Range(4, 8).Font.Bold = True)
        AddInFixture.Ribbon.btnFormatting.PerformClick()
        ' The first press replaces the bold formatting with markers, and the second press turns
        ' the markers back into bold.
        Assert.Equal("One [dordarabold]bold[/dordarabold] line.", doc.Paragraphs(1).Range.Text.TrimEnd(vbCr))
        Assert.Equal(0, doc.Paragraphs(1).Range.Font.Bold)
        AddInFixture.Ribbon.btnFormatting.PerformClick()
        Assert.Equal(-1, doc.Range(4, 8).Font.Bold)

        doc.Range(17, 17).Select()
        AddInFixture.Ribbon.btnSceneBreak.PerformClick()
        AddInFixture.Ribbon.btnChapBreak.PerformClick()
        doc.Range(0, 0).Select()
        AddInFixture.Ribbon.btnSymbol.PerformClick()
        ' The symbol palette stays open as a form, so it is found among the open forms. A click on
        ' its € label is simulated to insert at the caret at the start, and the palette is then
        ' closed by hand.
        Dim palette = Application.OpenForms.OfType(Of frmInsertChar)().Single()
        palette.ClickLabel(DialogDriver.FindAll(Of Label)(palette).First(Function(l) l.Text = "€"), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        palette.Close()
        Assert.Equal("€One bold line." & vbCr & "[scbreak]" & vbCr & "Two." & vbCr & "[chbreak]" & vbCr, doc.Content.Text)

        ' The quote option is read first, so the test can check that two presses flip it and then
        ' restore it, each confirmed by OK.
        Dim quotes = AddInFixture.App.Options.AutoFormatAsYouTypeReplaceQuotes
        Using New DialogDriver("OK", "OK")
            AddInFixture.Ribbon.btnTogQuotes.PerformClick()
            Assert.NotEqual(quotes, AddInFixture.App.Options.AutoFormatAsYouTypeReplaceQuotes)
            AddInFixture.Ribbon.btnTogQuotes.PerformClick()
            Assert.Equal(quotes, AddInFixture.App.Options.AutoFormatAsYouTypeReplaceQuotes)
        End Using
        AddInFixture.Ribbon.btnFieldCodes.PerformClick()
        ' ShowCodes is non-public, so it is read through reflection on the document.
        Assert.True(CBool(GetType(Word.Document).GetField("ShowCodes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(doc)))
    End Sub

    <Fact>
    Public Sub SmartQuotes_curls_quotes_and_Cleanup_clears_styles_but_keeps_character_formatting()
        ' Offsets 6 to 8 cover "He" in the second paragraph, after "Title" and its paragraph mark.
        Dim doc = AddInFixture.OpenDocument("Title" & vbCr & "He said: 'ja', z'n boek 't is ""mooi"".",
                                            Sub(d)
                                                d.Paragraphs(1).Style = d.Styles(Word.WdBuiltinStyle.wdStyleHeading1)
                                                d.Paragraphs(2).SpaceBefore = 12
                                                d.Range(6, 8).Font.Italic = True
                                            End Sub)
        Using New DialogDriver("OK", "OK")
            AddInFixture.Ribbon.btnSmartQuote.PerformClick()
            AddInFixture.Ribbon.btnCleanup.PerformClick()
        End Using
        ' The single quotes around ja curl as open and close, while the elided z'n and 't take the
        ' closing form, as apostrophes.
        Assert.Equal("He said: ‘ja’, z’n boek ’t is " & ChrW(&H201C) & "mooi" & ChrW(&H201D) & ".", doc.Paragraphs(2).Range.Text.TrimEnd(vbCr))
        ' Cleanup resets the heading to Normal and the paragraph spacing to 0, yet the italics on
        ' "He" remain.
        Assert.Equal("Normal", doc.Paragraphs(1).Style.NameLocal)
        Assert.Equal(0, doc.Paragraphs(2).SpaceBefore)
        Assert.Equal(-1, doc.Range(6, 8).Font.Italic)
    End Sub

    <Fact>
    Public Sub CheckDialogue_answers_yes_tag_pause_no_and_end()
        Dim doc = AddInFixture.OpenDocument(ChrW(&H201C) & "Hallo," & vbCr & "zei hij." & ChrW(&H201D) & " Hij (lachte." & vbCr & "Einde.")
        ' The answers are used in order, one per dialog; the final OK closes the end message.
        Using d As New DialogDriver("btnCD2_ja", "btnCD2_tag", "btnCD2_break", "btnBack", "btnCD2_nee", "btnCD2_end", "OK")
            d.Modeless.Add("frmCD2a")
            AddInFixture.Ribbon.btnDialog.PerformClick()
            Assert.Equal(7, d.Seen.Count)
            Assert.StartsWith("Marks " & ChrW(&H201C) & "…" & ChrW(&H201D), d.Seen(0))
            Assert.True(d.Seen.Skip(1).Take(5).All(Function(s) s.StartsWith("Marks (…)") OrElse s.StartsWith("Check Dialogue")))
        End Using
        ' The only change to the text is that the quotation split over the first two paragraphs is
        ' joined into one with a space. The unclosed parenthesis and its paragraph stay.
        Assert.Equal(ChrW(&H201C) & "Hallo, zei hij." & ChrW(&H201D) & " Hij (lachte." & vbCr & "Einde." & vbCr, doc.Content.Text)
    End Sub

    ' With ParaQuote (the default), "Tag paragraph" also tags the opening mark that follows, so it is not asked about.
    <Fact>
    Public Sub CheckDialogue_tag_paragraph_tags_the_next_opening_mark()
        Dim doc = AddInFixture.OpenDocument(ChrW(&H201C) & "Hallo," & vbCr & ChrW(&H201C) & "zei hij." & ChrW(&H201D))
        ' finish ends whichever dialog comes: it presses btnCD2_end on the question form and OK on
        ' any message.
        Dim finish As Action(Of Form) = Sub(f) DialogDriver.Press(f, If(TypeOf f Is frmCD2, "btnCD2_end", "OK"))
        Using d As New DialogDriver("btnCD2_tag", finish, finish)
            d.Modeless.Add("frmCD2a")
            AddInFixture.Ribbon.btnDialog.PerformClick()
            ' Only two dialogs are seen because the second opening mark, already tagged, is not
            ' asked about. Tagging leaves the text itself unchanged.
            Assert.Equal(2, d.Seen.Count)
        End Using
        Assert.Equal(ChrW(&H201C) & "Hallo," & vbCr & ChrW(&H201C) & "zei hij." & ChrW(&H201D) & vbCr, doc.Content.Text)
    End Sub

    <Fact>
    Public Sub SmallCaps_converts_small_caps_to_capitals_and_capitals_to_small_caps_and_keeps_added_words()
        ' Offsets 14 to 27 cover "Kleine Mensen", "BEGON" is 4 to 9, and the second line's NASA is
        ' 42 to 46.
        Dim doc = AddInFixture.OpenDocument("Het BEGON bij Kleine Mensen en NASA." & vbCr & "Weer NASA.", Sub(d) d.Range(14, 27).Font.SmallCaps = True)
        Using New DialogDriver("Yes", "btnCSC_ja", "Yes", "btnCSC_ja", "btnCSC_file", "OK")
            AddInFixture.Ribbon.btnSmallCaps.PerformClick()
        End Using
        ' The small-caps words become all capitals, BEGON becomes small caps, and NASA ends up in
        ' the list file.
        Assert.Equal(-1, doc.Range(14, 27).Font.AllCaps)
        Assert.Equal(0, doc.Range(14, 27).Font.SmallCaps)
        Assert.Equal(-1, doc.Range(4, 9).Font.SmallCaps)
        Assert.Equal(-1, doc.Range(42, 46).Font.SmallCaps)
        Assert.Contains("NASA", File.ReadAllLines(Helper.SmallCapsFile))
    End Sub

    ' The list editor saves the list as UTF-16; a word added to it afterwards is read back as written.
    <Fact>
    Public Sub SmallCaps_adds_a_word_to_the_list_the_editor_saved()
        File.WriteAllLines(Helper.SmallCapsFile, {"UNESCO"})
        forms.showEL1(Helper.SmallCapsFile)
        DialogDriver.Press(Application.OpenForms.OfType(Of frmEL1)().Single(), "btnExit")
        AddInFixture.OpenDocument("De INTERPOL.")
        Using New DialogDriver("No", "Yes", "btnCSC_file", "OK")
            AddInFixture.Ribbon.btnSmallCaps.PerformClick()
        End Using
        ' The new word is appended after the existing entry, and both read back as plain lines.
        Assert.Equal({"UNESCO", "INTERPOL"}, File.ReadAllLines(Helper.SmallCapsFile))
    End Sub

    <Fact>
    Public Sub SubSuperscript_removes_the_formatting_or_the_text_as_answered()
        ' In "H2O, E=mc2, x2." the three digits sit at offsets 1, 9 and 13.
        Dim doc = AddInFixture.OpenDocument("H2O, E=mc2, x2.", Sub(d)
                                                                d.Range(1, 2).Font.Subscript = True
                                                                d.Range(9, 10).Font.Superscript = True
                                                                d.Range(13, 14).Font.Superscript = True
                                                            End Sub)
        Using New DialogDriver("Yes", "btnCSS_ja", "Yes", "btnCSS_nee", "btnRemSel", "OK")
            AddInFixture.Ribbon.btnCheckScript.PerformClick()
        End Using
        ' Following the answers in order, the final superscript 2 is deleted, the subscript in H2O
        ' is cleared, and the superscript in mc2 is kept.
        Assert.Equal("H2O, E=mc2, x." & vbCr, doc.Content.Text)
        Assert.Equal(0, doc.Range(1, 2).Font.Subscript)
        Assert.Equal(-1, doc.Range(9, 10).Font.Superscript)
    End Sub

    ' A word answered Ignore is left as it is wherever it comes again, also right after a Yes; a word
    ' before a tab is asked about and formatted without the tab; capitals run into lower case (NASAs) are
    ' passed over.
    <Fact>
    Public Sub SmallCaps_goes_on_past_a_word_answered_No_and_leaves_an_ignored_word_after_a_Yes()
        ' Deleting the list starts the run with no known words.
        File.Delete(Helper.SmallCapsFile)
        Dim doc = AddInFixture.OpenDocument("The NASA team met UNESCO staff today." & vbCr & "The FBI" & vbTab & "came with NASAs." & vbCr & "Later NASA spoke to NOAA.")
        ' Seen(0) and Seen(1) are the opening questions, the four word questions follow, and the
        ' end message comes last.
        Using d As New DialogDriver("No", "Yes", "btnCSC_Ignore", "btnCSC_ja", "btnCSC_ja", "btnCSC_nee", "OK")
            AddInFixture.Ribbon.btnSmallCaps.PerformClick()
            Assert.Equal(7, d.Seen.Count)
            Assert.Contains(": NASA?", d.Seen(2))
            Assert.Contains(": UNESCO?", d.Seen(3))
            Assert.Contains(": FBI?", d.Seen(4))
            Assert.Contains(": NOAA?", d.Seen(5))
            Assert.Contains("The procedure has ended.", d.Seen(6))
        End Using
        ' UNESCO (18 to 24) and FBI (42 to 45) get small caps, but the tab at 45 does not. NASAs
        ' at 56 and the ignored NASA at 4 and again at 69 stay unchanged.
        Assert.Equal(-1, doc.Range(18, 24).Font.SmallCaps)
        Assert.Equal(-1, doc.Range(42, 45).Font.SmallCaps)
        Assert.Equal(0, doc.Range(45, 46).Font.SmallCaps)
        Assert.Equal(0, doc.Range(56, 60).Font.SmallCaps)
        Assert.Equal(0, doc.Range(4, 8).Font.SmallCaps)
        Assert.Equal(0, doc.Range(69, 73).Font.SmallCaps)
    End Sub

    <Fact>
    Public Sub CheckImages_deletes_keeps_and_breaks_links_as_answered()
        ' The template slots are {0}, inline or anchor (floating); {1}, embed or link; and {2},
        ' the relationship id OpenWith created.
        Dim pic = "<w:r><w:drawing><wp:{0}><a:blip r:{1}=""{2}""/></wp:{0}></w:drawing></w:r>"
        Dim doc = OpenWith("A{}B{}C{}D.", String.Format(pic, "inline", "embed", "rIdE"), String.Format(pic, "anchor", "embed", "rIdE"), String.Format(pic, "inline", "link", "rIdL"))
        ' LinkImage and EmbedImage are stored off for this run and stored as True again before any
        ' assert, so a failing assert cannot leave them off for later tests.
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetBool("LinkImage", False)
        ConfigOpt.SetBool("EmbedImage", False)
        ConfigOpt.Store()
        Using New DialogDriver("Yes", "No", "No", "Break link", "OK")
            AddInFixture.Ribbon.btnCheckImages.PerformClick()
        End Using
        ConfigOpt.SetBool("LinkImage", True)
        ConfigOpt.SetBool("EmbedImage", True)
        ConfigOpt.Store()
        ' Of the three pictures, no floating shape is left, two inline ones remain, and neither of
        ' those is linked any longer.
        Assert.Equal(0, doc.Shapes.Count)
        Assert.Equal(2, doc.InlineShapes.Count)
        Assert.True(doc.InlineShapes.Cast(Of Word.InlineShape)().All(Function(i) i.LinkFormat Is Nothing))
    End Sub
End Class
