<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myCC1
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
        Me.wdColorYellow = New System.Windows.Forms.Button()
        Me.wdColorRed = New System.Windows.Forms.Button()
        Me.wdColorDarkRed = New System.Windows.Forms.Button()
        Me.wdColorDarkBlue = New System.Windows.Forms.Button()
        Me.wdColorBrightGreen = New System.Windows.Forms.Button()
        Me.wdColorTurquoise = New System.Windows.Forms.Button()
        Me.wdColorPink = New System.Windows.Forms.Button()
        Me.wdColorBlue = New System.Windows.Forms.Button()
        Me.wdColorTeal = New System.Windows.Forms.Button()
        Me.wdColorGreen = New System.Windows.Forms.Button()
        Me.wdColorViolet = New System.Windows.Forms.Button()
        Me.wdColorDarkYellow = New System.Windows.Forms.Button()
        Me.wdColorGray50 = New System.Windows.Forms.Button()
        Me.wdColorGray25 = New System.Windows.Forms.Button()
        Me.wdColorBlack = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'wdColorYellow
        '
        Me.wdColorYellow.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorYellow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorYellow.Location = New System.Drawing.Point(12, 12)
        Me.wdColorYellow.Name = "wdColorYellow"
        Me.wdColorYellow.Size = New System.Drawing.Size(24, 21)
        Me.wdColorYellow.TabIndex = 0
        Me.wdColorYellow.UseVisualStyleBackColor = False
        '
        'wdColorRed
        '
        Me.wdColorRed.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorRed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorRed.Location = New System.Drawing.Point(12, 39)
        Me.wdColorRed.Name = "wdColorRed"
        Me.wdColorRed.Size = New System.Drawing.Size(24, 21)
        Me.wdColorRed.TabIndex = 1
        Me.wdColorRed.UseVisualStyleBackColor = False
        '
        'wdColorDarkRed
        '
        Me.wdColorDarkRed.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorDarkRed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorDarkRed.Location = New System.Drawing.Point(12, 66)
        Me.wdColorDarkRed.Name = "wdColorDarkRed"
        Me.wdColorDarkRed.Size = New System.Drawing.Size(24, 21)
        Me.wdColorDarkRed.TabIndex = 2
        Me.wdColorDarkRed.UseVisualStyleBackColor = False
        '
        'wdColorDarkBlue
        '
        Me.wdColorDarkBlue.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorDarkBlue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorDarkBlue.Location = New System.Drawing.Point(42, 39)
        Me.wdColorDarkBlue.Name = "wdColorDarkBlue"
        Me.wdColorDarkBlue.Size = New System.Drawing.Size(24, 21)
        Me.wdColorDarkBlue.TabIndex = 3
        Me.wdColorDarkBlue.UseVisualStyleBackColor = False
        '
        'wdColorBrightGreen
        '
        Me.wdColorBrightGreen.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorBrightGreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorBrightGreen.Location = New System.Drawing.Point(42, 12)
        Me.wdColorBrightGreen.Name = "wdColorBrightGreen"
        Me.wdColorBrightGreen.Size = New System.Drawing.Size(24, 21)
        Me.wdColorBrightGreen.TabIndex = 4
        Me.wdColorBrightGreen.UseVisualStyleBackColor = False
        '
        'wdColorTurquoise
        '
        Me.wdColorTurquoise.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorTurquoise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorTurquoise.Location = New System.Drawing.Point(72, 12)
        Me.wdColorTurquoise.Name = "wdColorTurquoise"
        Me.wdColorTurquoise.Size = New System.Drawing.Size(24, 21)
        Me.wdColorTurquoise.TabIndex = 5
        Me.wdColorTurquoise.UseVisualStyleBackColor = False
        '
        'wdColorPink
        '
        Me.wdColorPink.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorPink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorPink.Location = New System.Drawing.Point(102, 12)
        Me.wdColorPink.Name = "wdColorPink"
        Me.wdColorPink.Size = New System.Drawing.Size(24, 21)
        Me.wdColorPink.TabIndex = 6
        Me.wdColorPink.UseVisualStyleBackColor = False
        '
        'wdColorBlue
        '
        Me.wdColorBlue.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorBlue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorBlue.Location = New System.Drawing.Point(132, 12)
        Me.wdColorBlue.Name = "wdColorBlue"
        Me.wdColorBlue.Size = New System.Drawing.Size(24, 21)
        Me.wdColorBlue.TabIndex = 7
        Me.wdColorBlue.UseVisualStyleBackColor = False
        '
        'wdColorTeal
        '
        Me.wdColorTeal.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorTeal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorTeal.Location = New System.Drawing.Point(72, 39)
        Me.wdColorTeal.Name = "wdColorTeal"
        Me.wdColorTeal.Size = New System.Drawing.Size(24, 21)
        Me.wdColorTeal.TabIndex = 8
        Me.wdColorTeal.UseVisualStyleBackColor = False
        '
        'wdColorGreen
        '
        Me.wdColorGreen.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorGreen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorGreen.Location = New System.Drawing.Point(102, 39)
        Me.wdColorGreen.Name = "wdColorGreen"
        Me.wdColorGreen.Size = New System.Drawing.Size(24, 21)
        Me.wdColorGreen.TabIndex = 9
        Me.wdColorGreen.UseVisualStyleBackColor = False
        '
        'wdColorViolet
        '
        Me.wdColorViolet.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorViolet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorViolet.Location = New System.Drawing.Point(132, 39)
        Me.wdColorViolet.Name = "wdColorViolet"
        Me.wdColorViolet.Size = New System.Drawing.Size(24, 21)
        Me.wdColorViolet.TabIndex = 10
        Me.wdColorViolet.UseVisualStyleBackColor = False
        '
        'wdColorDarkYellow
        '
        Me.wdColorDarkYellow.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorDarkYellow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorDarkYellow.Location = New System.Drawing.Point(41, 66)
        Me.wdColorDarkYellow.Name = "wdColorDarkYellow"
        Me.wdColorDarkYellow.Size = New System.Drawing.Size(24, 21)
        Me.wdColorDarkYellow.TabIndex = 11
        Me.wdColorDarkYellow.UseVisualStyleBackColor = False
        '
        'wdColorGray50
        '
        Me.wdColorGray50.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorGray50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorGray50.Location = New System.Drawing.Point(72, 66)
        Me.wdColorGray50.Name = "wdColorGray50"
        Me.wdColorGray50.Size = New System.Drawing.Size(24, 21)
        Me.wdColorGray50.TabIndex = 12
        Me.wdColorGray50.UseVisualStyleBackColor = False
        '
        'wdColorGray25
        '
        Me.wdColorGray25.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorGray25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorGray25.Location = New System.Drawing.Point(102, 66)
        Me.wdColorGray25.Name = "wdColorGray25"
        Me.wdColorGray25.Size = New System.Drawing.Size(24, 21)
        Me.wdColorGray25.TabIndex = 13
        Me.wdColorGray25.UseVisualStyleBackColor = False
        '
        'wdColorBlack
        '
        Me.wdColorBlack.BackColor = System.Drawing.SystemColors.Control
        Me.wdColorBlack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.wdColorBlack.Location = New System.Drawing.Point(132, 66)
        Me.wdColorBlack.Name = "wdColorBlack"
        Me.wdColorBlack.Size = New System.Drawing.Size(24, 21)
        Me.wdColorBlack.TabIndex = 14
        Me.wdColorBlack.UseVisualStyleBackColor = False
        '
        'myCC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(169, 102)
        Me.Controls.Add(Me.wdColorBlack)
        Me.Controls.Add(Me.wdColorGray25)
        Me.Controls.Add(Me.wdColorGray50)
        Me.Controls.Add(Me.wdColorDarkYellow)
        Me.Controls.Add(Me.wdColorViolet)
        Me.Controls.Add(Me.wdColorGreen)
        Me.Controls.Add(Me.wdColorTeal)
        Me.Controls.Add(Me.wdColorBlue)
        Me.Controls.Add(Me.wdColorPink)
        Me.Controls.Add(Me.wdColorTurquoise)
        Me.Controls.Add(Me.wdColorBrightGreen)
        Me.Controls.Add(Me.wdColorDarkBlue)
        Me.Controls.Add(Me.wdColorDarkRed)
        Me.Controls.Add(Me.wdColorRed)
        Me.Controls.Add(Me.wdColorYellow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "myCC1"
        Me.Text = "CC1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wdColorYellow As System.Windows.Forms.Button
    Friend WithEvents wdColorRed As System.Windows.Forms.Button
    Friend WithEvents wdColorDarkRed As System.Windows.Forms.Button
    Friend WithEvents wdColorDarkBlue As System.Windows.Forms.Button
    Friend WithEvents wdColorBrightGreen As System.Windows.Forms.Button
    Friend WithEvents wdColorTurquoise As System.Windows.Forms.Button
    Friend WithEvents wdColorPink As System.Windows.Forms.Button
    Friend WithEvents wdColorBlue As System.Windows.Forms.Button
    Friend WithEvents wdColorTeal As System.Windows.Forms.Button
    Friend WithEvents wdColorGreen As System.Windows.Forms.Button
    Friend WithEvents wdColorViolet As System.Windows.Forms.Button
    Friend WithEvents wdColorDarkYellow As System.Windows.Forms.Button
    Friend WithEvents wdColorGray50 As System.Windows.Forms.Button
    Friend WithEvents wdColorGray25 As System.Windows.Forms.Button
    Friend WithEvents wdColorBlack As System.Windows.Forms.Button
End Class
