<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCSS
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
        Me.btnCSS_nee = New System.Windows.Forms.Button()
        Me.btnCSS_ja = New System.Windows.Forms.Button()
        Me.btnCSS_end = New System.Windows.Forms.Button()
        Me.btnCSS_break = New System.Windows.Forms.Button()
        Me.btnRemSel = New System.Windows.Forms.Button()
        Me.TLP_message = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TLP_main = New System.Windows.Forms.TableLayoutPanel()
        Me.TLP_message.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TLP_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCSS_nee
        '
        Me.btnCSS_nee.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSS_nee.Location = New System.Drawing.Point(283, 80)
        Me.btnCSS_nee.Name = "btnCSS_nee"
        Me.btnCSS_nee.Size = New System.Drawing.Size(62, 32)
        Me.btnCSS_nee.TabIndex = 11
        Me.btnCSS_nee.Text = "(N)o"
        Me.btnCSS_nee.UseVisualStyleBackColor = True
        '
        'btnCSS_ja
        '
        Me.btnCSS_ja.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSS_ja.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCSS_ja.Location = New System.Drawing.Point(14, 80)
        Me.btnCSS_ja.Name = "btnCSS_ja"
        Me.btnCSS_ja.Size = New System.Drawing.Size(128, 32)
        Me.btnCSS_ja.TabIndex = 9
        Me.btnCSS_ja.Text = "(Y)es, remove formatting"
        Me.btnCSS_ja.UseVisualStyleBackColor = True
        '
        'btnCSS_end
        '
        Me.btnCSS_end.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSS_end.Location = New System.Drawing.Point(12, 45)
        Me.btnCSS_end.Name = "btnCSS_end"
        Me.btnCSS_end.Size = New System.Drawing.Size(333, 29)
        Me.btnCSS_end.TabIndex = 8
        Me.btnCSS_end.Text = "(E)nd procedure"
        Me.btnCSS_end.UseVisualStyleBackColor = True
        '
        'btnCSS_break
        '
        Me.btnCSS_break.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSS_break.Location = New System.Drawing.Point(12, 10)
        Me.btnCSS_break.Name = "btnCSS_break"
        Me.btnCSS_break.Size = New System.Drawing.Size(333, 29)
        Me.btnCSS_break.TabIndex = 7
        Me.btnCSS_break.Text = "(P)ause and make small adjustments"
        Me.btnCSS_break.UseVisualStyleBackColor = True
        '
        'btnRemSel
        '
        Me.btnRemSel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnRemSel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRemSel.Location = New System.Drawing.Point(151, 80)
        Me.btnRemSel.Name = "btnRemSel"
        Me.btnRemSel.Size = New System.Drawing.Size(127, 32)
        Me.btnRemSel.TabIndex = 12
        Me.btnRemSel.Text = "Yes, remove (S)election"
        Me.btnRemSel.UseVisualStyleBackColor = True
        '
        'TLP_message
        '
        Me.TLP_message.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP_message.AutoSize = True
        Me.TLP_message.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TLP_message.ColumnCount = 2
        Me.TLP_message.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_message.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_message.Controls.Add(Me.LabelIcon, 0, 0)
        Me.TLP_message.Controls.Add(Me.lblExpContent, 1, 0)
        Me.TLP_message.Location = New System.Drawing.Point(0, 0)
        Me.TLP_message.Margin = New System.Windows.Forms.Padding(0)
        Me.TLP_message.MaximumSize = New System.Drawing.Size(364, 600)
        Me.TLP_message.Name = "TLP_message"
        Me.TLP_message.RowCount = 4
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.Size = New System.Drawing.Size(364, 56)
        Me.TLP_message.TabIndex = 13
        '
        'LabelIcon
        '
        Me.LabelIcon.BackColor = System.Drawing.Color.Transparent
        Me.LabelIcon.Location = New System.Drawing.Point(12, 12)
        Me.LabelIcon.Margin = New System.Windows.Forms.Padding(12, 12, 0, 12)
        Me.LabelIcon.Name = "LabelIcon"
        Me.LabelIcon.Size = New System.Drawing.Size(32, 32)
        Me.LabelIcon.TabIndex = 1
        '
        'lblExpContent
        '
        Me.lblExpContent.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblExpContent.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblExpContent.AutoSize = True
        Me.lblExpContent.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblExpContent.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblExpContent.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lblExpContent.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.lblExpContent.Location = New System.Drawing.Point(56, 17)
        Me.lblExpContent.Margin = New System.Windows.Forms.Padding(12, 0, 16, 8)
        Me.lblExpContent.Name = "lblExpContent"
        Me.lblExpContent.Size = New System.Drawing.Size(119, 13)
        Me.lblExpContent.TabIndex = 4
        Me.lblExpContent.Text = "LabelExpandedContent"
        Me.lblExpContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.btnCSS_break)
        Me.Panel1.Controls.Add(Me.btnCSS_end)
        Me.Panel1.Controls.Add(Me.btnCSS_ja)
        Me.Panel1.Controls.Add(Me.btnRemSel)
        Me.Panel1.Controls.Add(Me.btnCSS_nee)
        Me.Panel1.Location = New System.Drawing.Point(3, 59)
        Me.Panel1.MaximumSize = New System.Drawing.Size(358, 200)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(358, 129)
        Me.Panel1.TabIndex = 14
        '
        'TLP_main
        '
        Me.TLP_main.AutoSize = True
        Me.TLP_main.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TLP_main.ColumnCount = 1
        Me.TLP_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_main.Controls.Add(Me.Panel1, 0, 1)
        Me.TLP_main.Controls.Add(Me.TLP_message, 0, 0)
        Me.TLP_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP_main.Location = New System.Drawing.Point(0, 0)
        Me.TLP_main.MaximumSize = New System.Drawing.Size(364, 700)
        Me.TLP_main.Name = "TLP_main"
        Me.TLP_main.RowCount = 2
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.Size = New System.Drawing.Size(364, 200)
        Me.TLP_main.TabIndex = 15
        '
        'frmCSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(364, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(370, 800)
        Me.MinimizeBox = False
        Me.Name = "frmCSS"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Smallcaps?"
        Me.TLP_message.ResumeLayout(False)
        Me.TLP_message.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TLP_main.ResumeLayout(False)
        Me.TLP_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCSS_nee As System.Windows.Forms.Button
    Friend WithEvents btnCSS_ja As System.Windows.Forms.Button
    Friend WithEvents btnCSS_end As System.Windows.Forms.Button
    Friend WithEvents btnCSS_break As System.Windows.Forms.Button
    Friend WithEvents btnRemSel As System.Windows.Forms.Button
    Friend WithEvents TLP_message As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TLP_main As System.Windows.Forms.TableLayoutPanel
End Class
