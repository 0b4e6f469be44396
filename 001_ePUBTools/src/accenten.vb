Imports System.IO
Imports System.Resources
Imports Dordara.TDialog
Module accenten

#Region "Dialogs"
    ''' <summary>
    ''' forms.callCA2 clears the answer flags; frmCA2 sets CA2Doorstarten with one of them, and
    ''' frmCA2a sets it with CA2UitstapjeGemaakt after a pause.
    ''' </summary>
    Public CA2AF, CA2OK, CA2NO, CA2ANN, CA2UitstapjeGemaakt, CA2Doorstarten As Boolean
#End Region

#Region "Check Accents"
    ''' <summary>
    ''' The accented letters of Latin-1 that the check stops at. WordChars adds the plain
    ''' letters, and is what a word around such a letter is made of.
    ''' </summary>
    Private Const AccentChars As String = "ÀÁÂÃÄÅÇÈÉÊËÌÍÎÏÑÒÓÔÕÖÙÚÛÜÝàáâãäåçèéêëìíîïñòóôõöùúûüýÿ"
    Private Const WordChars As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ" & AccentChars

    ''' <summary>
    ''' Stops at every word with an accented letter that is neither in the accent word list nor,
    ''' with IgnCorSpel, accepted by the speller. Yes keeps the word, Yes-and-add keeps it and adds
    ''' it to the list, No removes its accents.
    ''' </summary>
    Public Sub CheckAccents()
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(frmCA2).Assembly)
        Dim oldView As Microsoft.Office.Interop.Word.WdViewType = Globals.ThisAddIn.Application.ActiveWindow.View.Type
        Dim AccWords As New HashSet(Of String)
        Dim NewAccWords As Boolean = False
        Dim CurrentWord As String
        Dim r As Microsoft.Office.Interop.Word.Range

        ConfigOpt.Initialize(Helper.cfgFileName)
        Dim IgnCorSpel As Boolean = ConfigOpt.GetBool("IgnCorSpel")
        ' ReadAllLines detects the UTF-16 byte order mark that the list editor (frmEL1) writes.
        If File.Exists(Helper.AccentFile) Then AccWords.UnionWith(File.ReadAllLines(Helper.AccentFile))

        Helper.wordapp.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdNormalView
        If Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage < 100 Then Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage = 100

        Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        With Helper.wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = "[" & AccentChars & "]"
            .Replacement.Text = ""
            .Forward = True
            ' A word that is kept still matches, so the search stops at the end of the document
            ' instead of wrapping.
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
            .Format = False
            .MatchCase = False
            .MatchWholeWord = False
            .MatchWildcards = True
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            .Execute()
            While Helper.wordapp.Selection.Find.Found
                ' The hit is one accented letter; the range is widened to the word around it.
                r = Helper.wordapp.Selection.Range
                r.MoveStartWhile(WordChars, Microsoft.Office.Interop.Word.WdConstants.wdBackward)
                r.MoveEndWhile(WordChars, Microsoft.Office.Interop.Word.WdConstants.wdForward)
                CurrentWord = r.Text
                If AccWords.Contains(CurrentWord) OrElse (IgnCorSpel AndAlso Helper.wordapp.CheckSpelling(CurrentWord)) Then
                    r.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    r.Select()
                Else
                    r.Select()
                    Helper.wordapp.ActiveWindow.ScrollIntoView(Helper.wordapp.Selection.Range, True)
                    Helper.SetCursorPos(True)
                    CA2UserInput(rm.GetString("CheckAcc") & ": " & CurrentWord & "?")
                    ' Ending still falls through to the save below, so words added before are kept.
                    If CA2ANN = True Then Exit While
                    If CA2UitstapjeGemaakt = True Then
                        ' The search restarts two lines above the current match, so the passage
                        ' changed during the pause is searched again.
                        Helper.wordapp.Selection.MoveStart(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=-2)
                        Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseStart)
                    Else
                        If CA2AF = True Then
                            AccWords.Add(CurrentWord)
                            NewAccWords = True
                        ElseIf CA2NO = True Then
                            r.Text = RemoveAccents(CurrentWord)
                        End If
                        r.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        r.Select()
                    End If
                End If
                .Execute()
            End While
        End With

        ' The whole list is written back as UTF-16, the format of the list editor.
        If NewAccWords Then File.WriteAllLines(Helper.AccentFile, AccWords, System.Text.Encoding.Unicode)
        Helper.wordapp.ActiveWindow.View.Type = oldView
        TDialog.Show(rm.GetString("EndProc"), rm.GetString("CheckAcc"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Decomposition splits each accented letter into its base letter and the accent; only the
    ''' base letters are kept, so "hét" becomes "het".
    ''' </summary>
    Private Function RemoveAccents(ByVal word As String) As String
        Dim plain As New System.Text.StringBuilder
        For Each c As Char In word.Normalize(System.Text.NormalizationForm.FormD)
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark Then plain.Append(c)
        Next
        Return plain.ToString()
    End Function

    Private Sub CA2UserInput(ByVal label As String)
        CA2Doorstarten = False
        forms.callCA2(label)
        ' Messages are pumped in slices of about one second until frmCA2, or frmCA2a after a
        ' pause, sets CA2Doorstarten.
        Dim T As Object
        Do Until CA2Doorstarten
            T = DateAndTime.Timer
            Do While DateAndTime.Timer < T + 1
                Application.DoEvents()
            Loop
        Loop
    End Sub
#End Region

End Module
