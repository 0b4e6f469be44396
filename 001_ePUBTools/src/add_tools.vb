' Works through the active Word document one match at a time and asks the user what to do with
' each. The small-capitals pass either turns existing small caps into all caps (step 1) or turns
' runs of capitals into small caps (step 2). The sub/superscript pass removes subscript or
' superscript from chosen text. Other routines handle images, comments, revisions and marker
' strings. check_scaps and check_script set the shared Stap before calling their worker. Each
' worker opens a dialog, pumps messages until the dialog code sets a Doorstarten flag, then reads
' the shared answer flags to choose the next Find step.
Imports System.IO
Imports System.Collections.Generic
Imports Dordara.TorviZo
Imports Dordara.TDialog
Module add_tools

#Region "Dialogs"
    ''' <summary>
    ''' MySCWords holds the saved word list plus words added in this pass. MyNewSCWords holds only
    ''' the words added in this pass, and only those are appended to the file. check_smallcaps sets
    ''' both to Nothing at its end.
    ''' </summary>
    Public MySCWords, MyNewSCWords As HashSet(Of String)
#End Region
#Region "Small Capitals"
    ''' <summary>
    ''' The CSC flags serve check_smallcaps and the CSS flags serve check_suscript. Apart from the
    ''' Doorstarten flags and CSCOK, these answers are not reset here before each dialog. After the
    ''' wait, the first flag found True in the worker's If/ElseIf order picks the action.
    ''' </summary>
    Public CSCUitstapjeGemaakt, CSSUitstapjeGemaakt, CSCDoorstarten, CSSDoorstarten, CSCIGNORE, CSCANN, CSSANN, CSCOK, CSSOK, CSCAF, CSSRS As Boolean
    ''' <summary>
    ''' check_smallcaps also sets CSCNO itself, without a dialog, for words on this pass's ignore
    ''' list and for empty matches.
    ''' </summary>
    Public CSCNO, CSSNO As Boolean
    ''' <summary>
    ''' Question text passed to the dialog, built from a resource prefix and the matched text.
    ''' </summary>
    Public CSCLabel, CSSLabel As String
    ''' <summary>
    ''' Selects the pass in the shared workers: 1 means small caps to caps or subscript, 2 means
    ''' capitals to small caps or superscript. It must be set before check_smallcaps or
    ''' check_suscript is called.
    ''' </summary>
    Public Stap As Integer

    ''' <summary>
    ''' Runs up to two optional small-capitals passes in normal view. Each pass is confirmed by its
    ''' own Yes/No question, and each ends with the cursor at the document start.
    ''' </summary>
    Public Sub check_scaps()
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Dim oldView As Microsoft.Office.Interop.Word.WdViewType = Globals.ThisAddIn.Application.ActiveWindow.View.Type
        Helper.wordapp.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdNormalView
        ' Zoom is raised to at least 100 percent while matches are shown, and only the view type
        ' is put back at the end.
        If Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage < 100 Then Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage = 100
        Dim antwoord2 As DialogResult = TDialog.Show(rm.GetString("SCStep1"), rm.GetString("ActionRequired"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If antwoord2 = Windows.Forms.DialogResult.Yes Then
            Stap = 1
            check_smallcaps()
            Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        End If
        antwoord2 = TDialog.Show(rm.GetString("SCStep2"), rm.GetString("ActionRequired"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If antwoord2 = Windows.Forms.DialogResult.Yes Then
            Stap = 2
            check_smallcaps()
            Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        End If
        Helper.worddoc.ActiveWindow.View.Type = oldView
        TDialog.Show(rm.GetString("EndProc"), rm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Finds each match for the current Stap and selects it. Known words may be converted without
    ''' asking; otherwise the user is asked and the answer decides the action. The loop runs until
    ''' Find stops reporting a match or the user cancels. New words accepted for the list are then
    ''' appended to the list file.
    ''' </summary>
    Public Sub check_smallcaps()
        Dim scapsnum As Integer = 0
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' A missing or zero setting gives a minimum run of 3 capitals; a setting of 4 puts 4 into
        ' the {n,} count below.
        If ConfigOpt.GetInteger("scapsnum") = 0 Then
            scapsnum = 3
        Else
            scapsnum = ConfigOpt.GetInteger("scapsnum")
        End If
        Dim IGNORESC As Boolean
        Dim EmbedSearchText, SearchText, ReplaceText As String
        ' Step 1 uses an empty search text, so Find matches on formatting alone: any run of
        ' small-caps text.
        If Stap = 1 Then
            IGNORESC = ConfigOpt.GetBool("ignoreSC")
            SearchText = ""
            ReplaceText = "^&"
        Else
            IGNORESC = ConfigOpt.GetBool("autoSC")
            ' The wildcard count takes the locale's list separator. With 3 and a comma this gives
            ' (<[A-Z]{3,})[!a-z]: a word start with at least three capitals, followed by a
            ' character that is not a lowercase letter.
            EmbedSearchText = "(<[A-Z]{" & scapsnum & Helper.wordapp.International(Microsoft.Office.Interop.Word.WdInternationalIndex.wdListSeparator) & "})[!a-z]"
            SearchText = EmbedSearchText
            ReplaceText = "\1"
        End If
        MySCWords = New HashSet(Of String)
        MyNewSCWords = New HashSet(Of String)
        Dim IgnoreList As List(Of String) = New List(Of String)
        Dim CurrentWord, LastChar As String
        MySCWords = load_smallcaps_file()

        Helper.wordapp.Selection.WholeStory()
        Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        With Helper.wordapp.Selection.Find
            .ClearFormatting()
            .Replacement.ClearFormatting()
            .Text = SearchText
            .Replacement.Text = ReplaceText
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = False
            .MatchCase = False 'case sensitive
            .MatchWholeWord = False  '(middle of word)
            .MatchWildcards = True 'wildcards
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            ' After a conversion the text no longer meets this font condition. Restarting the
            ' search from before it therefore does not find the same text again.
            If Stap = 1 Then
                .Font.SmallCaps = True
            Else
                .Font.SmallCaps = False
            End If
            .Execute()
            While Helper.wordapp.Selection.Find.Found
                CurrentWord = Helper.wordapp.Selection.Range.Text
                Dim r As Microsoft.Office.Interop.Word.Range = Helper.wordapp.Selection.Range
                If Stap = 2 Then
                    Dim LastWord As String = ""
                    ' Widens the match up to, but not including, the next lowercase letter or
                    ' digit. For "NATO and", r becomes "NATO ", and the loop below trims it back.
                    r.MoveEndUntil("abcdefghijklmnopqrstuvwxyz0123456789")
                    While True
                        LastChar = r.Characters.Last.Text
                        ' Capitals are dropped; when none is left (NASAs, whose match ends in a
                        ' capital), the match is passed over. At a separator, the loop stops
                        ' once the shortened text equals WordTrim of the text before shortening. A
                        ' digit always ends the loop after being dropped. Any other character, such
                        ' as a tab, is dropped, and the loop stops once the rest equals its WordTrim.
                        Select Case LastChar
                            Case " ", ChrW(160)
                                LastWord = StringManipulation.WordTrim(r.Text)
                                r.MoveEnd(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=-1)
                                If LastWord = r.Text Then GoTo uitstap2
                            Case "A" To "Z"
                                r.MoveEnd(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=-1)
                                If r.Text = "" Then r = Helper.wordapp.Selection.Range : r.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd) : GoTo uitstap2
                            Case ",", ".", ";", ":", "!", "?", "(", ")", "[", "]", "<", ">", Chr(147), Chr(148), Chr(132), """", Chr(145), Chr(146), Chr(130), "'", "«", "»", "¿", "¡", "-", Chr(150), Chr(151), Chr(152)
                                LastWord = StringManipulation.WordTrim(r.Text)
                                r.MoveEnd(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=-1)
                                If LastWord = r.Text Then GoTo uitstap2
                            Case vbCr, vbLf, vbCrLf
                                LastWord = StringManipulation.WordTrim(r.Text)
                                r.MoveEnd(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=-1)
                                If LastWord = r.Text Then GoTo uitstap2
                            Case "0" To "9"
                                LastWord = StringManipulation.WordTrim(r.Text)
                                r.MoveEnd(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=-1)
                                GoTo uitstap2
                            Case Else
                                r.MoveEnd(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdCharacter, Count:=-1)
                                If StringManipulation.WordTrim(r.Text) = r.Text Then GoTo uitstap2
                        End Select
                    End While
uitstap2:
                    ' After trimming, r is the word as it will be shown and stored, for example
                    ' "NATO" without the trailing space.
                    CurrentWord = r.Text
                    CurrentWord = Trim(CurrentWord)
                    r.Select()
                End If
                ' In step 2 with autoSC on, words already on the list are set in small caps
                ' without a question.
                If MySCWords.Contains(CurrentWord) And IGNORESC = True And Stap = 2 Then
                    ' The Find continues from a line above the converted word.
                    Helper.wordapp.Selection.MoveUp(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=1)
                    If Stap = 1 Then
                        r.Font.AllCaps = True
                        r.Font.SmallCaps = False
                    Else
                        r.Font.SmallCaps = True
                    End If
                    Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    .Execute()
                Else
                    r.Select()
                    Helper.wordapp.ActiveWindow.ScrollIntoView(Helper.wordapp.Selection.Range, True)
                    Helper.SetCursorPos(True)
                    ' Words the user chose to ignore earlier in this pass are not asked about
                    ' again. The list is not saved. A skipped word leaves no earlier Yes standing.
                    CSCOK = False
                    If IgnoreList.Contains(CurrentWord) Then
                        CSCNO = True
                    ElseIf r.Text.Length > 0 Then
                        If Stap = 1 Then
                            CSCLabel = rm.GetString("convNC") & ": " & r.Text & "?"
                        Else
                            CSCLabel = rm.GetString("convSC") & ": " & r.Text & "?"
                        End If
                        CSCUserInput(CSCLabel, Stap)
                    Else
                        CSCNO = True
                    End If
                    ' When several flags are True, the earliest branch here wins, so CSCOK
                    ' overrides any leftover flag.
                    If CSCOK = True Then
                        Helper.wordapp.Selection.MoveUp(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=1)
                        If Stap = 1 Then
                            r.Font.AllCaps = True
                            r.Font.SmallCaps = False
                        Else
                            r.Font.SmallCaps = True
                        End If
                        Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        .Execute()
                    ElseIf CSCNO = True Then
                        Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        .Execute()
                    ElseIf CSCAF = True Then
                        ' Adds the word to the list, so later matches in this pass are converted
                        ' automatically when autoSC is on. In step 1 the word's formatting is left
                        ' unchanged.
                        MySCWords.Add(CurrentWord)
                        MyNewSCWords.Add(CurrentWord)
                        If Stap = 2 Then
                            r.Font.SmallCaps = True
                            Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        End If
                        .Execute()
                    ElseIf CSCUitstapjeGemaakt = True Then
                        ' Moves back two lines, so matches in those lines come up again.
                        Helper.wordapp.Selection.MoveStart(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=-2)
                        Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseStart)
                        .Execute()
                    ElseIf CSCANN = True Then
                        ' Cancelling still reaches the save below, so words added before the
                        ' cancel are kept.
                        Exit While
                    ElseIf CSCIGNORE = True Then
                        ' This ignore list exists only for the current call and is not saved.
                        IgnoreList.Add(CurrentWord)
                        Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                        .Execute()
                    End If
                End If
            End While
        End With
        ' Only this pass's additions are appended; the loaded list is not written back.
        save_smallcaps_file(MyNewSCWords)
        MySCWords = Nothing
        MyNewSCWords = Nothing
    End Sub

    ''' <summary>
    ''' Reads the word list one line per entry, skipping empty lines and duplicates. If the file is
    ''' missing, an empty file is created and an empty set is returned.
    ''' </summary>
    Public Function load_smallcaps_file() As HashSet(Of String)
        Dim U_List As HashSet(Of String) = New HashSet(Of String)
        Dim fileName As String = Helper.SmallCapsFile
        Dim fso, File_io

        Dim TempString As String
        fso = CreateObject("Scripting.FileSystemObject")
        If fso.fileExists(fileName) Then
            ' Uses the FileSystemObject constants for reading, not creating, and the system
            ' default encoding.
            File_io = fso.openTextFile(fileName, 1, False, -2)
            While File_io.AtEndOfStream <> True
                TempString = File_io.ReadLine
                If TempString <> "" And Not U_List.Contains(TempString) Then
                    U_List.Add(TempString)
                End If
            End While
            File_io.Close()
            fso = Nothing
        Else
            Dim mystream
            mystream = fso.CreateTextFile(fileName, True)
            mystream.Close()
            fso = Nothing
        End If
        Return U_List
    End Function

    ''' <summary>
    ''' Appends each word on its own line in UTF-16, then rewrites the whole file without blank
    ''' lines. A word already in the file can be appended again; load_smallcaps_file drops
    ''' duplicates when reading.
    ''' </summary>
    Public Sub save_smallcaps_file(ByVal templist As HashSet(Of String))
        Dim fileName As String = Helper.SmallCapsFile
        If Not File.Exists(fileName) Then
            ' File.Create returns an open stream. It is disposed at once so the StreamWriter can
            ' open the same file.
            File.Create(fileName).Dispose()
        End If
        ' UTF-16 with a byte order mark, as the list editor (frmEL1) writes the list.
        Dim sw As New StreamWriter(fileName, True, System.Text.Encoding.Unicode)
        For i As Integer = 0 To templist.Count - 1
            sw.WriteLine(templist(i))
        Next
        sw.Close()
        clean_smallcaps_file()
    End Sub

    ''' <summary>
    ''' Splits on CR and LF characters and drops empty entries. For example "NASA\r\n\r\nNATO\r\n"
    ''' becomes two lines, which are written back in UTF-16 with a byte order mark.
    ''' </summary>
    Public Sub clean_smallcaps_file()
        Dim fileName As String = Helper.SmallCapsFile
        Dim List As String = System.IO.File.ReadAllText(fileName)
        Dim cleanList() As String = List.Split((vbCr & vbNewLine).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        File.WriteAllLines(fileName, cleanList, System.Text.Encoding.Unicode)
    End Sub

    ''' <summary>
    ''' Blocks until CSCDoorstarten becomes True. Each inner loop pumps Windows messages for about
    ''' one second, which lets the dialog run and set the answer flags. If the flag is never set,
    ''' this never returns.
    ''' </summary>
    Private Sub CSCUserInput(ByVal label As String, ByVal Stap As Integer)
        CSCDoorstarten = False
        forms.callCSC(label, Stap)
        While CSCDoorstarten = False
            Dim vDT_Stop As Object
            vDT_Stop = DateAndTime.Timer 'remember the time that this started
            While DateAndTime.Timer < vDT_Stop + 1
                Application.DoEvents()
            End While
        End While
    End Sub
#End Region

#Region "Suscript and Supscript"
    ''' <summary>
    ''' Runs up to two optional passes in normal view, like check_scaps: subscript when Stap is 1,
    ''' superscript when Stap is 2.
    ''' </summary>
    Public Sub check_script()
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Dim oldView As Microsoft.Office.Interop.Word.WdViewType = Globals.ThisAddIn.Application.ActiveWindow.View.Type
        Helper.wordapp.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdNormalView
        If Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage < 100 Then Globals.ThisAddIn.Application.ActiveWindow.View.Zoom.Percentage = 100
        Dim antwoord As DialogResult = TDialog.Show(rm.GetString("SubStep"), rm.GetString("CheckSubp"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If antwoord = Windows.Forms.DialogResult.Yes Then
            Stap = 1
            check_suscript()
            Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        End If
        antwoord = TDialog.Show(rm.GetString("SupStep"), rm.GetString("CheckSubp"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If antwoord = Windows.Forms.DialogResult.Yes Then
            Stap = 2
            check_suscript()
            Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
        End If
        Helper.worddoc.ActiveWindow.View.Type = oldView
        TDialog.Show(rm.GetString("EndProc"), rm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub CSSUserInput(ByVal label As String, ByVal Stap As Integer)
        CSSDoorstarten = False
        forms.callCSS(label, Stap)
        While CSSDoorstarten = False
            Dim vDT_Stop As Object
            vDT_Stop = DateAndTime.Timer 'remember the time that this started
            While DateAndTime.Timer < vDT_Stop + 1
                Application.DoEvents()
            End While
        End While
    End Sub

    ''' <summary>
    ''' Finds runs formatted as subscript or superscript and asks about each one. The replacement is
    ''' the found text itself with the formatting turned off, so Yes keeps the characters and
    ''' removes only the script formatting.
    ''' </summary>
    Public Sub check_suscript()
        Dim r As Microsoft.Office.Interop.Word.Range
        Dim CurrentWord As String
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCSC).Assembly)
        Helper.wordapp.Selection.WholeStory()
        Helper.wordapp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)

        Helper.wordapp.Selection.Find.ClearFormatting()
        Helper.wordapp.Selection.Find.Replacement.ClearFormatting()
        With Helper.wordapp.Selection.Find
            .Text = ""
            .Replacement.Text = "^&"
            .Forward = True
            .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
            .Format = True
            .MatchCase = True 'case sensitive
            .MatchWholeWord = False  '(middle of word)
            .MatchWildcards = False 'wildcards
            .MatchSoundsLike = False
            .MatchAllWordForms = False
            If Stap = 1 Then
                .Font.Subscript = True
                .Replacement.Font.Subscript = False
            Else
                .Font.Superscript = True
                .Replacement.Font.Superscript = False
            End If
            .Execute()
            While Helper.wordapp.Selection.Find.Found
                r = Helper.wordapp.Selection.Range
                CurrentWord = r.Text
                ' The first character's code is read before trimming. A paragraph mark (13) or
                ' character 2 is labelled with the ReturnNote text instead of the raw characters.
                Dim Letter As Integer = Asc(CurrentWord)
                CurrentWord = Trim(CurrentWord)
                r.Select()
                Helper.wordapp.ActiveWindow.ScrollIntoView(Helper.wordapp.Selection.Range, True)
                Helper.SetCursorPos(True)
                If Stap = 1 Then
                    If Letter = 13 Or Letter = 2 Then
                        CSSLabel = rm.GetString("convSub") & ": " & rm.GetString("ReturnNote") & "?"
                    Else
                        CSSLabel = rm.GetString("convSub") & ": " & r.Text & "?"
                    End If
                Else
                    If Letter = 13 Or Letter = 2 Then
                        CSSLabel = rm.GetString("convSup") & ": " & rm.GetString("ReturnNote") & "?"
                    Else
                        CSSLabel = rm.GetString("convSup") & ": " & r.Text & "?"
                    End If
                End If
                CSSUserInput(CSSLabel, Stap)
                If CSSOK = True Then
                    Helper.wordapp.Selection.MoveUp(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=1)
                    ' Replaces the next match from one line up with itself, with the script
                    ' formatting cleared, then searches on.
                    .Execute(Replace:=Microsoft.Office.Interop.Word.WdReplace.wdReplaceOne)
                    Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    .Execute()
                ElseIf CSSNO = True Then
                    Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                    .Execute()
                ElseIf CSSRS = True Then
                    ' Deletes the found characters entirely instead of unformatting them.
                    Helper.wordapp.Selection.Delete()
                    .Execute()
                ElseIf CSSUitstapjeGemaakt = True Then
                    Helper.wordapp.Selection.MoveStart(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdLine, Count:=-2)
                    Helper.wordapp.Selection.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseStart)
                    .Execute()
                ElseIf CSSANN = True Then
                    Exit While
                End If
            End While
        End With
    End Sub
#End Region

#Region "Check images"
    ''' <summary>
    ''' Converts floating shapes to inline shapes, ignoring any that fail. With LinkImage on, linked
    ''' pictures are embedded. The user then decides, image by image, whether to delete or keep it.
    ''' Close stops the routine at once, and the link check and end message are skipped.
    ''' </summary>
    Public Sub check_images()
        ConfigOpt.Initialize(Helper.cfgFileName)
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        ' A converted shape leaves Shapes, so they are taken from the end.
        For n As Integer = Helper.worddoc.Shapes.Count To 1 Step -1
            Dim s As Microsoft.Office.Interop.Word.Shape = Helper.worddoc.Shapes(n)
            Try
                s.ConvertToInlineShape()
            Catch ex As Exception
            End Try
        Next
        'convert Pictures to InlineShapes
        If ConfigOpt.GetBool("EmbedImage") Then
            OpenePUB.repair_images() 'Needed because ConvertToInlineShape() fails on some linked Pictures.
        End If
        ' n images are left. A deleted one leaves InlineShapes, and the next takes its index.
        For n As Integer = Helper.worddoc.InlineShapes.Count To 1 Step -1
            ' With 3 images, the first round reads index 1. If that image is deleted, the count
            ' drops to 2 and n to 2, so index 1 is read again. If it is kept, index 2 is read.
            Dim i As Microsoft.Office.Interop.Word.InlineShape = Helper.worddoc.InlineShapes(Helper.worddoc.InlineShapes.Count - n + 1)
            Dim rr As Microsoft.Office.Interop.Word.Range = i.Range
            i.Select()
            Helper.wordapp.ActiveWindow.ScrollIntoView(i.Range, True)
            Helper.SetCursorPos(True)
            If i.Type = Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeLinkedPicture And ConfigOpt.GetBool("LinkImage") = True Then
                Try
                    i.LinkFormat.BreakLink()
                Catch ex As Exception
                End Try
            End If
            Dim myD As TDialog = New TDialog

            Dim xImgAction As Integer = ConfigOpt.GetInteger("xImageAction")
            Dim yImgAction As Integer = ConfigOpt.GetInteger("yImageAction")
            With myD
                .WindowTitle = rm.GetString("ActionRequired")
                .MainIcon = TDialogIcon.Warning
                .MainInstruction = rm.GetString("RemImage")
                .Content = rm.GetString("RemImageContent1") & ControlChars.NewLine & rm.GetString("RemImageContent2") & ControlChars.NewLine & rm.GetString("RemImageContent3")
                .Buttons = New TDialogButton() {New TDialogButton(TDialogResult.Yes, False), New TDialogButton(TDialogResult.No, False), New TDialogButton(TDialogResult.Close, False)}
                .DefaultButton = TDialogDefaultButton.Button1
                ' Nothing equals 0 for an Integer, so a stored position is applied only when it is
                ' nonzero.
                If xImgAction <> Nothing Then .xPosition = xImgAction
                If yImgAction <> Nothing Then .yPosition = yImgAction
                .Show()
            End With
            ' The position the user left the dialog in is saved after every image, so the next
            ' dialog opens there.
            ConfigOpt.SetInteger("xImageAction", myD._xPosition)
            ConfigOpt.SetInteger("yImageAction", myD._yPosition)
            ConfigOpt.Store()
            Select Case myD.Result
                Case TDialogResult.Yes
                    i.Delete()
                Case TDialogResult.No
                Case TDialogResult.Close
                    Exit Sub
                Case Else
            End Select
            rr = Nothing
        Next
        ConfigOpt.Store()
        check_linkimages()
        TDialog.Show(rm.GetString("EndProc"), rm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' For linked pictures not saved with the document, this asks whether to delete the image or
    ''' break its link; Retry ends the check. With LinkImage on, links are broken without asking.
    ''' For every other inline shape a BreakLink is attempted, and errors are ignored.
    ''' </summary>
    Public Sub check_linkimages()
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Dim linkUserResponse As Boolean = False
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' n images are left. A deleted one leaves InlineShapes, and the next takes its index.
        For n As Integer = Helper.worddoc.InlineShapes.Count To 1 Step -1
            Dim i As Microsoft.Office.Interop.Word.InlineShape = Helper.worddoc.InlineShapes(Helper.worddoc.InlineShapes.Count - n + 1)
            Dim rr As Microsoft.Office.Interop.Word.Range = i.Range
            i.Select()
            Helper.wordapp.ActiveWindow.ScrollIntoView(i.Range, True)
            Helper.SetCursorPos(True)
            If i.Type = Microsoft.Office.Interop.Word.WdInlineShapeType.wdInlineShapeLinkedPicture Then
                If Not i.LinkFormat.SavePictureWithDocument Then
                    Dim myD As TDialog = New TDialog
                    If ConfigOpt.GetBool("LinkImage") = False Then
                        Dim xBreakLink As Integer = ConfigOpt.GetInteger("xBreakLink")
                        Dim yBreakLink As Integer = ConfigOpt.GetInteger("yBreakLink")
                        With myD
                            .WindowTitle = rm.GetString("ActionRequired")
                            .MainIcon = TDialogIcon.Warning
                            .MainInstruction = rm.GetString("LinkedImage")
                            .Content = rm.GetString("LinkImageContent1") & rm.GetString("LinkImageContent2") & ControlChars.NewLine & rm.GetString("LinkImageContent3")
                            .Buttons = New TDialogButton() {New TDialogButton(TDialogResult.Yes, rm.GetString("btnDelImage"), False), New TDialogButton(TDialogResult.No, rm.GetString("btnBreakLink"), False), New TDialogButton(TDialogResult.Retry, False)}
                            .DefaultButton = TDialogDefaultButton.Button3
                            If xBreakLink <> Nothing Then .xPosition = xBreakLink
                            If yBreakLink <> Nothing Then .yPosition = yBreakLink
                            .Show()
                        End With
                        ConfigOpt.SetInteger("xBreakLink", myD._xPosition)
                        ConfigOpt.SetInteger("yBreakLink", myD._yPosition)
                        ConfigOpt.Store()
                    Else
                        ' The dialog is not shown, so the No branch below, breaking the link, is
                        ' used.
                        myD.Result = TDialogResult.No
                    End If
                    Select Case myD.Result
                        Case TDialogResult.Yes
                            i.Delete()
                        Case TDialogResult.No
                            Try
                                i.LinkFormat.BreakLink()
                            Catch ex As Exception

                            End Try
                        Case TDialogResult.Retry
                            Exit Sub
                        Case Else
                    End Select
                End If
            Else
                Try
                    i.LinkFormat.BreakLink()
                Catch
                End Try
            End If
            rr = Nothing
        Next
        ConfigOpt.Store()
    End Sub
#End Region

#Region "Tools"
    ''' <summary>
    ''' Warns about comments, active tracking and existing revisions, but only with OK boxes. The
    ''' cleanup always runs afterwards: all comments are deleted, tracking is turned off, and
    ''' revisions are accepted in each story.
    ''' </summary>
    Public Sub TrackChanges()
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        If Helper.worddoc.Comments.Count > 0 Then TDialog.Show(rm.GetString("commentsfound"), rm.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        If Helper.worddoc.TrackRevisions Then TDialog.Show(rm.GetString("trackchanges"), rm.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        If Helper.worddoc.Revisions.Count > 0 Then TDialog.Show(rm.GetString("revisionsfound"), rm.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ' A deleted comment leaves Comments, so they are taken from the end.
        For c As Integer = Helper.worddoc.Comments.Count To 1 Step -1
            Helper.worddoc.Comments(c).Delete()
        Next
        Helper.worddoc.TrackRevisions = False
        ' Late-bound, so that revisions in the document's other story ranges are accepted as well
        ' as those in the main text.
        For Each s As Object In Helper.worddoc.StoryRanges
            s.revisions.acceptall()
        Next
    End Sub

    ''' <summary>
    ''' Setting the range text replaces the current selection with the marker, or inserts it at a
    ''' collapsed cursor. The same applies to the two methods below.
    ''' </summary>
    Public Sub InsertParaMark()
        Dim r As Microsoft.Office.Interop.Word.Range = Helper.wordapp.Selection.Range
        r.Text = "<A>"
    End Sub

    Public Sub InsertOpenMark()
        Dim r As Microsoft.Office.Interop.Word.Range = Helper.wordapp.Selection.Range
        r.Text = "<->"
    End Sub

    Public Sub InsertCloseMark()
        Dim r As Microsoft.Office.Interop.Word.Range = Helper.wordapp.Selection.Range
        r.Text = "<>"
    End Sub
#End Region

End Module
