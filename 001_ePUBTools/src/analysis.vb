' Runs a fixed series of checks over the open Word document (worddoc, through the wordapp
' instance) and writes the findings as a text report into a new document. Analyse_WordDOC is the
' entry point: after the user confirms, it calls each check in turn. Each check appends its lines
' to the module-level results array by growing it with ReDim Preserve, so the report keeps the
' call order. Many checks drive the shared wordapp.Selection and its Find object, so each one
' moves the selection to an end of the story and sets its Find options before searching. The
' checks are not all read-only: revisions are accepted and comments deleted early on, so every
' later count sees the document without them.
Imports Microsoft.Office.Interop.Word
Imports Dordara.TDialog

Module analysis
    ''' <summary>
    ''' Report lines in output order. Slot 0 is left empty by the reset in Analyse_WordDOC and
    ''' skipped by Generate_report. Every check appends by enlarging the array and filling the new
    ''' top slots, counted back from UBound.
    ''' </summary>
    Dim results() As String

    ''' <summary>
    ''' Resets results and asks for confirmation. It then runs the checks in a fixed order with a
    ''' progress bar step before each, builds the report and shows the elapsed time.
    ''' </summary>
    Public Sub Analyse_WordDOC()
        ' Resetting to a single empty slot drops lines from any earlier run, so the report starts
        ' at index 1.
        ReDim results(0)
        Dim userOption As String = TDialog.Show("Run Analysis?", "Analyze", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Any other answer skips everything except restoring screen updating below.
        If userOption = vbYes Then
            '-----------------------   
            wordapp.Application.ScreenUpdating = False
            ' Timer gives seconds since midnight as a Double. The difference is formatted with
            ' "00.00", so 7.456 seconds shows as 07.46.
            Dim t As Double = DateAndTime.Timer
            '------------------------
            forms.callPB1()
            '----------------------
            forms.updPB1("Generic data", 0)
            ' Generic_Data runs first so the file name and properties head the report.
            Generic_Data()
            '----------------------
            forms.updPB1("Analyze revisions", 0)
            ' Revisions are counted and accepted here, before the statistics, so all later counts
            ' work on the accepted text.
            Analyse_Revisions()
            '----------------------
            forms.updPB1("Analyze comments", 0)
            ' Comments are removed here, so the word and paragraph statistics that follow no
            ' longer see them.
            Count_Comments()
            '----------------------
            forms.updPB1("Create statistics", 0)
            Create_Stats()
            '----------------------
            forms.updPB1("Count soft hyphens", 0)
            Count_SoftHyphens()
            '----------------------
            forms.updPB1("Count broken paragraphs", 0)
            Count_Brokenparagraphs()
            '----------------------
            forms.updPB1("Analyze styles", 0)
            Analyse_Styles()
            '----------------------
            forms.updPB1("Analyze fonts", 0)
            Analyse_Fonts()
            '----------------------
            forms.updPB1("Analyze lists", 0)
            Analyse_Lists()
            '----------------------
            forms.updPB1("Count images", 0)
            Count_Images()
            '----------------------
            forms.updPB1("Count misspelled words", 0)
            Count_MisspelledWords()
            '----------------------
            forms.updPB1("Count double/triple carriage returns", 0)
            Count_Multiple_CR()
            '----------------------
            forms.updPB1("Count tabs", 0)
            Count_Tabs()
            '----------------------
            forms.updPB1("Estimate chapters", 0)
            Identify_Chapters()
            '----------------------
            forms.updPB1("Check alignments", 0)
            Count_Alignment()
            '----------------------
            forms.updPB1("Check indents", 0)
            Check_Indent()
            '----------------------
            forms.updPB1("Count potential broken quotations", 0)
            ' This step calls into the dialogues module and must stay after the other Find-based
            ' counts.
            Count_Broken_Dialogues()
            '----------------------
            forms.updPB1("Generate report", 0)
            ' Generate_report must stay last, since it only writes lines already in results.
            Generate_report()
            '----------------------
            forms.closePB1()
            '------------------------
            MsgBox(Format(DateAndTime.Timer - t, "00.00") & " seconds")
        End If
        ' This runs on both paths, so screen updating is back on even when the user declines.
        wordapp.Application.ScreenUpdating = True
    End Sub

    ''' <summary>
    ''' Adds four lines: file name, title, author and a separator.
    ''' </summary>
    Private Sub Generic_Data()
        Dim cProperties
        cProperties = worddoc.BuiltInDocumentProperties
        ' Four new slots are filled at UBound-3 through UBound. With results freshly reset to (0),
        ' these are slots 1 to 4.
        ReDim Preserve results(UBound(results) + 4)
        results(UBound(results) - 3) = "FileName: " & worddoc.Name
        ' When no property collection comes back, the title and author slots stay unset and only
        ' the file name and separator are filled.
        If Not cProperties Is Nothing Then
            results(UBound(results) - 2) = "Title: " & cProperties("Title").Value
            results(UBound(results) - 1) = "Author: " & cProperties("Author").Value
        End If

        results(UBound(results)) = "----------"
    End Sub

    Private Sub Analyse_Revisions()
        Dim revs As Integer
        ' The count has to be read before AcceptAll, which leaves no revisions to count.
        revs = worddoc.Revisions.Count
        worddoc.Revisions.AcceptAll()
        ' Tracking is switched off and revisions hidden after acceptance; the document stays
        ' changed once the analysis ends.
        worddoc.TrackRevisions = False
        worddoc.ShowRevisions = False
        ReDim Preserve results(UBound(results) + 1)
        ' Str puts a leading space before non-negative numbers, so 5 is written as " 5" after the
        ' colon.
        results(UBound(results)) = "Number of Revisions in this Document: " & Str(revs)
    End Sub

    Private Sub Count_Comments()
        Dim comCnt As Integer
        comCnt = worddoc.Comments.Count
        ' The comments are counted first, then all of them are removed, and only when there are
        ' any.
        If comCnt > 0 Then worddoc.DeleteAllComments()
        ReDim Preserve results(UBound(results) + 1)
        results(UBound(results)) = "Number of Comments in this Document: " & Str(comCnt)
    End Sub

    ''' <summary>
    ''' Sums word counts per part of the document, then writes ten lines of totals for the main
    ''' text, sections, tables, footnotes and endnotes.
    ''' </summary>
    Private Sub Create_Stats()
        Dim FN As Footnote, EN As Endnote, HF As HeaderFooter
        Dim sTab As Long, sCaption As Long, Par As Paragraph, i As Integer
        Dim sFoot As Long, sEnd As Long, sHead As Long, sFoot2 As Long

        With worddoc
            For Each T As Table In .Tables
                sTab = sTab + T.Range.ComputeStatistics(WdStatistic.wdStatisticWords)
            Next
            For Each EN In .Endnotes
                sEnd = sEnd + EN.Range.ComputeStatistics(WdStatistic.wdStatisticWords)
            Next
            For Each FN In .Footnotes
                sFoot = sFoot + FN.Range.ComputeStatistics(WdStatistic.wdStatisticWords)
            Next
            For Each s As Section In .Sections
                ' A header or footer linked to the previous section shares its text, so only
                ' unlinked ones are added. This avoids counting the same words once per section.
                For Each HF In s.Headers
                    If Not HF.LinkToPrevious Then sHead = sHead + HF.Range.ComputeStatistics(WdStatistic.wdStatisticWords)
                Next
                For Each HF In s.Footers
                    If Not HF.LinkToPrevious Then sFoot2 = sFoot2 + HF.Range.ComputeStatistics(WdStatistic.wdStatisticWords)
                Next
            Next
            For Each Par In .Paragraphs
                ' Only a style whose local name is exactly Caption matches.
                If Par.Style.namelocal = "Caption" Then sCaption = sCaption + Par.Range.ComputeStatistics(WdStatistic.wdStatisticWords)
            Next

            ' i holds the old top index, so i+1 through i+10 are exactly the ten slots the next
            ' ReDim adds.
            i = UBound(results)
            ReDim Preserve results(i + 10)
            results(i + 1) = "Number of paragraphs in this Document: " & .Range.ComputeStatistics(WdStatistic.wdStatisticParagraphs)
            results(i + 2) = "Number of words in this Document: " & .Range.ComputeStatistics(WdStatistic.wdStatisticWords)
            ' The paragraph statistic leaves empty paragraphs out, while Paragraphs.Count includes
            ' them, so the difference is the empty ones. For example, 120 paragraphs of which 100
            ' hold text gives 20.
            results(i + 3) = "Number of empty paragraphs: " & worddoc.Paragraphs.Count - .Range.ComputeStatistics(WdStatistic.wdStatisticParagraphs)
            results(i + 4) = "Number of sections: " & CStr(.Sections.Count)
            results(i + 5) = "Number of Tables: " & CStr(.Tables.Count)
            results(i + 6) = "Number of words in Tables: " & sTab
            results(i + 7) = "Number of Footnotes: " & CStr(.Footnotes.Count)
            results(i + 8) = "Number of words in Footnotes: " & sFoot
            results(i + 9) = "Number of Endnotes: " & CStr(.Endnotes.Count)
            results(i + 10) = "Number of words in Endnotes: " & sEnd
        End With
    End Sub

    ''' <summary>
    ''' Counts soft hyphens (Find code ^-) in the main text by repeated Find from the start.
    ''' </summary>
    Private Sub Count_SoftHyphens()
        Dim nohyph As Double = 0
        ' HomeKey puts the selection at the start of the story. wdFindStop then ends the search at
        ' the end instead of wrapping, so each match is seen once.
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)

        With wordapp.Selection.Find
            .ClearFormatting()
            .Text = "^-"
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .MatchWildcards = False
            .Execute()
            Do While .Found = True
                nohyph = nohyph + 1
                ' A successful Execute selects the match, so the next Execute goes on after it.
                .Execute()
            Loop
        End With
        ReDim Preserve results(UBound(results) + 1)
        results(UBound(results)) = "Number of soft hyphens in this Document: " & CStr(nohyph)
    End Sub

    Private Sub Count_Brokenparagraphs()
        Dim brokenCnt As Integer = 0
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        With wordapp.Selection.Find
            .ClearFormatting()
            ' A paragraph that ends in a lower case letter, comma, colon or semicolon and is followed
            ' by one that starts in lower case is taken as one paragraph broken in two.
            .Text = "[,:;a-z]^13[a-z]"
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            ' With wildcards on, ^13 stands for the paragraph mark and the brackets form a
            ' character set; the pattern only works this way when MatchWildcards is True.
            .MatchWildcards = True
            .Execute()
            Do While .Found = True
                ' For example, a paragraph ending "went home," followed by one starting "and then"
                ' gives one match.
                brokenCnt = brokenCnt + 1
                .Execute()
            Loop
        End With
        ReDim Preserve results(UBound(results) + 1)
        results(UBound(results)) = "Number of broken paragraphs: " & CStr(brokenCnt)
    End Sub

    Private Sub Analyse_Styles()
        Dim sc As New List(Of String)
        Dim stylenames As String = ""
        Dim Par As Paragraph
        ' The paragraph styles in use, each once, in the order of their first paragraph.
        For Each Par In worddoc.Paragraphs
            If Not sc.Contains(Par.Style.namelocal) Then sc.Add(Par.Style.namelocal)
        Next
        For Each s As String In sc
            ' Names are joined with a trailing slash, so Normal and Heading 1 give "Normal/Heading
            ' 1/".
            stylenames = stylenames & s & "/"
        Next
        ReDim Preserve results(UBound(results) + 2)
        results(UBound(results) - 1) = "Number of styles in this Document: " & CStr(sc.Count)
        results(UBound(results)) = "Styles in this Document: " & stylenames
    End Sub

    Private Sub Analyse_Fonts()
        Dim oDOCX As New System.Xml.XmlDocument()
        Dim fonts As String = ""
        Dim fc As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection()
        Dim i As Integer
        Dim theFont As String
        ' From here any runtime error is skipped and the next line runs. This also lets fc.Add
        ' pass over a name already in the collection, since adding a duplicate key raises an
        ' error.
        On Error Resume Next
        ' WordOpenXML returns the whole document as flat package XML, which includes the font
        ' table part.
        oDOCX.LoadXml(worddoc.WordOpenXML)
        Dim xnmgr As System.Xml.XmlNamespaceManager = New System.Xml.XmlNamespaceManager(oDOCX.NameTable)
        xnmgr.AddNamespace("w", "http://schemas.openxmlformats.org/wordprocessingml/2006/main")
        ' Each w:font node is a font declared in the font table. A declared font need not be used
        ' in the text, which is why each one is checked with FindThisFont.
        Dim xmlFonts As System.Xml.XmlNodeList = oDOCX.SelectNodes("//w:fonts/w:font", xnmgr)

        For i = 0 To xmlFonts.Count - 1
            ' The first attribute of the node is taken as the font name.
            theFont = xmlFonts.Item(i).Attributes(0).InnerText
            ' The name doubles as the collection key, which keeps each font to one entry.
            If FindThisFont(theFont) Then fc.Add(theFont, theFont)
        Next
        ' Collection indexes run from 1.
        For i = 1 To fc.Count
            fonts = fonts & fc.Item(i) & "/"
        Next

        ReDim Preserve results(UBound(results) + 2)
        results(UBound(results) - 1) = "Number of fonts in this Document: " + CStr(fc.Count)
        results(UBound(results)) = "Fonts in this Document: " & fonts
    End Sub


    ''' <summary>
    ''' Reports whether text from the start of the story onward is formatted with the named font,
    ''' using a formatting-only Find.
    ''' </summary>
    Private Function FindThisFont(ByVal sName As String) As Boolean
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()

        With wordapp.Selection.Find
            ' Empty text with Format True makes Find match on formatting alone, here the font
            ' name.
            .Text = ""
            ' The font name stays on the shared Find object after this returns. The later searches
            ' call ClearFormatting first, which removes it.
            .Font.Name = sName
            .Forward = True
            .Format = True
            .MatchWildcards = False
            .Execute()

            If .Found = True Then
                FindThisFont = True
            Else
                FindThisFont = False
            End If
        End With
    End Function


    ''' <summary>
    ''' Splits the document's lists by the list type of each list's range.
    ''' </summary>
    Private Sub Analyse_Lists()
        Dim listCnt As Integer = 0, ulstCnt As Integer = 0, olstCnt As Integer = 0
        Dim thelist As Microsoft.Office.Interop.Word.List
        Dim lstRange As Microsoft.Office.Interop.Word.Range

        For Each thelist In worddoc.Lists
            lstRange = thelist.Range
            ' Bullet lists go into olstCnt, which the report labels unordered. Every other list
            ' type goes into ulstCnt, which the report labels ordered.
            If lstRange.ListFormat.ListType = WdListType.wdListBullet Then
                olstCnt = olstCnt + 1
                listCnt = listCnt + 1
            Else
                ulstCnt = ulstCnt + 1
                listCnt = listCnt + 1
            End If
            lstRange = Nothing
        Next

        ReDim Preserve results(UBound(results) + 2)
        ' This first line uses the Lists count directly rather than the two tallies.
        results(UBound(results) - 1) = "Number of lists in this Document: " & CStr(worddoc.Lists.Count)
        results(UBound(results)) = "Number of lists in this document: ordered (" & CStr(ulstCnt) & ") and unordered (" & CStr(olstCnt) & ")"
    End Sub

    ''' <summary>
    ''' Slot 1 holds all floating plus inline shapes; slots 2 and 3 split only the floating ones.
    ''' Slot 0 is not used.
    ''' </summary>
    Private Sub Count_Images()
        Dim shCnt(3) As Integer
        Dim shape As Microsoft.Office.Interop.Word.Shape

        shCnt(1) = worddoc.Shapes.Count + worddoc.InlineShapes.Count
        For Each shape In worddoc.Shapes
            ' An autoshape or text box with no text is counted in neither slot 2 nor slot 3. For
            ' that reason, slots 2 and 3 need not add up to the floating total.
            If shape.Type = Microsoft.Office.Core.MsoShapeType.msoAutoShape Or shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                If shape.TextFrame.HasText Then
                    shCnt(2) = shCnt(2) + 1
                End If
            Else
                shCnt(3) = shCnt(3) + 1
            End If
        Next
        ReDim Preserve results(UBound(results) + 3)
        results(UBound(results) - 2) = "Number of shapes (e.g. images) in this document: " & CStr(shCnt(1))
        results(UBound(results) - 1) = "Number of shapes with text in this document (e.g. textboxes): " & CStr(shCnt(2))
        results(UBound(results)) = "Number of other shapes in this document (e.g. charts, wordart): " & CStr(shCnt(3))
    End Sub

    Private Sub Count_MisspelledWords()
        Dim mspCnt As Integer
        mspCnt = worddoc.SpellingErrors.Count
        ReDim Preserve results(UBound(results) + 1)
        results(UBound(results)) = "Number of misspelled words in this document: " & mspCnt
    End Sub

    ''' <summary>
    ''' Counts runs of two and of three paragraph marks in two separate passes from the start.
    ''' </summary>
    Private Sub Count_Multiple_CR()
        Dim CR(2) As Double
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        With wordapp.Selection.Find
            .ClearFormatting()
            .Text = "^13^13"
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .MatchWildcards = False
            .Execute()
            Do While .Found = True
                CR(1) = CR(1) + 1
                ' Moving the selection right before the next Execute makes the search resume past
                ' the match.
                wordapp.Selection.MoveRight(Unit:=WdUnits.wdCharacter, Count:=2)
                .Execute()
            Loop
        End With
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        With wordapp.Selection.Find
            .ClearFormatting()
            ' A run of three marks also contains the two-mark pattern, so it adds to the double
            ' count as well.
            .Text = "^13^13^13"
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .MatchWildcards = False
            .Execute()
            Do While .Found = True
                CR(2) = CR(2) + 1
                wordapp.Selection.MoveRight(Unit:=WdUnits.wdCharacter, Count:=3)
                .Execute()
            Loop
        End With
        ReDim Preserve results(UBound(results) + 2)
        results(UBound(results) - 1) = "Number of double Carriage Returns (possible scene break): " & CStr(CR(1))
        results(UBound(results)) = "Number of triple Carriage Returns (possible scene break): " & CStr(CR(2))
    End Sub

    ''' <summary>
    ''' Counts single tab characters, then runs of two or more.
    ''' </summary>
    Private Sub Count_Tabs()
        Dim tabCnt(2) As Integer
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        With wordapp.Selection.Find
            .ClearFormatting()
            .Text = "^t"
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .MatchWildcards = False
            .Execute()
            Do While .Found = True
                tabCnt(1) = tabCnt(1) + 1
                ' The step past the found tab keeps the next search from landing on the same tab
                ' again.
                wordapp.Selection.MoveRight(Unit:=WdUnits.wdCharacter, Count:=1)
                .Execute()
            Loop
        End With
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        With wordapp.Selection.Find
            .ClearFormatting()
            ' Builds the wildcard ^t{2,} with the list separator from the regional settings, since
            ' Word's wildcard count syntax uses that separator (a comma or a semicolon, depending
            ' on locale).
            .Text = "^t{2" & wordapp.International(WdInternationalIndex.wdListSeparator) & "}"
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            ' A wildcard match takes the whole run, so five tabs in a row count once here but five
            ' times in tabCnt(1).
            .MatchWildcards = True
            .Execute()
            Do While .Found = True
                tabCnt(2) = tabCnt(2) + 1
                wordapp.Selection.MoveRight(Unit:=WdUnits.wdCharacter, Count:=2)
                .Execute()
            Loop
        End With
        ReDim Preserve results(UBound(results) + 2)
        results(UBound(results) - 1) = "Number of tab characters: " & CStr(tabCnt(1))
        results(UBound(results)) = "Number of multiple tab characters: " & CStr(tabCnt(2))
    End Sub

    Private Sub Identify_Chapters()
        Dim chapCnt(2) As Integer
        Dim Par As Paragraph
        ' Taking the built-in style's local name lets the comparison work in any Word language.
        Dim heading1 As String = worddoc.Styles(WdBuiltinStyle.wdStyleHeading1).NameLocal
        ' Slot 1 counts the paragraphs in Heading 1, slot 2 the paragraphs that start with the word
        ' Chapter (as after OCR, where headings have no style).
        For Each Par In worddoc.Paragraphs
            If Par.Style.namelocal = heading1 Then chapCnt(1) = chapCnt(1) + 1
            ' LCase makes the test case-insensitive, so "CHAPTER 3" and "Chapter 3" both count. A
            ' paragraph can count in both slots.
            If LCase(Par.Range.Text) Like "chapter*" Then chapCnt(2) = chapCnt(2) + 1
        Next
        ReDim Preserve results(UBound(results) + 2)
        results(UBound(results) - 1) = "Estimated number of chapters (paragraphs in " & heading1 & "): " & CStr(chapCnt(1))
        results(UBound(results)) = "Estimated number of chapters (paragraphs starting with Chapter): " & CStr(chapCnt(2))
    End Sub

    ''' <summary>
    ''' Tallies paragraph alignments. Slot 5 takes any other value, such as distributed, and is not
    ''' reported; slot 0 is unused.
    ''' </summary>
    Private Sub Count_Alignment()
        Dim align(5) As Double
        Dim pgf As Paragraph
        For Each pgf In worddoc.Paragraphs
            Select Case pgf.Alignment
                Case WdParagraphAlignment.wdAlignParagraphCenter
                    align(1) = align(1) + 1
                Case WdParagraphAlignment.wdAlignParagraphJustify
                    align(2) = align(2) + 1
                Case WdParagraphAlignment.wdAlignParagraphLeft
                    align(3) = align(3) + 1
                Case WdParagraphAlignment.wdAlignParagraphRight
                    align(4) = align(4) + 1
                Case Else
                    align(5) = align(5) + 1
            End Select
        Next
        ReDim Preserve results(UBound(results) + 4)
        results(UBound(results) - 3) = "Number of centered paragraphs: " & CStr(align(1))
        results(UBound(results) - 2) = "Number of justified paragraphs: " & CStr(align(2))
        results(UBound(results) - 1) = "Number of left justified paragraphs: " & CStr(align(3))
        results(UBound(results)) = "Number of right justified paragraphs: " & CStr(align(4))
    End Sub

    ''' <summary>
    ''' Negative left or right indents fall in neither of their two slots. Only positive first-line
    ''' indents count, so a hanging indent does not reach slot 5.
    ''' </summary>
    Private Sub Check_Indent()
        Dim align(5) As Integer
        Dim pgf As Paragraph
        For Each pgf In worddoc.Paragraphs
            If pgf.Format.LeftIndent = 0 Then align(1) = align(1) + 1
            If pgf.Format.LeftIndent > 0 Then align(2) = align(2) + 1
            If pgf.Format.RightIndent = 0 Then align(3) = align(3) + 1
            If pgf.Format.RightIndent > 0 Then align(4) = align(4) + 1
            If pgf.FirstLineIndent > 0 Then align(5) = align(5) + 1
        Next
        ReDim Preserve results(UBound(results) + 5)
        results(UBound(results) - 4) = "Number of paragraphs with no left indent: " & CStr(align(1))
        results(UBound(results) - 3) = "Number of paragraphs with left indents larger than 0: " & CStr(align(2))
        results(UBound(results) - 2) = "Number of paragraphs with no right indent: " & CStr(align(3))
        results(UBound(results) - 1) = "Number of paragraphs with right indents larger than 0: " & CStr(align(4))
        results(UBound(results)) = "Number of paragraphs with first line indent: " & CStr(align(5))
    End Sub

    Private Sub Count_Broken_Dialogues()
        Dim quoteCount(4) As Integer
        ' TagQuotes is called before the four counts and UnTagQuotes after them, so every count
        ' runs against the tagged document. Any new count belongs between this pair.
        dialogues.TagQuotes()
        quoteCount(1) = CountDoubleQuotes(True)
        quoteCount(2) = CountDoubleQuotes(False)
        quoteCount(3) = CountSingleQuotes(True)
        quoteCount(4) = CountSingleQuotes(False)
        dialogues.UnTagQuotes()
        ReDim Preserve results(UBound(results) + 4)
        results(UBound(results) - 3) = "Number of broken double quotes (paragraph marks ignored): " & CStr(quoteCount(1))
        results(UBound(results) - 2) = "Number of broken double quotes (paragraph marks NOT ignored): " & CStr(quoteCount(2))
        results(UBound(results) - 1) = "Number of broken single quotes (paragraph marks ignored): " & CStr(quoteCount(3))
        results(UBound(results)) = "Number of broken single quotes (paragraph marks NOT ignored): " & CStr(quoteCount(4))
    End Sub

    ''' <summary>
    ''' Counts marks of code 147 and 148 that lack a fitting partner. ignoreCR decides whether a
    ''' paragraph mark also ends the search for that partner.
    ''' </summary>
    Private Function CountDoubleQuotes(ByVal ignoreCR As Boolean) As Integer
        Dim cCount As Integer = 0
        Dim cValue As Long
        Dim dRange As Microsoft.Office.Interop.Word.Range

        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)

        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            ' ^0147 finds the character with ANSI code 147, the same one as Chr(147) below.
            .Text = "^0147"
            .Replacement.Text = ""
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()

            Do While .Found = True
                dRange = wordapp.Selection.Range
                ' The range is collapsed to just after the found mark, so the search for the next
                ' stop character starts there.
                dRange.MoveStart(Unit:=WdUnits.wdCharacter, Count:=1)
                If ignoreCR = False Then
                    ' MoveEndUntil extends the end up to the first character from the set and
                    ' returns how many characters it moved.
                    cValue = dRange.MoveEndUntil(Chr(147) & Chr(148) & vbCr, WdConstants.wdForward)
                Else
                    cValue = dRange.MoveEndUntil(Chr(147) & Chr(148), WdConstants.wdForward)
                End If
                ' A return of 0 means the end did not move, and that case is counted as broken.
                If cValue = 0 Then
                    cCount = cCount + 1
                Else
                    ' One more character brings the stop character to the end of the range.
                    ' Another 147 before any 148, or a paragraph mark, counts. For example, in
                    ' (147)Yes(147)no(148) the first mark meets another 147 and is counted.
                    dRange.MoveEnd(Unit:=WdUnits.wdCharacter, Count:=1)
                    If dRange.Characters.Last.Text = Chr(147) Then
                        cCount = cCount + 1
                    Else
                        If dRange.Characters.Last.Text = vbCr Then
                            cCount = cCount + 1
                        End If
                    End If
                End If
                .Execute()
            Loop
        End With

        ' The second pass checks each 148 the same way, moving backward toward the stop character.
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)

        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "^0148"
            .Replacement.Text = ""
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()

            Do While .Found = True
                dRange = wordapp.Selection.Range
                ' The range is collapsed to the start of the found mark before the backward move.
                dRange.MoveEnd(Unit:=WdUnits.wdCharacter, Count:=-1)
                If ignoreCR = False Then
                    cValue = dRange.MoveEndUntil(Chr(147) & Chr(148) & vbCr, WdConstants.wdBackward)
                Else
                    cValue = dRange.MoveEndUntil(Chr(147) & Chr(148), WdConstants.wdBackward)
                End If
                If cValue = 0 Then
                    cCount = cCount + 1
                Else
                    ' After one more step back, a 148 as the last character or a paragraph mark
                    ' counts, as in the forward pass.
                    dRange.MoveEnd(Unit:=WdUnits.wdCharacter, Count:=-1)
                    If dRange.Characters.Last.Text = Chr(148) Then
                        cCount = cCount + 1
                    Else
                        If dRange.Characters.Last.Text = vbCr Then
                            cCount = cCount + 1
                        End If
                    End If
                End If
                .Execute()
            Loop
        End With

        CountDoubleQuotes = cCount
    End Function

    ''' <summary>
    ''' Uses the same method for codes 145 and 146. The difference is that the second pass starts at
    ''' the end of the story, searches backward, and moves the start of the range instead of the
    ''' end.
    ''' </summary>
    Private Function CountSingleQuotes(ByVal ignoreCR As Boolean) As Integer
        Dim cCount As Integer = 0
        Dim cValue As Long
        Dim dRange As Microsoft.Office.Interop.Word.Range

        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)

        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "^0145"
            .Replacement.Text = ""
            .Forward = True
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()

            Do While .Found = True
                dRange = wordapp.Selection.Range
                dRange.MoveStart(Unit:=WdUnits.wdCharacter, Count:=1)
                If ignoreCR = False Then
                    cValue = dRange.MoveEndUntil(Chr(145) & Chr(146) & vbCr, WdConstants.wdForward)
                Else
                    cValue = dRange.MoveEndUntil(Chr(145) & Chr(146), WdConstants.wdForward)
                End If
                If cValue = 0 Then
                    cCount = cCount + 1
                Else
                    dRange.MoveEnd(Unit:=WdUnits.wdCharacter, Count:=1)
                    If dRange.Characters.Last.Text = Chr(145) Then
                        cCount = cCount + 1
                    Else
                        If dRange.Characters.Last.Text = vbCr Then
                            cCount = cCount + 1
                        End If
                    End If
                End If
                .Execute()
            Loop
        End With

        ' EndKey puts the selection at the end because the 146 search below runs with Forward
        ' False.
        wordapp.Selection.EndKey(Unit:=WdUnits.wdStory)

        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "^0146"
            .Replacement.Text = ""
            ' Forward stays False on the shared Find object after return. The next call sets it
            ' back to True in its first pass.
            .Forward = False
            .Wrap = WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()

            Do While .Found = True
                dRange = wordapp.Selection.Range
                dRange.MoveEnd(Unit:=WdUnits.wdCharacter, Count:=-1)
                If ignoreCR = False Then
                    ' MoveStartUntil backward moves the start toward the beginning until it
                    ' reaches a character from the set.
                    cValue = dRange.MoveStartUntil(Chr(145) & Chr(146) & vbCr, WdConstants.wdBackward)
                Else
                    cValue = dRange.MoveStartUntil(Chr(145) & Chr(146), WdConstants.wdBackward)
                End If
                If cValue = 0 Then
                    cCount = cCount + 1
                Else
                    dRange.MoveStart(Unit:=WdUnits.wdCharacter, Count:=-1)
                    ' The stop character is now the first character of the range. A 146 there, or
                    ' a paragraph mark, counts as broken.
                    If dRange.Characters.First.Text = Chr(146) Then
                        cCount = cCount + 1
                    Else
                        If dRange.Characters.First.Text = vbCr Then
                            cCount = cCount + 1
                        End If
                    End If
                End If
                .Execute()
            Loop
        End With
        CountSingleQuotes = cCount
    End Function

    ''' <summary>
    ''' Writes every line of results after slot 0 into a new blank document, one paragraph each.
    ''' </summary>
    Private Sub Generate_report()
        Dim wrdDoc1 As Microsoft.Office.Interop.Word.Document = worddoc
        Dim wrdDoc2 As Microsoft.Office.Interop.Word.Document
        Dim i As Integer
        wrdDoc2 = wordapp.Documents.Add()
        ' Selection belongs to the active document, so the new document must be active while
        ' typing.
        wrdDoc2.Activate()
        For i = LBound(results) + 1 To UBound(results)
            wordapp.Selection.TypeText(results(i))
            wordapp.Selection.TypeParagraph()
            ' Space after is set to 0 for each typed paragraph, so the report lines sit together.
            wordapp.Selection.ParagraphFormat.SpaceAfter = 0
        Next i
        ' Reactivating the analysed document returns Selection to it for whatever runs afterward.
        wrdDoc1.Activate()
        '------------------------
    End Sub
End Module
