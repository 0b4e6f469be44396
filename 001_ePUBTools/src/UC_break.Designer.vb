<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_break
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
        Me.gbInsBreak = New System.Windows.Forms.GroupBox()
        Me.rbAfter = New System.Windows.Forms.RadioButton()
        Me.rbBefore = New System.Windows.Forms.RadioButton()
        Me.tbSplitMarker = New System.Windows.Forms.TextBox()
        Me.tbTag = New System.Windows.Forms.TextBox()
        Me.lblChapBreak = New System.Windows.Forms.Label()
        Me.lblScBreak = New System.Windows.Forms.Label()
        Me.gbInsBreak.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbInsBreak
        '
        Me.gbInsBreak.Controls.Add(Me.rbAfter)
        Me.gbInsBreak.Controls.Add(Me.rbBefore)
        Me.gbInsBreak.Location = New System.Drawing.Point(12, 13)
        Me.gbInsBreak.Name = "gbInsBreak"
        Me.gbInsBreak.Size = New System.Drawing.Size(350, 76)
        Me.gbInsBreak.TabIndex = 3
        Me.gbInsBreak.TabStop = False
        Me.gbInsBreak.Text = "Insert break"
        '
        'rbAfter
        '
        Me.rbAfter.AutoSize = True
        Me.rbAfter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAfter.Location = New System.Drawing.Point(7, 43)
        Me.rbAfter.Name = "rbAfter"
        Me.rbAfter.Size = New System.Drawing.Size(126, 17)
        Me.rbAfter.TabIndex = 1
        Me.rbAfter.TabStop = True
        Me.rbAfter.Text = "Insert after paragraph"
        Me.rbAfter.UseVisualStyleBackColor = True
        '
        'rbBefore
        '
        Me.rbBefore.AutoSize = True
        Me.rbBefore.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbBefore.Location = New System.Drawing.Point(7, 20)
        Me.rbBefore.Name = "rbBefore"
        Me.rbBefore.Size = New System.Drawing.Size(135, 17)
        Me.rbBefore.TabIndex = 0
        Me.rbBefore.TabStop = True
        Me.rbBefore.Text = "Insert before paragraph"
        Me.rbBefore.UseVisualStyleBackColor = True
        '
        'tbSplitMarker
        '
        Me.tbSplitMarker.Location = New System.Drawing.Point(262, 99)
        Me.tbSplitMarker.Name = "tbSplitMarker"
        Me.tbSplitMarker.Size = New System.Drawing.Size(100, 20)
        Me.tbSplitMarker.TabIndex = 7
        Me.tbSplitMarker.Text = "[chapbreak]"
        '
        'tbTag
        '
        Me.tbTag.Location = New System.Drawing.Point(262, 125)
        Me.tbTag.Name = "tbTag"
        Me.tbTag.Size = New System.Drawing.Size(100, 20)
        Me.tbTag.TabIndex = 18
        Me.tbTag.Text = "[scbreak]"
        '
        'lblChapBreak
        '
        Me.lblChapBreak.AutoSize = True
        Me.lblChapBreak.Location = New System.Drawing.Point(9, 102)
        Me.lblChapBreak.Name = "lblChapBreak"
        Me.lblChapBreak.Size = New System.Drawing.Size(137, 13)
        Me.lblChapBreak.TabIndex = 19
        Me.lblChapBreak.Text = "Break indicator for chapters"
        '
        'lblScBreak
        '
        Me.lblScBreak.AutoSize = True
        Me.lblScBreak.Location = New System.Drawing.Point(9, 128)
        Me.lblScBreak.Name = "lblScBreak"
        Me.lblScBreak.Size = New System.Drawing.Size(185, 13)
        Me.lblScBreak.TabIndex = 20
        Me.lblScBreak.Text = "Break indicator for scenes (whitelines)"
        '
        'UC_break
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblScBreak)
        Me.Controls.Add(Me.lblChapBreak)
        Me.Controls.Add(Me.tbTag)
        Me.Controls.Add(Me.tbSplitMarker)
        Me.Controls.Add(Me.gbInsBreak)
        Me.Name = "UC_break"
        Me.Size = New System.Drawing.Size(487, 165)
        Me.gbInsBreak.ResumeLayout(False)
        Me.gbInsBreak.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbInsBreak As System.Windows.Forms.GroupBox
    Friend WithEvents rbAfter As System.Windows.Forms.RadioButton
    Friend WithEvents rbBefore As System.Windows.Forms.RadioButton
    Friend WithEvents tbSplitMarker As System.Windows.Forms.TextBox
    Friend WithEvents tbTag As System.Windows.Forms.TextBox
    Friend WithEvents lblChapBreak As System.Windows.Forms.Label
    Friend WithEvents lblScBreak As System.Windows.Forms.Label

End Class
