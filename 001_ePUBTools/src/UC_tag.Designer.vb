<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_tag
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
        Me.cbUnderline = New System.Windows.Forms.CheckBox()
        Me.gbTagFormat = New System.Windows.Forms.GroupBox()
        Me.cbBold = New System.Windows.Forms.CheckBox()
        Me.cbItalic = New System.Windows.Forms.CheckBox()
        Me.gbTagFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbUnderline
        '
        Me.cbUnderline.AutoSize = True
        Me.cbUnderline.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbUnderline.Location = New System.Drawing.Point(7, 68)
        Me.cbUnderline.Name = "cbUnderline"
        Me.cbUnderline.Size = New System.Drawing.Size(71, 17)
        Me.cbUnderline.TabIndex = 2
        Me.cbUnderline.Text = "Underline"
        Me.cbUnderline.UseVisualStyleBackColor = True
        '
        'gbTagFormat
        '
        Me.gbTagFormat.Controls.Add(Me.cbUnderline)
        Me.gbTagFormat.Controls.Add(Me.cbBold)
        Me.gbTagFormat.Controls.Add(Me.cbItalic)
        Me.gbTagFormat.Location = New System.Drawing.Point(12, 12)
        Me.gbTagFormat.Name = "gbTagFormat"
        Me.gbTagFormat.Size = New System.Drawing.Size(131, 100)
        Me.gbTagFormat.TabIndex = 1
        Me.gbTagFormat.TabStop = False
        Me.gbTagFormat.Text = "Tag Formatting"
        '
        'cbBold
        '
        Me.cbBold.AutoSize = True
        Me.cbBold.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbBold.Location = New System.Drawing.Point(7, 44)
        Me.cbBold.Name = "cbBold"
        Me.cbBold.Size = New System.Drawing.Size(47, 17)
        Me.cbBold.TabIndex = 1
        Me.cbBold.Text = "Bold"
        Me.cbBold.UseVisualStyleBackColor = True
        '
        'cbItalic
        '
        Me.cbItalic.AutoSize = True
        Me.cbItalic.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbItalic.Location = New System.Drawing.Point(7, 20)
        Me.cbItalic.Name = "cbItalic"
        Me.cbItalic.Size = New System.Drawing.Size(48, 17)
        Me.cbItalic.TabIndex = 0
        Me.cbItalic.Text = "Italic"
        Me.cbItalic.UseVisualStyleBackColor = True
        '
        'UC_tag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbTagFormat)
        Me.Name = "UC_tag"
        Me.Size = New System.Drawing.Size(154, 124)
        Me.gbTagFormat.ResumeLayout(False)
        Me.gbTagFormat.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents gbTagFormat As System.Windows.Forms.GroupBox
    Friend WithEvents cbBold As System.Windows.Forms.CheckBox
    Friend WithEvents cbItalic As System.Windows.Forms.CheckBox

End Class
