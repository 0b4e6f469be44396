' Highlights or tags text in the active Word document using a list of mark rules read from an XML
' file. ExecuteMark checks that the given file exists and validates, then copies it over
' xmlMarkFile. It loads that copy into the module-level MarkRules DataSet through readMarkXML and
' runs MarkWords, which reads that DataSet and raises the shared Counter. MarkRunning is held True
' only while the copy, load and marking run. The final message depends on whether Counter ended
' above zero.
Imports System.Windows.Forms
Imports Dordara
Imports System.Resources
Imports Word = Microsoft.Office.Interop.Word

Module markeren
    ''' <summary>
    ''' Filled by readMarkXML. MarkWords uses only its first table, whose columns 0 to 3 hold the
    ''' wildcard, match-case and whole-word flags and the search text.
    ''' </summary>
    Dim MarkRules As DataSet
    ''' <summary>
    ''' Counts the rules that matched at least once, not the number of matches. It is reset at the
    ''' start of each ExecuteMark run.
    ''' </summary>
    Dim Counter As Integer

    Public Sub ExecuteMark(ByVal Bestandsnaam As String)
        Dim XMLrm As New ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        Counter = 0
        If Bestandsnaam = "" Then
            TDialog.TDialog.Show(XMLrm.GetString("markdoc"), XMLrm.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            If System.IO.File.Exists(Bestandsnaam) = False Then
                TDialog.TDialog.Show(XMLrm.GetString("markdocerr"), XMLrm.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        If Validate_XML.CheckTempMarkFile(Bestandsnaam) = False Then Exit Sub
        If Validate_XML.ValidateMark(Bestandsnaam) <> "Valid" Then
            TDialog.TDialog.Show(XMLrm.GetString("NoValidate") & vbNewLine & Validate_XML.ValidateMark(Bestandsnaam), XMLrm.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        MarkRunning = True

        ' readMarkXML reads the working copy, so the copy must come first. An existing copy is
        ' overwritten.
        System.IO.File.Copy(Bestandsnaam, xmlMarkFile, True)
        readMarkXML()
        MarkWords()

        ' With three rules of which two match, Counter is 2 and the "Marked" text is shown. With
        ' no match the "NonMarked" text is shown.
        If Counter > 0 Then
            TDialog.TDialog.Show(XMLrm.GetString("EndProc") & vbNewLine & XMLrm.GetString("Marked"), XMLrm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            TDialog.TDialog.Show(XMLrm.GetString("EndProc") & vbNewLine & XMLrm.GetString("NonMarked"), XMLrm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        MarkRunning = False
    End Sub

    Public Sub readMarkXML()
        MarkRules = New DataSet("MarkRules")
        MarkRules.ReadXml(xmlMarkFile)
    End Sub

    Public Sub MarkWords()
        Dim Tag As String = ConfigOpt.GetString("MarkTag")
        ' Saved so the user's highlight colour can be restored once all rules have run.
        Dim orgcolor As Word.WdColorIndex = wordapp.Options.DefaultHighlightColorIndex
        wordapp.ScreenUpdating = False
        wordapp.Selection.HomeKey(Word.WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        If ConfigOpt.GetBool("Colorcoding") Then
            ' -1 is Word's True, so replacements carry the highlight colour set just below. 0
            ' leaves them unhighlighted.
            wordapp.Selection.Find.Replacement.Highlight = -1
        Else
            wordapp.Selection.Find.Replacement.Highlight = 0
        End If
        Dim curKleur As String = ConfigOpt.GetString("MarkColor")
        wordapp.Options.DefaultHighlightColorIndex = WordIndexKleuren(curKleur)

        wordapp.Selection.WholeStory()
        For Each row As DataRow In MarkRules.Tables(0).Rows
            'Markupconversie
            With wordapp.Selection.Find
                .Text = row(3)
                If Tag = "" Then
                    ' ^& stands for the found text, so without a tag the text stays the same and
                    ' only gains the replacement formatting. With tag "M", a match "word" becomes
                    ' "[M]word[/M]".
                    .Replacement.Text = "^&"
                Else
                    .Replacement.Text = "[" & Tag & "]^&[/" & Tag & "]"
                End If
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = True
                .MatchCase = row(1)
                .MatchWholeWord = row(2)
                .MatchWildcards = row(0)
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .Execute()
                If .Found Then
                    Counter += 1
                End If
            End With

            ' The replace-all pass repeats the same settings. The preceding Execute leaves the
            ' selection on the found text.
            With wordapp.Selection.Find
                .Text = row(3)
                If Tag = "" Then
                    .Replacement.Text = "^&"
                Else
                    .Replacement.Text = "[" & Tag & "]^&[/" & Tag & "]"
                End If
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = True
                .MatchCase = row(1)
                .MatchWholeWord = row(2)
                .MatchWildcards = row(0)
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With

            wordapp.Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)
        Next
        ' Clears the search and replacement strings so later Find use does not inherit the last
        ' rule, then restores the saved colour and screen updating.
        wordapp.Selection.Find.Text = String.Empty
        wordapp.Selection.Find.Replacement.Text = String.Empty
        wordapp.Selection.Collapse()
        wordapp.Options.DefaultHighlightColorIndex = orgcolor
        wordapp.ScreenUpdating = True
    End Sub
End Module
