' Checks a Word document for quote marks and bracket pairs that are not closed or not opened, and
' lets the user settle each problem through a dialog. CheckDialogs builds the list of pairs to
' check from the configuration (LoadArrays, then LoadQuoteSelection) and replaces some marks with
' text tags so the searches skip them (TagQuotes). For every pair it then runs a forward pass
' (CD2stap1) and a backward pass (CD2stap2), and at the end turns the tags back into characters
' (UnTagQuotes). The passes and the dialog share state through the public module fields: a pass
' sets the error number and label, CD2UserInput shows them and waits, and the pass then reads the
' answer flags.
Imports System.Windows.Forms
Imports System.Resources
Imports Microsoft.Office.Interop
Imports Dordara.TDialog

Module dialogues
    ''' <summary>
    ''' Dialog texts loaded from resources in CheckDialogs; the passes join one FoutN with its
    ''' matching ActieN to build CD2Label.
    ''' </summary>
    Public CD2Head, Fout1, Fout2, Fout3, Actie1, Actie2, Actie3 As String

    ''' <summary>
    ''' Pairs to check, one per row from 1 to UBound: column 1 holds the opening code and column 2
    ''' the closing code, both as numeric strings that are fed to Chr and to ^0 search codes.
    ''' LoadQuoteSelection resizes it, and row 0 is never filled.
    ''' </summary>
    Public QuotesArray(1, 2) As String
    ''' <summary>
    ''' Master table of all 17 selectable pairs, filled by LoadArrays. Rows 1-5 belong to the double
    ''' style, 6-10 to the single style, 11-14 to the guillemet style, and 15-17 to the bracket
    ''' options.
    ''' </summary>
    Public Quotes(17, 2) As String
    ''' <summary>
    ''' Answer flags, read after CD2UserInput returns: CD2OK applies the suggested fix, CD2AL
    ''' inserts the &lt;A&gt; tag, CD2NO skips the spot, and CD2ANN cancels. CD2PARA and
    ''' CD2AlineaTag record whether the error is a paragraph break.
    ''' </summary>
    Public CD2OK, CD2NO, CD2AL, CD2ANN, CD2PARA, CD2AlineaTag As Boolean
    ''' <summary>
    ''' CD2HitFound records that at least one error was reported and so decides whether the second
    ''' repeat runs. CD2Geannuleerd stops all loops, and CD2UserInput waits until CD2Doorstarten
    ''' becomes True.
    ''' </summary>
    Public CD2HitFound, CD2Geannuleerd, CD2Doorstarten As Boolean
    Public CD2UitstapjeGemaakt As Boolean
    ''' <summary>
    ''' CD2FoutNr is 0 when the span is fine. 1 means the scan did not move, 2 means it stopped at
    ''' another mark of the same kind, and 3 means it stopped at a paragraph mark.
    ''' </summary>
    Public CD2Boven, CD2Links, CD2FoutNr As Integer
    Public CD2i As Integer
    Public CD2Label, CD2Titel, CD2Step As String

    ''' <summary>
    ''' Entry point: prepares tables and tags, runs both passes for every pair up to twice, then
    ''' untags and restores the view.
    ''' </summary>
    Public Sub CheckDialogs()
        Dim myRes As New ResourceManager("ePUBTools.stringcol", GetType(frmCD2).Assembly)
        ' The current view type is saved so it can be restored after the checks, which run in
        ' normal view.
        Dim CD2View As Word.WdViewType = Globals.ThisAddIn.Application.ActiveWindow.View.Type
        ConfigOpt.Initialize(Helper.cfgFileName)
        LoadArrays()
        LoadQuoteSelection()

        ' UBound is 0 only when LoadQuoteSelection counted no pairs, for example when all three
        ' quote styles end in 6 and no bracket option is on. Leaving here happens before the view
        ' is changed or any tags are written.
        If UBound(QuotesArray) = 0 Then
            TDialog.Show(myRes.GetString("NoQuotePairs"), myRes.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        CD2Head = myRes.GetString("CD2Head")
        Fout1 = myRes.GetString("Fout1")
        Fout2 = myRes.GetString("Fout2")
        Fout3 = myRes.GetString("Fout3")
        Actie1 = myRes.GetString("Actie1")
        Actie2 = myRes.GetString("Actie2")
        Actie3 = myRes.GetString("Actie3")

        CD2Links = 800
        CD2Boven = 200
        Globals.ThisAddIn.Application.ActiveWindow.View.Type = Word.WdViewType.wdNormalView

        ' Zoom is only raised to 100 and never lowered.
        If Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage < 100 Then Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage = 100
        CD2Geannuleerd = False
        ' Tags must be in place before the passes search, or the tagged marks would be reported as
        ' errors.
        TagQuotes()

        CD2HitFound = False
        ' CD2i counts repeats. The second repeat runs only if the first reported something,
        ' because CD2HitFound is cleared once before the loop and never again.
        CD2i = 1
        Do
            If CD2i = 2 And CD2HitFound = False Then Exit Do
            Dim pairIndex As Integer = 1
' Inner loop over pairs 1..UBound(QuotesArray) by GoTo. Each pair gets the forward pass, then the
' backward pass, and a cancel in either one leaves the whole Do.
RepeatChecks1:
            If ConfigOpt.GetBool("CD2ShowStep") Then TDialog.Show(myRes.GetString("repeat") & ": " & CD2i & " " & myRes.GetString("van") & " 2" & vbCrLf _
            & myRes.GetString("stap") & " " & pairIndex & " " & myRes.GetString("van") & " " & UBound(QuotesArray) & vbCrLf _
            & myRes.GetString("marks") & " " & Chr(QuotesArray(pairIndex, 1)) & "…" & Chr(QuotesArray(pairIndex, 2)), _
             CD2Head, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' CD2Step is the header text that CD2UserInput passes to the dialog.
            CD2Step = myRes.GetString("marks") & " " & Chr(QuotesArray(pairIndex, 1)) & "…" & Chr(QuotesArray(pairIndex, 2))
            CD2stap1(QuotesArray(pairIndex, 1), QuotesArray(pairIndex, 2))
            If CD2Geannuleerd Then Exit Do
            CD2stap2(QuotesArray(pairIndex, 1), QuotesArray(pairIndex, 2))
            If CD2Geannuleerd Then Exit Do
            pairIndex = pairIndex + 1
            If pairIndex <= UBound(QuotesArray) Then GoTo RepeatChecks1
            CD2i = CD2i + 1
        Loop While CD2i <= 2

        ' Reached after normal completion and also after a cancel, so the document never keeps the
        ' tags.
        UnTagQuotes()

        Globals.ThisAddIn.Application.ActiveWindow.View.Type = CD2View
        TDialog.Show(myRes.GetString("EndProc"), myRes.GetString("CheckDia"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Forward pass for one pair: finds each opening mark, extends a range until the next opening,
    ''' closing or paragraph mark, and classifies what stopped it. When a problem is found it asks
    ''' the user and applies the chosen action.
    ''' </summary>
    Public Sub CD2stap1(ByVal StartQuote As String, ByVal EndQuote As String)
        Dim CD2RangeRes As Long
        Dim CD2RangeStep1 As Word.Range
        wordapp.Selection.HomeKey(Word.WdUnits.wdStory)
        Dim myRes As New ResourceManager("ePUBTools.stringcol", GetType(frmCD2).Assembly)

        ' Loop through the formatted text of the document
        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            ' ^0 followed by a character code is Word Find syntax for that character; the code
            ' comes straight from QuotesArray.
            .Text = "^0" & StartQuote
            .Replacement.Text = ""
            .Forward = True
            ' wdFindStop ends the loop at the end of the document instead of wrapping round to
            ' passages already checked.
            .Wrap = Word.WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()
            Do While wordapp.Selection.Find.Found
                CD2RangeStep1 = wordapp.Selection.Range
                With CD2RangeStep1
                    ' The range is the found opening mark; moving its start by one leaves the mark
                    ' itself out of the scan.
                    .MoveStart(Word.WdUnits.wdCharacter, 1)
                    CD2FoutNr = 0
                    CD2AlineaTag = False
                    ' Als eindquote niet gevonden dan alinea zoeken
                    CD2RangeRes = .MoveEndUntil(Chr(StartQuote) & Chr(EndQuote) & vbCr, Word.WdConstants.wdForward)
                    If CD2RangeRes = 0 Then
                        CD2HitFound = True  ' Als niet gevonden  
                        CD2FoutNr = 1
                        CD2Label = myRes.GetString("fout") & vbCrLf & Fout1 & vbCrLf & Actie1
                    Else
                        ' Als alinea toch eindquote vindt en laatste teken is aanhalingsteken
                        .MoveEnd(Word.WdUnits.wdCharacter, 1)
                        If CD2RangeStep1.Characters.Last.Text = Chr(StartQuote) Then
                            CD2HitFound = True      ' Als wel gevonden
                            CD2FoutNr = 2
                            CD2Label = myRes.GetString("fout") & vbCrLf & Fout2 & vbCrLf & Actie2
                            CD2PARA = False
                        Else
                            ' Als laatste teken is alinea
                            If .Characters.Last.Text = vbCr Then
                                CD2HitFound = True
                                CD2FoutNr = 3
                                CD2AlineaTag = True
                                'Sub <><A> acties uitvoeren. Eerst alinea naar de volgende alinea.
                                CD2Label = myRes.GetString("fout") & vbCrLf & Fout3 & vbCrLf & Actie3
                                CD2PARA = True
                            End If
                        End If
                    End If
                    ' Only error spots are shown and waited on; good spans go straight on to the
                    ' next Execute.
                    If CD2FoutNr <> 0 Then
                        CD2RangeStep1.Select()
                        wordapp.ActiveWindow.ScrollIntoView(CD2RangeStep1, False)
                        Call SetCursorPos(False)
                        Call CD2UserInput()
                        If CD2OK Then
                            Select Case CD2FoutNr
                                Case 1, 2
                                    ' Deletes the character that stopped the scan. The selection
                                    ' then moves one character back before the range start and
                                    ' collapses, so the next Execute finds this same opening mark
                                    ' again and re-checks the edited span.
                                    CD2RangeStep1.Characters.Last.Delete()
                                    wordapp.Selection.MoveStart(Word.WdUnits.wdCharacter, -1)
                                    wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseStart)
                                Case 3
                                    ' For error 3 the paragraph mark is swapped for a space, which
                                    ' joins the two paragraphs before the span is re-checked.
                                    CD2RangeStep1.Characters.Last.Delete()
                                    CD2RangeStep1.InsertAfter(" ")
                                    wordapp.Selection.MoveStart(Word.WdUnits.wdCharacter, -1)
                                    wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseStart)
                            End Select
                        Else
                            If CD2AL Then
                                ' The paragraph mark is replaced by the text tag <A>, which
                                ' UnTagQuotes later turns back into a paragraph mark. The range
                                ' then takes in the next character so it can be tested.
                                CD2RangeStep1.Characters.Last.Delete()
                                CD2RangeStep1.InsertAfter("<A>")
                                CD2RangeStep1.MoveEnd(Word.WdUnits.wdCharacter, 1)
                                wordapp.Selection.MoveEnd(Word.WdUnits.wdCharacter, 1)
                                ' With ParaQuote on, a quote mark right after the tag is hidden as
                                ' <Q code>. For example, code 147 becomes "<Q147>", so later
                                ' searches for that code skip it until UnTagQuotes restores it.
                                If ConfigOpt.GetBool("ParaQuote") Then
                                    Select Case CD2RangeStep1.Characters.Last.Text
                                        Case Chr(StartQuote)
                                            CD2RangeStep1.Characters.Last.Delete()
                                            CD2RangeStep1.InsertAfter("<Q" & StartQuote & ">")
                                        Case Chr(EndQuote)
                                            CD2RangeStep1.Characters.Last.Delete()
                                            CD2RangeStep1.InsertAfter("<Q" & EndQuote & ">")
                                    End Select
                                End If
                                wordapp.Selection.MoveStart(Word.WdUnits.wdCharacter, -1)
                                wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseStart)
                            Else
                                If CD2NO Then
                                    wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseStart)
                                Else
                                    ' Moving the selection start two lines back before collapsing
                                    ' makes the next forward search start earlier and re-examine
                                    ' text above the current spot.
                                    If CD2UitstapjeGemaakt Then
                                        Call wordapp.Selection.MoveStart(Word.WdUnits.wdLine, -2)
                                        Call wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseStart)
                                    Else
                                        If CD2ANN Then
                                            CD2Geannuleerd = True
                                            ' Leaving here skips the Execute below, so no further
                                            ' match is processed; CheckDialogs sees the flag and
                                            ' stops.
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With
                .Execute()
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Backward mirror of CD2stap1: starts at the end of the document, finds each closing mark and
    ''' scans back toward the previous opening, closing or paragraph mark, using the same error
    ''' numbers.
    ''' </summary>
    Public Sub CD2stap2(ByVal StartQuote As String, ByVal EndQuote As String)
        Dim CD2RangeRes As Long
        Dim CD2RangeStep2 As Word.Range
        Dim myRes As New ResourceManager("ePUBTools.stringcol", GetType(frmCD2).Assembly)
        wordapp.Selection.EndKey(Word.WdUnits.wdStory)

        ' Loop through the formatted text of the document
        With wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "^0" & EndQuote
            .Replacement.Text = ""
            .Forward = False 'Set search direction backward
            .Wrap = Word.WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()
            Do While wordapp.Selection.Find.Found
                ' Define a search range equal to the currently selected item.
                CD2RangeStep2 = wordapp.Selection.Range
                With CD2RangeStep2
                    ' The found range is the closing mark; pulling the end back one character
                    ' keeps the mark out of the scan.
                    .MoveEnd(Word.WdUnits.wdCharacter, -1)
                    CD2FoutNr = 0
                    CD2AlineaTag = False
                    ' MoveStartUntil going backward stops after the first of the three characters;
                    ' 0 means no movement and is treated as error 1.
                    CD2RangeRes = .MoveStartUntil(Chr(StartQuote) & Chr(EndQuote) & vbCr, Word.WdConstants.wdBackward)
                    ' Als startquote niet gevonden dan alinea zoeken
                    If CD2RangeRes = 0 Then
                        CD2HitFound = True  ' Als niet gevonden  
                        CD2FoutNr = 1
                        CD2Label = myRes.GetString("fout") & vbCrLf & Fout1 & vbCrLf & Actie1
                    Else
                        ' Als alinea toch startquote vindt en eerste teken is aanhalingsteken
                        .MoveStart(Word.WdUnits.wdCharacter, -1)
                        If CD2RangeStep2.Characters.First.Text = Chr(EndQuote) Then
                            CD2HitFound = True      ' Als wel gevonden
                            CD2FoutNr = 2
                            CD2Label = myRes.GetString("fout") & vbCrLf & Fout2 & vbCrLf & Actie2
                            CD2PARA = False
                        Else
                            ' Als eerste teken is alinea
                            If CD2RangeStep2.Characters.First.Text = vbCr Then
                                CD2HitFound = True
                                CD2FoutNr = 3
                                CD2Label = myRes.GetString("fout") & vbCrLf & Fout3 & vbCrLf & Actie3
                                CD2PARA = True

                            End If
                        End If
                    End If
                    If CD2FoutNr <> 0 Then
                        CD2RangeStep2.Select()
                        ' The True argument scrolls so the range start shows, since the scan grew
                        ' backward from the closing mark.
                        wordapp.ActiveWindow.ScrollIntoView(CD2RangeStep2, True)
                        Call SetCursorPos(True)
                        Call CD2UserInput()

                        If CD2OK Then
                            Select Case CD2FoutNr
                                Case 1, 2
                                    ' The end is pushed forward again before the first character
                                    ' (the offending one) is deleted. The range is then selected,
                                    ' so the backward search resumes from this spot.
                                    CD2RangeStep2.MoveEnd(Word.WdUnits.wdCharacter, 1)
                                    CD2RangeStep2.Characters.First.Delete()
                                    CD2RangeStep2.Select()
                                    CD2RangeStep2.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                Case 3
                                    CD2RangeStep2.MoveEnd(Word.WdUnits.wdCharacter, 1)
                                    CD2RangeStep2.Characters.First.Delete()
                                    ' For error 3 a space takes the place of the removed paragraph
                                    ' mark, joining the paragraphs.
                                    CD2RangeStep2.InsertBefore(" ")
                                    CD2RangeStep2.Select()
                                    CD2RangeStep2.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            End Select
                        Else
                            If CD2NO Then
                                wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            Else
                                If CD2UitstapjeGemaakt Then
                                    ' The forward counterpart of CD2stap1's two-line step: it
                                    ' moves the start two lines on before collapsing, so the
                                    ' backward search resumes after that point.
                                    Call wordapp.Selection.MoveStart(Word.WdUnits.wdLine, 2)
                                    Call wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseStart)
                                Else
                                    If CD2ANN Then
                                        CD2Geannuleerd = True
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                    wordapp.Selection.Find.Execute()
                End With
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Wildcard replace-all rewrites some marks into tags (&lt;&gt;, &lt;-&gt;) before the checks.
    ''' Each row holds a pattern and its replacement, and \1 and \2 bring back the text matched by
    ''' the bracketed groups.
    ''' </summary>
    Public Sub TagQuotes()
        Dim i As Integer
        Dim TqArray(4, 2) As String
        wordapp.Selection.HomeKey(Word.WdUnits.wdStory)

        ' Row 1: code 146 followed by a letter or digit becomes "<>" followed by that same letter
        ' or digit.
        TqArray(1, 1) = "^0146([0-9a-zA-Z])"
        TqArray(1, 2) = "<>\1"
        ' Row 2: code 145, a run of characters not in the bracketed set (@ means one or more),
        ' then code 146 becomes "<->", the run, and "<>".
        TqArray(2, 1) = "^0145([^32\-a-zA-Z]@)^0146"
        TqArray(2, 2) = "<->\1<>"
        ' Row 3: a lowercase letter, then s, x or z, then code 146 at a word end (> in Word
        ' wildcards) keeps the two letters and turns the mark into "<>".
        TqArray(3, 1) = "([a-z])([sxz])^0146>"
        TqArray(3, 2) = "\1\2<>"
        TqArray(4, 1) = "^0132"
        TqArray(4, 2) = "^0147<L>"

        For i = 1 To UBound(TqArray) - 1

            With wordapp.Selection
                ' Each pattern starts from the top of the document, and wdFindContinue with
                ' replace-all covers the whole text in any case.
                .HomeKey(Word.WdUnits.wdStory)
            End With
            wordapp.Selection.Find.ClearFormatting()
            With wordapp.Selection.Find
                .Text = TqArray(i, 1)
                .Replacement.Text = TqArray(i, 2)
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = True
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Word.WdReplace.wdReplaceAll)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Reverses the tags written by TagQuotes and CD2stap1 with plain-text replace-all (wildcards
    ''' off), then restores the quote marks hidden as &lt;Q code&gt;.
    ''' </summary>
    Public Sub UnTagQuotes()
        Dim i As Integer
        Dim TqArray(5, 2) As String
        ' Quote replacement while typing is off during the replacements and is set to True again
        ' at the end.
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False

        wordapp.Selection.HomeKey(Word.WdUnits.wdStory)

        TqArray(1, 1) = "<>"
        TqArray(1, 2) = "^0146"
        TqArray(2, 1) = "<->"
        TqArray(2, 2) = "^0145"
        ' "<A> " is replaced before "<A>" so any space left after the tag disappears together with
        ' it; in the reverse order the space would stay at the start of the new paragraph.
        TqArray(3, 1) = "<A> "
        TqArray(3, 2) = "^p"
        TqArray(4, 1) = "<A>"
        TqArray(4, 2) = "^p"
        TqArray(5, 1) = "^0147<L>"
        TqArray(5, 2) = "^0132"

        For i = 1 To UBound(TqArray) - 1
            wordapp.Selection.HomeKey(Word.WdUnits.wdStory)

            wordapp.Selection.Find.ClearFormatting()
            With wordapp.Selection.Find
                .Text = TqArray(i, 1)
                .Replacement.Text = TqArray(i, 2)
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Word.WdReplace.wdReplaceAll)
            End With
        Next

        ' Each pair's opening and closing tags are restored separately. For a pair with the same
        ' code on both sides, the second replace simply finds nothing.
        For i = 1 To UBound(QuotesArray)
            wordapp.Selection.HomeKey(Word.WdUnits.wdStory)

            wordapp.Selection.Find.ClearFormatting()
            With wordapp.Selection.Find
                .Text = "<Q" & QuotesArray(i, 1) & ">"
                .Replacement.Text = Chr(QuotesArray(i, 1))
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Word.WdReplace.wdReplaceAll)
            End With
            With wordapp.Selection.Find
                .Text = "<Q" & QuotesArray(i, 2) & ">"
                .Replacement.Text = Chr(QuotesArray(i, 2))
                .Replacement.ClearFormatting()
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute(Replace:=Word.WdReplace.wdReplaceAll)
            End With
        Next

        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
    End Sub


    ''' <summary>
    ''' Opens the dialog with the current step and error text, then waits without blocking the UI.
    ''' In slices of about one second it pumps DoEvents until something sets CD2Doorstarten; the
    ''' caller then reads the answer flags.
    ''' </summary>
    Private Sub CD2UserInput()
        CD2Doorstarten = False
        forms.callCD2(CD2Step, CD2Label)
        Dim T As Object
        Do Until CD2Doorstarten
            T = DateAndTime.Timer ' Waarde Timer toewijzen aan variabele
            Do While DateAndTime.Timer < T + 1
                Application.DoEvents()
            Loop
        Loop
        ' With AutoBreakDia on, the dialog is left open between spots.
        If ConfigOpt.GetBool("AutoBreakDia") = False Then forms.closeCD2()
    End Sub

#Region "Quotes selection"
    ''' <summary>
    ''' Sizes QuotesArray to the number of pairs to check and fills it from the last row down. The
    ''' bracket options come first, then the double, single and guillemet styles. Each style is the
    ''' last digit of its config string, and 6 means that style is off.
    ''' </summary>
    Public Sub LoadQuoteSelection()
        ' Only the final character of the config value is parsed, so a value ending in anything
        ' other than a digit throws here.
        Dim SingleQuoteStyle As Integer = Integer.Parse(ConfigOpt.GetString("sglQuoteStyle")(ConfigOpt.GetString("sglQuoteStyle").Length - 1))
        Dim DoubleQuoteStyle As Integer = Integer.Parse(ConfigOpt.GetString("dblQuoteStyle")(ConfigOpt.GetString("dblQuoteStyle").Length - 1))
        Dim GuillemetQuoteStyle As Integer = Integer.Parse(ConfigOpt.GetString("gsQuoteStyle")(ConfigOpt.GetString("gsQuoteStyle").Length - 1))
        Dim bracketsOn As Boolean = ConfigOpt.GetBool("CheckBrackets")
        Dim bracesOn As Boolean = ConfigOpt.GetBool("CheckBraces")
        Dim parenthesesOn As Boolean = ConfigOpt.GetBool("CheckParenthesis")
        Dim chevronsOn As Boolean = ConfigOpt.GetBool("CheckChevrons")

        ' Example: single style "…2", double "…6", guillemet "…1", with brackets and parentheses
        ' on, gives 3 − 1 + 2 = 4. Parentheses fill row 4, brackets row 3, single style 2 fills
        ' row 2 from Quotes(7), guillemet 1 fills row 1 from Quotes(11), and temp ends at 0.
        Dim temp As Integer = 3
        If SingleQuoteStyle = 6 Then temp = temp - 1
        If DoubleQuoteStyle = 6 Then temp = temp - 1
        If GuillemetQuoteStyle = 6 Then temp = temp - 1
        If bracketsOn Then temp = temp + 1
        If bracesOn Then temp = temp + 1
        If chevronsOn Then temp = temp + 1
        If parenthesesOn Then temp = temp + 1

        ' ReDim without Preserve discards any earlier contents.
        ReDim QuotesArray(temp, 2)

        If chevronsOn Then
            QuotesArray(temp, 1) = Quotes(13, 1)
            QuotesArray(temp, 2) = Quotes(13, 2)
            temp = temp - 1
        End If

        If parenthesesOn Then
            QuotesArray(temp, 1) = Quotes(15, 1)
            QuotesArray(temp, 2) = Quotes(15, 2)
            temp = temp - 1
        End If

        If bracketsOn Then
            QuotesArray(temp, 1) = Quotes(16, 1)
            QuotesArray(temp, 2) = Quotes(16, 2)
            temp = temp - 1
        End If

        If bracesOn Then
            QuotesArray(temp, 1) = Quotes(17, 1)
            QuotesArray(temp, 2) = Quotes(17, 2)
            temp = temp - 1
        End If

        ' Style digits 1-5 map to master rows 1-5; 6 matches no case and takes no row, in line
        ' with the count above.
        Select Case DoubleQuoteStyle
            Case 1
                QuotesArray(temp, 1) = Quotes(1, 1)
                QuotesArray(temp, 2) = Quotes(1, 2)
                temp = temp - 1
            Case 2
                QuotesArray(temp, 1) = Quotes(2, 1)
                QuotesArray(temp, 2) = Quotes(2, 2)
                temp = temp - 1
            Case 3
                QuotesArray(temp, 1) = Quotes(3, 1)
                QuotesArray(temp, 2) = Quotes(3, 2)
                temp = temp - 1
            Case 4
                QuotesArray(temp, 1) = Quotes(4, 1)
                QuotesArray(temp, 2) = Quotes(4, 2)
                temp = temp - 1
            Case 5
                QuotesArray(temp, 1) = Quotes(5, 1)
                QuotesArray(temp, 2) = Quotes(5, 2)
                temp = temp - 1
        End Select

        Select Case SingleQuoteStyle
            Case 1
                QuotesArray(temp, 1) = Quotes(6, 1)
                QuotesArray(temp, 2) = Quotes(6, 2)
                temp = temp - 1
            Case 2
                QuotesArray(temp, 1) = Quotes(7, 1)
                QuotesArray(temp, 2) = Quotes(7, 2)
                temp = temp - 1
            Case 3
                QuotesArray(temp, 1) = Quotes(8, 1)
                QuotesArray(temp, 2) = Quotes(8, 2)
                temp = temp - 1
            Case 4
                QuotesArray(temp, 1) = Quotes(9, 1)
                QuotesArray(temp, 2) = Quotes(9, 2)
                temp = temp - 1
            Case 5
                QuotesArray(temp, 1) = Quotes(10, 1)
                QuotesArray(temp, 2) = Quotes(10, 2)
                temp = temp - 1
        End Select

        ' Guillemet styles 1-4 map to master rows 11-14.
        Select Case GuillemetQuoteStyle
            Case 1
                QuotesArray(temp, 1) = Quotes(11, 1)
                QuotesArray(temp, 2) = Quotes(11, 2)
                temp = temp - 1
            Case 2
                QuotesArray(temp, 1) = Quotes(12, 1)
                QuotesArray(temp, 2) = Quotes(12, 2)
                temp = temp - 1
            Case 3
                QuotesArray(temp, 1) = Quotes(13, 1)
                QuotesArray(temp, 2) = Quotes(13, 2)
                temp = temp - 1
            Case 4
                QuotesArray(temp, 1) = Quotes(14, 1)
                QuotesArray(temp, 2) = Quotes(14, 2)
                temp = temp - 1
        End Select
    End Sub

    ''' <summary>
    ''' Fills the master pair table with three-digit numeric strings: column 1 opens and column 2
    ''' closes. Some rows use the same code on both sides, and rows 2, 7, 12 and 14 use the same
    ''' codes as rows 1, 6, 11 and 13 but with opening and closing swapped or mixed. Row 0 and
    ''' column 0 stay unused.
    ''' </summary>
    Public Sub LoadArrays()
        Quotes(1, 1) = "147"
        Quotes(1, 2) = "148"
        Quotes(2, 1) = "148"
        Quotes(2, 2) = "148"
        Quotes(3, 1) = "132"
        Quotes(3, 2) = "148"
        Quotes(4, 1) = "132"
        Quotes(4, 2) = "147"
        Quotes(5, 1) = "034"
        Quotes(5, 2) = "034"
        Quotes(6, 1) = "145"
        Quotes(6, 2) = "146"
        Quotes(7, 1) = "146"
        Quotes(7, 2) = "146"
        Quotes(8, 1) = "130"
        Quotes(8, 2) = "146"
        Quotes(9, 1) = "130"
        Quotes(9, 2) = "145"
        Quotes(10, 1) = "039"
        Quotes(10, 2) = "039"
        Quotes(11, 1) = "171"
        Quotes(11, 2) = "187"
        Quotes(12, 1) = "187"
        Quotes(12, 2) = "171"
        Quotes(13, 1) = "139"
        Quotes(13, 2) = "155"
        Quotes(14, 1) = "155"
        Quotes(14, 2) = "139"
        Quotes(15, 1) = "040"
        Quotes(15, 2) = "041"
        Quotes(16, 1) = "091"
        Quotes(16, 2) = "093"
        Quotes(17, 1) = "123"
        Quotes(17, 2) = "125"
    End Sub
#End Region

End Module
