<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCA2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCA2))
        Me.btnCA2_break = New System.Windows.Forms.Button()
        Me.btnCA2_end = New System.Windows.Forms.Button()
        Me.btnCA2_ja = New System.Windows.Forms.Button()
        Me.btnCA2_file = New System.Windows.Forms.Button()
        Me.btnCA2_nee = New System.Windows.Forms.Button()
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
        'btnCA2_break
        '
        resources.ApplyResources(Me.btnCA2_break, "btnCA2_break")
        Me.btnCA2_break.Name = "btnCA2_break"
        Me.btnCA2_break.UseVisualStyleBackColor = True
        '
        'btnCA2_end
        '
        resources.ApplyResources(Me.btnCA2_end, "btnCA2_end")
        Me.btnCA2_end.Name = "btnCA2_end"
        Me.btnCA2_end.UseVisualStyleBackColor = True
        '
        'btnCA2_ja
        '
        resources.ApplyResources(Me.btnCA2_ja, "btnCA2_ja")
        Me.btnCA2_ja.Name = "btnCA2_ja"
        Me.btnCA2_ja.UseVisualStyleBackColor = True
        '
        'btnCA2_file
        '
        resources.ApplyResources(Me.btnCA2_file, "btnCA2_file")
        Me.btnCA2_file.Name = "btnCA2_file"
        Me.btnCA2_file.UseVisualStyleBackColor = True
        '
        'btnCA2_nee
        '
        resources.ApplyResources(Me.btnCA2_nee, "btnCA2_nee")
        Me.btnCA2_nee.Name = "btnCA2_nee"
        Me.btnCA2_nee.UseVisualStyleBackColor = True
        '
        'TLP_message
        '
        resources.ApplyResources(Me.TLP_message, "TLP_message")
        Me.TLP_message.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TLP_message.Controls.Add(Me.LabelIcon, 0, 0)
        Me.TLP_message.Controls.Add(Me.lblExpContent, 1, 0)
        Me.TLP_message.Name = "TLP_message"
        '
        'LabelIcon
        '
        Me.LabelIcon.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LabelIcon, "LabelIcon")
        Me.LabelIcon.Name = "LabelIcon"
        '
        'lblExpContent
        '
        Me.lblExpContent.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        resources.ApplyResources(Me.lblExpContent, "lblExpContent")
        Me.lblExpContent.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblExpContent.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.lblExpContent.Name = "lblExpContent"
        Me.lblExpContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.btnCA2_file)
        Me.Panel1.Controls.Add(Me.btnCA2_ja)
        Me.Panel1.Controls.Add(Me.btnCA2_nee)
        Me.Panel1.Controls.Add(Me.btnCA2_end)
        Me.Panel1.Controls.Add(Me.btnCA2_break)
        Me.Panel1.Name = "Panel1"
        '
        'TLP_main
        '
        resources.ApplyResources(Me.TLP_main, "TLP_main")
        Me.TLP_main.Controls.Add(Me.Panel1, 0, 1)
        Me.TLP_main.Controls.Add(Me.TLP_message, 0, 0)
        Me.TLP_main.Name = "TLP_main"
        '
        'frmCA2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCA2"
        Me.ShowIcon = False
        Me.TLP_message.ResumeLayout(False)
        Me.TLP_message.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TLP_main.ResumeLayout(False)
        Me.TLP_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCA2_break As System.Windows.Forms.Button
    Friend WithEvents btnCA2_end As System.Windows.Forms.Button
    Friend WithEvents btnCA2_ja As System.Windows.Forms.Button
    Friend WithEvents btnCA2_file As System.Windows.Forms.Button
    Friend WithEvents btnCA2_nee As System.Windows.Forms.Button
    Friend WithEvents TLP_message As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TLP_main As System.Windows.Forms.TableLayoutPanel
End Class
