' A Windows Forms editor for mark rules. On load it copies the file set through FileName over
' xmlMarkFile (when that file exists), reads xmlMarkFile into TempMarkRules and binds the first
' table to dgvRules. The user edits, deletes, reorders and sorts rows in that bound table, while
' AddBlankRule keeps one empty rule at the end. Save drops rules without a Search value, waits up
' to about a second for both files to be free, writes the DataSet to both paths and stores the new
' CRC32 hash in the config. FileName must be set before the form loads, since Load and Save both
' read _filename.
Imports Dordara
Imports Dordara.TorviZo
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.IO
Imports Dordara.TorviZo.OperationsIO
Imports Dordara.TorviZo.Logging
Imports Dordara.TorviZo.ConfigFile
Public Class frmME1
    ''' <summary>
    ''' Looks up localized dialog texts from the "ePUBTools.stringcol" resources, in the UI culture
    ''' chosen in New.
    ''' </summary>
    Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmME1).Assembly)

    ''' <summary>
    ''' Path of the user's mark rule file: Load copies from it and Save writes back to it.
    ''' </summary>
    Public WriteOnly Property FileName() As String
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property

    Private Entities(0, 1) As String
    Private DocOpen As Boolean = False
    Private EditTable As String
    ''' <summary>
    ''' The rules as read from xmlMarkFile; table 0 is what the grid shows, and Save writes the
    ''' whole DataSet.
    ''' </summary>
    Private TempMarkRules As DataSet
    ''' <summary>
    ''' Table index used by moving and sorting; it is never changed here, so it names the same table
    ''' the grid is bound to.
    ''' </summary>
    Private ActiveTable As Integer = 0
    ''' <summary>
    ''' Direction the next sort click applies: the click sorts in this direction, then flips it and
    ''' shows the icon for the other one.
    ''' </summary>
    Private SortOrder As String = "ASC"
    Private _filename As String

    ''' <summary>
    ''' The config is read and the UI culture set before InitializeComponent, so the form's
    ''' localized resources load in the chosen language.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Call ConfigOpt.Initialize(cfgFileName)

        If Not ConfigOpt.GetString("UILang") = "default" Then
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Setting DataSource raises DataSourceChanged, which also runs AddBlankRule.
    ''' </summary>
    Public Sub get_table()
        dgvRules.AutoResizeColumns()
        dgvRules.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        dgvRules.DataSource = TempMarkRules.Tables(0)
        'If no rows are in the table, add a row to offer a blank line
        If dgvRules.Rows.Count = 0 Then dgvRules.Rows.Add(1)
    End Sub

    ''' <summary>
    ''' The form closes only when both writes and the hash update succeed; on any failure it stays
    ''' open with the edits kept.
    ''' </summary>
    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        ' Select returns an array first, so rows can be removed while walking it; this leaves out
        ' the trailing blank rule and any other rule with no Search text.
        Array.ForEach(TempMarkRules.Tables(0).Select("Search IS NULL"), AddressOf TempMarkRules.Tables(0).Rows.Remove)
        Try
            LogAppEvent("Creating XML Mark Rule file")
            Dim counter As Integer = 0
            ' Polls every 100 ms; after 10 waits (about one second) it gives up and returns
            ' without writing anything.
            Do While FileInUse(xmlMarkFile) Or FileInUse(_filename)
                If counter < 10 Then
                    Threading.Thread.Sleep(100)
                    counter = counter + 1
                Else
                    LogAppEvent("Saving mark file failed. File is locked, even after 1 second. Please try again later or release lock.")
                    TDialog.TDialog.Show(RM.GetString("MarkSaveFailed") & "file is locked. Try again later or release lock.", RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Loop

            ' The hash below is taken from _filename, so it reflects the content just written.
            TempMarkRules.WriteXml(_filename)
            TempMarkRules.WriteXml(xmlMarkFile)
            'update CRC32-hash in config-file, and in the settings that Settings saves on exit
            SettingsDialog.CRC32hashMark = Encryption.CRC32_hash(_filename)
            ConfigOpt.SetString("CRC32hashMark", SettingsDialog.CRC32hashMark)
            ConfigOpt.Store()
            LogAppEvent("Created XML Mark Rule file successfully")
        Catch ex As Exception
            LogAppEvent("Error writing MarkFile. Error: " & ex.Message)
            TDialog.TDialog.Show(RM.GetString("MarkSaveFailed") & ex.Message, RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub btnSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSC.Click
        ' Asc uses only the first character, padded to four digits: "A" gives 65 and shows "0065".
        tbCode.Text = Format(Asc(tbSymbol.Text), "0000")
    End Sub

    Private Sub btnCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCS.Click
        Dim tempcode As Integer
        ' The code is padded to four digits even when it is out of range; "65" becomes "0065" and,
        ' being within 32..254, shows "A".
        tempcode = CInt(tbCode.Text)
        tbCode.Text = Format(tempcode, "0000")
        If tempcode < 255 And tempcode > 31 Then
            tbSymbol.Text = Chr(tbCode.Text)
        Else
            TDialog.TDialog.Show(RM.GetString("codebetween"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' The copy is inserted before the original is removed, so a downward move lands one place
    ''' above ToIndex: for rows A,B,C, moving 0 to 2 gives B,A,C. No index is checked.
    ''' </summary>
    Public Sub DTMoveRow(ByRef dt As DataTable, ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        'copy the row from its original position
        Dim dr As DataRow = dt.Rows(FromIndex)

        'Create a target row for the target position
        Dim newRow As DataRow = dt.NewRow
        newRow.ItemArray = dr.ItemArray

        'insert the target row
        dt.Rows.InsertAt(newRow, ToIndex)

        'Delete the original row
        dt.Rows.Remove(dr)
    End Sub

    ''' <summary>
    ''' Exchanges both columns of two rows of a two-column array in place.
    ''' </summary>
    Public Sub Swap(ByRef swapArray As String(,), ByVal first As Integer, ByVal second As Integer)
        Dim tempArray(0, 1) As String
        tempArray(0, 0) = swapArray(first, 0)
        tempArray(0, 1) = swapArray(first, 1)

        swapArray(first, 0) = swapArray(second, 0)
        swapArray(first, 1) = swapArray(second, 1)

        swapArray(second, 0) = tempArray(0, 0)
        swapArray(second, 1) = tempArray(0, 1)
    End Sub

    Private Sub RuleUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleUp.Click
        ' From the top row, the target index is -1, so DataTableMoveRow leaves the table unchanged
        ' and the first row stays current.
        Dim rownum As Integer = dgvRules.CurrentCell.RowIndex
        ' The current cell leaves the moving row first: under Mono a grid whose current row is
        ' removed moves it onto the new row and starts a new rule there.
        dgvRules.CurrentCell = dgvRules(0, Math.Max(rownum - 1, 0))
        DataTableMoveRow(TempMarkRules.Tables(ActiveTable), rownum, rownum - 1)
        dgvRules.ClearSelection()
        If rownum - 1 >= 0 Then
            dgvRules.CurrentCell = dgvRules(0, rownum - 1)
        Else
            dgvRules.CurrentCell = dgvRules(0, rownum)
        End If
    End Sub

    Private Sub RuleDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuleDown.Click
        Dim rownum As Integer = dgvRules.CurrentCell.RowIndex
        ' ToIndex is rownum + 2 because the copy goes in before the original is removed: with four
        ' rows, moving row 1 inserts at 3, removes index 1, and the rule ends at index 2. From the
        ' last row the target exceeds Rows.Count and nothing moves.
        DataTableMoveRow(TempMarkRules.Tables(ActiveTable), rownum, rownum + 2)
        dgvRules.ClearSelection()
        ' Rows.Count includes the blank rule, which is a real DataRow.
        If rownum + 2 <= TempMarkRules.Tables(ActiveTable).Rows.Count Then
            dgvRules.CurrentCell = dgvRules(0, rownum + 1)
        Else
            dgvRules.CurrentCell = dgvRules(0, rownum)
        End If
    End Sub

    ''' <summary>
    ''' Builds an array one row shorter, copying rows before and after the removed one: for three
    ''' rows and row 1, old rows 0 and 2 become rows 0 and 1.
    ''' </summary>
    Public Sub RemoveRow(ByRef swapArray As String(,), ByVal row As Integer)
        Dim length As Integer = swapArray.GetLength(0)
        Dim tempArray(length - 2, 1) As String
        For i As Integer = 0 To length - 1
            If i < row Then
                tempArray(i, 0) = swapArray(i, 0)
                tempArray(i, 1) = swapArray(i, 1)
            End If
            If i > row Then
                tempArray(i - 1, 0) = swapArray(i, 0)
                tempArray(i - 1, 1) = swapArray(i, 1)
            End If
        Next
        swapArray = New String(length - 2, 1) {}
        swapArray = tempArray
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'center Form onscreen
        Dim rect As Rectangle = Screen.FromControl(Me).WorkingArea
        ' Centres on the working area: a 1000-pixel-high area and a 400-pixel form give Top = area
        ' top + 300.
        Me.Top = rect.Top + CInt(rect.Height / 2 - Me.Height / 2)
        Me.Left = rect.Left + CInt(rect.Width / 2 - Me.Width / 2)

        Call ConfigOpt.Initialize(cfgFileName)

        LogAppEvent("Starting Mark file editor")

        'check if xml markfile exists
        LogAppEvent("Checking existence of XML Mark file")
        ' When _filename is absent, the editor works on whatever xmlMarkFile already holds.
        If File.Exists(_filename) Then
            'compare hash of current file with stored hash of previous copied file
            Dim currhash As String = Encryption.CRC32_hash(_filename)
            ' The hash stored at the last save is handed to vervang.VervangHash.
            vervang.VervangHash = ConfigOpt.GetString("CRC32hashMark")

            'create copy of Mark file (if it is a new one, the previous one is still used!)
            Try
                File.Copy(_filename, xmlMarkFile, True)
            Catch ex As Exception
                Logging.LogAppEvent("Error copying mark file. Message: " & ex.Message)
                TDialog.TDialog.Show(RM.GetString("CopyError") & ex.Message, RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Closing here happens before TempMarkRules is loaded, so the grid is never bound.
                Me.Close()
                Exit Sub
            End Try
        End If

        ' ReadXml builds the tables and columns from the file, including the Search column that
        ' Save and AddBlankRule rely on.
        TempMarkRules = New DataSet("MarkRules")
        TempMarkRules.ReadXml(xmlMarkFile)

        Call get_table()

    End Sub

    ''' <summary>
    ''' Nothing is written here; only Save touches the rule files, so edits are discarded.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnDelRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRows.Click
        If dgvRules.SelectedRows.Count > 0 Then
            ' Each selected grid row is bound to a DataRowView; Delete marks its DataRow as
            ' deleted, and the row drops out of the grid.
            For Each r As Object In dgvRules.SelectedRows
                r.DataBoundItem.Delete()
            Next
        Else
            TDialog.TDialog.Show(RM.GetString("NoSelectedRows"), RM.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same move as DTMoveRow, but only for a ToIndex from 0 to Rows.Count; any other target leaves
    ''' the table unchanged. FromIndex is not checked.
    ''' </summary>
    Public Sub DataTableMoveRow(ByRef dt As DataTable, ByVal FromIndex As Integer, ByVal ToIndex As Integer)
        If ToIndex >= 0 And ToIndex <= dt.Rows.Count Then
            'copy the row from its original position
            Dim dr As DataRow = dt.Rows(FromIndex)

            'Create a target row for the target position
            Dim newRow As DataRow = dt.NewRow
            newRow.ItemArray = dr.ItemArray

            'insert the target row
            dt.Rows.InsertAt(newRow, ToIndex)

            'Delete the original row
            dt.Rows.Remove(dr)
        End If
    End Sub

#Region "DataGridView rowValidation Events"
    Private Sub dgvRules_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvRules.RowValidating
        'give bool and int values to the variables
        Dim rowno As Integer = e.RowIndex
        ' The first row is never rewritten. For other rows, the formatted values of the three
        ' check-box columns and Search are stored back as cell values, but only once Search holds
        ' a value.
        Dim rowcount As Integer = dgvRules.Rows.Count

        If rowno = 0 Then
            Exit Sub
        Else
            'copy the values to variables
            Dim Wildcards As Boolean = dgvRules.Rows(rowno).Cells(0).FormattedValue
            Dim CaseSens As Boolean = dgvRules.Rows(rowno).Cells(1).FormattedValue
            Dim WholeWord As Boolean = dgvRules.Rows(rowno).Cells(2).FormattedValue
            Dim Search As String = dgvRules.Rows(rowno).Cells(3).FormattedValue

            'first write actions so that no errors occur because no new row has been initiated.  
            If Not IsDBNull(dgvRules.Rows(rowno).Cells(3).Value) Then
                dgvRules.Rows(rowno).Cells(0).Value = Wildcards
                dgvRules.Rows(rowno).Cells(1).Value = CaseSens
                dgvRules.Rows(rowno).Cells(2).Value = WholeWord
                dgvRules.Rows(rowno).Cells(3).Value = Search
            End If
        End If
    End Sub

    Private Sub dgvRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvRules.MouseDown
        ' Once Tab has left the grid from a cell being edited, Mono's grid takes the keys again only when focused.
        dgvRules.Focus()
    End Sub

    ''' <summary>
    ''' BeginInvoke defers AddBlankRule until the grid has finished its end-of-edit handling, so the
    ''' committed value is in the table when it is checked.
    ''' </summary>
    Private Sub dgvRules_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvRules.CellEndEdit
        BeginInvoke(New MethodInvoker(AddressOf AddBlankRule))
    End Sub

    ''' <summary>
    ''' As in frmVE1: a blank rule at the end of the table stands in for the grid's own new row,
    ''' which Mono's grid drops, and a new one follows once it is filled in. Save leaves it out.
    ''' </summary>
    Private Sub AddBlankRule() Handles dgvRules.DataSourceChanged
        Dim rules As DataTable = dgvRules.DataSource
        ' Commits the pending row edit first, so a Search value just typed is already visible in
        ' the view.
        BindingContext(rules).EndCurrentEdit()
        Dim shown As DataView = rules.DefaultView
        ' A new rule gets False in its first three columns and a null Search. It is added only
        ' when the view is empty or its last row has a Search value, so at most one blank rule
        ' trails.
        If shown.Count = 0 OrElse Not IsDBNull(shown(shown.Count - 1)("Search")) Then rules.Rows.Add(False, False, False)
    End Sub
#End Region

    Private Sub btnSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSort.Click
        If SortOrder = "ASC" Then
            SortOrder = "DESC"
            btnSort.Image = My.Resources.sort_descend
            SortDataTable(TempMarkRules.Tables(ActiveTable), "Search", "ASC")
        Else
            SortOrder = "ASC"
            btnSort.Image = My.Resources.sort_ascend
            SortDataTable(TempMarkRules.Tables(ActiveTable), "Search", "DESC")
        End If
    End Sub

    ''' <summary>
    ''' The rows are reloaded into the same DataTable object rather than a new one, so the grid
    ''' binding and TempMarkRules keep pointing at it.
    ''' </summary>
    Private Sub SortDataTable(ByRef OrgTable As DataTable, ByVal column As String, ByVal order As String)
        Dim rows As DataRow()
        Dim tempDT As New DataTable()
        tempDT = OrgTable.Copy()
        OrgTable.Clear()
        ' The sort string is the column name and direction, for example "Search ASC"; the empty
        ' filter keeps every copied row.
        rows = tempDT.Select("", column & " " & order)
        ' Notifications, index upkeep and constraints are suspended while the sorted rows are
        ' imported, then restored by EndLoadData.
        OrgTable.BeginLoadData()
        For Each r As DataRow In rows
            OrgTable.ImportRow(r)
        Next
        OrgTable.EndLoadData()
    End Sub
End Class
