<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_preparation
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
        Me.cbLang = New System.Windows.Forms.CheckBox()
        Me.lblLang = New System.Windows.Forms.Label()
        Me.cbDocLang = New System.Windows.Forms.ComboBox()
        Me.cbFrames = New System.Windows.Forms.CheckBox()
        Me.cbShapes = New System.Windows.Forms.CheckBox()
        Me.cbDblQuotes = New System.Windows.Forms.CheckBox()
        Me.cbScene = New System.Windows.Forms.CheckBox()
        Me.lblSceneDistance = New System.Windows.Forms.Label()
        Me.nudSceneDistance = New System.Windows.Forms.NumericUpDown()
        Me.lblScene = New System.Windows.Forms.Label()
        Me.rbTag = New System.Windows.Forms.RadioButton()
        Me.rbLeeg = New System.Windows.Forms.RadioButton()
        Me.cbColorCoding = New System.Windows.Forms.CheckBox()
        Me.lblSelCol = New System.Windows.Forms.Label()
        Me.btnPageColor = New System.Windows.Forms.Button()
        Me.pbPageColor = New System.Windows.Forms.PictureBox()
        Me.btnBreakColor = New System.Windows.Forms.Button()
        Me.pbBreakColor = New System.Windows.Forms.PictureBox()
        CType(Me.nudSceneDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPageColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBreakColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbLang
        '
        Me.cbLang.AutoSize = True
        Me.cbLang.Location = New System.Drawing.Point(12, 12)
        Me.cbLang.Name = "cbLang"
        Me.cbLang.Size = New System.Drawing.Size(139, 17)
        Me.cbLang.TabIndex = 0
        Me.cbLang.Text = "Set document language"
        '
        'lblLang
        '
        Me.lblLang.AutoSize = True
        Me.lblLang.Location = New System.Drawing.Point(30, 38)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(55, 13)
        Me.lblLang.TabIndex = 1
        Me.lblLang.Text = "Language"
        '
        'cbDocLang
        '
        Me.cbDocLang.Location = New System.Drawing.Point(200, 35)
        Me.cbDocLang.Name = "cbDocLang"
        Me.cbDocLang.Size = New System.Drawing.Size(200, 21)
        Me.cbDocLang.TabIndex = 2
        '
        'cbFrames
        '
        Me.cbFrames.AutoSize = True
        Me.cbFrames.Location = New System.Drawing.Point(12, 65)
        Me.cbFrames.Name = "cbFrames"
        Me.cbFrames.Size = New System.Drawing.Size(117, 17)
        Me.cbFrames.TabIndex = 3
        Me.cbFrames.Text = "Remove text frames"
        '
        'cbShapes
        '
        Me.cbShapes.AutoSize = True
        Me.cbShapes.Location = New System.Drawing.Point(12, 88)
        Me.cbShapes.Name = "cbShapes"
        Me.cbShapes.Size = New System.Drawing.Size(96, 17)
        Me.cbShapes.TabIndex = 4
        Me.cbShapes.Text = "Remove shapes"
        '
        'cbDblQuotes
        '
        Me.cbDblQuotes.AutoSize = True
        Me.cbDblQuotes.Location = New System.Drawing.Point(12, 111)
        Me.cbDblQuotes.Name = "cbDblQuotes"
        Me.cbDblQuotes.Size = New System.Drawing.Size(171, 17)
        Me.cbDblQuotes.TabIndex = 5
        Me.cbDblQuotes.Text = "Keep double quotes as they are"
        '
        'cbScene
        '
        Me.cbScene.AutoSize = True
        Me.cbScene.Location = New System.Drawing.Point(12, 134)
        Me.cbScene.Name = "cbScene"
        Me.cbScene.Size = New System.Drawing.Size(124, 17)
        Me.cbScene.TabIndex = 6
        Me.cbScene.Text = "Detect scene breaks"
        '
        'lblSceneDistance
        '
        Me.lblSceneDistance.AutoSize = True
        Me.lblSceneDistance.Location = New System.Drawing.Point(30, 160)
        Me.lblSceneDistance.Name = "lblSceneDistance"
        Me.lblSceneDistance.Size = New System.Drawing.Size(173, 13)
        Me.lblSceneDistance.TabIndex = 7
        Me.lblSceneDistance.Text = "Minimum space before a scene break"
        '
        'nudSceneDistance
        '
        Me.nudSceneDistance.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSceneDistance.Location = New System.Drawing.Point(250, 158)
        Me.nudSceneDistance.Name = "nudSceneDistance"
        Me.nudSceneDistance.Size = New System.Drawing.Size(60, 20)
        Me.nudSceneDistance.TabIndex = 8
        '
        'lblScene
        '
        Me.lblScene.AutoSize = True
        Me.lblScene.Location = New System.Drawing.Point(30, 186)
        Me.lblScene.Name = "lblScene"
        Me.lblScene.Size = New System.Drawing.Size(102, 13)
        Me.lblScene.TabIndex = 9
        Me.lblScene.Text = "Scene break marker"
        '
        'rbTag
        '
        Me.rbTag.AutoSize = True
        Me.rbTag.Location = New System.Drawing.Point(250, 184)
        Me.rbTag.Name = "rbTag"
        Me.rbTag.Size = New System.Drawing.Size(44, 17)
        Me.rbTag.TabIndex = 10
        Me.rbTag.Text = "Tag"
        '
        'rbLeeg
        '
        Me.rbLeeg.AutoSize = True
        Me.rbLeeg.Location = New System.Drawing.Point(320, 184)
        Me.rbLeeg.Name = "rbLeeg"
        Me.rbLeeg.Size = New System.Drawing.Size(76, 17)
        Me.rbLeeg.TabIndex = 11
        Me.rbLeeg.Text = "Empty line"
        '
        'cbColorCoding
        '
        Me.cbColorCoding.AutoSize = True
        Me.cbColorCoding.Location = New System.Drawing.Point(12, 212)
        Me.cbColorCoding.Name = "cbColorCoding"
        Me.cbColorCoding.Size = New System.Drawing.Size(230, 17)
        Me.cbColorCoding.TabIndex = 12
        Me.cbColorCoding.Text = "Colour coding of page numbers and breaks"
        '
        'lblSelCol
        '
        Me.lblSelCol.AutoSize = True
        Me.lblSelCol.Location = New System.Drawing.Point(30, 238)
        Me.lblSelCol.Name = "lblSelCol"
        Me.lblSelCol.Size = New System.Drawing.Size(69, 13)
        Me.lblSelCol.TabIndex = 13
        Me.lblSelCol.Text = "Select colour"
        '
        'btnPageColor
        '
        Me.btnPageColor.Location = New System.Drawing.Point(30, 258)
        Me.btnPageColor.Name = "btnPageColor"
        Me.btnPageColor.Size = New System.Drawing.Size(200, 23)
        Me.btnPageColor.TabIndex = 14
        Me.btnPageColor.Text = "Colour of page numbers"
        '
        'pbPageColor
        '
        Me.pbPageColor.Location = New System.Drawing.Point(250, 260)
        Me.pbPageColor.Name = "pbPageColor"
        Me.pbPageColor.Size = New System.Drawing.Size(27, 20)
        Me.pbPageColor.TabIndex = 15
        '
        'btnBreakColor
        '
        Me.btnBreakColor.Location = New System.Drawing.Point(30, 287)
        Me.btnBreakColor.Name = "btnBreakColor"
        Me.btnBreakColor.Size = New System.Drawing.Size(200, 23)
        Me.btnBreakColor.TabIndex = 16
        Me.btnBreakColor.Text = "Colour of breaks"
        '
        'pbBreakColor
        '
        Me.pbBreakColor.Location = New System.Drawing.Point(250, 289)
        Me.pbBreakColor.Name = "pbBreakColor"
        Me.pbBreakColor.Size = New System.Drawing.Size(27, 20)
        Me.pbBreakColor.TabIndex = 17
        '
        'UC_preparation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbLang)
        Me.Controls.Add(Me.lblLang)
        Me.Controls.Add(Me.cbDocLang)
        Me.Controls.Add(Me.cbFrames)
        Me.Controls.Add(Me.cbShapes)
        Me.Controls.Add(Me.cbDblQuotes)
        Me.Controls.Add(Me.cbScene)
        Me.Controls.Add(Me.lblSceneDistance)
        Me.Controls.Add(Me.nudSceneDistance)
        Me.Controls.Add(Me.lblScene)
        Me.Controls.Add(Me.rbTag)
        Me.Controls.Add(Me.rbLeeg)
        Me.Controls.Add(Me.cbColorCoding)
        Me.Controls.Add(Me.lblSelCol)
        Me.Controls.Add(Me.btnPageColor)
        Me.Controls.Add(Me.pbPageColor)
        Me.Controls.Add(Me.btnBreakColor)
        Me.Controls.Add(Me.pbBreakColor)
        Me.Name = "UC_preparation"
        Me.Size = New System.Drawing.Size(460, 330)
        CType(Me.nudSceneDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPageColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBreakColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbLang As System.Windows.Forms.CheckBox
    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents cbDocLang As System.Windows.Forms.ComboBox
    Friend WithEvents cbFrames As System.Windows.Forms.CheckBox
    Friend WithEvents cbShapes As System.Windows.Forms.CheckBox
    Friend WithEvents cbDblQuotes As System.Windows.Forms.CheckBox
    Friend WithEvents cbScene As System.Windows.Forms.CheckBox
    Friend WithEvents lblSceneDistance As System.Windows.Forms.Label
    Friend WithEvents nudSceneDistance As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScene As System.Windows.Forms.Label
    Friend WithEvents rbTag As System.Windows.Forms.RadioButton
    Friend WithEvents rbLeeg As System.Windows.Forms.RadioButton
    Friend WithEvents cbColorCoding As System.Windows.Forms.CheckBox
    Friend WithEvents lblSelCol As System.Windows.Forms.Label
    Friend WithEvents btnPageColor As System.Windows.Forms.Button
    Friend WithEvents pbPageColor As System.Windows.Forms.PictureBox
    Friend WithEvents btnBreakColor As System.Windows.Forms.Button
    Friend WithEvents pbBreakColor As System.Windows.Forms.PictureBox

End Class
