<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVM4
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
        Me.btnVM4_nee = New System.Windows.Forms.Button()
        Me.btnVM4_volgende = New System.Windows.Forms.Button()
        Me.btnVM4_ja = New System.Windows.Forms.Button()
        Me.btnVM4_end = New System.Windows.Forms.Button()
        Me.btnVM4_break = New System.Windows.Forms.Button()
        Me.TLP_message = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.btnVM4_ignore = New System.Windows.Forms.Button()
        Me.PNLbuttons = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblIgnoreRepAll = New System.Windows.Forms.Label()
        Me.btnVM4_repAll = New System.Windows.Forms.Button()
        Me.TLP_main = New System.Windows.Forms.TableLayoutPanel()
        Me.TLP_message.SuspendLayout()
        Me.PNLbuttons.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TLP_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnVM4_nee
        '
        Me.btnVM4_nee.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnVM4_nee.Location = New System.Drawing.Point(278, 85)
        Me.btnVM4_nee.Name = "btnVM4_nee"
        Me.btnVM4_nee.Size = New System.Drawing.Size(67, 32)
        Me.btnVM4_nee.TabIndex = 11
        Me.btnVM4_nee.Text = "(N)o"
        Me.btnVM4_nee.UseVisualStyleBackColor = True
        '
        'btnVM4_volgende
        '
        Me.btnVM4_volgende.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnVM4_volgende.Location = New System.Drawing.Point(9, 44)
        Me.btnVM4_volgende.Name = "btnVM4_volgende"
        Me.btnVM4_volgende.Size = New System.Drawing.Size(166, 30)
        Me.btnVM4_volgende.TabIndex = 10
        Me.btnVM4_volgende.Text = "(C)ontinue with next search"
        Me.btnVM4_volgende.UseVisualStyleBackColor = True
        '
        'btnVM4_ja
        '
        Me.btnVM4_ja.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnVM4_ja.Location = New System.Drawing.Point(9, 85)
        Me.btnVM4_ja.Name = "btnVM4_ja"
        Me.btnVM4_ja.Size = New System.Drawing.Size(67, 32)
        Me.btnVM4_ja.TabIndex = 9
        Me.btnVM4_ja.Text = "(Y)es"
        Me.btnVM4_ja.UseVisualStyleBackColor = True
        '
        'btnVM4_end
        '
        Me.btnVM4_end.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnVM4_end.Location = New System.Drawing.Point(181, 44)
        Me.btnVM4_end.Name = "btnVM4_end"
        Me.btnVM4_end.Size = New System.Drawing.Size(164, 29)
        Me.btnVM4_end.TabIndex = 8
        Me.btnVM4_end.Text = "(E)nd procedure"
        Me.btnVM4_end.UseVisualStyleBackColor = True
        '
        'btnVM4_break
        '
        Me.btnVM4_break.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnVM4_break.Location = New System.Drawing.Point(9, 7)
        Me.btnVM4_break.Name = "btnVM4_break"
        Me.btnVM4_break.Size = New System.Drawing.Size(336, 29)
        Me.btnVM4_break.TabIndex = 7
        Me.btnVM4_break.Text = "(P)ause and make small adjustments"
        Me.btnVM4_break.UseVisualStyleBackColor = True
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
        Me.TLP_message.MaximumSize = New System.Drawing.Size(364, 700)
        Me.TLP_message.Name = "TLP_message"
        Me.TLP_message.RowCount = 4
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.Size = New System.Drawing.Size(364, 56)
        Me.TLP_message.TabIndex = 14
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
        Me.lblExpContent.Location = New System.Drawing.Point(56, 21)
        Me.lblExpContent.Margin = New System.Windows.Forms.Padding(12, 8, 16, 8)
        Me.lblExpContent.Name = "lblExpContent"
        Me.lblExpContent.Size = New System.Drawing.Size(119, 13)
        Me.lblExpContent.TabIndex = 4
        Me.lblExpContent.Text = "LabelExpandedContent"
        Me.lblExpContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'btnVM4_ignore
        '
        Me.btnVM4_ignore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVM4_ignore.Location = New System.Drawing.Point(99, 31)
        Me.btnVM4_ignore.Name = "btnVM4_ignore"
        Me.btnVM4_ignore.Size = New System.Drawing.Size(85, 32)
        Me.btnVM4_ignore.TabIndex = 15
        Me.btnVM4_ignore.Text = "Button1"
        Me.btnVM4_ignore.UseVisualStyleBackColor = True
        '
        'PNLbuttons
        '
        Me.PNLbuttons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNLbuttons.AutoSize = True
        Me.PNLbuttons.Controls.Add(Me.Panel1)
        Me.PNLbuttons.Controls.Add(Me.btnVM4_nee)
        Me.PNLbuttons.Controls.Add(Me.btnVM4_break)
        Me.PNLbuttons.Controls.Add(Me.btnVM4_end)
        Me.PNLbuttons.Controls.Add(Me.btnVM4_volgende)
        Me.PNLbuttons.Controls.Add(Me.btnVM4_ja)
        Me.PNLbuttons.Location = New System.Drawing.Point(3, 59)
        Me.PNLbuttons.MaximumSize = New System.Drawing.Size(358, 244)
        Me.PNLbuttons.Name = "PNLbuttons"
        Me.PNLbuttons.Size = New System.Drawing.Size(358, 152)
        Me.PNLbuttons.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblIgnoreRepAll)
        Me.Panel1.Controls.Add(Me.btnVM4_repAll)
        Me.Panel1.Controls.Add(Me.btnVM4_ignore)
        Me.Panel1.Location = New System.Drawing.Point(83, 79)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(189, 70)
        Me.Panel1.TabIndex = 17
        '
        'lblIgnoreRepAll
        '
        Me.lblIgnoreRepAll.Location = New System.Drawing.Point(3, 5)
        Me.lblIgnoreRepAll.Name = "lblIgnoreRepAll"
        Me.lblIgnoreRepAll.Size = New System.Drawing.Size(183, 24)
        Me.lblIgnoreRepAll.TabIndex = 17
        Me.lblIgnoreRepAll.Text = "Label1"
        Me.lblIgnoreRepAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnVM4_repAll
        '
        Me.btnVM4_repAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVM4_repAll.Location = New System.Drawing.Point(6, 31)
        Me.btnVM4_repAll.Name = "btnVM4_repAll"
        Me.btnVM4_repAll.Size = New System.Drawing.Size(85, 32)
        Me.btnVM4_repAll.TabIndex = 16
        Me.btnVM4_repAll.Text = "Button1"
        Me.btnVM4_repAll.UseVisualStyleBackColor = True
        '
        'TLP_main
        '
        Me.TLP_main.AutoSize = True
        Me.TLP_main.ColumnCount = 1
        Me.TLP_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_main.Controls.Add(Me.PNLbuttons, 0, 1)
        Me.TLP_main.Controls.Add(Me.TLP_message, 0, 0)
        Me.TLP_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP_main.Location = New System.Drawing.Point(0, 0)
        Me.TLP_main.MaximumSize = New System.Drawing.Size(364, 700)
        Me.TLP_main.Name = "TLP_main"
        Me.TLP_main.RowCount = 2
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.Size = New System.Drawing.Size(364, 215)
        Me.TLP_main.TabIndex = 17
        '
        'frmVM4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(364, 215)
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(370, 798)
        Me.MinimizeBox = False
        Me.Name = "frmVM4"
        Me.ShowIcon = False
        Me.Text = "Search and Replace"
        Me.TLP_message.ResumeLayout(False)
        Me.TLP_message.PerformLayout()
        Me.PNLbuttons.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TLP_main.ResumeLayout(False)
        Me.TLP_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnVM4_nee As System.Windows.Forms.Button
    Friend WithEvents btnVM4_volgende As System.Windows.Forms.Button
    Friend WithEvents btnVM4_ja As System.Windows.Forms.Button
    Friend WithEvents btnVM4_end As System.Windows.Forms.Button
    Friend WithEvents btnVM4_break As System.Windows.Forms.Button
    Friend WithEvents TLP_message As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents btnVM4_ignore As System.Windows.Forms.Button
    Friend WithEvents PNLbuttons As System.Windows.Forms.Panel
    Friend WithEvents TLP_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblIgnoreRepAll As System.Windows.Forms.Label
    Friend WithEvents btnVM4_repAll As System.Windows.Forms.Button
End Class
