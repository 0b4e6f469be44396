<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_checkimage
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
        Me.cbEmbedImage = New System.Windows.Forms.CheckBox()
        Me.cbLinkImage = New System.Windows.Forms.CheckBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'cbEmbedImage
        '
        Me.cbEmbedImage.AutoSize = True
        Me.cbEmbedImage.Location = New System.Drawing.Point(13, 13)
        Me.cbEmbedImage.Name = "cbEmbedImage"
        Me.HelpProvider1.SetShowHelp(Me.cbEmbedImage, True)
        Me.cbEmbedImage.Size = New System.Drawing.Size(81, 17)
        Me.cbEmbedImage.TabIndex = 0
        Me.cbEmbedImage.Text = "CheckBox1"
        Me.cbEmbedImage.UseVisualStyleBackColor = True
        '
        'cbLinkImage
        '
        Me.cbLinkImage.AutoSize = True
        Me.cbLinkImage.Location = New System.Drawing.Point(13, 36)
        Me.cbLinkImage.Name = "cbLinkImage"
        Me.cbLinkImage.Size = New System.Drawing.Size(81, 17)
        Me.cbLinkImage.TabIndex = 1
        Me.cbLinkImage.Text = "CheckBox2"
        Me.cbLinkImage.UseVisualStyleBackColor = True
        '
        'UC_checkimage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbLinkImage)
        Me.Controls.Add(Me.cbEmbedImage)
        Me.Name = "UC_checkimage"
        Me.Size = New System.Drawing.Size(369, 150)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbEmbedImage As System.Windows.Forms.CheckBox
    Friend WithEvents cbLinkImage As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
