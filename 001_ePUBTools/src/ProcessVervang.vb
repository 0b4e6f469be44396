' Turns a search/replace rule source, named by the locVervang setting, into the XML rule file at
' xmlSRFile, and offers Word helpers for reading rule tables. CreateVervangXML chooses the path by
' extension. An .xml source is validated and copied once neither file is locked. Any other source
' gets a fresh SRRules DataSet, which TabelVolgorde fills by opening the .docx package read-only
' and passing word/document.xml to ManageSRDoc; that adds one DataTable per body table, shaped by
' CreateRuleTable. A run that reaches the end stores the source's CRC32 hash in the configuration.
' GetTable separately turns a table from AllTables into SRRule objects.
Imports System.Resources
Imports System.ComponentModel
Imports System.IO.Packaging
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq
Imports System.Windows.Forms
Imports Dordara
Imports Dordara.TorviZo
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' One search/replace rule as read from a Word table by GetTable. The flags come from cell text
''' converted implicitly to Boolean.
''' </summary>
Public Class SRRule
    Public Property WildCards As Boolean
    Public Property Permission As Boolean
    Public Property CaseSensitive As Boolean
    Public Property WholeWord As Boolean
    Public Property Search As String
    Public Property Replace As String
    Public Property Description As String
End Class

Module ProcessVervangDoc
    Dim WithEvents bgw As New BackgroundWorker
    Dim Working As Boolean = False
    Private VervangApp As Word.Application
    ''' <summary>
    ''' Created afresh by CreateVervangXML before TabelVolgorde runs. ManageSRDoc adds its tables
    ''' here, and CreateVervangXML then writes the set to xmlSRFile.
    ''' </summary>
    Dim SRRules As DataSet
    Private BronDoc As Word.Document
    ''' <summary>
    ''' Indexed by GetTable with the caller's table number.
    ''' </summary>
    Dim AllTables As List(Of Word.Table)
    Dim AllXMLTables As List(Of XDocument)

#Region "Asynchronous"

#End Region


    ''' <summary>
    ''' Open het doel document en opent dit in Word
    ''' </summary>
    ''' <remarks>Opent het document als een Readonly</remarks>
    Public Sub OpenDocument()
        ' Opened hidden and read-only, so the rule document is not altered through BronDoc.
        ' SluitDocument is the matching close.
        BronDoc = wordapp.Documents.Open(ConfigOpt.GetString("locVervang"), ReadOnly:=True, Visible:=False)
    End Sub

    ''' <summary>
    ''' Sluit het document
    ''' </summary>
    Public Sub SluitDocument()
        ' Closes without saving, then releases the COM object and clears the field so a later
        ' OpenDocument starts fresh.
        BronDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
        If BronDoc IsNot Nothing Then
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(BronDoc)
            BronDoc = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Subroutine die het mogelijk maakt de geordende lijst met Tabellen te bekijken
    ''' </summary>
    ''' <param name="ProgressIndicator">Voortgang wel of geen tonen</param>
    Public Sub TabelVolgorde(Optional ByVal ProgressIndicator As Boolean = False)
        Dim SRDocInUse As Boolean
        ' The extension check is an exact, case-sensitive match on ".docx". Any other file is only
        ' logged.
        If File.Exists(ConfigOpt.GetString("locVervang")) And Path.GetExtension(ConfigOpt.GetString("locVervang")) = ".docx" Then
            LogAppEvent("Processing SR .docx file.", False)
            ' A document that is in use is skipped without a message, which leaves SRRules with no
            ' tables.
            SRDocInUse = OperationsIO.FileInUse(ConfigOpt.GetString("locVervang"))
            If Not SRDocInUse Then
                Dim wdoc As Package
                Dim mainDocPart As PackagePart
                Dim xmlStream As Stream
                wdoc = Package.Open(ConfigOpt.GetString("locVervang"), FileMode.Open, FileAccess.Read)
                ' document.xml is the main body part of a .docx package. If it is absent, nothing
                ' is read.
                If wdoc.PartExists(New Uri("/word/document.xml", UriKind.Relative)) Then
                    mainDocPart = wdoc.GetPart(New Uri("/word/document.xml", UriKind.Relative))
                    xmlStream = mainDocPart.GetStream
                    ManageSRDoc(xmlStream, ProgressIndicator)
                End If
                wdoc.Close()
            End If
        Else
            LogAppEvent("SR document is not an .docx file and can therefore not be processed.", True)
        End If
    End Sub

    ''' <summary>
    ''' Functie die de tekst van een Range teruggeeft zonder het laatste teken
    ''' </summary>
    ''' <param name="Content">De te evalueren tekst</param>
    ''' <returns>Teruglevering van de String</returns>
    Public Function GetContentRange(ByVal Content As Word.Range) As String
        Dim TempRange As Word.Range = Content
        ' The last character of a Word cell range is the end-of-cell marker, so it is cut off to
        ' leave only the typed text.
        TempRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
        Return TempRange.Text
    End Function

    ''' <summary>
    ''' Functie die een lijst van SRRule als output genereert uit een Word Tabel
    ''' </summary>
    ''' <param name="TableNr">Tabel welke geconverteerd moet worden</param>
    ''' <param name="ProgressIndicator">Output tonen of niet</param>
    ''' <returns>TabelLijst als List(Of SRRule)</returns>
    Public Function GetTable(ByVal TableNr As Integer, ByVal ProgressIndicator As Boolean) As List(Of SRRule)
        Dim SRRules As New List(Of SRRule)
        Dim XMLrm As New ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        ' R is the row count used for the progress percentage. C decides the column layout: seven
        ' columns include WholeWord at position 4; otherwise Search, Replace and Description start
        ' one column earlier.
        Dim R As Integer = AllTables(TableNr).Rows.Count
        Dim C As Integer = AllTables(TableNr).Columns.Count
        If ProgressIndicator Then forms.updPB1(XMLrm.GetString("RuleSetProc") & CStr(TableNr), 0)
        Dim r1 As Integer = 1
        'Alle rijen
        For Each row As Object In AllTables(TableNr).Rows
            Dim SRR As New SRRule
            Dim c1 As Integer = 1
            'Alle Kolommen
            For Each cell As Object In row.Cells
                Select Case c1
                    Case 1 : SRR.WildCards = GetContentRange(cell.Range)
                    Case 2 : SRR.Permission = GetContentRange(cell.Range)
                    Case 3 : SRR.CaseSensitive = GetContentRange(cell.Range)
                    Case 4 : If C = 7 Then
                            SRR.WholeWord = GetContentRange(cell.Range)
                        Else
                            SRR.Search = GetContentRange(cell.Range)
                        End If
                    Case 5 : If C = 7 Then
                            SRR.Search = GetContentRange(cell.Range)
                        Else
                            SRR.Replace = GetContentRange(cell.Range)
                        End If
                    Case 6 : If C = 7 Then
                            SRR.Replace = GetContentRange(cell.Range)
                        Else
                            SRR.Description = GetContentRange(cell.Range)
                        End If
                    ' In a table of another width, a seventh cell only forces WholeWord to False
                    ' and its text is ignored.
                    Case 7 : If C = 7 Then
                            SRR.Description = GetContentRange(cell.Range)
                        Else
                            SRR.WholeWord = False
                        End If
                End Select
                c1 += 1
                ' c1 cycles through 1 to 7, so an eighth cell in a row is treated as column 1
                ' again.
                If c1 = 8 Then c1 = 1
            Next
            SRRules.Add(SRR)
            ' The division gives a Double that is rounded on assignment. With R = 3, row 1 gives
            ' 33 and row 2 gives 67.
            Dim Perc As Integer = (r1 / R) * 100
            If ProgressIndicator Then forms.updPB1(XMLrm.GetString("RuleSetProc") & CStr(TableNr), Perc)
            r1 += 1
        Next
        Return SRRules
    End Function

    ''' <summary>
    ''' Functie die de volledige XML file aanmaakt voor de Search/Replace Configuratiebestanden
    ''' </summary>
    ''' <param name="ProgressIndicator">Voortgang tonen of niet</param>
    Public Sub CreateVervangXML(Optional ByVal ProgressIndicator As Boolean = False)
        Dim XMLrm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        ' This flag is set for the duration of the build. It is cleared at the normal end and on a
        ' lock timeout.
        vervang.VervangXML = True
        LogAppEvent("Create XML SR Rule file", False)
        Dim SRDocument As String = ConfigOpt.GetString("locVervang")
        Dim sExtension As String = Path.GetExtension(SRDocument)
        If sExtension = ".xml" Then
            LogAppEvent("Validate S/R XML File", False)
            Dim Validatie As String = Validate_XML.ValidateSRR(SRDocument)
            If Validatie <> "Valid" Then
                If ProgressIndicator Then
                    TDialog.TDialog.Show(XMLrm.GetString("NoValidate") & vbNewLine & Validatie, XMLrm.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    LogAppEvent(XMLrm.GetString("NoValidate") & ": " & Validatie, False)
                End If
                Exit Sub
            End If
            LogAppEvent("S/R XML File validated", False)
            Try
                LogAppEvent("Copying new S/R XML File", False)
                Dim r As Integer = 1
                Dim SRFileLocked As Boolean = OperationsIO.FileInUse(xmlSRFile)
                Dim DocLocked As Boolean = OperationsIO.FileInUse(SRDocument)
                ' Polls once a second. r runs from 1 to 9 with a sleep each time, and when r
                ' reaches 10 the copy is abandoned after about nine seconds.
                Do While OperationsIO.FileInUse(SRDocument) Or OperationsIO.FileInUse(xmlSRFile)
                    If r < 10 Then
                        Threading.Thread.Sleep(1000)
                        r += 1
                    Else
                        LogAppEvent("Could not process due to locking issues. Tried for 10 seconds.", True)
                        vervang.VervangXML = False
                        Exit Sub
                    End If
                Loop
                ' Overwrites the previous rule file. An exception here is logged and ends the run
                ' without storing the hash.
                IO.File.Copy(SRDocument, xmlSRFile, True)
                LogAppEvent("Copying new S/R XML File successful", False)
            Catch ex As Exception
                LogAppEvent("Creation of temporary S/R file failed. Message: " & ex.Message, False)
                Exit Sub
            End Try
            If ProgressIndicator Then
                TDialog.TDialog.Show(XMLrm.GetString("XMLFileCreated"), XMLrm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            If ProgressIndicator Then forms.callPB1()
            If ProgressIndicator Then forms.updPB1("", 0)
            ' A new DataSet is made on each call, so tables from an earlier build are not carried
            ' over. The progress bar is closed before the set is written.
            SRRules = New DataSet("SRRules")
            TabelVolgorde(ProgressIndicator)
            If ProgressIndicator Then forms.closePB1()
            SRRules.WriteXml(xmlSRFile)
            If ProgressIndicator Then TDialog.TDialog.Show(XMLrm.GetString("XMLFileCreated"), XMLrm.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Hash of the source document, whichever path was taken, stored and persisted with the
        ' other settings.
        ConfigOpt.SetString("CRC32hash", Encryption.CRC32_hash(SRDocument))
        ConfigOpt.Store()
        LogAppEvent("Created XML SR Rule file", False)
        vervang.VervangXML = False
        GC.Collect()
    End Sub

    ''' <summary>
    ''' XML file gebruiken om alle tabellen te kunnen adresseren
    ''' </summary>
    ''' <param name="word_doc">XML Stream</param>
    ''' <param name="ProgressIndicator">Voortgang wel of niet tonen</param>
    Private Sub ManageSRDoc(ByVal word_doc As Stream, Optional ByVal ProgressIndicator As Boolean = False)
        Dim XMLrm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Dim xmldoc As New Xml.XmlDocument
        ' Works on the raw WordprocessingML, so this path makes no use of the Word application.
        xmldoc.Load(word_doc)
        Dim ns As New Xml.XmlNamespaceManager(xmldoc.NameTable)
        ns.AddNamespace("w", "http://schemas.openxmlformats.org/wordprocessingml/2006/main")
        ns.AddNamespace("r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships")
        ns.AddNamespace("a", "http://schemas.openxmlformats.org/drawingml/2006/main")
        'Tabellen in object
        Dim MyTables As Xml.XmlNodeList = xmldoc.SelectNodes("//w:body/w:tbl", ns)
        'TabNr
        Dim TabNr As Integer = 1
        'Alle Tabellen
        For Each tbl As Xml.XmlNode In MyTables
            If ProgressIndicator Then forms.updPB1(XMLrm.GetString("RuleSetProc") & CStr(TabNr), 0)
            Dim MyRuleTable As DataTable = CreateRuleTable(TabNr)
            Dim MyRows As Xml.XmlNodeList = tbl.SelectNodes(".//w:tr", ns)
            Dim r As Integer = 1
            For Each objRow As XmlElement In MyRows
                ' Computed before r is incremented, so with 4 rows the bar shows 25, 50, 75 and
                ' 100.
                Dim Perc As Integer = (r / MyRows.Count) * 100
                If ProgressIndicator Then forms.updPB1(XMLrm.GetString("RuleSetProc") & CStr(TabNr), Perc)
                r += 1
                Dim MySR As DataRow = MyRuleTable.NewRow
                Dim MyCells As XmlNodeList = objRow.SelectNodes(".//w:tc", ns)
                Dim c As Integer = 0
                Dim CellCount As Integer = MyCells.Count
                For Each cell As XmlElement In MyCells
                    Dim MyParagraphs As XmlNodeList = cell.SelectNodes(".//w:p", ns)
                    ' Every paragraph writes to the same column, so in a multi-paragraph cell the
                    ' last paragraph's text is kept.
                    For Each paragraph As XmlElement In MyParagraphs
                        Dim CellContent As String = String.Empty
                        If Not paragraph Is Nothing Then CellContent = paragraph.InnerText
                        ' The first table maps cells straight onto its Tabnr and Description
                        ' columns.
                        If TabNr = 1 Then
                            MySR(c) = CellContent
                        Else
                            Select Case c
                                Case 0, 1, 2
                                    MySR(c) = CellContent
                                Case Else
                                    ' A six-cell row lacks the WholeWord column. Cells 3, 4 and 5
                                    ' go to Search, Replace and Description, and WholeWord is set
                                    ' to 0 when cell 3 is handled.
                                    If CellCount = 6 Then
                                        MySR(c + 1) = CellContent
                                        If c = 3 Then
                                            'Insert WholeWord
                                            MySR(c) = 0
                                        End If
                                    Else
                                        MySR(c) = CellContent
                                    End If
                            End Select
                        End If

                    Next
                    c += 1
                Next
                MyRuleTable.Rows.Add(MySR)
            Next
            SRRules.Tables.Add(MyRuleTable)
            TabNr += 1
        Next

    End Sub

    ''' <summary>
    ''' Builds an empty table whose columns all hold strings. Table 1 gets Tabnr and Description;
    ''' any other number gets the seven rule columns in the order that ManageSRDoc and GetTable fill
    ''' them.
    ''' </summary>
    Public Function CreateRuleTable(ByVal i As Integer) As DataTable
        'Kopteksten aanmaken
        Dim RuleTable As DataTable
        'Specifieke kopteksten TabelVolgorde Rule
        If i = 1 Then
            RuleTable = New DataTable("TabelVolgorde")
            RuleTable.Columns.Add("Tabnr")
            RuleTable.Columns.Add("Description")
        Else
            RuleTable = New DataTable("Rules" & CStr(i))
            RuleTable.Columns.Add("Wildcards")
            RuleTable.Columns.Add("Permission")
            RuleTable.Columns.Add("CaseSensitive")
            RuleTable.Columns.Add("WholeWord")
            RuleTable.Columns.Add("Search")
            RuleTable.Columns.Add("Replace")
            RuleTable.Columns.Add("Description")
        End If
        Return RuleTable
    End Function

End Module
