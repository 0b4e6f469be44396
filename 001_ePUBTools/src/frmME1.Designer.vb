<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmME1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmME1))
        Me.dgvRules = New System.Windows.Forms.DataGridView()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tbSymbol = New System.Windows.Forms.TextBox()
        Me.btnSC = New System.Windows.Forms.Button()
        Me.btnCS = New System.Windows.Forms.Button()
        Me.tbCode = New System.Windows.Forms.MaskedTextBox()
        Me.gbCodeHelper = New System.Windows.Forms.GroupBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.btnRuleDown = New System.Windows.Forms.Button()
        Me.btnRuleUp = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnDelRows = New System.Windows.Forms.Button()
        Me.btnSort = New System.Windows.Forms.Button()
        Me.Wildcards = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CaseSens = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.WholeWord = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Search = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCodeHelper.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvRules
        '
        resources.ApplyResources(Me.dgvRules, "dgvRules")
        Me.dgvRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRules.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Wildcards, Me.CaseSens, Me.WholeWord, Me.Search})
        Me.dgvRules.AllowUserToAddRows = False
        Me.dgvRules.Name = "dgvRules"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'tbSymbol
        '
        resources.ApplyResources(Me.tbSymbol, "tbSymbol")
        Me.tbSymbol.Name = "tbSymbol"
        '
        'btnSC
        '
        Me.btnSC.Image = My.Resources.Resources.Right
        resources.ApplyResources(Me.btnSC, "btnSC")
        Me.btnSC.Name = "btnSC"
        Me.btnSC.UseVisualStyleBackColor = True
        '
        'btnCS
        '
        Me.btnCS.Image = My.Resources.Resources.Left
        resources.ApplyResources(Me.btnCS, "btnCS")
        Me.btnCS.Name = "btnCS"
        Me.btnCS.UseVisualStyleBackColor = True
        '
        'tbCode
        '
        resources.ApplyResources(Me.tbCode, "tbCode")
        Me.tbCode.Name = "tbCode"
        '
        'gbCodeHelper
        '
        Me.gbCodeHelper.Controls.Add(Me.lblCode)
        Me.gbCodeHelper.Controls.Add(Me.lblSymbol)
        Me.gbCodeHelper.Controls.Add(Me.tbCode)
        Me.gbCodeHelper.Controls.Add(Me.tbSymbol)
        Me.gbCodeHelper.Controls.Add(Me.btnCS)
        Me.gbCodeHelper.Controls.Add(Me.btnSC)
        resources.ApplyResources(Me.gbCodeHelper, "gbCodeHelper")
        Me.gbCodeHelper.Name = "gbCodeHelper"
        Me.gbCodeHelper.TabStop = False
        '
        'lblCode
        '
        resources.ApplyResources(Me.lblCode, "lblCode")
        Me.lblCode.Name = "lblCode"
        '
        'lblSymbol
        '
        resources.ApplyResources(Me.lblSymbol, "lblSymbol")
        Me.lblSymbol.Name = "lblSymbol"
        '
        'btnRuleDown
        '
        Me.btnRuleDown.Image = My.Resources.Resources.Down
        resources.ApplyResources(Me.btnRuleDown, "btnRuleDown")
        Me.btnRuleDown.Name = "btnRuleDown"
        Me.btnRuleDown.UseVisualStyleBackColor = True
        '
        'btnRuleUp
        '
        resources.ApplyResources(Me.btnRuleUp, "btnRuleUp")
        Me.btnRuleUp.Image = My.Resources.Resources.Up
        Me.btnRuleUp.Name = "btnRuleUp"
        Me.btnRuleUp.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDelRows
        '
        Me.btnDelRows.Image = My.Resources.Resources.DeleteRule
        resources.ApplyResources(Me.btnDelRows, "btnDelRows")
        Me.btnDelRows.Name = "btnDelRows"
        Me.btnDelRows.UseVisualStyleBackColor = True
        '
        'btnSort
        '
        Me.btnSort.Image = My.Resources.Resources.sort_ascend
        resources.ApplyResources(Me.btnSort, "btnSort")
        Me.btnSort.Name = "btnSort"
        Me.btnSort.UseVisualStyleBackColor = True
        '
        'Wildcards
        '
        Me.Wildcards.DataPropertyName = "Wildcards"
        Me.Wildcards.FalseValue = "False"
        resources.ApplyResources(Me.Wildcards, "Wildcards")
        Me.Wildcards.IndeterminateValue = ""
        Me.Wildcards.Name = "Wildcards"
        Me.Wildcards.TrueValue = "True"
        '
        'CaseSens
        '
        Me.CaseSens.DataPropertyName = "CaseSensitive"
        Me.CaseSens.FalseValue = "False"
        resources.ApplyResources(Me.CaseSens, "CaseSens")
        Me.CaseSens.IndeterminateValue = ""
        Me.CaseSens.Name = "CaseSens"
        Me.CaseSens.TrueValue = "True"
        '
        'WholeWord
        '
        Me.WholeWord.DataPropertyName = "WholeWord"
        Me.WholeWord.FalseValue = "False"
        resources.ApplyResources(Me.WholeWord, "WholeWord")
        Me.WholeWord.IndeterminateValue = ""
        Me.WholeWord.Name = "WholeWord"
        Me.WholeWord.TrueValue = "True"
        '
        'Search
        '
        Me.Search.DataPropertyName = "Search"
        resources.ApplyResources(Me.Search, "Search")
        Me.Search.Name = "Search"
        Me.Search.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'frmME1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSort)
        Me.Controls.Add(Me.btnDelRows)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRuleDown)
        Me.Controls.Add(Me.btnRuleUp)
        Me.Controls.Add(Me.gbCodeHelper)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgvRules)
        Me.Name = "frmME1"
        Me.ShowIcon = False
        CType(Me.dgvRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCodeHelper.ResumeLayout(False)
        Me.gbCodeHelper.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvRules As System.Windows.Forms.DataGridView
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents tbSymbol As System.Windows.Forms.TextBox
    Friend WithEvents btnSC As System.Windows.Forms.Button
    Friend WithEvents btnCS As System.Windows.Forms.Button
    Friend WithEvents tbCode As System.Windows.Forms.MaskedTextBox
    Friend WithEvents gbCodeHelper As System.Windows.Forms.GroupBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents btnRuleDown As System.Windows.Forms.Button
    Friend WithEvents btnRuleUp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDelRows As System.Windows.Forms.Button
    Friend WithEvents btnSort As System.Windows.Forms.Button
    Friend WithEvents Wildcards As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CaseSens As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents WholeWord As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Search As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
