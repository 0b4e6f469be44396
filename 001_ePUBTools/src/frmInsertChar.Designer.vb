<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertChar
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
        Me.tlpChars = New System.Windows.Forms.TableLayoutPanel()
        Me.SuspendLayout()
        '
        'tlpChars
        '
        Me.tlpChars.AutoSize = True
        Me.tlpChars.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpChars.ColumnCount = 6
        Me.tlpChars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpChars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpChars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpChars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpChars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpChars.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpChars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpChars.Location = New System.Drawing.Point(0, 0)
        Me.tlpChars.Name = "tlpChars"
        Me.tlpChars.RowCount = 15
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpChars.Size = New System.Drawing.Size(116, 101)
        Me.tlpChars.TabIndex = 0
        '
        'frmInsertChar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(116, 101)
        Me.Controls.Add(Me.tlpChars)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInsertChar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "frmInsertChar"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpChars As System.Windows.Forms.TableLayoutPanel
End Class
