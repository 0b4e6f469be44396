Imports ePUBTools.Helper
Imports System.Xml
Imports Microsoft.Office.Interop
Imports System.Globalization
Imports System.Resources
Imports Dordara

Module vervang
    ''' <summary>
    ''' Action flags for each occurrence. Verwerkopdrachten tests them in the order OK, NO, ANN,
    ''' ANNPLUS, VOLG, IGNORE, REPOCC, so the first one that is True decides.
    ''' </summary>
    Public VM4OK, VM4NO, VM4ANN, VM4VOLG, VM4ANNPLUS, VM4IGNORE, VM4REPOCC, _
        VM4bJa, VM4bNee, VM4bCancel, VM4LinkerKnop, VM4RechterKnop As Boolean
    ''' <summary>
    ''' Table run order, 1-based: column 1 holds the table number and column 2 its description. The
    ''' initial size gives UBound 0, so a loop from 1 runs no tables until TabelVolgorde fills it.
    ''' </summary>
    Public VM4VolgordeArray(,) As String = New String(0, 2) {}
    ''' <summary>
    ''' Rules of the current table, 1-based, in columns 1 to 7: wildcard, ask, match case, whole
    ''' word, search text, replacement text and description.
    ''' </summary>
    Public VM4CorrectieArray(,) As String = New String(0, 0) {}
    Public VM4TeVerwerkenTabel, VM4StartTabelVolgNr, VM4StartRijVolgNr, _
        VM4OnthoudTabelVolgNr, VM4OnthoudRijVolgNr As Integer
    Public VM4String, VM4bString As String
    Public VM4MacroGeannuleerd, VM4Doorstarten, VM4PosOpslaan As Boolean
    Public VM4Do_WildCard, VM4Do_Vragen, VM4Do_MatchCase, VM4Do_WholeWord As Boolean
    Private VM4BronApp As Word.Application
    Public VM4BronDoc, VM4ActueelDoc As Word.Document
    Public VM4BronTabel As Word.Table
    Public VM4Titel, VM4Msg As String
    Public VM4Response, VM4DoorStartRegel, VM4DoorStartTabel As Int32
    Public VM4VervangDocError As Boolean
    Public VervangHash As String, VervangXML As Boolean
    ''' <summary>
    ''' Looks up the dialog texts by key; the culture that VervangingsMacro4 sets decides their
    ''' language.
    ''' </summary>
    Private RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
    ''' <summary>
    ''' Holds the parsed XML rules file. TabelVolgorde creates it, so LeesTabel must run after
    ''' TabelVolgorde.
    ''' </summary>
    Private SRRules As DataSet

    ''' <summary>
    ''' Opens the file named by locVervang in a new Word instance. If the setting is empty or the
    ''' file does not exist, it shows an error and sets VM4VervangDocError instead.
    ''' </summary>
    Private Sub OpenVervangingsDocument()
        VM4BronApp = New Word.Application
        VM4VervangDocError = False
        Dim locVervang As String = ConfigOpt.GetString("locVervang")
        If locVervang <> "" Then
            If System.IO.File.Exists(locVervang) Then
                VM4BronDoc = VM4BronApp.Documents.Open(locVervang)
            Else
                TDialog.TDialog.Show(RM.GetString("vervangdocerr"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                VM4VervangDocError = True
            End If
        Else
            TDialog.TDialog.Show(RM.GetString("vervangdoc"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            VM4VervangDocError = True
        End If
    End Sub

    ''' <summary>
    ''' Closes the source document without saving and quits its Word instance, then fully releases
    ''' both COM references and clears the fields.
    ''' </summary>
    Private Sub SluitVervangingsDocument()
        VM4BronDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
        VM4BronApp.Quit(False)
        If VM4BronDoc IsNot Nothing Then
            Runtime.InteropServices.Marshal.FinalReleaseComObject(VM4BronDoc)
            VM4BronDoc = Nothing
        End If
        If VM4BronApp IsNot Nothing Then
            Runtime.InteropServices.Marshal.FinalReleaseComObject(VM4BronApp)
            VM4BronApp = Nothing
        End If
    End Sub

    Public Sub TabelVolgorde()
        SRRules = New DataSet("SRRules")
        SRRules.ReadXml(xmlSRFile)

        ' Sized to the row count so that rows fill indices 1 to n. For 3 order rows the array
        ' becomes (3,2), row 0 stays empty and UBound is 3.
        ReDim VM4VolgordeArray(SRRules.Tables(0).Rows.Count, 2)

        Dim rij As Integer = 1

        For Each Row As DataRow In SRRules.Tables(0).Rows
            VM4VolgordeArray(rij, 1) = Row(0)
            VM4VolgordeArray(rij, 2) = Row(1)
            rij = rij + 1
        Next Row
    End Sub

    ''' <summary>
    ''' Copies the rules of the table named Rules plus the number into VM4CorrectieArray; for
    ''' example, TabelNr 4 selects Rules4. If no table has that name, the array keeps what the
    ''' previous call left in it.
    ''' </summary>
    Public Sub LeesTabel(ByVal TabelNr As Integer)
        For Each Tab As DataTable In SRRules.Tables
            If Tab.TableName = "Rules" & TabelNr Then
                Dim r As Integer = 1

                ReDim VM4CorrectieArray(Tab.Rows.Count, 7)

                For Each Row As DataRow In Tab.Rows
                    With New SRRule
                        VM4CorrectieArray(r, 1) = Row(0)
                        VM4CorrectieArray(r, 2) = Row(1)
                        VM4CorrectieArray(r, 3) = Row(2)
                        VM4CorrectieArray(r, 4) = Row(3)
                        VM4CorrectieArray(r, 5) = Row(4)
                        ' Convert.ToString maps a database null in the replacement column to an
                        ' empty string instead of failing the assignment.
                        VM4CorrectieArray(r, 6) = Convert.ToString(Row(5))
                        VM4CorrectieArray(r, 7) = Row(6)
                    End With
                    r = r + 1
                Next Row
            End If
        Next Tab
    End Sub

    ''' <summary>
    ''' Applies the rules in VM4CorrectieArray from row StartRij to the last row. A rule runs
    ''' without a dialog only when its ask column is False and AutoProc is on; otherwise a
    ''' Yes/No/Cancel dialog decides whether to run it, skip it or end the run.
    ''' </summary>
    Public Sub Verwerkopdrachten(ByVal StartRij As Integer)
        Dim nArray As Integer = UBound(VM4CorrectieArray)
        Dim NieuweTimer As Object
        For rijNr As Integer = StartRij To nArray
            ' Recorded first, so that a cancel within this row saves this row as the resume point.
            VM4OnthoudRijVolgNr = rijNr
            Dim tekst As String

            ' Each rule starts searching from the top of the document, wherever the previous rule
            ' left the selection.
            wordapp.Selection.HomeKey(Word.WdUnits.wdStory)

            ' Columns 1 to 4 hold text that is converted implicitly to Boolean here.
            VM4Do_WildCard = VM4CorrectieArray(rijNr, 1)
            VM4Do_Vragen = VM4CorrectieArray(rijNr, 2)
            VM4Do_MatchCase = VM4CorrectieArray(rijNr, 3)
            VM4Do_WholeWord = VM4CorrectieArray(rijNr, 4)

            If Not VM4Do_Vragen And ConfigOpt.GetBool("AutoProc") Then
                VM4bJa = True
                VM4bCancel = False
            Else
                VM4bString = RM.GetString("tabel") & " " & VM4TeVerwerkenTabel & _
                    ", " & RM.GetString("regnum") & " " & rijNr & _
                    vbNewLine & VM4CorrectieArray(rijNr, 7)

                Dim frmpos As New TDialog.TDialog, X1, Y1 As Integer

                ' The dialog reopens at the last stored position; a stored 0 leaves the default
                ' position in place.
                X1 = ConfigOpt.GetInteger("VM4bx")
                Y1 = ConfigOpt.GetInteger("VM4by")
                VM4bNee = False
                VM4bJa = False
                VM4bCancel = False

                With frmpos

                    .WindowTitle = RM.GetString("zoekvervang")
                    .MainIcon = TDialog.TDialogIcon.Question
                    .Content = VM4bString & vbNewLine & vbNewLine & RM.GetString("VM4bExpCont1") & _
                        vbNewLine & RM.GetString("VM4bExpCont2") & vbNewLine & _
                        RM.GetString("VM4bExpCont3")

                    .Buttons = New TDialog.TDialogButton() {New TDialog.TDialogButton(TDialog.TDialogResult.Yes, False), _
                                                             New TDialog.TDialogButton(TDialog.TDialogResult.No, False), _
                                                             New TDialog.TDialogButton(TDialog.TDialogResult.Cancel, False)}

                    .DefaultButton = TDialog.TDialogDefaultButton.Button1

                    If X1 <> 0 Then .xPosition = X1
                    If Y1 <> 0 Then .yPosition = Y1
                    .Show()
                End With

                ' The position at closing is stored at once, so the next dialog opens where this
                ' one was left.
                ConfigOpt.SetInteger("VM4bx", frmpos._xPosition)
                ConfigOpt.SetInteger("VM4by", frmpos._yPosition)
                ConfigOpt.Store()

                ' No sets only VM4bNee, which neither branch below handles, so the rule is skipped
                ' and the loop goes on to the next row.
                Select Case frmpos.Result
                    Case TDialog.TDialogResult.Yes
                        VM4bJa = True
                    Case TDialog.TDialogResult.No
                        VM4bNee = True
                    Case TDialog.TDialogResult.Cancel
                        VM4bCancel = True
                End Select

            End If

            ' Cancel ends this procedure. A Yes to the follow-up question sets VM4PosOpslaan, so
            ' the caller saves the position for a later resume.
            If VM4bCancel Then
                VM4MacroGeannuleerd = True
                VM4Titel = RM.GetString("procann")
                VM4Msg = RM.GetString("doorstart1")
                VM4Response = TDialog.TDialog.Show(VM4Msg, VM4Titel, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If VM4Response = vbYes Then
                    VM4PosOpslaan = True
                    Exit Sub
                ElseIf VM4Response = vbNo Then
                    VM4PosOpslaan = False
                    Exit Sub
                End If

            ElseIf VM4bJa Then

                With wordapp.Selection.Find
                    .ClearFormatting()
                    .Replacement.ClearFormatting()
                    .Text = VM4CorrectieArray(rijNr, 5)
                    .Replacement.Text = VM4CorrectieArray(rijNr, 6)
                    .Forward = True
                    .Wrap = Word.WdFindWrap.wdFindContinue
                    .Format = False
                    .MatchCase = VM4Do_MatchCase
                    ' MatchWholeWord is set twice; the second assignment, taken from the rule, is
                    ' the one that applies.
                    .MatchWholeWord = False
                    .MatchWildcards = VM4Do_WildCard
                    .MatchWholeWord = VM4Do_WholeWord
                    .MatchSoundsLike = False
                    .MatchAllWordForms = False
                    ' This first Execute selects the first match, and Found tells the loop below
                    ' whether a match exists.
                    .Execute()

                    ' VM4woordlijst collects ignored words and VM4nietlijst collects words to
                    ' replace every time. Both last only for the current rule.
                    Dim VM4woordlijst, VM4nietlijst As New List(Of String)

                    If VM4Do_Vragen Then
                        While .Found
                            Dim VM4OrigineleWoord As Word.Range
                            VM4OrigineleWoord = wordapp.Selection.Range
                            ' The range is widened to the surrounding word, up to a space or
                            ' paragraph mark on each side, so the lists are keyed by the whole
                            ' word rather than by the bare match.
                            VM4OrigineleWoord.MoveEndUntil(" " & vbCr, Word.WdConstants.wdForward)
                            VM4OrigineleWoord.MoveStartUntil(" " & vbCr, Word.WdConstants.wdBackward)
                            tekst = VM4OrigineleWoord.Text
                            tekst = Trim(tekst)

                            tekst = TorviZo.StringManipulation.WordTrim(tekst)
                            wordapp.ActiveWindow.ScrollIntoView(wordapp.Selection.Range, True)

                            VM4String = RM.GetString("tabel") & " " & VM4TeVerwerkenTabel & _
                                ", " & RM.GetString("regnum") & " " & rijNr & _
                                vbNewLine & VM4CorrectieArray(rijNr, 7)
                            VM4Doorstarten = False

                            ' A word not seen before is shown through callVM4. The code then waits
                            ' until VM4Doorstarten turns True and the VM4 flags hold the choice.
                            If Not VM4woordlijst.Contains(tekst) And Not VM4nietlijst.Contains(tekst) Then
                                callVM4(VM4String, tekst)

                                Do While VM4Doorstarten = False
                                    NieuweTimer = Microsoft.VisualBasic.Timer

                                    ' Timer counts seconds, so this inner loop calls DoEvents for
                                    ' about one second at a time, which keeps the user interface
                                    ' responsive while the method waits.
                                    Do While Microsoft.VisualBasic.Timer < NieuweTimer + 1
                                        System.Windows.Forms.Application.DoEvents()
                                    Loop
                                Loop

                            Else
                                ' A known word is answered from the lists without asking: an
                                ' ignored word acts as No, and a replace-always word acts as OK.
                                If VM4woordlijst.Contains(tekst) Then
                                    VM4NO = True
                                    VM4OK = False
                                    VM4Doorstarten = True
                                End If
                                If VM4nietlijst.Contains(tekst) Then
                                    VM4OK = True
                                    VM4NO = False
                                    VM4Doorstarten = True
                                End If
                            End If

                            If VM4OK = True Then
                                ' Moving left one character collapses the selection to the start
                                ' of the match, so the replace-one Execute finds and replaces this
                                ' same match. Collapsing to the end afterwards lets the next
                                ' Execute search past it.
                                wordapp.Selection.MoveLeft(Word.WdUnits.wdCharacter, 1)

                                .Execute(Replace:=Word.WdReplace.wdReplaceOne)

                                wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

                                .Execute()

                            ElseIf VM4NO = True Then
                                ' Collapsing to the end skips this match, so the next Execute
                                ' moves on to the following one.
                                wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                .Execute()

                            ElseIf VM4ANN Then
                                VM4MacroGeannuleerd = True
                                Exit Sub

                            ElseIf VM4ANNPLUS Then
                                VM4MacroGeannuleerd = True
                                VM4PosOpslaan = True
                                Exit Sub

                            ElseIf VM4VOLG Then
                                ' Stops handling this rule's matches and continues with the next
                                ' rule row.
                                Exit While

                            ElseIf VM4IGNORE Then
                                ' The word is remembered, so later matches within the same word
                                ' are skipped without asking.
                                VM4woordlijst.Add(tekst)
                                wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                .Execute()

                            ElseIf VM4REPOCC = True Then
                                ' The word is remembered, so later matches within it are replaced
                                ' without asking; this match is replaced as in the OK case.
                                VM4nietlijst.Add(tekst)

                                wordapp.Selection.MoveLeft(Word.WdUnits.wdCharacter, 1)

                                .Execute(Replace:=Word.WdReplace.wdReplaceOne)

                                wordapp.Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                .Execute()

                            End If
                        End While
                    Else
                        ' Without asking, a single Replace All applies the rule to the whole
                        ' document.
                        wordapp.Selection.Find.Execute(Replace:=Word.WdReplace.wdReplaceAll)
                    End If
                End With

            End If
        Next
    End Sub

    Public Sub VervangingsMacro4()


        Dim VM4Old As String, old_View As Word.WdViewType, StartTabelVolgNr, _
            StartRijVolgNr, UBounde, i As Integer

        ' Any UILang other than default sets the UI culture, which makes RM return texts in that
        ' language.
        If ConfigOpt.GetString("UILang") <> "default" Then _
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))

        ' Saved so that the view can be restored after the run, which switches to normal view.
        old_View = wordapp.ActiveWindow.View.Type
        ConfigOpt.Initialize(cfgFileName)
        VM4Old = ConfigOpt.GetString("locVervang")
        If VM4Old <> "" Then
            If System.IO.File.Exists(VM4Old) = False Then
                TDialog.TDialog.Show(RM.GetString("vervangdocerr"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            TDialog.TDialog.Show(RM.GetString("vervangdoc"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Returns early if CheckTempFile rejects the path; SRRunning is set only after these
        ' checks pass.
        If Not Validate_XML.CheckTempFile(VM4Old) Then Exit Sub
        SRRunning = True

        LogAppEvent("Checking existence of XML SR file", True)
        If System.IO.File.Exists(ConfigOpt.GetString("locVervang")) Then

            Dim ForceXML, XMLcreated As Boolean
            Dim NewHash As String

            ForceXML = ConfigOpt.GetBool("ForceXML")
            XMLcreated = False
            ' A hash different from the stored CRC32hash, or a missing XML rules file, rebuilds
            ' the XML. ForceXML rebuilds it even when the hash matches, and XMLcreated keeps it
            ' from being built twice in one run.
            NewHash = TorviZo.Encryption.CRC32_hash(ConfigOpt.GetString("locVervang"))

            VervangHash = ConfigOpt.GetString("CRC32hash")

            If NewHash <> VervangHash Or Not System.IO.File.Exists(xmlSRFile) Then
                ProcessVervangDoc.CreateVervangXML(True)
                XMLcreated = True
            End If

            If Not XMLcreated And ForceXML Then ProcessVervangDoc.CreateVervangXML(True)

        End If

        VM4MacroGeannuleerd = False
        VM4PosOpslaan = False

        ' Before searching, the run turns on smart quote replacement, switches to normal view and
        ' raises any zoom below 100 percent to 100.
        wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
        wordapp.ActiveWindow.View.Type = Word.WdViewType.wdNormalView
        If wordapp.ActiveWindow.View.Zoom.Percentage < 100 Then wordapp.ActiveWindow.View.Zoom.Percentage = 100
        TabelVolgorde()

        Dim ProcHerstarten As Boolean = False
        VM4StartTabelVolgNr = -1
        VM4StartRijVolgNr = -1

        ' GetAllSettings returns Nothing when no position was saved. Otherwise (0,1) is read as
        ' the stored table position and (1,1) as the stored rule row.
        Dim VorigeProcedure As Object = GetAllSettings("VervangingsProcedure", "Tabel")

        If VorigeProcedure IsNot Nothing Then
            VM4Titel = RM.GetString("lastcancel")
            VM4Msg = RM.GetString("doorstart2")
            VM4Response = TDialog.TDialog.Show(VM4Msg, VM4Titel, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' The stored position is deleted whatever the answer, so it is offered only once.
            If VM4Response = vbYes Then

                VM4StartTabelVolgNr = VorigeProcedure(0, 1)
                VM4StartRijVolgNr = VorigeProcedure(1, 1)
                DeleteSetting("VervangingsProcedure", "Tabel")
                ProcHerstarten = True

            Else
                DeleteSetting("VervangingsProcedure", "Tabel")
            End If
        End If

        UBounde = UBound(VM4VolgordeArray)

        ' Here StartRijVolgNr holds the starting index into VM4VolgordeArray, and StartTabelVolgNr
        ' below holds the starting rule row. For example, a saved table position 3 and row 7
        ' restart at the third listed table, from rule 7.
        If ProcHerstarten Then
            StartRijVolgNr = VM4StartTabelVolgNr
        Else
            StartRijVolgNr = 1
        End If

        For i = StartRijVolgNr To UBounde

            ' VM4TeVerwerkenTabel is the table number taken from the order list, while
            ' VM4OnthoudTabelVolgNr is its position in that list, which is the value saved for
            ' resuming.
            VM4TeVerwerkenTabel = VM4VolgordeArray(i, 1)
            VM4OnthoudTabelVolgNr = i

            If ProcHerstarten Then
                StartTabelVolgNr = VM4StartRijVolgNr
                ProcHerstarten = False
                ' The resumed table is processed without asking.
                VM4Response = vbYes
            Else
                StartTabelVolgNr = 1

                VM4Titel = RM.GetString("proctables")
                VM4Msg = RM.GetString("tabdesc") & vbNewLine & VM4VolgordeArray(i, 2) & " " & RM.GetString("tabproc")
                VM4Response = TDialog.TDialog.Show(VM4Msg, VM4Titel, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Yes loads this table's rules and runs them; a cancel inside Verwerkopdrachten stops
            ' the remaining tables.
            If VM4Response = vbYes Then
                LeesTabel(VM4TeVerwerkenTabel)
                Verwerkopdrachten(StartTabelVolgNr)

                If VM4MacroGeannuleerd Then Exit For
            ElseIf VM4Response = vbCancel Then
                VM4MacroGeannuleerd = True
                Exit For
            End If

        Next
        ' A cancel with VM4PosOpslaan set stores the table position and rule row under
        ' VervangingsProcedure, Tabel, which the next run offers to resume from.
        If VM4MacroGeannuleerd = True Then

            If VM4PosOpslaan Then

                SaveSetting("VervangingsProcedure", "Tabel", "Tabelnummer", VM4OnthoudTabelVolgNr)
                SaveSetting("VervangingsProcedure", "Tabel", "Rijnummer", VM4OnthoudRijVolgNr)

                VM4Titel = RM.GetString("procann")
                VM4Msg = RM.GetString("procended")
                TDialog.TDialog.Show(VM4Msg, VM4Titel, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else
                VM4Titel = RM.GetString("procann")
                VM4Msg = RM.GetString("EndProc")
                TDialog.TDialog.Show(VM4Msg, VM4Titel, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Else
            VM4Titel = RM.GetString("searchproc")
            VM4Msg = RM.GetString("searchended")
            TDialog.TDialog.Show(VM4Msg, VM4Titel, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        ' The view saved at the start is restored and SRRunning is cleared once the run ends.
        wordapp.ActiveWindow.View.Type = old_View
        SRRunning = False

    End Sub

End Module
