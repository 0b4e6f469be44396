<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLT1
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
        Me.BtnYes = New System.Windows.Forms.Button()
        Me.btnYesAll = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnNoAll = New System.Windows.Forms.Button()
        Me.TLP_message = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.PNLbuttons = New System.Windows.Forms.Panel()
        Me.TLP_main = New System.Windows.Forms.TableLayoutPanel()
        Me.TLP_message.SuspendLayout()
        Me.PNLbuttons.SuspendLayout()
        Me.TLP_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnYes
        '
        Me.BtnYes.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnYes.Location = New System.Drawing.Point(26, 10)
        Me.BtnYes.Name = "BtnYes"
        Me.BtnYes.Size = New System.Drawing.Size(142, 23)
        Me.BtnYes.TabIndex = 1
        Me.BtnYes.Text = "&Yes"
        Me.BtnYes.UseVisualStyleBackColor = True
        '
        'btnYesAll
        '
        Me.btnYesAll.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnYesAll.Location = New System.Drawing.Point(26, 40)
        Me.btnYesAll.Name = "btnYesAll"
        Me.btnYesAll.Size = New System.Drawing.Size(142, 23)
        Me.btnYesAll.TabIndex = 2
        Me.btnYesAll.Text = "Y&es to All"
        Me.btnYesAll.UseVisualStyleBackColor = True
        '
        'btnNo
        '
        Me.btnNo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnNo.Location = New System.Drawing.Point(192, 10)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(137, 23)
        Me.btnNo.TabIndex = 3
        Me.btnNo.Text = "&No"
        Me.btnNo.UseVisualStyleBackColor = True
        '
        'btnNoAll
        '
        Me.btnNoAll.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnNoAll.Location = New System.Drawing.Point(192, 40)
        Me.btnNoAll.Name = "btnNoAll"
        Me.btnNoAll.Size = New System.Drawing.Size(137, 23)
        Me.btnNoAll.TabIndex = 4
        Me.btnNoAll.Text = "N&o to All"
        Me.btnNoAll.UseVisualStyleBackColor = True
        '
        'TLP_message
        '
        Me.TLP_message.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TLP_message.AutoSize = True
        Me.TLP_message.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TLP_message.ColumnCount = 2
        Me.TLP_message.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_message.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_message.Controls.Add(Me.LabelIcon, 0, 0)
        Me.TLP_message.Controls.Add(Me.lblExpContent, 1, 0)
        Me.TLP_message.Location = New System.Drawing.Point(0, 0)
        Me.TLP_message.Margin = New System.Windows.Forms.Padding(0)
        Me.TLP_message.MaximumSize = New System.Drawing.Size(361, 700)
        Me.TLP_message.Name = "TLP_message"
        Me.TLP_message.RowCount = 4
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.Size = New System.Drawing.Size(361, 56)
        Me.TLP_message.TabIndex = 15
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
        'PNLbuttons
        '
        Me.PNLbuttons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNLbuttons.AutoSize = True
        Me.PNLbuttons.Controls.Add(Me.btnNo)
        Me.PNLbuttons.Controls.Add(Me.btnNoAll)
        Me.PNLbuttons.Controls.Add(Me.btnYesAll)
        Me.PNLbuttons.Controls.Add(Me.BtnYes)
        Me.PNLbuttons.Location = New System.Drawing.Point(3, 59)
        Me.PNLbuttons.MaximumSize = New System.Drawing.Size(355, 200)
        Me.PNLbuttons.Name = "PNLbuttons"
        Me.PNLbuttons.Size = New System.Drawing.Size(355, 71)
        Me.PNLbuttons.TabIndex = 16
        '
        'TLP_main
        '
        Me.TLP_main.AutoSize = True
        Me.TLP_main.ColumnCount = 1
        Me.TLP_main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_main.Controls.Add(Me.TLP_message, 0, 0)
        Me.TLP_main.Controls.Add(Me.PNLbuttons, 0, 1)
        Me.TLP_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP_main.Location = New System.Drawing.Point(0, 0)
        Me.TLP_main.MaximumSize = New System.Drawing.Size(361, 700)
        Me.TLP_main.Name = "TLP_main"
        Me.TLP_main.RowCount = 2
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_main.Size = New System.Drawing.Size(361, 151)
        Me.TLP_main.TabIndex = 17
        '
        'frmLT1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(361, 151)
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLT1"
        Me.ShowIcon = False
        Me.Text = "List or Text?"
        Me.TLP_message.ResumeLayout(False)
        Me.TLP_message.PerformLayout()
        Me.PNLbuttons.ResumeLayout(False)
        Me.TLP_main.ResumeLayout(False)
        Me.TLP_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnYes As System.Windows.Forms.Button
    Friend WithEvents btnYesAll As System.Windows.Forms.Button
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents btnNoAll As System.Windows.Forms.Button
    Friend WithEvents TLP_message As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents PNLbuttons As System.Windows.Forms.Panel
    Friend WithEvents TLP_main As System.Windows.Forms.TableLayoutPanel
End Class
