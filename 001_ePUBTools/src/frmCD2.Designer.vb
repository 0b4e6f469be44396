<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCD2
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
        Me.btnCD2_break = New System.Windows.Forms.Button()
        Me.btnCD2_end = New System.Windows.Forms.Button()
        Me.btnCD2_ja = New System.Windows.Forms.Button()
        Me.btnCD2_tag = New System.Windows.Forms.Button()
        Me.btnCD2_nee = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCD2_break
        '
        Me.btnCD2_break.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCD2_break.Location = New System.Drawing.Point(9, 13)
        Me.btnCD2_break.Name = "btnCD2_break"
        Me.btnCD2_break.Size = New System.Drawing.Size(328, 29)
        Me.btnCD2_break.TabIndex = 1
        Me.btnCD2_break.Text = "(O)nderbreken en maken van kleine aanpassingen"
        Me.btnCD2_break.UseVisualStyleBackColor = True
        '
        'btnCD2_end
        '
        Me.btnCD2_end.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCD2_end.Location = New System.Drawing.Point(9, 49)
        Me.btnCD2_end.Name = "btnCD2_end"
        Me.btnCD2_end.Size = New System.Drawing.Size(328, 29)
        Me.btnCD2_end.TabIndex = 2
        Me.btnCD2_end.Text = "(E)inde"
        Me.btnCD2_end.UseVisualStyleBackColor = True
        '
        'btnCD2_ja
        '
        Me.btnCD2_ja.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCD2_ja.Location = New System.Drawing.Point(9, 84)
        Me.btnCD2_ja.Name = "btnCD2_ja"
        Me.btnCD2_ja.Size = New System.Drawing.Size(88, 32)
        Me.btnCD2_ja.TabIndex = 3
        Me.btnCD2_ja.Text = "(J)a"
        Me.btnCD2_ja.UseVisualStyleBackColor = True
        '
        'btnCD2_tag
        '
        Me.btnCD2_tag.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCD2_tag.Location = New System.Drawing.Point(103, 84)
        Me.btnCD2_tag.Name = "btnCD2_tag"
        Me.btnCD2_tag.Size = New System.Drawing.Size(140, 32)
        Me.btnCD2_tag.TabIndex = 4
        Me.btnCD2_tag.Text = "(A)lineatag"
        Me.btnCD2_tag.UseVisualStyleBackColor = True
        '
        'btnCD2_nee
        '
        Me.btnCD2_nee.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCD2_nee.Location = New System.Drawing.Point(249, 84)
        Me.btnCD2_nee.Name = "btnCD2_nee"
        Me.btnCD2_nee.Size = New System.Drawing.Size(88, 32)
        Me.btnCD2_nee.TabIndex = 5
        Me.btnCD2_nee.Text = "(N)ee"
        Me.btnCD2_nee.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelIcon, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblExpContent, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.MaximumSize = New System.Drawing.Size(361, 700)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(361, 56)
        Me.TableLayoutPanel1.TabIndex = 14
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
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.btnCD2_break)
        Me.Panel1.Controls.Add(Me.btnCD2_end)
        Me.Panel1.Controls.Add(Me.btnCD2_nee)
        Me.Panel1.Controls.Add(Me.btnCD2_ja)
        Me.Panel1.Controls.Add(Me.btnCD2_tag)
        Me.Panel1.Location = New System.Drawing.Point(3, 59)
        Me.Panel1.MaximumSize = New System.Drawing.Size(355, 200)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(355, 129)
        Me.Panel1.TabIndex = 15
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.MaximumSize = New System.Drawing.Size(361, 700)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(361, 200)
        Me.TableLayoutPanel2.TabIndex = 16
        '
        'frmCD2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(361, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(367, 800)
        Me.MinimizeBox = False
        Me.Name = "frmCD2"
        Me.ShowIcon = False
        Me.Text = "Controleer Dialogen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCD2_break As System.Windows.Forms.Button
    Friend WithEvents btnCD2_end As System.Windows.Forms.Button
    Friend WithEvents btnCD2_ja As System.Windows.Forms.Button
    Friend WithEvents btnCD2_tag As System.Windows.Forms.Button
    Friend WithEvents btnCD2_nee As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
