' A form for editing search-and-replace rule sets held in a DataSet. Table 0 lists each set as a
' number and a description, and each set's rules sit in a table named "Rules" plus that number,
' with seven columns from Wildcards to Description. Loading reads the working XML file, which may
' first be rebuilt, and readfirsttable copies table 0 into the Sumtable array and the list box;
' each handler that adds, deletes or moves a set keeps these in the same order. Choosing a set
' binds its table to the grid, which AddBlankRule keeps ending in a blank rule. Saving drops rules
' without search text and writes the sets either as XML or as Word tables through a hidden Word
' instance (table 1 the list, table n the set numbered n), then writes the working XML too and
' stores the file's CRC32.
Imports Dordara.TorviZo, System.Resources
Imports Dordara.TDialog
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Text
Public Class frmVE1
    Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVE1).Assembly)
    Dim wordapp As Word.Application
    Dim worddoc As Word.Document
    Dim VM4BronDoc As Word.Document
    ''' <summary>
    ''' One row per rule set in list-box order: column 0 holds the set's number, so its table is
    ''' "Rules" &amp; number, and column 1 holds its description. Row i matches lbRulesets item i
    ''' and table 0 row i.
    ''' </summary>
    Dim Sumtable(0, 1) As String
    Dim Entities(0, 1) As String
    ''' <summary>
    ''' True from OpenVervangingsDocument until SluitVervangingsDocument, so the error path and
    ''' Disposed close Word only when it was started.
    ''' </summary>
    Dim DocOpen As Boolean = False
    Dim EditTable As String
    ''' <summary>
    ''' Working copy of all rule sets, read from xmlSRFile in Form1_Load; edits stay in it until
    ''' Save writes it out.
    ''' </summary>
    Dim TempSRRules As Data.DataSet
    ''' <summary>
    ''' Name of the table bound to the grid, used by the rule up and down buttons.
    ''' </summary>
    Dim ActiveTable As String
    Dim _filename As String

    ''' <summary>
    ''' Helper.SREditorRunning is set here and cleared only by SluitVervangingsDocument.
    ''' </summary>
    Public Sub New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The UI culture is set before InitializeComponent so the designer's localized resources
        ' load in the configured language; "default" keeps the system culture.
        If ConfigOpt.GetString("UILang") <> "default" Then Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(ConfigOpt.GetString("UILang"))
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Helper.SREditorRunning = True

    End Sub
    ''' <summary>
    ''' Path to save to: an extension of exactly ".xml" saves XML, and any other is saved as a Word
    ''' document.
    ''' </summary>
    Public WriteOnly Property FileName() As String
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property
    Private Sub OpenVervangingsDocument()
        ' Open a Word.document from within the class
        wordapp = New Word.Application()
        wordapp.Visible = False
        Dim Path As String = _filename
        ' With no path or no such file VM4BronDoc stays Nothing, yet DocOpen is still set so the
        ' hidden Word is quit later.
        If Not Path = "" And IO.File.Exists(Path) Then
            VM4BronDoc = wordapp.Documents.Open(Path)
        End If
        DocOpen = True
    End Sub
    Private Sub SluitVervangingsDocument(Optional ByVal SaveChanges As Word.WdSaveOptions = Word.WdSaveOptions.wdSaveChanges)
        ' The document, if one was opened, is closed (by default with its changes saved) before
        ' Word quits. The COM objects are then fully released so the hidden Word process can exit.
        If Not VM4BronDoc Is Nothing Then VM4BronDoc.Close(SaveChanges)
        ' Quit(False) does not save any other document Word may hold.
        wordapp.Quit(False)
        If Not VM4BronDoc Is Nothing Then
            If System.Runtime.InteropServices.Marshal.IsComObject(VM4BronDoc) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(VM4BronDoc)
            VM4BronDoc = Nothing
        End If
        If Not wordapp Is Nothing Then
            If System.Runtime.InteropServices.Marshal.IsComObject(wordapp) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wordapp)
            wordapp = Nothing
        End If
        DocOpen = False
        Helper.SREditorRunning = False
    End Sub
    ''' <summary>
    ''' Binding a different table raises DataSourceChanged, so AddBlankRule has already run before
    ''' Rows.Count is checked.
    ''' </summary>
    Public Sub get_table(ByVal Vtable As Integer)
        dgvRules.AutoResizeColumns()
        dgvRules.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        dgvRules.DataSource = TempSRRules.Tables("Rules" & Vtable)
        ActiveTable = "Rules" & Vtable
        If dgvRules.Rows.Count = 0 Then
            dgvRules.Rows.Add(1)
        End If
    End Sub
    ''' <summary>
    ''' The seven values follow the grid's column order: four flags, then search, replace and
    ''' description.
    ''' </summary>
    Public Sub AddWordTableRow(ByVal wildcard As Boolean, ByVal confirm As Boolean, ByVal casesens As Boolean, ByVal wholeword As Boolean, ByVal search As String, ByVal replace As String, ByVal description As String)
        dgvRules.Rows.Add(New String() {wildcard, confirm, casesens, wholeword, search, replace, description})
    End Sub

    Public Sub AddWordTableRow(ByVal cellValues As List(Of String))
        ' cellValues needs at least seven items, and the first four must convert with CBool, such
        ' as "True" or "0".
        AddWordTableRow(CBool(cellValues(0)), CBool(cellValues(1)), CBool(cellValues(2)), CBool(cellValues(3)), cellValues(4), cellValues(5), cellValues(6))
    End Sub

    Public Sub readfirsttable()      'select all data in first table
        ' Sumtable is sized to table 0 exactly; an empty table 0 gives an array with no rows.
        ReDim Sumtable(TempSRRules.Tables(0).Rows.Count - 1, 1)
        Dim i As Integer = 0
        For Each vervangrow As Data.DataRow In TempSRRules.Tables(0).Rows
            Sumtable(i, 0) = vervangrow(0)
            Sumtable(i, 1) = vervangrow(1)
            i = i + 1
            lbRulesets.Items.Add(vervangrow(1))
        Next
    End Sub
    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Cursor = Cursors.WaitCursor
        Dim fileExtension As String = System.IO.Path.GetExtension(_filename)
        Dim i As Integer = 0
        For Each rules As DataTable In TempSRRules.Tables
            ' Blank rules, and any rule without search text, are removed from every set first, so
            ' neither file gets them.
            If rules.Columns.Contains("Search") Then Array.ForEach(rules.Select("Search IS NULL"), AddressOf rules.Rows.Remove)
        Next
        Try
            If fileExtension = ".xml" Then
                LogAppEvent("Creating XML SR file", True)
                ' Up to ten waits of 100 ms while FileInUse reports the target in use; after that
                ' nothing is written and the form stays open.
                Do While FileInUse(_filename)
                    If i < 10 Then
                        Threading.Thread.Sleep(100)
                        i = i + 1
                    Else
                        LogAppEvent("Saving XML SR file failed. File is locked, even after 1 second. Please try again later or release lock.", True)
                        TDialog.Show(RM.GetString("SRSaveFailed") & "file is locked. Try again later or release lock.", RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Loop
                TempSRRules.WriteXml(_filename)
            Else 'docx file
                LogAppEvent("Creating Word (.docx) SR file", True)
                ' The document at _filename is opened in a hidden Word, its table 1 rewritten from
                ' Sumtable and its tables 2 onward from the sets, then closed with its changes
                ' saved.
                OpenVervangingsDocument()
                save_table()
                save_rulesets()
                SluitVervangingsDocument()
                LogAppEvent("Created Word (.docx) SR file", True)
            End If
            ' The same wait, reset to ten tries, guards the working XML file, which is written
            ' whichever format was chosen.
            i = 0
            Do While FileInUse(xmlSRFile)
                If i < 10 Then
                    Threading.Thread.Sleep(100)
                    i = i + 1
                Else
                    LogAppEvent("Saving working SR file failed. File is locked, even after 1 second. Please try again later or release lock.", True)
                    TDialog.Show(RM.GetString("SRSaveFailed") & "file is locked. Try again later or release lock.", RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            Loop
            TempSRRules.WriteXml(xmlSRFile)
            ' Form1_Load compares this stored CRC32 with that of the locVervang file; while they
            ' match and the working XML exists, the working XML is not rebuilt.
            ConfigOpt.SetString("CRC32hash", Encryption.CRC32_hash(_filename))
            LogAppEvent("Created XML SR Rule file", True)
        Catch ex As Exception
            ' A half-written rule document is closed unsaved, and the hidden Word quits.
            If DocOpen Then SluitVervangingsDocument(Word.WdSaveOptions.wdDoNotSaveChanges)
            LogAppEvent("Error writing SR File. Error: " & ex.Message, True)
            TDialog.Show(RM.GetString("SRSaveFailed") & ex.Message, RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Cursor = Cursors.Default
            Exit Sub
        End Try
        Cursor = Cursors.Default
        ' Only a save that got this far closes the form; each failure returns with the form still
        ' open.
        Me.Close()
    End Sub
    Private Sub btnSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSC.Click
        ' Asc gives the code of the first character, padded to four digits: "A" gives "0065". Asc
        ' needs a non-empty text.
        tbCode.Text = Format(Asc(tbSymbol.Text), "0000")
    End Sub
    Private Sub btnCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCS.Click
        Dim i As Integer = tbCode.Text
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        tbCode.Text = Format(i, "0000")
        ' Only codes 32 to 254 become a character: "65" becomes "0065" and "A"; the padded code
        ' stays in the box either way.
        If i < 255 And i > 31 Then
            tbSymbol.Text = Chr(tbCode.Text)
        Else
            TDialog.Show(RM.GetString("codebetween"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If
    End Sub
    Private Sub RuleSetLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleSetLoad.Click
        ' The set is found by its description, so if two sets share one, each is bound in turn and
        ' the last stays shown.
        EditTable = lbRulesets.SelectedItem
        For i = 0 To Sumtable.GetUpperBound(0)
            If Sumtable(i, 1) = lbRulesets.SelectedItem Then
                ' A number with no table gets an empty one so the grid has something to bind.
                If Not TempSRRules.Tables.Contains("Rules" & Sumtable(i, 0)) Then
                    TempSRRules.Tables.Add("Rules" & Sumtable(i, 0))
                End If
                get_table(Sumtable(i, 0))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves a row by inserting a copy at ToIndex and then removing the original, so ToIndex counts
    ''' positions while the original is still in place: from 3 to 1 lands at 1, from 1 to 3 lands at
    ''' 2. The copy carries the values but is a new row.
    ''' </summary>
    Public Sub DTMoveRow(ByRef dt As DataTable, ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        Dim drFirst As DataRow = dt.Rows(FromIndex)
        Dim drNew As DataRow = dt.NewRow
        drNew.ItemArray = drFirst.ItemArray
        dt.Rows.InsertAt(drNew, ToIndex)
        dt.Rows.Remove(drFirst)
    End Sub


    Private Sub btnRuleSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleSetUp.Click
        ' The first set cannot go up. The list box, Sumtable and table 0 each move the same step
        ' so their indexes stay matched.
        If lbRulesets.SelectedIndex > 0 Then
            Dim index As Integer = lbRulesets.SelectedIndex - 1
            ' Example: selected 3 gives index 2; the item is inserted at 2, the original shifts to
            ' 4 and is removed there.
            lbRulesets.Items.Insert(index, lbRulesets.SelectedItem)
            lbRulesets.Items.RemoveAt(index + 2)
            Swap(Sumtable, index, index + 1)
            DTMoveRow(TempSRRules.Tables(0), index + 1, index)
            lbRulesets.SelectedIndex = index
        End If
    End Sub
    Private Sub RuleSetDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleSetDown.Click
        If lbRulesets.SelectedIndex < lbRulesets.Items.Count - 1 Then
            ' Inserting at selected + 2 puts the copy after the next item, and removing the
            ' original at its unchanged index leaves the copy at selected + 1. Example: selected 1
            ' inserts at 3, removes 1 and selects 2.
            Dim index As Integer = lbRulesets.SelectedIndex + 2
            lbRulesets.Items.Insert(index, lbRulesets.SelectedItem)
            lbRulesets.Items.RemoveAt(lbRulesets.SelectedIndex)
            Swap(Sumtable, index - 1, index - 2)
            DTMoveRow(TempSRRules.Tables(0), index - 2, index)
            lbRulesets.SelectedIndex = index - 1
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the document's table 1 from the given array: row 1 is kept and overwritten, and one
    ''' row is added per further entry, so the array needs at least one row.
    ''' </summary>
    Public Sub add_table(ByVal Sumtable As String(,))
        Dim wordtable As Word.Table = VM4BronDoc.Tables _
                .Item(1)
        'verwijder bestaande rijen
        For i = wordtable.Rows.Count To 2 Step -1
            ' Rows are deleted from the last one up so each index still points at an existing row;
            ' row 1 stays for the first entry.
            wordtable.Rows(i).Delete()
        Next
        'gegevens invullen
        wordtable.Cell(1, 1).Range.Text = Sumtable(0, 0)
        wordtable.Cell(1, 2).Range.Text = Sumtable(0, 1)
        For i = 1 To Sumtable.GetUpperBound(0)

            wordtable.Rows.Add()
            wordtable.Cell(i + 1, 1).Range.Text = Sumtable(i, 0)
            wordtable.Cell(i + 1, 2).Range.Text = Sumtable(i, 1)

        Next
    End Sub

    Public Sub create_table(ByVal Tabnr As Integer, ByVal Description As String)
        ' A new rule set gets its own table at the end of the document, after a paragraph with its
        ' description, so it becomes table Tabnr.
        Dim rng As Word.Range = VM4BronDoc.Content
        rng.InsertParagraphAfter()
        rng.InsertAfter(Description)
        rng.InsertParagraphAfter()
        ' Collapsing to the end puts the table after the description instead of replacing the
        ' range; its seven columns match the rule columns.
        rng.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        VM4BronDoc.Tables.Add(rng, 1, 7)
    End Sub

    ''' <summary>
    ''' Same as add_table but from the Sumtable field, so table 1 becomes the list of set numbers
    ''' and descriptions in list-box order.
    ''' </summary>
    Public Sub save_table()
        Dim wordtable As Word.Table = VM4BronDoc.Tables _
                .Item(1)
        'verwijder bestaande rijen
        For i = wordtable.Rows.Count To 2 Step -1
            wordtable.Rows(i).Delete()
        Next
        'gegevens invullen
        wordtable.Cell(1, 1).Range.Text = Sumtable(0, 0)
        wordtable.Cell(1, 2).Range.Text = Sumtable(0, 1)
        For i = 1 To Sumtable.GetUpperBound(0)
            wordtable.Rows.Add()
            wordtable.Cell(i + 1, 1).Range.Text = Sumtable(i, 0)
            wordtable.Cell(i + 1, 2).Range.Text = Sumtable(i, 1)
        Next
    End Sub
    Public Sub save_rulesets()
        ' Word table i receives the set "Rules" & i, starting at 2 and stopping at the first
        ' number with no table in the DataSet, so the numbers must run without gaps;
        ' btnDelRuleSet_Click renumbers to keep that.
        Dim tables As Integer = VM4BronDoc.Tables.Count
        Dim i As Integer = 2
        Do
            If Not TempSRRules.Tables.Contains("Rules" & i) Then
                Exit Sub
            End If
            ' A set beyond the document's tables gets a new table, with its description taken from
            ' TabelVolgorde's row for that number.
            If i > tables Then
                Dim myRowArray As DataRow() = _
                    TempSRRules.Tables("TabelVolgorde").Select("Tabnr=" & i)
                create_table(i, myRowArray(0)(1))
            End If

            Dim wordtable As Word.Table = VM4BronDoc.Tables _
                    .Item(i)

            'verwijder bestaande rijen
            For j = wordtable.Rows.Count To 2 Step -1
                wordtable.Rows(j).Delete()
            Next
            ' A six-column table gets an extra column inserted before its fourth so the seven
            ' values fit columns 1 to 7.
            If wordtable.Columns.Count = 6 Then wordtable.Columns.Add(wordtable.Columns(4))

            Dim index As Integer = 1
            For Each rule As DataRow In TempSRRules.Tables("Rules" & i).Rows
                Dim celdata As String
                For kol = 1 To 7
                    celdata = ""
                    ' Empty values become "0" in the first five columns and "" in Replace and
                    ' Description; "True" and "False" become "1" and "0", and anything else is
                    ' written as it is.
                    If IsDBNull(rule.Item(kol - 1)) Then
                        If kol < 6 Then
                            celdata = 0
                        Else
                            celdata = ""
                        End If
                    Else
                        If rule.Item(kol - 1) = "True" Then
                            celdata = 1
                        ElseIf rule.Item(kol - 1) = "False" Or (rule.Item(kol - 1) Is Nothing And kol < 6) Then
                            celdata = 0
                        Else
                            celdata = rule.Item(kol - 1)
                        End If
                    End If
                    wordtable.Cell(index, kol).Range.Text = celdata
                Next
                index += 1
                ' A row is added after each rule, so one empty row follows the last rule and is
                ' deleted after the loop.
                wordtable.Rows.Add()
            Next
            wordtable.Rows(index).Delete()
            i = i + 1
            wordtable.Borders.InsideLineStyle = Word.WdLineStyle.wdLineStyleSingle
            wordtable.Borders.OutsideLineStyle = Word.WdLineStyle.wdLineStyleSingle
        Loop
    End Sub
    ''' <summary>
    ''' Writes the grid's rules into the document table whose index is the selected set's number,
    ''' one Word row per grid row.
    ''' </summary>
    Public Sub save_grid()
        Dim wordtable As Word.Table = VM4BronDoc.Tables _
            .Item(Sumtable(lbRulesets.SelectedIndex, 0))
        'verwijder bestaande rijen
        For i = wordtable.Rows.Count To 2 Step -1
            wordtable.Rows(i).Delete()
        Next

        If wordtable.Columns.Count = 6 Then wordtable.Columns.Add(wordtable.Columns(4))
        Dim data As String
        ' The last grid row, the blank rule at the end, is not written.
        For row = 0 To dgvRules.RowCount - 2
            For col = 0 To dgvRules.ColumnCount - 1
                ' Empty flag columns count as "False", and an empty Replace or Description as "".
                If col < 4 And dgvRules(col, row).Value = Nothing Then
                    data = "False"
                ElseIf col > 4 And dgvRules(col, row).Value = Nothing Then
                    data = ""
                Else
                    data = dgvRules(col, row).Value.ToString
                End If
                ' Carriage returns are stripped so each value stays one paragraph in its cell, and
                ' flags are written as 1 or 0 as in save_rulesets.
                data = data.Replace(vbCr, "")
                If data = "False" Then data = 0
                If data = "True" Then data = 1
                wordtable.Cell(row + 1, col + 1).Range.Text = data
            Next
            ' Rows are added only between grid rows, so no trailing row needs deleting.
            If row < dgvRules.RowCount - 2 Then wordtable.Rows.Add()
        Next
        wordtable.Borders.InsideLineStyle = Word.WdLineStyle.wdLineStyleSingle
        wordtable.Borders.OutsideLineStyle = Word.WdLineStyle.wdLineStyleSingle
    End Sub

    ''' <summary>
    ''' Exchanges two rows of a two-column array in place.
    ''' </summary>
    Public Sub Swap(ByRef swapArray As String(,), ByVal first As Integer, ByVal second As Integer)
        Dim temp(0, 1) As String
        temp(0, 0) = swapArray(first, 0)
        temp(0, 1) = swapArray(first, 1)
        swapArray(first, 0) = swapArray(second, 0)
        swapArray(first, 1) = swapArray(second, 1)
        swapArray(second, 0) = temp(0, 0)
        swapArray(second, 1) = temp(0, 1)
    End Sub

    Private Sub RuleUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleUp.Click
        Dim RowIndex As Integer = dgvRules.CurrentCell.RowIndex
        ' The current cell leaves the moving row first: under Mono a grid whose current row is
        ' removed moves it onto the new row and starts a new rule there.
        dgvRules.CurrentCell = dgvRules.Item(0, Math.Max(RowIndex - 1, 0))
        ' DataTableMoveRow ignores index -1, so the first rule stays where it is.
        DataTableMoveRow(TempSRRules.Tables(ActiveTable), RowIndex, RowIndex - 1)
        dgvRules.ClearSelection()
        ' The current cell then follows the rule to its new row, or stays on row 0 when nothing
        ' moved.
        If RowIndex - 1 >= 0 Then
            dgvRules.CurrentCell = dgvRules.Item(0, RowIndex - 1)
        Else
            dgvRules.CurrentCell = dgvRules.Item(0, RowIndex)

        End If
    End Sub
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' If Word is still open, its document is closed with changes saved.
        If DocOpen Then SluitVervangingsDocument()
    End Sub
    Private Sub RuleDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleDown.Click
        Dim RowIndex As Integer = dgvRules.CurrentCell.RowIndex
        ' Inserting at RowIndex + 2 and removing the original leaves the rule at RowIndex + 1; for
        ' the last rule RowIndex + 2 exceeds Rows.Count and nothing moves. Example with 5 rows:
        ' row 3 goes to 4, row 4 stays and stays selected.
        DataTableMoveRow(TempSRRules.Tables(ActiveTable), RowIndex, RowIndex + 2)
        dgvRules.ClearSelection()
        If RowIndex + 2 <= TempSRRules.Tables(ActiveTable).Rows.Count Then
            dgvRules.CurrentCell = dgvRules.Item(0, RowIndex + 1)
        Else
            dgvRules.CurrentCell = dgvRules.Item(0, RowIndex)
        End If
    End Sub
    Private Sub AddRuleSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRuleSet.Click
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVE1).Assembly)
        ' Number of sets before the new one, which becomes the index of its row.
        Dim oldsize As Integer = Sumtable.GetLength(0)
        ' The new rule set gets the highest existing table number plus one, or 2 when there is
        ' none (table 1 is the list of rule sets). Example: numbers 2, 3, 5 give 6.
        Dim tabnr As Integer = 1
        For i = 0 To Sumtable.GetLength(0) - 1
            If Sumtable(i, 0) > tabnr Then tabnr = Sumtable(i, 0)
        Next


        Dim newruleset As String = InputBox(RM.GetString("RulesetDesc"), RM.GetString("NewRuleset"))
        ' Cancel returns "", so it adds nothing, the same as an empty description.
        If newruleset <> "" Then
            ' ReDim Preserve can change only the last dimension, so the rows are copied out, the
            ' array grows by one row and they are copied back; Array.Copy runs over all 2 *
            ' oldsize elements in row order.
            Dim newtable(oldsize - 1, 1) As String
            Array.Copy(Sumtable, newtable, 2 * oldsize)
            ReDim Sumtable(oldsize, 1)
            Array.Copy(newtable, Sumtable, 2 * oldsize)
            Sumtable(oldsize, 0) = tabnr + 1
            Sumtable(oldsize, 1) = newruleset
            ' The new set goes at the end of the list box, Sumtable and table 0 alike, keeping
            ' their indexes matched.
            lbRulesets.Items.Add(Sumtable(oldsize, 1))
            Dim row = TempSRRules.Tables(0).NewRow()
            row(0) = tabnr + 1
            row(1) = newruleset
            TempSRRules.Tables(0).Rows.Add(row)
            ' Its table gets the seven rule columns as text, in the order the grid and the Word
            ' tables use.
            Dim rulesettable As New DataTable("Rules" & row(0))
            rulesettable.Columns.Add("Wildcards")
            rulesettable.Columns.Add("Permission")
            rulesettable.Columns.Add("CaseSensitive")
            rulesettable.Columns.Add("WholeWord")
            rulesettable.Columns.Add("Search")
            rulesettable.Columns.Add("Replace")
            rulesettable.Columns.Add("Description")
            TempSRRules.Tables.Add(rulesettable)
        End If
    End Sub
    Private Sub btnDelRuleSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRuleSet.Click
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVE1).Assembly)
        Dim ergens As DialogResult = TDialog.Show(RM.GetString("gridchanged"), RM.GetString("warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        ' Nothing is removed unless the user answers Yes.
        If ergens = DialogResult.No Then Exit Sub
        Dim teverwijderenindex As Integer = lbRulesets.SelectedIndex
        Dim teverwijderentabel As Integer = Sumtable(teverwijderenindex, 0)
        Dim tabnr As Integer = 0
        lbRulesets.Items.Remove(lbRulesets.SelectedItem)
        ' The set leaves the list box and Sumtable at its index, and table 0 by its number.
        RemoveRow(Sumtable, teverwijderenindex)
        Dim rowToDelete As DataRow() = _
            TempSRRules.Tables(0).Select("TabNr=" & teverwijderentabel)
        TempSRRules.Tables(0).Rows.Remove(rowToDelete(0))
        dgvRules.DataBindings.Clear()
        TempSRRules.Tables.Remove("Rules" & teverwijderentabel)
        ' Each number above the deleted one drops by one, in Sumtable, in table 0 and in the table
        ' names, so the numbers stay contiguous for save_rulesets.
        For i = 0 To Sumtable.GetLength(0) - 1
            tabnr = Sumtable(i, 0)
            If Sumtable(i, 0) > teverwijderentabel Then Sumtable(i, 0) = tabnr - 1
        Next
        For Each vervangrow As Data.DataRow In TempSRRules.Tables(0).Rows
            If vervangrow(0) > teverwijderentabel Then
                vervangrow(0) = vervangrow(0) - 1
            End If
        Next
        ' Tables are renamed upward from the gap, each into the name just freed, since going
        ' downward would hit a name still in use. Example: deleting 3 of 2 to 5 renames Rules4 to
        ' Rules3, then Rules5 to Rules4, and stops at Rules6.
        Dim index As Integer = teverwijderentabel + 1
        While True
            If TempSRRules.Tables.Contains("Rules" & index) Then
                TempSRRules.Tables("Rules" & index).TableName = "Rules" & index - 1
                index += 1
            Else
                Exit While
            End If
        End While

    End Sub
    ''' <summary>
    ''' Builds an array one row shorter without the given row: removing row 1 of rows 0 to 3 keeps
    ''' 0, 2 and 3. ByRef lets the caller's variable take the new array.
    ''' </summary>
    Public Sub RemoveRow(ByRef swapArray As String(,), ByVal row As Integer)
        Dim arraysize As Integer = swapArray.GetLength(0)
        Dim temp(arraysize - 2, 1) As String

        For i = 0 To arraysize - 1
            If i < row Then
                temp(i, 0) = swapArray(i, 0)
                temp(i, 1) = swapArray(i, 1)
            End If
            If i > row Then
                temp(i - 1, 0) = swapArray(i, 0)
                temp(i - 1, 1) = swapArray(i, 1)
            End If
        Next
        ReDim swapArray(arraysize - 2, 1)
        swapArray = temp
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Centering function
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVM4).Assembly)
        ' The form is centred in the working area of the screen it is on.
        Dim workingArea As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.Top = workingArea.Top + CInt(workingArea.Height / 2 - Me.Height / 2)
        Me.Left = workingArea.Left + CInt(workingArea.Width / 2 - Me.Width / 2)
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' When VervangXML is False and the locVervang file exists, CreateVervangXML(True) rebuilds
        ' the working XML if that file's CRC32 differs from the stored one or the working XML is
        ' missing. When VervangXML is True a message is shown, but loading goes on.
        If Not VervangXML Then
            Dim hash As String
            LogAppEvent("Checking existence of XML SR file", True)
            If IO.File.Exists(ConfigOpt.GetString("locVervang")) Then
                hash = Encryption.CRC32_hash(ConfigOpt.GetString("locVervang"))
                VervangHash = ConfigOpt.GetString("CRC32hash")
                If hash <> VervangHash Or Not IO.File.Exists(xmlSRFile) Then CreateVervangXML(True)
            End If
        Else
            TDialog.Show(RM.GetString("RuleSetActive"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If
        ' A fresh DataSet is read from the working XML on each load, and readfirsttable then fills
        ' Sumtable and the list box from its table 0.
        TempSRRules = New DataSet("SRRules")
        TempSRRules.ReadXml(xmlSRFile)
        readfirsttable()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaves without writing anything; Dispose raises Disposed, which closes Word if a
        ' document is still open.
        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Writes the shown rules into the selected set's table of the Word document.
        save_grid()
    End Sub

    Private Sub btnDelRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRows.Click
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVE1).Assembly)
        If dgvRules.SelectedRows.Count > 0 Then
            For Each row In dgvRules.SelectedRows
                ' Each row is deleted through the DataRowView it is bound to, so the change
                ' reaches TempSRRules.
                row.DataBoundItem.Delete()
            Next
        Else
            TDialog.Show(RM.GetString("NoSelectedRows"), RM.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    ''' <summary>
    ''' Same insert-then-remove move as DTMoveRow, but a ToIndex below 0 or above Rows.Count is
    ''' ignored; Rows.Count itself appends, so the second-last row can still move to the end.
    ''' </summary>
    Public Sub DataTableMoveRow(ByRef dt As DataTable, ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        If ToIndex >= 0 And ToIndex <= dt.Rows.Count Then
            Dim drFirst As DataRow = dt.Rows(FromIndex)
            Dim drNew As DataRow = dt.NewRow
            drNew.ItemArray = drFirst.ItemArray
            dt.Rows.InsertAt(drNew, ToIndex)
            dt.Rows.Remove(drFirst)
        End If
    End Sub

    Private Sub dgvRules_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvRules.RowValidating
        Dim RowIndex As Integer = e.RowIndex
        ' The first rule of a set is left as it is.
        If RowIndex = 0 Then Exit Sub
        Dim Wildcards As Boolean = dgvRules.Rows(RowIndex).Cells(0).FormattedValue
        Dim Permission As Boolean = dgvRules.Rows(RowIndex).Cells(1).FormattedValue
        Dim CaseSensitive As Boolean = dgvRules.Rows(RowIndex).Cells(2).FormattedValue
        Dim IsWholeWord As Boolean = dgvRules.Rows(RowIndex).Cells(3).FormattedValue
        Dim Search As String = dgvRules.Rows(RowIndex).Cells(4).FormattedValue
        Dim Description As String = dgvRules.Rows(RowIndex).Cells(6).FormattedValue
        ' For a rule with search text, the flag cells get the Boolean their check boxes show, so
        ' an empty one becomes False, and an empty description becomes a single space; Replace is
        ' left unchanged.
        If Not IsDBNull(dgvRules.Rows(RowIndex).Cells(4).Value) Then
            dgvRules.Rows(RowIndex).Cells(0).Value = Wildcards
            dgvRules.Rows(RowIndex).Cells(1).Value = Permission
            dgvRules.Rows(RowIndex).Cells(2).Value = CaseSensitive
            dgvRules.Rows(RowIndex).Cells(3).Value = IsWholeWord
            dgvRules.Rows(RowIndex).Cells(4).Value = Search
            If Description.Length = 0 Then Description = " "
            dgvRules.Rows(RowIndex).Cells(6).Value = Description
        End If
    End Sub

    Private Sub dgvRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvRules.MouseDown
        ' Once Tab has left the grid from a cell being edited, Mono's grid takes the keys again only when focused.
        dgvRules.Focus()
    End Sub

    Private Sub dgvRules_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRules.CellEndEdit
        ' Mono does not validate a rule typed into the blank rule when the row is left.
        dgvRules_RowValidating(sender, New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex))
        ' AddBlankRule is queued with BeginInvoke so it runs after the grid has finished ending
        ' the edit.
        BeginInvoke(New MethodInvoker(AddressOf AddBlankRule))
    End Sub

    ''' <summary>
    ''' Mono's grid drops a rule typed in its own new row, so the grid adds no rows: a blank rule of
    ''' the shown set stands at its end instead, a new one once it is filled in. Save leaves it out.
    ''' It holds what RowValidating gives a rule, which it skips for the first rule of a set.
    ''' </summary>
    Private Sub AddBlankRule() Handles dgvRules.DataSourceChanged
        Dim rules As DataTable = dgvRules.DataSource
        ' The pending edit is committed first so a blank rule that has just been given search text
        ' counts as filled in.
        BindingContext(rules).EndCurrentEdit()
        Dim shown As DataView = rules.DefaultView
        ' A blank rule is added when the set is empty or its last shown rule has search text; a
        ' blank rule already there has none, so repeated calls add only one.
        If shown.Count = 0 OrElse Not IsDBNull(shown(shown.Count - 1)("Search")) Then
            ' The four flags are False and Search stays empty, which is how Save and btnMove_Click
            ' tell the blank rule apart.
            Dim blank As DataRow = rules.Rows.Add(False, False, False, False)
            ' A set read from a file where none of its rules has a description has no such column.
            If rules.Columns.Contains("Description") Then blank("Description") = " "
        End If
    End Sub

    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove.Click
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmVE1).Assembly)
        ' Moving needs at least one selected rule.
        If dgvRules.SelectedRows.Count = 0 Then
            TDialog.Show(RM.GetString("NoRowsSelected"), RM.GetString("warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim table2move As String
        Dim templist As New frmVE2
        templist.Tables = TempSRRules.Tables(0)
        templist.Text = RM.GetString("frmVE2Name")
        templist.ShowDialog()
        table2move = templist.SelectedTable
        templist.Dispose()
        ' SelectedTable is used as the target set's number, and "cancel" stops.
        If table2move = "cancel" Then Exit Sub
        Dim rulestable As Data.DataTable = TempSRRules.Tables("Rules" & table2move)
        ' A set shown before ends in its blank rule; it goes, and comes back at the end when the set is shown.
        Array.ForEach(rulestable.Select("Search IS NULL"), AddressOf rulestable.Rows.Remove)
        ' Each selected rule is copied over its seven columns to the end of the target set, then
        ' deleted from the shown set.
        For Each row As DataGridViewRow In dgvRules.SelectedRows
            Dim newrow As Data.DataRow = rulestable.NewRow
            newrow.Item(0) = row.Cells(0).Value
            newrow.Item(1) = row.Cells(1).Value
            newrow.Item(2) = row.Cells(2).Value
            newrow.Item(3) = row.Cells(3).Value
            newrow.Item(4) = row.Cells(4).Value
            newrow.Item(5) = row.Cells(5).Value
            newrow.Item(6) = row.Cells(6).Value
            rulestable.Rows.Add(newrow)
            row.DataBoundItem.Delete()
        Next
        TDialog.Show(RM.GetString("SelectedRowsMoved"), RM.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
