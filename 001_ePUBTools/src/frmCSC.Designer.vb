Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCSC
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
        Me.btnCSC_break = New System.Windows.Forms.Button()
        Me.btnCSC_end = New System.Windows.Forms.Button()
        Me.btnCSC_ja = New System.Windows.Forms.Button()
        Me.btnCSC_file = New System.Windows.Forms.Button()
        Me.btnCSC_nee = New System.Windows.Forms.Button()
        Me.TLP_message = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCSC_Ignore = New System.Windows.Forms.Button()
        Me.TLP_main = New System.Windows.Forms.TableLayoutPanel()
        Me.TLP_message.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TLP_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCSC_break
        '
        Me.btnCSC_break.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSC_break.Location = New System.Drawing.Point(9, 12)
        Me.btnCSC_break.Name = "btnCSC_break"
        Me.btnCSC_break.Size = New System.Drawing.Size(323, 29)
        Me.btnCSC_break.TabIndex = 1
        Me.btnCSC_break.Text = "(P)ause and make small adjustments"
        Me.btnCSC_break.UseVisualStyleBackColor = True
        '
        'btnCSC_end
        '
        Me.btnCSC_end.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSC_end.Location = New System.Drawing.Point(9, 47)
        Me.btnCSC_end.Name = "btnCSC_end"
        Me.btnCSC_end.Size = New System.Drawing.Size(323, 29)
        Me.btnCSC_end.TabIndex = 2
        Me.btnCSC_end.Text = "(E)nd"
        Me.btnCSC_end.UseVisualStyleBackColor = True
        '
        'btnCSC_ja
        '
        Me.btnCSC_ja.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSC_ja.Location = New System.Drawing.Point(9, 82)
        Me.btnCSC_ja.Name = "btnCSC_ja"
        Me.btnCSC_ja.Size = New System.Drawing.Size(132, 29)
        Me.btnCSC_ja.TabIndex = 3
        Me.btnCSC_ja.Text = "(Y)es"
        Me.btnCSC_ja.UseVisualStyleBackColor = True
        '
        'btnCSC_file
        '
        Me.btnCSC_file.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSC_file.Location = New System.Drawing.Point(9, 115)
        Me.btnCSC_file.Name = "btnCSC_file"
        Me.btnCSC_file.Size = New System.Drawing.Size(132, 32)
        Me.btnCSC_file.TabIndex = 4
        Me.btnCSC_file.Text = "Yes, and (A)dd to file"
        Me.btnCSC_file.UseVisualStyleBackColor = True
        '
        'btnCSC_nee
        '
        Me.btnCSC_nee.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSC_nee.Location = New System.Drawing.Point(200, 82)
        Me.btnCSC_nee.Name = "btnCSC_nee"
        Me.btnCSC_nee.Size = New System.Drawing.Size(132, 29)
        Me.btnCSC_nee.TabIndex = 5
        Me.btnCSC_nee.Text = "(N)o"
        Me.btnCSC_nee.UseVisualStyleBackColor = True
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
        Me.TLP_message.MaximumSize = New System.Drawing.Size(361, 600)
        Me.TLP_message.Name = "TLP_message"
        Me.TLP_message.RowCount = 4
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.Size = New System.Drawing.Size(361, 56)
        Me.TLP_message.TabIndex = 6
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
        Me.Panel1.Controls.Add(Me.btnCSC_Ignore)
        Me.Panel1.Controls.Add(Me.btnCSC_nee)
        Me.Panel1.Controls.Add(Me.btnCSC_file)
        Me.Panel1.Controls.Add(Me.btnCSC_break)
        Me.Panel1.Controls.Add(Me.btnCSC_end)
        Me.Panel1.Controls.Add(Me.btnCSC_ja)
        Me.Panel1.Location = New System.Drawing.Point(3, 59)
        Me.Panel1.MaximumSize = New System.Drawing.Size(355, 200)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(355, 150)
        Me.Panel1.TabIndex = 7
        '
        'btnCSC_Ignore
        '
        Me.btnCSC_Ignore.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCSC_Ignore.Location = New System.Drawing.Point(200, 115)
        Me.btnCSC_Ignore.Name = "btnCSC_Ignore"
        Me.btnCSC_Ignore.Size = New System.Drawing.Size(132, 29)
        Me.btnCSC_Ignore.TabIndex = 6
        Me.btnCSC_Ignore.Text = "(I)gnore"
        Me.btnCSC_Ignore.UseVisualStyleBackColor = True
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
        Me.TLP_main.Name = "TLP_main"
        Me.TLP_main.RowCount = 2
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.Size = New System.Drawing.Size(361, 221)
        Me.TLP_main.TabIndex = 8
        '
        'frmCSC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(361, 221)
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(367, 800)
        Me.MinimizeBox = False
        Me.Name = "frmCSC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Check Accents"
        Me.TLP_message.ResumeLayout(False)
        Me.TLP_message.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TLP_main.ResumeLayout(False)
        Me.TLP_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCSC_break As System.Windows.Forms.Button
    Friend WithEvents btnCSC_end As System.Windows.Forms.Button
    Friend WithEvents btnCSC_ja As System.Windows.Forms.Button
    Friend WithEvents btnCSC_file As System.Windows.Forms.Button
    Friend WithEvents btnCSC_nee As System.Windows.Forms.Button
    Friend WithEvents TLP_message As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TLP_main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCSC_Ignore As System.Windows.Forms.Button
End Class
