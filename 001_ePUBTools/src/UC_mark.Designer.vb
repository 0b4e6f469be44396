<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_mark
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnEditDoc = New System.Windows.Forms.Button()
        Me.lblMarkTag = New System.Windows.Forms.Label()
        Me.tbMarkTag = New System.Windows.Forms.TextBox()
        Me.btnMarkColor = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbMarkFiles = New System.Windows.Forms.ListBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lblMark = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEditDoc
        '
        Me.btnEditDoc.Image = My.Resources.Resources.edit
        Me.btnEditDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEditDoc.Location = New System.Drawing.Point(353, 93)
        Me.btnEditDoc.Name = "btnEditDoc"
        Me.btnEditDoc.Size = New System.Drawing.Size(35, 32)
        Me.btnEditDoc.TabIndex = 22
        Me.btnEditDoc.UseVisualStyleBackColor = True
        '
        'lblMarkTag
        '
        Me.lblMarkTag.AutoSize = True
        Me.lblMarkTag.Location = New System.Drawing.Point(12, 205)
        Me.lblMarkTag.Name = "lblMarkTag"
        Me.lblMarkTag.Size = New System.Drawing.Size(39, 13)
        Me.lblMarkTag.TabIndex = 23
        Me.lblMarkTag.Text = "Label1"
        '
        'tbMarkTag
        '
        Me.tbMarkTag.Location = New System.Drawing.Point(90, 202)
        Me.tbMarkTag.Name = "tbMarkTag"
        Me.tbMarkTag.Size = New System.Drawing.Size(100, 20)
        Me.tbMarkTag.TabIndex = 24
        '
        'btnMarkColor
        '
        Me.btnMarkColor.Location = New System.Drawing.Point(209, 200)
        Me.btnMarkColor.Name = "btnMarkColor"
        Me.btnMarkColor.Size = New System.Drawing.Size(75, 23)
        Me.btnMarkColor.TabIndex = 25
        Me.btnMarkColor.Text = "Button1"
        Me.btnMarkColor.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(302, 202)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(27, 20)
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        '
        'lbMarkFiles
        '
        Me.lbMarkFiles.FormattingEnabled = True
        Me.lbMarkFiles.Location = New System.Drawing.Point(15, 36)
        Me.lbMarkFiles.Name = "lbMarkFiles"
        Me.lbMarkFiles.Size = New System.Drawing.Size(332, 147)
        Me.lbMarkFiles.TabIndex = 27
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.InsertRule
        Me.btnAdd.Location = New System.Drawing.Point(353, 36)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(35, 35)
        Me.btnAdd.TabIndex = 28
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Image = My.Resources.Resources.DeleteRule
        Me.btnRemove.Location = New System.Drawing.Point(353, 148)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(35, 35)
        Me.btnRemove.TabIndex = 29
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'lblMark
        '
        Me.lblMark.AutoSize = True
        Me.lblMark.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMark.Location = New System.Drawing.Point(12, 11)
        Me.lblMark.Name = "lblMark"
        Me.lblMark.Size = New System.Drawing.Size(130, 13)
        Me.lblMark.TabIndex = 21
        Me.lblMark.Text = "Document with Mark rules"
        '
        'UC_mark
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lbMarkFiles)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnMarkColor)
        Me.Controls.Add(Me.tbMarkTag)
        Me.Controls.Add(Me.lblMarkTag)
        Me.Controls.Add(Me.btnEditDoc)
        Me.Controls.Add(Me.lblMark)
        Me.Name = "UC_mark"
        Me.Size = New System.Drawing.Size(407, 248)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents btnEditDoc As System.Windows.Forms.Button
    Friend WithEvents lblMarkTag As System.Windows.Forms.Label
    Friend WithEvents tbMarkTag As System.Windows.Forms.TextBox
    Friend WithEvents btnMarkColor As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbMarkFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lblMark As System.Windows.Forms.Label

End Class
