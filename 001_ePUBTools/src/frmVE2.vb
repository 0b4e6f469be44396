' A dialog that lets the user pick one row of a caller-supplied DataTable and reports the choice
' through SelectedTable. The caller must set Tables before the form loads, because Load binds the
' combo box to it. OK stores the selected row's first-column value and Cancel stores the literal
' "cancel", so the caller reads SelectedTable after the form closes.
Imports System.Resources

Public Class frmVE2
    Private _selectedtable As String
    Private _tables As DataTable
    Public Property SelectedTable() As String
        Get
            Return _selectedtable
        End Get
        Set(ByVal value As String)
            _selectedtable = value
        End Set
    End Property

    Public Property Tables() As DataTable
        Get
            Return _tables
        End Get
        Set(ByVal value As DataTable)
            _tables = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        _selectedtable = CStr(Me.cbTables.SelectedValue)
        Me.Close()
    End Sub

    Private Sub frmVE2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rm As ResourceManager
        rm = New ResourceManager("ePUBTools.stringcol", GetType(frmVE2).Assembly)
        Me.btnOK.Text = rm.GetString("btnOK")
        Me.btnCancel.Text = rm.GetString("btnCancel")
        Me.cbTables.DataSource = Me.Tables
        ' Column 1 supplies the visible text and column 0 the returned value, so Tables needs at
        ' least two columns or Columns(1) throws.
        Me.cbTables.DisplayMember = Tables.Columns(1).ToString
        Me.cbTables.ValueMember = Tables.Columns(0).ToString
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _selectedtable = "cancel"
        Me.Close()
    End Sub
End Class
