Imports Microsoft.Office.Interop.Word

Partial Module htmlclean

    ''' <summary>
    ''' True when a paragraph of the document has a style that is not one of Word's built-in styles.
    ''' </summary>
    Public Function CheckUsedCustomStyles() As Boolean
        For Each par As Paragraph In worddoc.Paragraphs
            If Not par.Style.BuiltIn Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The font of the Normal style goes into Fontlist, so that GetFontFaces writes its @font-face rules.
    ''' </summary>
    Public Sub GetBaseFont()
        Dim stijl As Style = worddoc.Styles(WdBuiltinStyle.wdStyleNormal)
        Fontlist(stijl.NameLocal) = stijl.Font.Name
    End Sub

    ''' <summary>
    ''' Bold and underline are removed before the tagging when remBold and remUnderline are set, and the
    ''' bookmarks when remBook is set.
    ''' </summary>
    Public Sub remove_formating()
        If ConfigOpt.GetBool("remBold") Then remove_font("b")
        If ConfigOpt.GetBool("remUnderline") Then remove_font("u")
        If ConfigOpt.GetBool("remBook") Then
            ' voorbewerken.remove_bookmarks works on the document of the last premacro run, so the
            ' bookmarks of this document are removed here, hidden ones too, from the end.
            worddoc.Bookmarks.ShowHidden = True
            For i = worddoc.Bookmarks.Count To 1 Step -1
                worddoc.Bookmarks(i).Delete()
            Next
        End If
    End Sub

    Private Sub remove_font(ByVal tg As String)
        wordapp.Selection.HomeKey(Unit:=WdUnits.wdStory)
        wordapp.Selection.Find.ClearFormatting()
        wordapp.Selection.Find.Replacement.ClearFormatting()

        If tg = "b" Then
            wordapp.Selection.Find.Font.Bold = True
            wordapp.Selection.Find.Replacement.Font.Bold = False
        Else
            wordapp.Selection.Find.Font.Underline = True
            wordapp.Selection.Find.Replacement.Font.Underline = False
        End If

        With wordapp.Selection.Find
            ' ^& puts the found text back, so only the replacement font changes.
            .Text = ""
            .Replacement.Text = "^&"
            .Forward = True
            .Wrap = WdFindWrap.wdFindContinue
            .Format = True
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = False
            .MatchSoundsLike = False
            .MatchAllWordForms = False
        End With
        wordapp.Selection.Find.Execute(Replace:=WdReplace.wdReplaceAll)
    End Sub
End Module
