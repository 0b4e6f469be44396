<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEL1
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
        Me.lbWordlist = New System.Windows.Forms.ListBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnNewWord = New System.Windows.Forms.Button()
        Me.tbNewWord = New System.Windows.Forms.TextBox()
        Me.btnDeleteAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbWordlist
        '
        Me.lbWordlist.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbWordlist.FormattingEnabled = True
        Me.lbWordlist.ItemHeight = 20
        Me.lbWordlist.Location = New System.Drawing.Point(13, 13)
        Me.lbWordlist.Name = "lbWordlist"
        Me.lbWordlist.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbWordlist.Size = New System.Drawing.Size(168, 284)
        Me.lbWordlist.Sorted = True
        Me.lbWordlist.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(197, 13)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(128, 23)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(197, 274)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(128, 23)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Button2"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnNewWord
        '
        Me.btnNewWord.Location = New System.Drawing.Point(197, 104)
        Me.btnNewWord.Name = "btnNewWord"
        Me.btnNewWord.Size = New System.Drawing.Size(45, 23)
        Me.btnNewWord.TabIndex = 3
        Me.btnNewWord.Text = "<<<"
        Me.btnNewWord.UseVisualStyleBackColor = True
        '
        'tbNewWord
        '
        Me.tbNewWord.Location = New System.Drawing.Point(197, 78)
        Me.tbNewWord.Name = "tbNewWord"
        Me.tbNewWord.Size = New System.Drawing.Size(128, 20)
        Me.tbNewWord.TabIndex = 4
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Location = New System.Drawing.Point(197, 40)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(128, 23)
        Me.btnDeleteAll.TabIndex = 5
        Me.btnDeleteAll.Text = "Delete all"
        Me.btnDeleteAll.UseVisualStyleBackColor = True
        '
        'frmEL1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(340, 310)
        Me.Controls.Add(Me.btnDeleteAll)
        Me.Controls.Add(Me.tbNewWord)
        Me.Controls.Add(Me.btnNewWord)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lbWordlist)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmEL1"
        Me.ShowIcon = False
        Me.Text = "EL1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbWordlist As System.Windows.Forms.ListBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnNewWord As System.Windows.Forms.Button
    Friend WithEvents tbNewWord As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
End Class
