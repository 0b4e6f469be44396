<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_accents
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
        Me.cbIgnCorSpel = New System.Windows.Forms.CheckBox()
        Me.BtnAccent = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbIgnCorSpel
        '
        Me.cbIgnCorSpel.AutoSize = True
        Me.cbIgnCorSpel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbIgnCorSpel.Location = New System.Drawing.Point(14, 41)
        Me.cbIgnCorSpel.Name = "cbIgnCorSpel"
        Me.cbIgnCorSpel.Size = New System.Drawing.Size(159, 17)
        Me.cbIgnCorSpel.TabIndex = 5
        Me.cbIgnCorSpel.Text = "Ignore correct spelled words"
        Me.cbIgnCorSpel.UseVisualStyleBackColor = True
        '
        'BtnAccent
        '
        Me.BtnAccent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BtnAccent.Location = New System.Drawing.Point(14, 12)
        Me.BtnAccent.Name = "BtnAccent"
        Me.BtnAccent.Size = New System.Drawing.Size(242, 23)
        Me.BtnAccent.TabIndex = 4
        Me.BtnAccent.Text = "Edit file with accented words"
        Me.BtnAccent.UseVisualStyleBackColor = True
        '
        'UC_accents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbIgnCorSpel)
        Me.Controls.Add(Me.BtnAccent)
        Me.Name = "UC_accents"
        Me.Size = New System.Drawing.Size(287, 93)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbIgnCorSpel As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAccent As System.Windows.Forms.Button
End Class
