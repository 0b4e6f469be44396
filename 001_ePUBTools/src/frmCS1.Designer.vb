<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCS1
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
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lstWoord = New System.Windows.Forms.ListView()
        Me.Woord = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Aantal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbSuggestions = New System.Windows.Forms.ListBox()
        Me.tbManualCorrection = New System.Windows.Forms.TextBox()
        Me.lblSuggestion = New System.Windows.Forms.Label()
        Me.lblManCor = New System.Windows.Forms.Label()
        Me.btnIgnore = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnFindNext = New System.Windows.Forms.Button()
        Me.lblSpellingEngine = New System.Windows.Forms.Label()
        Me.cbAllWords = New System.Windows.Forms.CheckBox()
        Me.tbFilter = New System.Windows.Forms.TextBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.cbCaseSensitive = New System.Windows.Forms.CheckBox()
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.cbUserDic = New System.Windows.Forms.ComboBox()
        Me.lblUserDic = New System.Windows.Forms.Label()
        Me.btnEditIgnore = New System.Windows.Forms.Button()
        Me.btnAddToDic = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnReplace
        '
        Me.btnReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReplace.Enabled = False
        Me.btnReplace.Location = New System.Drawing.Point(250, 78)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(128, 23)
        Me.btnReplace.TabIndex = 1
        Me.btnReplace.Text = "Replace"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(250, 194)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(128, 23)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lstWoord
        '
        Me.lstWoord.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstWoord.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Woord, Me.Aantal})
        Me.lstWoord.HideSelection = False
        Me.lstWoord.Location = New System.Drawing.Point(13, 49)
        Me.lstWoord.MultiSelect = False
        Me.lstWoord.Name = "lstWoord"
        Me.lstWoord.Size = New System.Drawing.Size(220, 397)
        Me.lstWoord.TabIndex = 3
        Me.lstWoord.UseCompatibleStateImageBehavior = False
        Me.lstWoord.View = System.Windows.Forms.View.Details
        '
        'Woord
        '
        Me.Woord.Text = "Woord"
        Me.Woord.Width = 156
        '
        'lbSuggestions
        '
        Me.lbSuggestions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSuggestions.FormattingEnabled = True
        Me.lbSuggestions.Location = New System.Drawing.Point(249, 351)
        Me.lbSuggestions.Name = "lbSuggestions"
        Me.lbSuggestions.Size = New System.Drawing.Size(129, 95)
        Me.lbSuggestions.TabIndex = 4
        '
        'tbManualCorrection
        '
        Me.tbManualCorrection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbManualCorrection.Location = New System.Drawing.Point(249, 296)
        Me.tbManualCorrection.Name = "tbManualCorrection"
        Me.tbManualCorrection.Size = New System.Drawing.Size(129, 20)
        Me.tbManualCorrection.TabIndex = 5
        '
        'lblSuggestion
        '
        Me.lblSuggestion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSuggestion.AutoSize = True
        Me.lblSuggestion.Location = New System.Drawing.Point(246, 334)
        Me.lblSuggestion.Name = "lblSuggestion"
        Me.lblSuggestion.Size = New System.Drawing.Size(65, 13)
        Me.lblSuggestion.TabIndex = 6
        Me.lblSuggestion.Text = "Suggestions"
        '
        'lblManCor
        '
        Me.lblManCor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblManCor.AutoSize = True
        Me.lblManCor.Location = New System.Drawing.Point(246, 279)
        Me.lblManCor.Name = "lblManCor"
        Me.lblManCor.Size = New System.Drawing.Size(92, 13)
        Me.lblManCor.TabIndex = 7
        Me.lblManCor.Text = "Manual correction"
        '
        'btnIgnore
        '
        Me.btnIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnore.Enabled = False
        Me.btnIgnore.Location = New System.Drawing.Point(250, 165)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(88, 23)
        Me.btnIgnore.TabIndex = 8
        Me.btnIgnore.Text = "Ignore"
        Me.btnIgnore.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.AutoSize = True
        Me.btnRefresh.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRefresh.Image = My.Resources.Resources.Refresh
        Me.btnRefresh.Location = New System.Drawing.Point(296, 13)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(30, 30)
        Me.btnRefresh.TabIndex = 9
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnFindNext
        '
        Me.btnFindNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindNext.Enabled = False
        Me.btnFindNext.Location = New System.Drawing.Point(250, 49)
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.Size = New System.Drawing.Size(128, 23)
        Me.btnFindNext.TabIndex = 10
        Me.btnFindNext.Text = "Find Next"
        Me.btnFindNext.UseVisualStyleBackColor = True
        '
        'lblSpellingEngine
        '
        Me.lblSpellingEngine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSpellingEngine.AutoSize = True
        Me.lblSpellingEngine.Location = New System.Drawing.Point(249, 453)
        Me.lblSpellingEngine.Name = "lblSpellingEngine"
        Me.lblSpellingEngine.Size = New System.Drawing.Size(39, 13)
        Me.lblSpellingEngine.TabIndex = 11
        Me.lblSpellingEngine.Text = "Label1"
        '
        'cbAllWords
        '
        Me.cbAllWords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbAllWords.AutoSize = True
        Me.cbAllWords.Location = New System.Drawing.Point(13, 453)
        Me.cbAllWords.Name = "cbAllWords"
        Me.cbAllWords.Size = New System.Drawing.Size(81, 17)
        Me.cbAllWords.TabIndex = 12
        Me.cbAllWords.Text = "CheckBox1"
        Me.cbAllWords.UseVisualStyleBackColor = True
        '
        'tbFilter
        '
        Me.tbFilter.Location = New System.Drawing.Point(68, 19)
        Me.tbFilter.Name = "tbFilter"
        Me.tbFilter.Size = New System.Drawing.Size(165, 20)
        Me.tbFilter.TabIndex = 13
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(10, 22)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(39, 13)
        Me.lblFilter.TabIndex = 14
        Me.lblFilter.Text = "Label1"
        '
        'cbCaseSensitive
        '
        Me.cbCaseSensitive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbCaseSensitive.AutoSize = True
        Me.cbCaseSensitive.Location = New System.Drawing.Point(118, 453)
        Me.cbCaseSensitive.Name = "cbCaseSensitive"
        Me.cbCaseSensitive.Size = New System.Drawing.Size(81, 17)
        Me.cbCaseSensitive.TabIndex = 15
        Me.cbCaseSensitive.Text = "CheckBox1"
        Me.cbCaseSensitive.UseVisualStyleBackColor = True
        '
        'btnUndo
        '
        Me.btnUndo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUndo.Enabled = False
        Me.btnUndo.Location = New System.Drawing.Point(250, 107)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(128, 23)
        Me.btnUndo.TabIndex = 16
        Me.btnUndo.Text = "Undo"
        Me.btnUndo.UseVisualStyleBackColor = True
        '
        'cbUserDic
        '
        Me.cbUserDic.FormattingEnabled = True
        Me.cbUserDic.Location = New System.Drawing.Point(249, 243)
        Me.cbUserDic.Name = "cbUserDic"
        Me.cbUserDic.Size = New System.Drawing.Size(129, 21)
        Me.cbUserDic.TabIndex = 17
        '
        'lblUserDic
        '
        Me.lblUserDic.AutoSize = True
        Me.lblUserDic.Location = New System.Drawing.Point(249, 224)
        Me.lblUserDic.Name = "lblUserDic"
        Me.lblUserDic.Size = New System.Drawing.Size(79, 13)
        Me.lblUserDic.TabIndex = 18
        Me.lblUserDic.Text = "User Dictionary"
        '
        'btnEditIgnore
        '
        Me.btnEditIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditIgnore.Enabled = False
        Me.btnEditIgnore.Image = My.Resources.Resources.edit
        Me.btnEditIgnore.Location = New System.Drawing.Point(344, 165)
        Me.btnEditIgnore.Name = "btnEditIgnore"
        Me.btnEditIgnore.Size = New System.Drawing.Size(34, 23)
        Me.btnEditIgnore.TabIndex = 19
        Me.btnEditIgnore.UseVisualStyleBackColor = True
        '
        'btnAddToDic
        '
        Me.btnAddToDic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddToDic.Location = New System.Drawing.Point(250, 136)
        Me.btnAddToDic.Name = "btnAddToDic"
        Me.btnAddToDic.Size = New System.Drawing.Size(128, 23)
        Me.btnAddToDic.TabIndex = 20
        Me.btnAddToDic.Text = "Add to Dictionary"
        Me.btnAddToDic.UseVisualStyleBackColor = True
        '
        'frmCS1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(390, 472)
        Me.Controls.Add(Me.btnAddToDic)
        Me.Controls.Add(Me.btnEditIgnore)
        Me.Controls.Add(Me.lblUserDic)
        Me.Controls.Add(Me.cbUserDic)
        Me.Controls.Add(Me.btnUndo)
        Me.Controls.Add(Me.cbCaseSensitive)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.tbFilter)
        Me.Controls.Add(Me.cbAllWords)
        Me.Controls.Add(Me.lblSpellingEngine)
        Me.Controls.Add(Me.btnFindNext)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnIgnore)
        Me.Controls.Add(Me.lblManCor)
        Me.Controls.Add(Me.lblSuggestion)
        Me.Controls.Add(Me.tbManualCorrection)
        Me.Controls.Add(Me.lbSuggestions)
        Me.Controls.Add(Me.lstWoord)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnReplace)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCS1"
        Me.ShowIcon = False
        Me.Text = "spellcheck"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lstWoord As System.Windows.Forms.ListView
    Friend WithEvents Woord As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbSuggestions As System.Windows.Forms.ListBox
    Friend WithEvents tbManualCorrection As System.Windows.Forms.TextBox
    Friend WithEvents lblSuggestion As System.Windows.Forms.Label
    Friend WithEvents lblManCor As System.Windows.Forms.Label
    Friend WithEvents btnIgnore As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Aantal As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnFindNext As System.Windows.Forms.Button
    Friend WithEvents lblSpellingEngine As System.Windows.Forms.Label
    Friend WithEvents cbAllWords As System.Windows.Forms.CheckBox
    Friend WithEvents tbFilter As System.Windows.Forms.TextBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents cbCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents cbUserDic As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserDic As System.Windows.Forms.Label
    Friend WithEvents btnEditIgnore As System.Windows.Forms.Button
    Friend WithEvents btnAddToDic As System.Windows.Forms.Button
End Class
