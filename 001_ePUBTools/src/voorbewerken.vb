' Prepares the active Word document for export through premacro, which runs a fixed chain of
' passes, most of them find-and-replace runs over a whole story through wordapp.Selection.Find or
' a story range's Find. The chain first lets the user inspect text boxes and list conversions in
' dialogs. It then holds each kind of character formatting as bracketed plain-text markers while
' quotes, scene breaks, page breaks and manual line breaks are rewritten. Finally it turns the
' markers back into formatting and strips bookmarks, soft hyphens and empty headings. Most helpers
' act on the module field worddoc, which premacro sets, the tagging loops need CharFonts filled by
' LoadArrays first, and marker pairs must run in order: tag_formating before untag_formating,
' PreMacroDbl before CreateDouble, SimpelTagQuotes before SimpelUnTagQuotes. cleancopy,
' ToggleQuotes and the insert_ routines are separate entry points that reuse some of these passes.
Imports System.Windows.Forms
Imports Dordara
Imports Dordara.TorviZo

Module voorbewerken

    ''' <summary>
    ''' Formatting codes that tag_formating and untag_formating understand. LoadArrays fills it, and
    ''' premacro and cleancopy call LoadArrays before looping over it.
    ''' </summary>
    Public CharFonts(0) As String
    Public MaxPaginas As Single
    Public PaginaNr As Single
    Public PaginaBlok As Single
    Public Voortgang As Single
    Public PMBarTitle As String
    ''' <summary>
    ''' Read after VB1UserInput returns. check_textbox resets it to False before its scan, and
    ''' premacro returns at once when it is True.
    ''' </summary>
    Public VB1Abort As Boolean = False
    ''' <summary>
    ''' Ends the wait loop in VB1UserInput. It is set False there and has to become True from
    ''' elsewhere, as that loop tests nothing else.
    ''' </summary>
    Public VB1DoorStarten As Boolean
    Public MarkupTagged As Boolean = False
    Public LT1Doorstarten As Boolean = False
    Public LT1No As Boolean = False
    ''' <summary>
    ''' Value read by ListorText: 1 and 3 convert a list to text, and any other value leaves it.
    ''' Once it is 3 or more the dialog is no longer shown, and that value applies to every
    ''' remaining list in the run.
    ''' </summary>
    Public LT1Result As Integer = 0

    ''' <summary>
    ''' Document that premacro captures from wordapp.ActiveDocument. Most routines here read it, so
    ''' calling them before premacro has run meets Nothing, and afterwards they act on whichever
    ''' document was captured last.
    ''' </summary>
    Private worddoc As Microsoft.Office.Interop.Word.Document

    ''' <summary>
    ''' Runs the preparation steps in a fixed order, showing each step's resource text on the
    ''' progress bar. Several steps depend on earlier ones. The formatting markers must be in place
    ''' before the quote and line-break passes and are removed only after them, and PreMacroDbl must
    ''' run before CreateDouble. Options are reread from the configuration file at the start of each
    ''' call.
    ''' </summary>
    Public Sub premacro()

        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        ConfigOpt.Initialize(cfgFileName)
        ' Captured once; the passes that go through wordapp.Selection instead act on whatever
        ' document is active.
        worddoc = wordapp.ActiveDocument

        Dim j, k As Integer

        ' Runs before any edit and before screen updating is switched off, so an abort from a
        ' text-box prompt returns with the text unchanged.
        check_textbox()

        'If not valid sructure, exit
        If VB1Abort Then Exit Sub

        ' Runs while the screen still updates, because it selects and scrolls to each candidate
        ' list before calling showLT1.
        ListorText()

        ' Clears the left indent of every paragraph in one call on the Paragraphs collection.
        worddoc.Paragraphs.LeftIndent = 0

        'Disable screen updating
        wordapp.ScreenUpdating = False

        ' Create arrays
        LoadArrays()

        ' Replace pilcrow character
        replace_pilcrow()

        ' Unlinked before the text passes, so the entries of a table of contents are edited as
        ' ordinary text.
        RemoveTOCFieldCodes()

        ' Every updPB1 call from here until closePB1 reports into this bar; the steps before it
        ' report nothing.
        callPB1()
        updPB1(resman.GetString("PrepStep2"), 0)

        'Set document language
        If ConfigOpt.GetBool("setLang") Then setLanguage()

        ' Add tags around all text that has character formatting
        updPB1(resman.GetString("PrepStep3"), 0)

        ' Reports j / UBound(CharFonts) * 100 before each pass; with slots 0 to 7 that gives 0,
        ' 14, 29, 43, 57, 71, 86 and 100. Slot 7 holds no code, so its pass returns without a
        ' change.
        For j = 0 To UBound(CharFonts)
            updPB1(resman.GetString("PrepStep3"), CInt(j / UBound(CharFonts) * 100))
            tag_formating(CharFonts(j))
        Next

        updPB1(resman.GetString("PrepStep4"), 0)
        ' Double quotes become an apostrophe plus <D> or <DL> here, or a bare apostrophe when
        ' DblQuot is set. They stay that way through the smart-quote, dialog and line-break passes
        ' until CreateDouble.
        PreMacroDbl()

        'Remove frames if checked
        updPB1(resman.GetString("PrepStep5"), 0)
        If ConfigOpt.GetBool("remFrames") Then RemoveFrames()

        'Remove shapes if checked
        updPB1(resman.GetString("PrepStep6"), 0)
        If ConfigOpt.GetBool("remShapes") Then RemoveShapes()

        ' Check scene breaks
        updPB1(resman.GetString("PrepStep7"), 0)

        ' Check scene breaks some more
        updPB1(resman.GetString("PrepStep8"), 0)
        ' Scene breaks are detected only when SceneDet is set; the PrepStep7 and PrepStep8
        ' messages are shown either way.
        If ConfigOpt.GetBool("SceneDet") Then checkscene()

        ' Search for pagebreaks en pagenumbers and add tag
        updPB1(resman.GetString("PrepStep9"), 0)
        ' Runs before the smart-quote and line-break passes, so text joined across page breaks is
        ' included in them.
        TagPaginas()

        updPB1(resman.GetString("PrepStep10"), 0)
        SmartQuotes.smarten_quotes(False)

        ' Process spaces before and after italics + process dialogs
        updPB1(resman.GetString("PrepStep11"), 0)
        ' Turns manual line breaks after sentence-ending punctuation into spaces or paragraph
        ' marks; ReplaceAlineas then deals with the manual line breaks still left.
        ProcesIndentsandDialogs()

        ' Replace superfluous " " at start of paragraph
        updPB1(resman.GetString("PrepStep12"), 0)
        ReplaceAlineas()

        ' Replace '<D> by double quotes
        updPB1(resman.GetString("PrepStep13"), 0)
        ' When DblQuot is set, PreMacroDbl wrote bare apostrophes and no markers exist, so this
        ' pass is skipped.
        If Not ConfigOpt.GetBool("DblQuot") Then CreateDouble()

        ' Remove the tags
        updPB1(resman.GetString("PrepStep14"), 0)
        ' Same progress values as the tagging loop; each pass gives the marked text its formatting
        ' back and deletes its markers.
        For k = 0 To UBound(CharFonts)
            updPB1(resman.GetString("PrepStep14"), CInt(k / UBound(CharFonts) * 100))
            untag_formating(CharFonts(k))
        Next

        ' Remove bookmarks
        updPB1(resman.GetString("PrepStep15"), 0)
        remove_bookmarks()

        ' The second run converts the raw Chr(13) and vbCr characters inserted by TagPaginas,
        ' ProcesIndentsandDialogs and the scene-break replacement into real paragraph marks.
        replace_pilcrow()
        RemSoftHyphen()
        ' Runs after every marker and break has been settled, so headings left empty by the
        ' earlier passes are removed too.
        RemoveEmptyHeaderParagraphs()

        'Switch Screenupdating back on
        wordapp.Application.ScreenUpdating = True

        closePB1()
        TDialog.TDialog.Show(resman.GetString("PrepDone"), resman.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Sets the language of the story holding the selection from the docLang option, and returns
    ''' with the selection collapsed to its start.
    ''' </summary>
    Public Sub setLanguage()

        Dim oRange As Microsoft.Office.Interop.Word.Selection
        Dim langVal As Integer
        Dim langID As Microsoft.Office.Interop.Word.WdLanguageID

        oRange = wordapp.Selection
        ' Word's automatic language detection is switched off before the language is assigned, and
        ' it is not switched back on here.
        wordapp.CheckLanguage = False
        oRange.WholeStory()
        langVal = Language.TranslateLangName(ConfigOpt.GetString("docLang"))
        ' When TranslateLangName returns 999999, the option text is looked up in LCID. Any other
        ' return value is taken as the language id itself, and the option is saved again under
        ' doclang with the name that GetLanguageFromLCID gives for it.
        If langVal = 999999 Then
            langID = LCID.Item(ConfigOpt.GetString("docLang"))
        Else
            langID = langVal
            SaveSingleOption("doclang", GetLanguageFromLCID(langVal))
        End If
        oRange.LanguageID = langID
        oRange.Collapse()

        wordapp.Selection.WholeStory()
        wordapp.Selection.Collapse()

    End Sub

    ''' <summary>
    ''' Wraps every run that carries the formatting named by tg in [tgStart] and [/tgStart] markers,
    ''' and removes that formatting from the run. Unknown codes, including Nothing, return before
    ''' any search. Example: an italic run "word" becomes "[dordaraitalic]word[/dordaraitalic]" in
    ''' upright text.
    ''' </summary>
    Public Sub tag_formating(ByVal tg As String)

        Dim tgStart As String = ""

        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        Select Case tg
            Case "sc"
                wordapp.Selection.Find.Font.smallcaps = True
                wordapp.Selection.Find.Replacement.Font.smallcaps = False
                tgStart = "dordarasmallcaps"
            Case "i"
                wordapp.Selection.Find.Font.Italic = True
                wordapp.Selection.Find.Replacement.Font.Italic = False
                tgStart = "dordaraitalic"
            Case "b"
                wordapp.Selection.Find.Font.Bold = True
                wordapp.Selection.Find.Replacement.Font.Bold = False
                tgStart = "dordarabold"
            Case "u"
                wordapp.Selection.Find.Font.Underline = True
                wordapp.Selection.Find.Replacement.Font.Underline = False
                tgStart = "dordaraunderline"
            Case "s"
                wordapp.Selection.Find.Font.strikethrough = True
                wordapp.Selection.Find.Replacement.Font.strikethrough = False
                tgStart = "dordarastriketh"
            Case "sup"
                wordapp.Selection.Find.Font.Superscript = True
                wordapp.Selection.Find.Replacement.Font.Superscript = False
                tgStart = "dordarasup"
            Case "sub"
                wordapp.Selection.Find.Font.Subscript = True
                wordapp.Selection.Find.Replacement.Font.Subscript = False
                tgStart = "dordarasub"
            Case Else
                Exit Sub
        End Select

        wordapp.Selection.WholeStory()
        With wordapp.Selection.Find
            .Text = ""
            ' An empty find text with Format True matches runs by formatting alone. ^& puts the
            ' matched text back between the markers, and the replacement font setting clears the
            ' formatting in the same replace.
            .Replacement.Text = "[" & tgStart & "]^&[/" & tgStart & "]"
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = True
            .MatchCase = True
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)

        ' Remove Wordformat
        wordapp.Selection.WholeStory()
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        With wordapp.Selection.Find
            ' A run that ends with a paragraph mark gets its closing marker after the mark, at the
            ' start of the next paragraph, and this pass moves it back in front. Example:
            ' "[dordarabold]Title¶[/dordarabold]Next" becomes
            ' "[dordarabold]Title[/dordarabold]¶Next".
            .Text = "^13[/" & tgStart & "]"
            .Replacement.Text = "[/" & tgStart & "]^p"
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)

        wordapp.Selection.WholeStory()
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        With wordapp.Selection.Find
            ' The same move for a run that ends with a manual line break: ^11 is found and ^l is
            ' written.
            .Text = "^11[/" & tgStart & "]"
            .Replacement.Text = "[/" & tgStart & "]^l"
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
    End Sub

    ''' <summary>
    ''' Reverses tag_formating for one code: each marker pair is deleted and the text between the
    ''' markers gets the formatting back. Unknown codes return without searching.
    ''' </summary>
    Public Sub untag_formating(ByVal tg As String)

        Dim tgStart As String = ""

        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        Select Case tg
            Case "sc"
                wordapp.Selection.Find.Replacement.Font.smallcaps = True
                tgStart = "dordarasmallcaps"
            Case "i"
                wordapp.Selection.Find.Replacement.Font.Italic = True
                tgStart = "dordaraitalic"
            Case "b"
                wordapp.Selection.Find.Replacement.Font.Bold = True
                tgStart = "dordarabold"
            Case "u"
                wordapp.Selection.Find.Replacement.Font.Underline = True
                tgStart = "dordaraunderline"
            Case "s"
                wordapp.Selection.Find.Replacement.Font.strikethrough = True
                tgStart = "dordarastriketh"
            Case "sup"
                wordapp.Selection.Find.Replacement.Font.Superscript = True
                tgStart = "dordarasup"
            Case "sub"
                wordapp.Selection.Find.Replacement.Font.Subscript = True
                tgStart = "dordarasub"
            Case Else
                Exit Sub
        End Select

        wordapp.Selection.WholeStory()
        With wordapp.Selection.Find
            ' Groups 1, 2, 4 and 5 hold the literal brackets and group 3 holds the content. Only
            ' \3 is written, and with Format True the replacement font set above is applied to it.
            ' An opening marker without its closing marker is not matched and stays as text.
            .Text = "(\[)" & tgStart & "(\])(*)(\[)/" & tgStart & "(\])"
            .Replacement.Text = "\3"
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = True
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = True
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)

    End Sub

    ''' <summary>
    ''' Applies the page setup given in the PageSetupMargins arguments through the WordBasic
    ''' interface, then left-aligns the story holding the selection.
    ''' </summary>
    Private Sub ResetSections()

        wordapp.WordBasic.PageSetupMargins(TAB:=0, PaperSize:=0, TopMargin:="2.5", BottomMargin:="2.5", LeftMargin:="2.5", RightMargin:="2.5",
            Gutter:="0", PageWidth:="21", PageHeight:="29.69", Orientation:=0, FirstPage:=0, OtherPages:=0, VertAlign:=0,
            ApplyPropsTo:=4, FacingPages:=0, HeaderDistance:="0", FooterDistance:="0", OddAndEvenPages:=0, DifferentFirstPage:=0,
            Endnotes:=1, LineNum:=0, CountBy:=0, TwoOnOne:=0, GutterPosition:=0, LayoutMode:=0, DocFontName:="",
            FirstPageOnLeft:=0, SectionType:=1, FolioPrint:=0, ReverseFolio:=0, FolioPages:=1)
        wordapp.Selection.WholeStory()
        wordapp.Selection.ParagraphFormat.Alignment = Microsoft.Office.Interop.Word.WdParagraphAlignment.wdAlignParagraphLeft

    End Sub

    ''' <summary>
    ''' Replaces each of the seven double-quote forms in v with a marked apostrophe. With DblQuot
    ''' set, every form becomes a plain apostrophe. Otherwise entries 2, 3 and 5 become
    ''' "'&lt;DL&gt;" and the rest "'&lt;D&gt;", which CreateDouble later turns into ^0132 and
    ''' Chr(34). Example: ",," becomes "'&lt;DL&gt;" here and ^0132 in CreateDouble.
    ''' </summary>
    Private Sub PreMacroDbl()

        Dim i As Integer

        ' Slot 0 is never set; the loop runs from 1 to 7.
        Dim v(7) As String
        ' Word applies its smart-quote setting to replacement text, so the setting is off while
        ' the apostrophes are written. The last line switches it on whatever its state was before.
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False
        v(1) = "^0039^0039"
        v(2) = ", ,"
        v(3) = ",,"
        v(4) = "^0034"
        v(5) = "^0132"
        v(6) = "^0147"
        v(7) = "^0148"
        For i = 1 To UBound(v)
            wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            wordapp.Selection.Find.ClearFormatting()
            wordapp.Selection.Find.Replacement.ClearFormatting()
            wordapp.Selection.WholeStory()
            With wordapp.Selection.Find
                .ClearFormatting()
                .Text = v(i)
                ' Rows 2, 3 and 5 are the comma-based and ^0132 forms, so they get the <DL>
                ' marker; the other rows get <D>.
                If ConfigOpt.GetBool("DblQuot") Then
                    .Replacement.Text = "'"
                ElseIf i = 2 Or i = 3 Or i = 5 Then
                    .Replacement.Text = "'<DL>"
                Else
                    .Replacement.Text = "'<D>"
                End If
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
            End With
        Next
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
    End Sub

    ''' <summary>
    ''' Converts every shape of worddoc except text boxes into an inline shape in the text flow. A
    ''' shape whose conversion raises an exception stays as it is, and the loop goes on.
    ''' </summary>
    Public Sub RemoveShapes()

        Dim s As Microsoft.Office.Interop.Word.Shape

        ' A converted shape leaves Shapes, so they are taken from the end.
        For i As Integer = worddoc.Shapes.Count To 1 Step -1
            s = worddoc.Shapes(i)
            'Only pictures, not text boxes
            If s.Type <> Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                Try
                    s.ConvertToInlineShape()
                Catch ex As Exception
                End Try
            End If
        Next

    End Sub

    ''' <summary>
    ''' Turns every non-bulleted list into plain text: each of its paragraphs gets one "— " per list
    ''' level, then the list numbering is removed. Example: a level-2 numbered item "Step" becomes
    ''' "— — Step".
    ''' </summary>
    Public Sub ListToText()

        Dim lp As Microsoft.Office.Interop.Word.Paragraph
        Dim lt As Microsoft.Office.Interop.Word.List
        Dim lprng As Microsoft.Office.Interop.Word.Range
        Dim ii As Long

        'Prefix all paragraphs of non-bulleted lists with a dash
        For Each lp In worddoc.ListParagraphs
            lprng = lp.Range
            If lprng.ListFormat.ListType <> Microsoft.Office.Interop.Word.WdListType.wdListBullet Then
                ' MoveEnd keeps the paragraph mark out of the range. InsertBefore writes at the
                ' start of the range on every level, so the dashes stack.
                For ii = 1 To lprng.ListFormat.ListLevelNumber
                    lprng.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                    lprng.InsertBefore("— ")
                Next
            End If
            lprng = Nothing
        Next

        'Remove the numbering of all non-bulleted lists (from the end, as such a list leaves Lists)
        For ii = worddoc.Lists.Count To 1 Step -1
            lt = worddoc.Lists(ii)
            If lt.Range.ListFormat.ListType <> Microsoft.Office.Interop.Word.WdListType.wdListBullet Then
                Dim AListRange As Microsoft.Office.Interop.Word.Range = lt.Range
                ' The final paragraph mark is left out of the range before RemoveNumbers.
                AListRange.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                AListRange.ListFormat.RemoveNumbers()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the lists of worddoc and offers, through showLT1, to convert each one that uses a
    ''' single list template and whose first item's list string is one of the three dash characters
    ''' tested or a number. A converted list keeps its numbers or dashes as typed text and loses its
    ''' list formatting. The window is in normal view during the walk, and the earlier view is
    ''' restored at the end.
    ''' </summary>
    Public Sub ListorText()

        Dim lp As Microsoft.Office.Interop.Word.Paragraph
        Dim lt As Microsoft.Office.Interop.Word.List
        Dim li, lio As Long
        Dim lpString As String
        Dim lprng As Microsoft.Office.Interop.Word.Range

        ' The active window's view type is stored so it can be put back after the loop.
        Dim oldViewType As Microsoft.Office.Interop.Word.WdViewType = Globals.ThisAddIn.Application.ActiveWindow.View.Type
        wordapp.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdNormalView

        ' Cleared at the start of each call, so the dialog is shown again for the first list of
        ' every run.
        LT1Result = 0
        li = worddoc.Lists.Count

        'Replace all unnumbered lists with text
        ' li lists are left. A converted one leaves Lists, and the next takes its index.
        For li = worddoc.Lists.Count To 1 Step -1
            ' The index Lists.Count - li + 1 walks from the first list. Example with three lists
            ' and no conversion: li 3, 2, 1 gives indexes 1, 2, 3. If list 1 is converted, Lists
            ' shrinks to two, and li 2 gives index 1, which is the former second list.
            lt = worddoc.Lists(worddoc.Lists.Count - li + 1)
            lt.ListParagraphs(1).Range.Select()
            wordapp.ActiveWindow.ScrollIntoView(lt.ListParagraphs(1), True)
            SetCursorPos(False)
            lpString = lt.ListParagraphs(1).Range.ListParagraphs(1).Range.ListFormat.ListString
            ' Only the first item's list string is tested, and And evaluates every part.
            If lt.SingleListTemplate And (lpString = "-" Or lpString = "–" Or lpString = "—" Or IsNumeric(lpString)) Then
                ' Values of 3 or more cover the remaining lists, so the dialog is skipped for
                ' them.
                If LT1Result < 3 Then
                    showLT1()
                End If
                Select Case LT1Result
                    Case 1, 3
                        For Each lp In lt.ListParagraphs
                            lprng = lp.Range
                            ' For each level, the paragraph's own list string is written before
                            ' the text: a number followed by a space, or "— " for any of the three
                            ' dashes; other list strings insert nothing. Example: a level-1 item
                            ' numbered "3" becomes "3 text".
                            For lio = 1 To lprng.ListFormat.ListLevelNumber
                                lprng.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                                lpString = lp.Range.ListFormat.ListString
                                If IsNumeric(lpString) Then
                                    lprng.InsertBefore(lpString & " ")
                                ElseIf lpString = "-" Or lpString = "–" Or lpString = "—" Then
                                    lprng.InsertBefore("— ")
                                End If
                            Next
                            lprng = Nothing
                        Next
                        ' Numbering is removed once for the whole list after all its paragraphs
                        ' are prefixed, with the last paragraph mark left out of the range.
                        Dim ARange As Microsoft.Office.Interop.Word.Range = lt.Range
                        ARange.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                        ARange.ListFormat.RemoveNumbers()
                End Select
            End If
        Next

        worddoc.ActiveWindow.View.Type = oldViewType

    End Sub

    ''' <summary>
    ''' Deletes the frames of worddoc, counting down so the indexes still to visit stay valid after
    ''' each deletion.
    ''' </summary>
    Public Sub RemoveFrames()

        Dim i As Integer
        For i = worddoc.Frames.Count To 1 Step -1
            worddoc.Frames(i).Delete()
        Next
    End Sub

    ''' <summary>
    ''' Finds scene breaks from paragraph spacing. A space before or after a paragraph that exceeds
    ''' the SceneDistance limit puts a [scbreak] marker at the start of the paragraph after the gap
    ''' and zeroes that spacing. The markers are then replaced in one pass.
    ''' </summary>
    Private Sub checkscene()

        Dim scenecounter As Integer = 1
        Dim distance As Integer
        Dim parcount As Long
        Dim ii As Long
        Dim jj As Integer
        Dim j As Integer
        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)
        ' The option value is divided by 10 and compared with SpaceBefore and SpaceAfter, which
        ' Word gives in points. Example: 120 gives a limit of 12 points, and only larger spacing
        ' counts.
        Dim maxSpacing As Single = ConfigOpt.GetInteger("SceneDistance") / 10
        parcount = worddoc.Paragraphs.Count
        ' Progress step of about one twentieth of the main story's paragraphs. Example: 400
        ' paragraphs give jj = 20, so updates come at paragraphs 20, 40 and so on. Math.Round
        ' rounds half to even, so 10 paragraphs give jj = 0, and every paragraph then reports.
        jj = CInt(Math.Round(parcount / 20, 0))
        j = 1
        ii = 1      ' Progress print counter

        ' Each range in StoryRanges is scanned, so text outside the main story is checked as well.
        For Each docrng As Microsoft.Office.Interop.Word.Range In worddoc.StoryRanges()
            For Each rngpar As Microsoft.Office.Interop.Word.Paragraph In docrng.Paragraphs
                Dim par As Microsoft.Office.Interop.Word.Range = rngpar.Range
                ' A space before above the limit marks a break in front of this paragraph, so the
                ' marker goes at its start.
                If par.ParagraphFormat.SpaceBefore > maxSpacing Then
                    par.ParagraphFormat.SpaceBefore = 0
                    distance = par.MoveEndUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdForward)
                    If ConfigOpt.GetBool("Colorcoding") Then par.HighlightColorIndex = WordIndexKleuren(ConfigOpt.GetString("BreakColor"))
                    ' Paragraphs in tables keep the highlight and the cleared spacing but get no
                    ' marker.
                    If par.Tables.Count = 0 Then
                        par.InsertBefore("[scbreak]")
                        par.ParagraphFormat.SpaceAfter = 0
                    End If
                End If
                ' A space after above the limit marks a break after this paragraph. The range is
                ' moved to the next paragraph, and the marker goes at that paragraph's start.
                If par.ParagraphFormat.SpaceAfter > maxSpacing Then
                    par.ParagraphFormat.SpaceAfter = 0
                    par.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdParagraph, 1)
                    distance = par.MoveEndUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdForward)
                    If ConfigOpt.GetBool("Colorcoding") Then par.HighlightColorIndex = WordIndexKleuren(ConfigOpt.GetString("BreakColor"))
                    If par.Tables.Count = 0 Then
                        par.InsertBefore("[scbreak]")
                        par.ParagraphFormat.SpaceBefore = 0
                        par.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdParagraph, -1)
                    End If
                End If
                par = Nothing

                ' Print progress
                If ii >= jj * j Then
                    ' The percentage comes from the update count, not from ii: each update adds 5.
                    ' Paragraphs outside the main story can push it past 100, hence the cap.
                    Dim iii As Integer = CInt(j / 20 * 100)
                    If iii > 100 Then iii = 100
                    j += 1
                    updPB1(resman.GetString("PrepStep8"), iii)
                End If
                ii += 1
            Next
        Next

        ' Find [scbreak] and replace with Scenebreak
        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()
        wordapp.Selection.WholeStory()
        With wordapp.Selection.Find
            .ClearFormatting()
            .Text = "[scbreak]"
            ' With ScType on, each marker becomes the scTag text and a paragraph mark. Otherwise
            ' it becomes a bare paragraph mark, which leaves an empty paragraph at the break.
            If ConfigOpt.GetBool("ScType") Then
                .Replacement.Text = ConfigOpt.GetString("scTag") & vbCr
            Else
                .Replacement.Text = vbCr
            End If
            .Replacement.ClearFormatting()
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With

    End Sub

    ''' <summary>
    ''' Like checkscene, but with a fixed limit of 2.5 on space after, over the main-story
    ''' paragraphs only. It clears every space before, highlights in yellow, and has no table check
    ''' and no progress.
    ''' </summary>
    Private Sub CheckSceneBreaks()

        Dim i As Long

        For i = 1 To worddoc.Paragraphs.Count
            Dim par As Microsoft.Office.Interop.Word.Paragraph
            Dim par_rng As Microsoft.Office.Interop.Word.Range
            Dim distance As Long
            par = worddoc.Paragraphs(i)
            par_rng = par.Range
            If Not par_rng.ParagraphFormat.SpaceBefore = 0 Then
                par_rng.ParagraphFormat.SpaceBefore = 0
            End If
            If Not par_rng.ParagraphFormat.SpaceAfter = 0 Then
                If par_rng.ParagraphFormat.SpaceAfter > 2.5 Then
                    par_rng.ParagraphFormat.SpaceAfter = 0
                    par_rng.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdParagraph, 1)
                    distance = par_rng.MoveEndUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdForward)
                    par_rng.HighlightColorIndex = Microsoft.Office.Interop.Word.WdColorIndex.wdYellow
                    par_rng.InsertBefore("[scbreak]")
                End If
            End If
        Next

        ' Find [scbreak] and replace with Scenebreak
        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        With wordapp.Selection.Find
            .ClearFormatting()
            .Text = "[scbreak]"
            If ConfigOpt.GetBool("ScType") Then
                .Replacement.Text = ConfigOpt.GetString("scTag") & vbCr
            Else
                .Replacement.Text = vbCr
            End If
            .Replacement.ClearFormatting()
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With

    End Sub

    ''' <summary>
    ''' Removes manual page breaks and section breaks from every story. When Colorcoding is on, the
    ''' line after each page break is highlighted. The text on both sides of the break is joined
    ''' when the character before it shows that the word or sentence goes on.
    ''' </summary>
    Private Sub TagPaginas()

        Dim i As Integer = 1
        Dim paginavan As Microsoft.Office.Interop.Word.Range
        Dim paginanaar As Microsoft.Office.Interop.Word.Range
        Dim paginabreuk As Microsoft.Office.Interop.Word.Range
        Dim distance As Long
        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmUS1).Assembly)

        ' Remove manual page breaks, mark the line that follows them and rejoin
        '  paragraphs that were split by the break
        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        For Each docrng As Microsoft.Office.Interop.Word.Range In worddoc.StoryRanges()
            paginavan = docrng
            With paginavan.Find
                .MatchWildcards = True
                .ClearFormatting()
                .Replacement.ClearFormatting()
                ' The wildcard ? takes the one character before the break into the hit, so that
                ' character can still be tested after the break is deleted.
                .Text = "?^m"
                .Replacement.Text = ""
                .Replacement.ClearFormatting()
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Execute()
                Do While paginavan.Find.Found
                    paginanaar = paginavan.Duplicate
                    paginabreuk = paginavan.Duplicate
                    paginanaar.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    'If Paragraph is not empty, insert a new paragraph.
                    ' Otherwise the pagebreak paragraph would be deleted
                    paginanaar.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)
                    If Not paginanaar.Characters.Last.Text = Chr(13) Then
                        paginanaar.Characters.Last.InsertBefore(Chr(13))
                    End If
                    paginanaar.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)
                    ' The range now covers the first line after the break, up to the next line
                    ' break or paragraph mark, and that line gets the PageColor highlight.
                    distance = paginanaar.MoveEndUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdForward)
                    If ConfigOpt.GetBool("Colorcoding") Then paginanaar.HighlightColorIndex = WordIndexKleuren(ConfigOpt.GetString("PageColor"))

                    ' Remove the page break and join the text around it when a word or
                    ' sentence continues after the break
                    paginabreuk.Characters.Last.Delete()
                    ' After the break is deleted, the range holds the character before it plus the
                    ' next character, normally the paragraph mark in front of the following text.
                    paginabreuk.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)
                    ' A hyphen before the break means a split word, so the hyphen and the
                    ' paragraph mark are both deleted. Example: "inter-", break, "national"
                    ' becomes "international".
                    If paginabreuk.Characters.First.Text = "-" Then
                        paginabreuk.Characters.First.Delete()
                        If paginabreuk.Characters.Last.Text = Chr(13) Then
                            paginabreuk.Characters.Last.Delete()
                        End If
                    ElseIf paginabreuk.Characters.First.Text Like "[;:,0-9a-z" & ChrW(&H2026) & ChrW(&H2013) & "]" Then
                        ' A lower-case letter, digit, comma, colon, semicolon or one of the two
                        ' ChrW characters before the break means the sentence goes on. A space
                        ' goes in and the paragraph mark is removed, so "the", break, "house"
                        ' becomes "the house". Like is case-sensitive under Option Compare Binary,
                        ' the default, so a capital or a full stop keeps the paragraph.
                        paginabreuk.Characters.Last.InsertBefore(" ")
                        If paginabreuk.Characters.Last.Text = Chr(13) Then
                            paginabreuk.Characters.Last.Delete()
                        End If
                    End If

                    ' The search resumes after the handled hit; with Wrap set to wdFindStop, the
                    ' loop ends at the end of the story.
                    paginavan.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    .Execute()

                    ' The value cycles through 2, 4, … 98 and then starts over, so it shows
                    ' activity rather than a share done.
                    If i >= 100 Then i = 1
                    If i Mod 2 = 0 Then updPB1(resman.GetString("PrepStep9"), i)
                    i += 1
                Loop
            End With
        Next

        ' Remove section breaks
        For Each docrng As Microsoft.Office.Interop.Word.Range In worddoc.StoryRanges()
            paginavan = docrng
            With paginavan.Find
                .MatchWildcards = False
                .ClearFormatting()
                .Replacement.ClearFormatting()
                ' Section breaks are deleted outright without any joining, story by story, after
                ' the page-break loop.
                .Text = "^b"
                .Replacement.Text = ""
                .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
            End With
        Next

    End Sub

    ''' <summary>
    ''' Sets quotes in four wildcard passes. Pass 1 replaces every "'" with itself while the
    ''' smart-quote option is on, so Word rewrites each one through that setting. Passes 2 to 4 run
    ''' with the option off and exchange ^0145 for ^0146 in the contexts their patterns name.
    ''' Example: pass 4 turns "space, hyphen, space, ^0145" into the same sequence with ^0146. The
    ''' option ends switched on.
    ''' </summary>
    Private Sub ReplaceQuotes()

        Dim i As Integer
        Dim s(4, 2) As String

        s(1, 1) = "'"
        s(1, 2) = "'"
        ' A character that is ^0145, a paragraph mark or a space, then ^0145, then a digit or one
        ' of s, n, k, m, r, t, then a space, comma or semicolon. Only the middle ^0145 is
        ' exchanged, and row 0 and column 0 of s are not used.
        s(2, 1) = "([^0145^13^32])^0145([0-9snkmrt])([^32,;])"
        s(2, 2) = "\1^0146\2\3"
        s(3, 1) = "^32^0145([0-9snkmrt])([.:\!\?])"
        s(3, 2) = "^32^0146\1\2"
        s(4, 1) = "^32-^32^0145"
        s(4, 2) = "^32-^32^0146"

        For i = 1 To UBound(s)
            wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            wordapp.Selection.Find.ClearFormatting()
            If i = 1 Then
                wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
            Else
                wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False
            End If
            wordapp.Selection.WholeStory()
            With wordapp.Selection.Find
                .Text = s(i, 1)
                .Replacement.Text = s(i, 2)
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = True
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
            End With
        Next
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
    End Sub

    ''' <summary>
    ''' Decides, for each manual line break after !, . or ?, whether it ends a paragraph or only a
    ''' line, and writes a paragraph mark or a space in its place. It measures horizontal positions,
    ''' so the story is left-aligned while it runs and justified afterwards, whatever alignment it
    ''' had before. ^0146, Word's notation for character 146, the one Chr(146) searches for, is
    ''' masked as "&lt;&gt;" before certain letters for the whole run.
    ''' </summary>
    Private Sub ProcesIndentsandDialogs()

        ' The function detects if the marked text is not a dialog, it checks if the marked
        ' text is preceded by a paragraph popstart. In that case the text is taged as
        ' paragraph start, otherwise it is tagged as intern dialog.
        Dim FL_a, FL_b As Microsoft.Office.Interop.Word.Range
        Dim NoDia As Boolean
        Dim CharVoor As Long
        Dim i As Integer = 1
        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)

        ' Text width in points, taken from section 1 only. Example: paper 595 with margins 72 and
        ' 72 gives 451.
        Dim paperwidth As Single = worddoc.Sections(1).PageSetup.PageWidth
        Dim leftmarg As Single = worddoc.Sections(1).PageSetup.LeftMargin
        Dim rightmarg As Single = worddoc.Sections(1).PageSetup.RightMargin
        Dim textwidth As Single = paperwidth - leftmarg - rightmarg
        Dim CharVooreinde As Long
        Dim indentEnough As Boolean = False
        Dim CharPos As Single
        Dim EndPos As Single

        wordapp.Selection.WholeStory()
        wordapp.Selection.ParagraphFormat.Alignment = Microsoft.Office.Interop.Word.WdParagraphAlignment.wdAlignParagraphLeft

        ' Find tagged Apple smart quotes
        SimpelTagQuotes()

        For Each docrng As Microsoft.Office.Interop.Word.Range In worddoc.StoryRanges()
            FL_b = docrng
            With FL_b.Find
                .ClearFormatting()
                .Replacement.ClearFormatting()
                ' A hit is one !, . or ? followed by a manual line break; the search runs
                ' backwards.
                .Text = "[\!.\?]^l"
                .Replacement.Text = ""
                .Replacement.ClearFormatting()
                .Forward = False
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = True
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            Do While FL_b.Find.Execute
                Dim FL_f As Microsoft.Office.Interop.Word.Range
                FL_f = FL_b.Duplicate
                FL_a = FL_b.Duplicate
                NoDia = False
                indentEnough = False
                ' Paragraphs with a positive first-line indent are judged by where the text after
                ' the break starts, not by quote characters.
                CharVoor = CLng(FL_a.ParagraphFormat.FirstLineIndent)
                If CharVoor > 0 Then
                    FL_a.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    ' Position 0 relative to the text boundary means the next line starts at the
                    ' left edge, so the break becomes a space; any other position makes it a
                    ' paragraph mark.
                    If FL_a(Microsoft.Office.Interop.Word.WdInformation.wdHorizontalPositionRelativeToTextBoundary) = 0 Then
                        FL_a.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                        FL_a.Characters.First.Text = " "
                    Else
                        FL_a.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                        FL_a.Characters.First.Text = vbCr
                    End If

                Else
                    ' The return value is the distance the start moved. A value of 0 leaves NoDia
                    ' False and sends the hit to the width test.
                    CharVoor = FL_a.MoveStartUntil(Chr(145), Microsoft.Office.Interop.Word.WdConstants.wdBackward)
                    If CharVoor = 0 Then
                        NoDia = False
                    Else
                        FL_a.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        ' From the end of the hit, the start moves back at most as far as the
                        ' Chr(145) search went. A result of 0 sets NoDia, and the break then
                        ' becomes a space.
                        CharVooreinde = FL_a.MoveStartUntil(Chr(146), CharVoor)
                        If CharVooreinde = 0 Then
                            NoDia = True
                        Else
                            NoDia = False
                        End If
                    End If
                    If Not NoDia Then
                        ' CharPos is where the hit starts on its line, and the second EndPos is
                        ' where the first word of the next line ends. If their sum is below
                        ' textwidth, that word would have fitted on the line before, so the break
                        ' is kept as a paragraph mark.
                        CharPos = CSng(FL_f(Microsoft.Office.Interop.Word.WdInformation.wdHorizontalPositionRelativeToTextBoundary))
                        FL_f.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        FL_f.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)
                        EndPos = FL_f.MoveEndUntil(" ", Microsoft.Office.Interop.Word.WdConstants.wdForward)

                        ' Create a new range from wich the word count is taken
                        FL_f.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        Dim FL_f2 As Microsoft.Office.Interop.Word.Range = FL_b.Document.Range(FL_f.Start, FL_f.Start + 6)
                        EndPos = FL_f2(Microsoft.Office.Interop.Word.WdInformation.wdHorizontalPositionRelativeToTextBoundary)

                        ' Example with textwidth 451: a hit at 300 and a first word ending at 100
                        ' give 400, so a paragraph mark; a hit at 420 gives 520, so a space.
                        indentEnough = ((CharPos + EndPos) < textwidth)
                    End If
                    If NoDia Or indentEnough = False Then
                        FL_b.Characters.Last.Text = " "
                    Else
                        FL_b.Characters.Last.Text = Chr(13)
                    End If
                End If

                FL_b.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                FL_b.Find.Execute()

                ' Same cycling progress values as in TagPaginas.
                If i >= 100 Then i = 1
                If i Mod 2 = 0 Then updPB1(resman.GetString("PrepStep11"), i)
                i += 1
            Loop
        Next

        SimpelUnTagQuotes()

        wordapp.Selection.WholeStory()
        wordapp.Selection.ParagraphFormat.Alignment = Microsoft.Office.Interop.Word.WdParagraphAlignment.wdAlignParagraphJustify

    End Sub

    ''' <summary>
    ''' Masks each ^0146 that is followed by a digit or one of k, m, n, r, s, t and then a space,
    ''' comma, semicolon or digit, by writing "&lt;&gt;" in its place; SimpelUnTagQuotes puts ^0146
    ''' back.
    ''' </summary>
    Private Sub SimpelTagQuotes()

        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.WholeStory()

        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "^0146([0-9kmnrst])([^32,;0-9])"
            .Replacement.Text = "<>\1\2"
            .Replacement.ClearFormatting()
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = True
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With
    End Sub

    Private Sub SimpelUnTagQuotes()

        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False
        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.WholeStory()

        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            ' Every "<>" in the document becomes ^0146, including any that were in the text before
            ' SimpelTagQuotes ran. The smart-quote option is off meanwhile and switched on
            ' afterwards.
            .Text = "<>"
            .Replacement.Text = "^0146"
            .Replacement.ClearFormatting()
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
    End Sub

    ''' <summary>
    ''' Resolves the remaining manual line breaks (^l) in eight wildcard passes whose order matters.
    ''' The specific patterns choose between joining, a space and a paragraph mark, and the last
    ''' pass turns every break still left into a space. Progress is i / 8 * 100 under CInt's
    ''' round-half-to-even: 12, 25, 38, 50, 62, 75, 88, 100.
    ''' </summary>
    Public Sub ReplaceAlineas()

        Dim i As Integer
        Dim s(8, 2) As String
        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)

        ' Pass 1 treats a hyphen between lower-case letters at a break as a split word and joins
        ' it: "inter-^lnational" becomes "international".
        s(1, 1) = "([a-z])-^l([a-z])"
        s(1, 2) = "\1\2"
        ' Passes 2 and 3 start a new paragraph where ^0146 before the break meets ^0145 after it,
        ' or where !, . or ? and ^0146 come before it and a capital follows.
        s(2, 1) = "^0146^l^0145"
        s(2, 2) = "^0146^p^0145"
        s(3, 1) = "([\!.\?])^0146^l([A-Z])"
        s(3, 2) = "\1^0146^p\2"
        ' Passes 4 and 5 turn a break into a space when it follows a comma, colon, semicolon,
        ' lower-case letter, ellipsis or dash, or three dots, and a lower-case letter comes after
        ' it. In wildcard mode the dot is literal, so "(...)" is three full stops.
        s(4, 1) = "([,:;a-z…–—])^l([a-z])"
        s(4, 2) = "\1^32\2"
        s(5, 1) = "(...)^l([a-z])"
        s(5, 2) = "\1^32\2"
        ' Pass 6 starts a new paragraph where three dots come before the break and a capital
        ' follows it.
        s(6, 1) = "(...)^l([A-Z])"
        s(6, 2) = "\1^p\2"
        ' Pass 7 turns the break into a space where punctuation and ^0146 come before it and a
        ' lower-case letter follows.
        s(7, 1) = "([\!,.:;\?…])^0146^l([a-z])"
        s(7, 2) = "\1^0146^32\2"
        ' Pass 8 catches every break the passes above left, so no manual line break survives.
        s(8, 1) = "^l"
        s(8, 2) = "^32"
        For i = 1 To UBound(s)
            ' Progress is reported before each pass runs.
            updPB1(resman.GetString("PrepStep12"), CInt(i / UBound(s) * 100))
            wordapp.Selection.Find.ClearFormatting()
            wordapp.Selection.WholeStory()
            With wordapp.Selection.Find
                .Text = s(i, 1)
                .Replacement.Text = s(i, 2)
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = True
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
            End With
            wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        Next

    End Sub

    ''' <summary>
    ''' Turns the PreMacroDbl markers into double quotes: "'&lt;D&gt;" becomes Chr(34) and
    ''' "'&lt;DL&gt;" becomes ^0132. The first replace runs with the smart-quote option as the
    ''' earlier steps left it, and that setting decides how Word writes Chr(34). The option is off
    ''' for the second replace and on afterwards.
    ''' </summary>
    Public Sub CreateDouble()

        ' Replace '<D> with a straight double quote
        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.Selection.WholeStory()
        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "'<D>"
            .Replacement.Text = Chr(34)
            .Replacement.ClearFormatting()
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With

        ' Replace '<DL> with a low double quote (^0132)
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False
        wordapp.Selection.WholeStory()
        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "'<DL>"
            .Replacement.Text = "^0132"
            .Replacement.ClearFormatting()
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        End With
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
    End Sub

    ''' <summary>
    ''' Shows the text-box prompt through callVB1 and keeps the message loop running in one-second
    ''' slices of DoEvents until VB1DoorStarten is True, then calls closeVB1. The caller learns the
    ''' user's choice only through the module flags.
    ''' </summary>
    Private Sub VB1UserInput()

        ' VB1UserInput show the dialog from which gives (possibly) different outputs. If
        ' the user input is "Abort", the VB1Abort is set to the value True. When the "OK"
        ' button is pressed, the VB1Starten Boolean is switched to the value True
        ' and set the text to VB1Text
        Dim T As Object

        VB1DoorStarten = False

        'Show the form without linking it to an owner
        callVB1()

        Do Until VB1DoorStarten = True
            T = DateAndTime.Timer
            Do While DateAndTime.Timer < T + 1
                Windows.Forms.Application.DoEvents()
            Loop
        Loop
        closeVB1()

    End Sub

    Public Sub LoadArrays()

        ' Eight slots for seven codes. Slot 7 stays Nothing, which matches no Case in the tag
        ' routines and falls to Case Else.
        ReDim CharFonts(7)
        CharFonts(0) = "sc"
        CharFonts(1) = "i"
        CharFonts(2) = "b"
        CharFonts(3) = "s"
        CharFonts(4) = "sup"
        CharFonts(5) = "sub"
        CharFonts(6) = "u"

    End Sub

    ''' <summary>
    ''' Flips Word's option that replaces quotes as you type, and reports the new state in a message
    ''' box, on the ribbon button label and in the application log.
    ''' </summary>
    Public Sub ToggleQuotes()

        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)

        If wordapp.Options.AutoFormatAsYouTypeReplaceQuotes Then
            wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False
            TDialog.TDialog.Show(resman.GetString("quotesoff"), resman.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Globals.Ribbons.Ribbon1.btnTogQuotes.Label = resman.GetString("btnQuotesOff")
            LogAppEvent("Automatic replace of quotes turned off", True)
        Else
            wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
            TDialog.TDialog.Show(resman.GetString("quoteson"), resman.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Globals.Ribbons.Ribbon1.btnTogQuotes.Label = resman.GetString("btnQuotesOn")
            LogAppEvent("Automatic replace of quotes turned on", True)
        End If

    End Sub

    ''' <summary>
    ''' Inserts the scene-break text as its own paragraph before or after the line that holds the
    ''' selection, depending on the InsertBreak option. An empty scTag falls back to "[scbreak]",
    ''' and the configuration file is reread on each call.
    ''' </summary>
    Public Sub insert_scbreak()

        Dim i As Long
        Dim mySelection As Microsoft.Office.Interop.Word.Range
        Dim breaktxt As String
        Dim BeforeAfter As Boolean

        ConfigOpt.Initialize(cfgFileName)
        mySelection = wordapp.Selection.Range
        breaktxt = ConfigOpt.GetString("scTag")
        BeforeAfter = ConfigOpt.GetBool("InsertBreak")
        If breaktxt = "" Then breaktxt = "[scbreak]"
        ' Check if break precedes or follows the selected area
        If BeforeAfter Then
            ' The start moves back to just after the previous line break or paragraph mark, so
            ' breaktxt and a paragraph mark go in front of that line.
            i = mySelection.MoveStartUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdBackward)
            mySelection.InsertBefore(breaktxt & vbCr)
        Else
            ' The end moves forward to just before the next mark, so a paragraph mark and breaktxt
            ' go at the end of the line, and the marker ends up in its own paragraph.
            i = mySelection.MoveEndUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdForward)
            mySelection.InsertAfter(vbCr & breaktxt)
        End If

    End Sub

    ''' <summary>
    ''' Same as the "after" case of insert_scbreak, but with SplitMarker, which falls back to
    ''' "[chapbreak]" when empty.
    ''' </summary>
    Public Sub insert_chapbreak()

        Dim i As Long
        Dim mySelection As Microsoft.Office.Interop.Word.Range
        Dim breaktxt As String

        ConfigOpt.Initialize(cfgFileName)
        mySelection = wordapp.Selection.Range
        breaktxt = ConfigOpt.GetString("SplitMarker")
        If breaktxt = "" Then breaktxt = "[chapbreak]"
        i = mySelection.MoveEndUntil("" & Chr(11) & Chr(13), Microsoft.Office.Interop.Word.WdConstants.wdForward)
        mySelection.InsertAfter(vbCr & breaktxt)

    End Sub

    ''' <summary>
    ''' Rewrites every character 13 found as ^p, Word's paragraph mark, and every tab as a space.
    ''' premacro runs it at the start and again near the end, after passes that insert Chr(13) or
    ''' vbCr directly.
    ''' </summary>
    Public Sub replace_pilcrow()

        wordapp.Selection.WholeStory()
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()
        With wordapp.Selection.Find
            .Text = "^13"
            .Replacement.Text = "^p"
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
        ' Replace Tabs with spaces
        wordapp.Selection.WholeStory()
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()
        With wordapp.Selection.Find
            .Text = "^t"
            .Replacement.Text = " "
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)
    End Sub

    ''' <summary>
    ''' Deletes every optional hyphen (^-) in the story holding the selection.
    ''' </summary>
    Public Sub RemSoftHyphen()

        wordapp.Selection.WholeStory()
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()
        With wordapp.Selection.Find
            .Text = "^-"
            .Replacement.Text = ""
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceAll)

    End Sub

    ''' <summary>
    ''' Unlinks each table-of-contents field, which leaves its current result as plain text; other
    ''' fields are selected but kept.
    ''' </summary>
    Public Sub RemoveTOCFieldCodes()

        Dim fld As Microsoft.Office.Interop.Word.Field

        For Each fld In worddoc.Fields
            fld.Select()
            If fld.Type = Microsoft.Office.Interop.Word.WdFieldType.wdFieldTOC Then fld.Unlink()
        Next fld

    End Sub

    ''' <summary>
    ''' VB1Abort is cleared first, so a document without text boxes leaves it False, and an earlier
    ''' abort does not carry over.
    ''' </summary>
    Public Sub check_textbox()

        ' htmlclean calls this without premacro, so the active document is searched rather than
        ' worddoc. RemoveShapes leaves text boxes alone; each one is shown here and the user
        ' either goes on with the procedure or aborts it.
        VB1Abort = False
        ' The scan stops at the first abort, and text boxes after it are not shown.
        For Each s As Microsoft.Office.Interop.Word.Shape In wordapp.ActiveDocument.Shapes
            If s.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                s.Select()
                wordapp.ActiveWindow.ScrollIntoView(wordapp.Selection.Range, True)
                SetCursorPos(True)
                VB1UserInput()
                If VB1Abort Then Exit For
            End If
        Next

    End Sub

    Public Sub remove_bookmarks()

        Dim i As Integer
        ' Hidden bookmarks, such as the _Toc ones of an unlinked table of contents, are removed
        ' too. Deleting from the end keeps the remaining indexes valid, as in RemoveFrames.
        worddoc.Bookmarks.ShowHidden = True
        For i = worddoc.Bookmarks.Count To 1 Step -1
            worddoc.Bookmarks(i).Delete()
        Next
    End Sub

    ''' <summary>
    ''' Removes heading paragraphs (any outline level other than body text) that hold no text, so
    ''' the export makes no empty headings or chapters of them.
    ''' </summary>
    Public Sub RemoveEmptyHeaderParagraphs()

        Dim i As Integer
        ' Counting down keeps the indexes of the paragraphs still to visit valid after a deletion.
        For i = worddoc.Paragraphs.Count To 1 Step -1
            With worddoc.Paragraphs(i)
                ' Trim removes only spaces, so a heading made of spaces and its paragraph mark
                ' counts as empty; tabs were already turned into spaces by replace_pilcrow.
                ' Example: "   ¶" trims to "¶" and is deleted.
                If .OutlineLevel <> Microsoft.Office.Interop.Word.WdOutlineLevel.wdOutlineLevelBodyText And Trim(.Range.Text) = vbCr Then .Range.Delete()
            End With
        Next
    End Sub

    ''' <summary>
    ''' Cleanup: every style and all direct formatting are cleared from the main text, while the
    ''' character formatting of LoadArrays survives as markers, as in premacro.
    ''' </summary>
    Public Sub cleancopy()

        Dim resman As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Dim j As Integer

        wordapp.ScreenUpdating = False
        ' CharFonts is filled before the loops; no progress bar is used in this routine.
        LoadArrays()
        For j = 0 To UBound(CharFonts)
            tag_formating(CharFonts(j))
        Next

        ' ClearFormatting sets the Normal style and removes paragraph and character formatting.
        wordapp.Selection.WholeStory()
        ' Applied between tagging and untagging, so styles and direct formatting are removed while
        ' the markers, being plain text, stay.
        wordapp.Selection.ClearFormatting()

        For j = 0 To UBound(CharFonts)
            untag_formating(CharFonts(j))
        Next
        wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        wordapp.ScreenUpdating = True

        TDialog.TDialog.Show(resman.GetString("EndProc"), resman.GetString("CleanCopy"), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub


End Module
