' Converts the open Word document into a cleaned HTML file beside it, and prepares the later ePUB
' step. af runs the whole pipeline in a fixed order: it saves, checks and pre-edits the document
' in Word, replaces character formatting with marker tags, and exports filtered HTML to a temp
' file. It then reads that file into htmldocument, passes it through the HtmlUtility string
' filters in process_html, and writes the result with save_html. The Public fields are shared
' state between these steps. Word-side edits must happen before save_html_word, and every string
' filter must run after open_html.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Word

Partial Module htmlclean
    ''' <summary>
    ''' htmldocument holds the whole HTML text between open_html and save_html, and each filter in
    ''' process_html replaces it with its own output.
    ''' </summary>
    Public htmldocument As String, FullStory As String
    Public WordAuthor As String, WordTitle As String, WordDesc As String, WordSubject As String
    Public filename_html As String, filename_htm As String, epubname As String, docpath As String, temppath As String
    ''' <summary>
    ''' CharFonts lists the short formatting codes that are tagged in Word and then converted in the
    ''' HTML. Load_arrays fills it, and af and process_html loop over it up to UBound.
    ''' </summary>
    Public CharFonts(0) As String, Entities(0, 1) As String, imglist As New List(Of String), Quotes(0, 1) As String
    ''' <summary>
    ''' StyleSelect is the flag that timeloop waits on, and af sets it back to False before it shows
    ''' the style selection.
    ''' </summary>
    Public stylelist As New List(Of String), Fontstylelist As New List(Of String), StyleSelect As Boolean = False
    Public Fontlist As Dictionary(Of String, String), Equationlist As Dictionary(Of String, String)
    ''' <summary>
    ''' HTMLrun is set True only after a complete run. It blocks a second conversion until
    ''' IgnoreHTMLCheck is enabled.
    ''' </summary>
    Public HTMLrun As Boolean = False

    Sub af()

        Dim resman As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmUS1).Assembly)
        wordapp.ActiveWindow.View.ShowHiddenText = True

        ConfigOpt.Initialize(cfgFileName)

        LogAppEvent("Check if HTML conversion is already performed.", True)
        ' When IgnoreHTMLCheck is set, the flag is cleared, so the run proceeds as if it were the
        ' first.
        If HTMLrun And Not ConfigOpt.GetBool("IgnoreHTMLCheck") Then
            Global.Dordara.TDialog.TDialog.Show(resman.GetString("HTMLrun"), resman.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            HTMLrun = False
        End If

        ' Create equation list
        Equationlist = New Dictionary(Of String, String)
        ' Create font list
        Fontlist = New Dictionary(Of String, String)

        ' Saving under a new name means the later Word edits and the HTML export change the copy,
        ' and the .docx already on disk is left as saved. Word's SaveAs also renames the open
        ' document, so epubname and filename_html are then derived from the copy's name.
        If ConfigOpt.GetBool("chkSaveOther") And Not worddoc.Path = "" Then
            Dim TempFilename As String, Pointlocation As Integer
            Pointlocation = InStrRev(worddoc.FullName, ".")
            ' Example: C:\Books\novel.docx becomes C:\Books\novel_preHTML.docx.
            TempFilename = Left(worddoc.FullName, Pointlocation - 1) & "_preHTML.docx"

            ' save file under temp name
            LogAppEvent("Save file under other name: " + TempFilename, True)
            Try
                worddoc.SaveAs(TempFilename, WdSaveFormat.wdFormatDocumentDefault)
            Catch ex As Exception
                LogAppEvent(ex.Message, True)

                LogAppEvent("Saving under original filename.", True)
                ' If SaveAs fails, the document is still saved in place, so the pipeline continues
                ' on a saved file.
                worddoc.Save()
            End Try
        Else
            LogAppEvent("Save file.", True)
            worddoc.Save()
        End If

        LogAppEvent("Check if track changes options is activated.", True)
        LogAppEvent("Check if there are open revisions.", True)
        LogAppEvent("Check if there are comments.", True)
        add_tools.TrackChanges()

        If ConfigOpt.GetBool("RemoveHiddenText") Then
            LogAppEvent("Check if there is hidden text.", True)
            remove_hidden_text()
        End If


        LogAppEvent("Check if smallcaps needs to be retained and if a smallcaps style has been configured.", True)
        ' Retaining small caps needs a target style name, so an empty StyleScaps stops the run
        ' before any edits are made.
        If ConfigOpt.GetBool("chkScaps") And ConfigOpt.GetString("StyleScaps") = "" Then
            Global.Dordara.TDialog.TDialog.Show(resman.GetString("ScapsStyle"), resman.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Equations are handled when either option is on, but process_html only runs
        ' process_equations when StoreEquationsSVG is set.
        If ConfigOpt.GetBool("StoreEquationsSVG") Or ConfigOpt.GetBool("ePUB3") Then
            LogAppEvent("Convert equations to SVG images", True)
            HandleEquations(True)
        End If

        LogAppEvent("Check images.", True)
        check_linkimages()

        LogAppEvent("Get metadata.", True)
        getmetadata()

        If ConfigOpt.GetBool("ownStyles") = True And CheckUsedCustomStyles() = True Then
            LogAppEvent("Select styles to retain.", True)
            StyleSelect = False
            ' These calls run in this order, and timeloop blocks until StyleSelect becomes True,
            ' so closeUS1 runs only after the selection has been made.
            callUS1()
            US1fill()
            timeloop()
            closeUS1()

            LogAppEvent("Create stylesheet.", True)
        End If

        GetBaseFont()
        create_stylesheet()

        LogAppEvent("Check if file has been saved under this name before.", True)
        ' FullName must be an existing file, because epubname and the HTML file name are both
        ' derived from its path.
        If IO.File.Exists(Helper.worddoc.FullName) = False Then
            Global.Dordara.TDialog.TDialog.Show("File has not been saved yet.", resman.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' Example: C:\Books\novel.docx gives C:\Books\novel.epub.
            epubname = Left(Helper.worddoc.FullName, InStrRev(Helper.worddoc.FullName, ".") - 1) & ".epub"
        End If

        LogAppEvent("Check for textboxes.", True)
        voorbewerken.check_textbox()

        wordapp.ScreenUpdating = False
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False

        LogAppEvent("Load data.", True)
        Load_arrays()

        LogAppEvent("Remove/Save formatting.", True)
        remove_formating()

        ' Each code is first turned into marker tags by tag_formating. Then equation_remove_tags
        ' turns the markers inside equations back into real formatting, so equations keep their
        ' formatting and carry no tag text.
        For i = 0 To UBound(CharFonts)
            voorbewerken.tag_formating(CharFonts(i))
            equation_remove_tags(CharFonts(i))
        Next

        LogAppEvent("Convert notes to endnotes.", True)
        replace_notes()

        LogAppEvent("Export raw HTML.", True)
        ' SaveAs to filtered HTML makes the open document refer to the temp .htm, so the Close
        ' that follows closes that file and leaves the saved .docx alone.
        save_html_word()
        worddoc.Close()

        ' Start progressbar
        callPB1()
        updPB1(resman.GetString("Wait"), 0)

        LogAppEvent("Open raw HTML.", True)
        ' This must run after save_html_word, which sets filename_htm, and before remove_html
        ' deletes that file.
        open_html()

        LogAppEvent("Process raw HTML", True)
        process_html()

        LogAppEvent("Remove raw HTML.", True)
        remove_html()

        LogAppEvent("Save clean HTML.", True)
        save_html()

        wordapp.ScreenUpdating = True
        closePB1()

        HTMLrun = True

        If Not (ConfigOpt.GetBool("AutomaticHTML")) Then
            LogAppEvent("Open HTML in Word read-only.", True)
            open_html_doc()
            Global.Dordara.TDialog.TDialog.Show(resman.GetString("NoEdit"), resman.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ConfigOpt.Store()
        LogAppEvent("Export to HTML complete.", True)

        Globals.Ribbons.Ribbon1.btnEPUB.Enabled = True
    End Sub


    ''' <summary>
    ''' Applies the HtmlUtility filters in sequence, and each one receives the previous one's
    ''' output. fix_formatting takes no argument and its result is not assigned here.
    ''' </summary>
    Public Sub process_html()
        htmldocument = Dordara.Helpers.HtmlUtility.OrphanBreak(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CheckEmptyPara(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CleanStyle(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CheckSymbol(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.SanitizeHtml(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CleanSpan(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CleanPara(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CleanTable(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CleanList(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CreateList(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.CleanUp(htmldocument)
        Dordara.Helpers.HtmlUtility.fix_formatting()

        ' Converts the marker tags written in Word back into HTML markup, once for each code in
        ' CharFonts.
        For i = 0 To UBound(CharFonts)
            htmldocument = Dordara.Helpers.HtmlUtility.convert_tags(htmldocument, CharFonts(i))
        Next

        htmldocument = Dordara.Helpers.HtmlUtility.clearunderline_links(htmldocument)
        If ConfigOpt.GetBool("StoreEquationsSVG") Then htmldocument = Dordara.Helpers.HtmlUtility.process_equations(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.process_images(htmldocument)
        ' Line breaks from Word's export are flattened to spaces and the text is trimmed.
        ' format_linefeeds then lays out the line breaks again.
        htmldocument = htmldocument.Replace(vbCrLf, " ")

        htmldocument = htmldocument.Trim
        htmldocument = Dordara.Helpers.HtmlUtility.format_linefeeds(htmldocument)
        htmldocument = Dordara.Helpers.HtmlUtility.FixTags(htmldocument)
        If ConfigOpt.GetBool("UseEMSTRONG") Then htmldocument = Dordara.Helpers.HtmlUtility.EmStrong(htmldocument)
    End Sub

    ''' <summary>
    ''' Sets the temp and target paths used by open_html, remove_html, save_html and open_html_doc.
    ''' filename_html sits next to the document, so C:\Books\novel.docx gives C:\Books\novel.html.
    ''' </summary>
    Public Sub save_html_word()
        ' GetTempFileName creates an empty .tmp file. Only the .htm path derived from it is
        ' written here and later deleted by remove_html.
        filename_htm = IO.Path.ChangeExtension(IO.Path.GetTempFileName, ".htm")
        filename_html = IO.Path.ChangeExtension(worddoc.Path & "\" & worddoc.Name, ".html")
        docpath = worddoc.Path
        temppath = IO.Path.GetDirectoryName(filename_htm)


        ' Both the application and the document are set to UTF-8 before saving, so the file read
        ' by open_html has a single known encoding.
        wordapp.DefaultWebOptions.Encoding = MsoEncoding.msoEncodingUTF8
        worddoc.SaveEncoding = MsoEncoding.msoEncodingUTF8

        worddoc.SaveAs(filename_htm, WdSaveFormat.wdFormatFilteredHTML)
    End Sub

    Public Sub open_html_doc()
        ' Opening as Unicode text shows the HTML markup as plain text in Word rather than
        ' rendering it.
        wordapp.Documents.Open(filename_html, , False, False, "", "", False, "", "", Microsoft.Office.Interop.Word.WdOpenFormat.wdOpenFormatUnicodeText, MsoEncoding.msoEncodingUTF8, , , , , "")

        ' The document just opened is taken to be the active one, and worddoc is pointed at it.
        worddoc = Globals.ThisAddIn.Application.ActiveDocument


        ' Read-only protection with an empty password keeps the markup shown from being edited in
        ' Word.
        worddoc.Protect(Type:=Microsoft.Office.Interop.Word.WdProtectionType.wdAllowOnlyReading, NoReset:=False, Password:="", UseIRM:=False, EnforceStyleLock:=False)
    End Sub

    Public Sub open_html()
        ' The second argument lets StreamReader detect the encoding from a byte order mark, if
        ' there is one.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(filename_htm, True)
        htmldocument = sr.ReadToEnd
        sr.Dispose()
    End Sub

    Public Sub remove_html()
        System.IO.File.Delete(filename_htm)
    End Sub

    Public Sub save_html()
        ' StreamWriter without an encoding argument writes UTF-8, which matches the charset meta
        ' tag written below.
        Dim sw As IO.StreamWriter = New IO.StreamWriter(filename_html)
        Try
            sw.WriteLine("<html>")
            sw.WriteLine("<head>")
            sw.WriteLine("<meta charset=""utf-8"">")
            ' The stylesheet link is written only when a stylesheet name is configured, and it is
            ' written exactly as configured.
            If Not ConfigOpt.GetString("nameStylesheet") = "" Then sw.WriteLine("<link href=""" + ConfigOpt.GetString("nameStylesheet") + """ rel=""stylesheet"" type=""text/css"">")
            sw.WriteLine("</head>")
            sw.WriteLine("<body>")
            sw.WriteLine(htmldocument)
            sw.WriteLine("</body>")
            sw.WriteLine("</html>")
        Finally
            If sw IsNot Nothing Then
                sw.Dispose()
            End If
        End Try

    End Sub

    Public Sub replace_notes()
        If worddoc.Endnotes.Count <= 0 And worddoc.Footnotes.Count <= 0 Then
            ' do nothing
        Else

            ' Als er opmaak voor wordt gehandhaafd op de gewoonlijke manier proberen de noten te converteren in endnotes.
            ConfigOpt.Initialize(cfgFileName)

            ' Set numbering style for endnotes
            Select Case ConfigOpt.GetInteger("NoteNumbering")
                ' Values 0 to 5 choose the endnote numbering style. Any other value leaves the
                ' document's current style unchanged.
                Case 0
                    worddoc.Endnotes.NumberStyle = WdNoteNumberStyle.wdNoteNumberStyleArabic
                Case 1
                    worddoc.Endnotes.NumberStyle = WdNoteNumberStyle.wdNoteNumberStyleLowercaseLetter
                Case 2
                    worddoc.Endnotes.NumberStyle = WdNoteNumberStyle.wdNoteNumberStyleUppercaseLetter
                Case 3
                    worddoc.Endnotes.NumberStyle = WdNoteNumberStyle.wdNoteNumberStyleLowercaseRoman
                Case 4
                    worddoc.Endnotes.NumberStyle = WdNoteNumberStyle.wdNoteNumberStyleUppercaseRoman
                Case 5
                    worddoc.Endnotes.NumberStyle = WdNoteNumberStyle.wdNoteNumberStyleSymbol
            End Select

            If wordapp.ActiveDocument.Footnotes.Count > 0 Then
                ' Converting footnotes makes every note an endnote, so all notes use the numbering
                ' style set above.
                wordapp.ActiveDocument.Footnotes.Convert()
            End If

        End If
    End Sub

    Public Sub close_doc()
        ' Closes without saving, so unsaved edits are discarded.
        worddoc.Close(WdSaveOptions.wdDoNotSaveChanges)
    End Sub

    ''' <summary>
    ''' Copies four built-in properties into module fields. The Comments property becomes WordDesc.
    ''' </summary>
    Public Sub getmetadata()
        Dim buildinprops As Object = worddoc.BuiltInDocumentProperties
        If Not (buildinprops Is Nothing) Then
            WordTitle = buildinprops("Title").Value
            WordAuthor = buildinprops("Author").Value
            WordDesc = buildinprops("Comments").value
            WordSubject = buildinprops("Subject").value
        End If
    End Sub

    ''' <summary>
    ''' Works only inside equation ranges and turns "[tag]text[/tag]" markers back into formatted
    ''' text. An unknown code reaches Case Else and leaves the whole method at the first equation,
    ''' and a document with no equations changes nothing.
    ''' </summary>
    Public Sub equation_remove_tags(ByVal tg As String)
        Dim replacetag As String

        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        For Each eq As OMath In worddoc.OMaths
            eq.Range.Select()

            Select Case tg
                Case "sc"
                    ' The replacement font flag is set on the shared Find object for each
                    ' equation. The Find formatting was cleared only once, before the loop.
                    wordapp.Selection.Find.Replacement.Font.SmallCaps = True
                    replacetag = "dordarasmallcaps"
                Case "i"
                    wordapp.Selection.Find.Replacement.Font.Italic = True
                    replacetag = "dordaraitalic"
                Case "b"
                    wordapp.Selection.Find.Replacement.Font.Bold = True
                    replacetag = "dordarabold"
                Case "u"
                    wordapp.Selection.Find.Replacement.Font.Underline = True
                    replacetag = "dordaraunderline"
                Case "s"
                    wordapp.Selection.Find.Replacement.Font.StrikeThrough = True
                    replacetag = "dordarastriketh"
                Case "sup"
                    wordapp.Selection.Find.Replacement.Font.Superscript = True
                    replacetag = "dordarasup"
                Case "sub"
                    wordapp.Selection.Find.Replacement.Font.Subscript = True
                    replacetag = "dordarasub"
                Case Else
                    Exit Sub
            End Select

            With wordapp.Selection.Find
                ' Group 3 is the enclosed text. "[dordaraitalic]x[/dordaraitalic]" becomes "x"
                ' with italic applied.
                .Text = "(\[)" & replacetag & "(\])(*)(\[)/" & replacetag & "(\])"
                .Replacement.Text = "\3"
                .Forward = True
                ' wdFindStop limits the replacement to the selected equation range.
                .Wrap = WdFindWrap.wdFindStop
                .Format = True
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = True
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            wordapp.Selection.Find.Execute(Replace:=WdReplace.wdReplaceAll)
        Next
    End Sub

    Public Sub remove_hidden_text()
        ' ToggleShowCodes flips the current display of field codes rather than setting a fixed
        ' state.
        wordapp.ActiveDocument.Fields.ToggleShowCodes()

        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)

        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()
        With wordapp.Selection.Find
            ' Empty find text combined with Font.Hidden matches any hidden-formatted run, and the
            ' empty replacement deletes it. wdFindContinue makes the search cover the whole
            ' document.
            .Text = ""
            .Replacement.Text = ""
            .Forward = True
            .Font.Hidden = True
            .Wrap = WdFindWrap.wdFindContinue
            .Format = True
            .MatchCase = True
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=WdReplace.wdReplaceAll)
    End Sub

    ''' <summary>
    ''' Waits without blocking the UI, checking StyleSelect about once a second. DoEvents lets the
    ''' open form handle input, and that input is what eventually sets the flag.
    ''' </summary>
    Public Sub timeloop()
        Dim Start As Double
        Do Until StyleSelect = True
            Start = Microsoft.VisualBasic.DateAndTime.Timer ' Set start time.
            Do While Microsoft.VisualBasic.DateAndTime.Timer < Start + 1
                System.Windows.Forms.Application.DoEvents()    ' Yield to other processes.
            Loop
        Loop

    End Sub


    Sub Load_arrays()
        ' ReDim to 7 gives indexes 0 to 7, and only 0 to 6 are filled here. The loops that run to
        ' UBound therefore also pass index 7.
        ReDim CharFonts(7)
        CharFonts(0) = "i"
        CharFonts(1) = "b"
        CharFonts(2) = "s"
        CharFonts(3) = "sup"
        CharFonts(4) = "sub"
        CharFonts(5) = "u"
        CharFonts(6) = "sc"
    End Sub
End Module
