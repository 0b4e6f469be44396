<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACD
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
        Me.rbWord = New System.Windows.Forms.RadioButton()
        Me.rbHunspell = New System.Windows.Forms.RadioButton()
        Me.tbCustomDicName = New System.Windows.Forms.TextBox()
        Me.btnCreateCustomDic = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rbWord
        '
        Me.rbWord.AutoSize = True
        Me.rbWord.Checked = True
        Me.rbWord.Location = New System.Drawing.Point(12, 48)
        Me.rbWord.Name = "rbWord"
        Me.rbWord.Size = New System.Drawing.Size(51, 17)
        Me.rbWord.TabIndex = 0
        Me.rbWord.TabStop = True
        Me.rbWord.Text = "Word"
        Me.rbWord.UseVisualStyleBackColor = True
        '
        'rbHunspell
        '
        Me.rbHunspell.AutoSize = True
        Me.rbHunspell.Location = New System.Drawing.Point(12, 71)
        Me.rbHunspell.Name = "rbHunspell"
        Me.rbHunspell.Size = New System.Drawing.Size(66, 17)
        Me.rbHunspell.TabIndex = 1
        Me.rbHunspell.TabStop = True
        Me.rbHunspell.Text = "Hunspell"
        Me.rbHunspell.UseVisualStyleBackColor = True
        '
        'tbCustomDicName
        '
        Me.tbCustomDicName.Location = New System.Drawing.Point(12, 12)
        Me.tbCustomDicName.Name = "tbCustomDicName"
        Me.tbCustomDicName.Size = New System.Drawing.Size(191, 20)
        Me.tbCustomDicName.TabIndex = 2
        '
        'btnCreateCustomDic
        '
        Me.btnCreateCustomDic.Location = New System.Drawing.Point(12, 95)
        Me.btnCreateCustomDic.Name = "btnCreateCustomDic"
        Me.btnCreateCustomDic.Size = New System.Drawing.Size(191, 23)
        Me.btnCreateCustomDic.TabIndex = 3
        Me.btnCreateCustomDic.Text = "Create Dictionary"
        Me.btnCreateCustomDic.UseVisualStyleBackColor = True
        '
        'frmACD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(215, 138)
        Me.Controls.Add(Me.btnCreateCustomDic)
        Me.Controls.Add(Me.tbCustomDicName)
        Me.Controls.Add(Me.rbHunspell)
        Me.Controls.Add(Me.rbWord)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmACD"
        Me.ShowIcon = False
        Me.Text = "ACD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbWord As System.Windows.Forms.RadioButton
    Friend WithEvents rbHunspell As System.Windows.Forms.RadioButton
    Friend WithEvents tbCustomDicName As System.Windows.Forms.TextBox
    Friend WithEvents btnCreateCustomDic As System.Windows.Forms.Button
End Class
