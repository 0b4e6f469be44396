<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVE1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVE1))
        Me.dgvRules = New System.Windows.Forms.DataGridView()
        Me.Wildcards = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Confirm = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CaseSens = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.WholeWord = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Search = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Replace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddRuleSet = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tbSymbol = New System.Windows.Forms.TextBox()
        Me.btnSC = New System.Windows.Forms.Button()
        Me.btnCS = New System.Windows.Forms.Button()
        Me.tbCode = New System.Windows.Forms.MaskedTextBox()
        Me.gbCodeHelper = New System.Windows.Forms.GroupBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.lbRulesets = New System.Windows.Forms.ListBox()
        Me.btnRuleSetLoad = New System.Windows.Forms.Button()
        Me.btnRuleSetUp = New System.Windows.Forms.Button()
        Me.btnRuleSetDown = New System.Windows.Forms.Button()
        Me.btnRuleDown = New System.Windows.Forms.Button()
        Me.btnRuleUp = New System.Windows.Forms.Button()
        Me.btnDelRuleSet = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnDelRows = New System.Windows.Forms.Button()
        Me.btnMove = New System.Windows.Forms.Button()
        CType(Me.dgvRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCodeHelper.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvRules
        '
        resources.ApplyResources(Me.dgvRules, "dgvRules")
        Me.dgvRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRules.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Wildcards, Me.Confirm, Me.CaseSens, Me.WholeWord, Me.Search, Me.Replace, Me.Description})
        Me.dgvRules.AllowUserToAddRows = False
        Me.dgvRules.Name = "dgvRules"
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
        'Confirm
        '
        Me.Confirm.DataPropertyName = "Permission"
        Me.Confirm.FalseValue = "False"
        resources.ApplyResources(Me.Confirm, "Confirm")
        Me.Confirm.IndeterminateValue = ""
        Me.Confirm.Name = "Confirm"
        Me.Confirm.TrueValue = "True"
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
        '
        'Replace
        '
        Me.Replace.DataPropertyName = "Replace"
        resources.ApplyResources(Me.Replace, "Replace")
        Me.Replace.Name = "Replace"
        '
        'Description
        '
        Me.Description.DataPropertyName = "Description"
        resources.ApplyResources(Me.Description, "Description")
        Me.Description.Name = "Description"
        '
        'btnAddRuleSet
        '
        Me.btnAddRuleSet.Image = My.Resources.Resources.InsertRule
        resources.ApplyResources(Me.btnAddRuleSet, "btnAddRuleSet")
        Me.btnAddRuleSet.Name = "btnAddRuleSet"
        Me.btnAddRuleSet.UseVisualStyleBackColor = True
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
        'lbRulesets
        '
        Me.lbRulesets.FormattingEnabled = True
        resources.ApplyResources(Me.lbRulesets, "lbRulesets")
        Me.lbRulesets.Name = "lbRulesets"
        '
        'btnRuleSetLoad
        '
        Me.btnRuleSetLoad.Image = My.Resources.Resources.Right
        resources.ApplyResources(Me.btnRuleSetLoad, "btnRuleSetLoad")
        Me.btnRuleSetLoad.Name = "btnRuleSetLoad"
        Me.btnRuleSetLoad.UseVisualStyleBackColor = True
        '
        'btnRuleSetUp
        '
        Me.btnRuleSetUp.Image = My.Resources.Resources.Up
        resources.ApplyResources(Me.btnRuleSetUp, "btnRuleSetUp")
        Me.btnRuleSetUp.Name = "btnRuleSetUp"
        Me.btnRuleSetUp.UseVisualStyleBackColor = True
        '
        'btnRuleSetDown
        '
        Me.btnRuleSetDown.Image = My.Resources.Resources.Down
        resources.ApplyResources(Me.btnRuleSetDown, "btnRuleSetDown")
        Me.btnRuleSetDown.Name = "btnRuleSetDown"
        Me.btnRuleSetDown.UseVisualStyleBackColor = True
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
        'btnDelRuleSet
        '
        Me.btnDelRuleSet.Image = My.Resources.Resources.DeleteRule
        resources.ApplyResources(Me.btnDelRuleSet, "btnDelRuleSet")
        Me.btnDelRuleSet.Name = "btnDelRuleSet"
        Me.btnDelRuleSet.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Save
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnDelRows
        '
        Me.btnDelRows.Image = My.Resources.Resources.DeleteRule
        resources.ApplyResources(Me.btnDelRows, "btnDelRows")
        Me.btnDelRows.Name = "btnDelRows"
        Me.btnDelRows.UseVisualStyleBackColor = True
        '
        'btnMove
        '
        Me.btnMove.Image = My.Resources.Resources.move_rows
        resources.ApplyResources(Me.btnMove, "btnMove")
        Me.btnMove.Name = "btnMove"
        Me.btnMove.UseVisualStyleBackColor = True
        '
        'frmVE1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ControlBox = False
        Me.Controls.Add(Me.btnMove)
        Me.Controls.Add(Me.btnDelRows)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDelRuleSet)
        Me.Controls.Add(Me.btnRuleDown)
        Me.Controls.Add(Me.btnRuleUp)
        Me.Controls.Add(Me.btnRuleSetDown)
        Me.Controls.Add(Me.btnRuleSetUp)
        Me.Controls.Add(Me.btnRuleSetLoad)
        Me.Controls.Add(Me.lbRulesets)
        Me.Controls.Add(Me.gbCodeHelper)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnAddRuleSet)
        Me.Controls.Add(Me.dgvRules)
        Me.Name = "frmVE1"
        Me.ShowIcon = False
        CType(Me.dgvRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCodeHelper.ResumeLayout(False)
        Me.gbCodeHelper.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvRules As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddRuleSet As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents tbSymbol As System.Windows.Forms.TextBox
    Friend WithEvents btnSC As System.Windows.Forms.Button
    Friend WithEvents btnCS As System.Windows.Forms.Button
    Friend WithEvents tbCode As System.Windows.Forms.MaskedTextBox
    Friend WithEvents gbCodeHelper As System.Windows.Forms.GroupBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lbRulesets As System.Windows.Forms.ListBox
    Friend WithEvents btnRuleSetLoad As System.Windows.Forms.Button
    Friend WithEvents btnRuleSetUp As System.Windows.Forms.Button
    Friend WithEvents btnRuleSetDown As System.Windows.Forms.Button
    Friend WithEvents btnRuleDown As System.Windows.Forms.Button
    Friend WithEvents btnRuleUp As System.Windows.Forms.Button
    Friend WithEvents btnDelRuleSet As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnDelRows As System.Windows.Forms.Button
    Friend WithEvents Wildcards As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Confirm As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CaseSens As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents WholeWord As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Search As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Replace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnMove As System.Windows.Forms.Button
End Class
