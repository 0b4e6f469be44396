<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_spelling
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
        Me.cbUseMono = New System.Windows.Forms.CheckBox()
        Me.cbFontName = New System.Windows.Forms.ComboBox()
        Me.trackFontSize = New System.Windows.Forms.TrackBar()
        Me.tbFontSize = New System.Windows.Forms.TextBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.lblExample = New System.Windows.Forms.Label()
        Me.gbFont = New System.Windows.Forms.GroupBox()
        Me.gbEngine = New System.Windows.Forms.GroupBox()
        Me.btnCreateCustomDic = New System.Windows.Forms.Button()
        Me.cbIgnoreInternet = New System.Windows.Forms.CheckBox()
        Me.cbWordsWithNumbers = New System.Windows.Forms.CheckBox()
        Me.cbSpellingIgnoreUppercase = New System.Windows.Forms.CheckBox()
        Me.btnAddCustomToWord = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.lblCustomDic = New System.Windows.Forms.Label()
        Me.cbCustomDic = New System.Windows.Forms.ComboBox()
        Me.cbHunspellLang = New System.Windows.Forms.ComboBox()
        Me.rbHunspell = New System.Windows.Forms.RadioButton()
        Me.rbWordEngine = New System.Windows.Forms.RadioButton()
        Me.cbSkipConfirmation = New System.Windows.Forms.CheckBox()
        CType(Me.trackFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFont.SuspendLayout()
        Me.gbEngine.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbUseMono
        '
        Me.cbUseMono.AutoSize = True
        Me.cbUseMono.Location = New System.Drawing.Point(11, 16)
        Me.cbUseMono.Name = "cbUseMono"
        Me.cbUseMono.Size = New System.Drawing.Size(125, 17)
        Me.cbUseMono.TabIndex = 0
        Me.cbUseMono.Text = "Use Monospace font"
        Me.cbUseMono.UseVisualStyleBackColor = True
        '
        'cbFontName
        '
        Me.cbFontName.FormattingEnabled = True
        Me.cbFontName.Location = New System.Drawing.Point(98, 42)
        Me.cbFontName.Name = "cbFontName"
        Me.cbFontName.Size = New System.Drawing.Size(218, 21)
        Me.cbFontName.TabIndex = 1
        '
        'trackFontSize
        '
        Me.trackFontSize.Location = New System.Drawing.Point(98, 69)
        Me.trackFontSize.Maximum = 32
        Me.trackFontSize.Name = "trackFontSize"
        Me.trackFontSize.Size = New System.Drawing.Size(170, 45)
        Me.trackFontSize.TabIndex = 2
        Me.trackFontSize.Value = 1
        '
        'tbFontSize
        '
        Me.tbFontSize.Location = New System.Drawing.Point(274, 76)
        Me.tbFontSize.Name = "tbFontSize"
        Me.tbFontSize.ReadOnly = True
        Me.tbFontSize.Size = New System.Drawing.Size(42, 20)
        Me.tbFontSize.TabIndex = 3
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(30, 79)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(51, 13)
        Me.lblFontSize.TabIndex = 4
        Me.lblFontSize.Text = "Font Size"
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(30, 45)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(59, 13)
        Me.lblFont.TabIndex = 5
        Me.lblFont.Text = "Font Name"
        '
        'lblExample
        '
        Me.lblExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExample.Location = New System.Drawing.Point(8, 108)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.Size = New System.Drawing.Size(315, 80)
        Me.lblExample.TabIndex = 6
        Me.lblExample.Text = "Example for selected font"
        '
        'gbFont
        '
        Me.gbFont.Controls.Add(Me.lblFontSize)
        Me.gbFont.Controls.Add(Me.lblExample)
        Me.gbFont.Controls.Add(Me.cbUseMono)
        Me.gbFont.Controls.Add(Me.lblFont)
        Me.gbFont.Controls.Add(Me.cbFontName)
        Me.gbFont.Controls.Add(Me.trackFontSize)
        Me.gbFont.Controls.Add(Me.tbFontSize)
        Me.gbFont.Location = New System.Drawing.Point(14, 229)
        Me.gbFont.Name = "gbFont"
        Me.gbFont.Size = New System.Drawing.Size(329, 191)
        Me.gbFont.TabIndex = 7
        Me.gbFont.TabStop = False
        Me.gbFont.Text = "GroupBox1"
        '
        'gbEngine
        '
        Me.gbEngine.Controls.Add(Me.btnCreateCustomDic)
        Me.gbEngine.Controls.Add(Me.cbIgnoreInternet)
        Me.gbEngine.Controls.Add(Me.cbWordsWithNumbers)
        Me.gbEngine.Controls.Add(Me.cbSpellingIgnoreUppercase)
        Me.gbEngine.Controls.Add(Me.btnAddCustomToWord)
        Me.gbEngine.Controls.Add(Me.btnEdit)
        Me.gbEngine.Controls.Add(Me.lblCustomDic)
        Me.gbEngine.Controls.Add(Me.cbCustomDic)
        Me.gbEngine.Controls.Add(Me.cbHunspellLang)
        Me.gbEngine.Controls.Add(Me.rbHunspell)
        Me.gbEngine.Controls.Add(Me.rbWordEngine)
        Me.gbEngine.Location = New System.Drawing.Point(14, 10)
        Me.gbEngine.Name = "gbEngine"
        Me.gbEngine.Size = New System.Drawing.Size(329, 217)
        Me.gbEngine.TabIndex = 8
        Me.gbEngine.TabStop = False
        Me.gbEngine.Text = "GroupBox1"
        '
        'btnCreateCustomDic
        '
        Me.btnCreateCustomDic.Location = New System.Drawing.Point(150, 115)
        Me.btnCreateCustomDic.Name = "btnCreateCustomDic"
        Me.btnCreateCustomDic.Size = New System.Drawing.Size(16, 23)
        Me.btnCreateCustomDic.TabIndex = 21
        Me.btnCreateCustomDic.Text = "+"
        Me.btnCreateCustomDic.UseVisualStyleBackColor = True
        '
        'cbIgnoreInternet
        '
        Me.cbIgnoreInternet.AutoSize = True
        Me.cbIgnoreInternet.Location = New System.Drawing.Point(7, 194)
        Me.cbIgnoreInternet.Name = "cbIgnoreInternet"
        Me.cbIgnoreInternet.Size = New System.Drawing.Size(81, 17)
        Me.cbIgnoreInternet.TabIndex = 9
        Me.cbIgnoreInternet.Text = "CheckBox3"
        Me.cbIgnoreInternet.UseVisualStyleBackColor = True
        '
        'cbWordsWithNumbers
        '
        Me.cbWordsWithNumbers.AutoSize = True
        Me.cbWordsWithNumbers.Location = New System.Drawing.Point(7, 171)
        Me.cbWordsWithNumbers.Name = "cbWordsWithNumbers"
        Me.cbWordsWithNumbers.Size = New System.Drawing.Size(81, 17)
        Me.cbWordsWithNumbers.TabIndex = 8
        Me.cbWordsWithNumbers.Text = "CheckBox2"
        Me.cbWordsWithNumbers.UseVisualStyleBackColor = True
        '
        'cbSpellingIgnoreUppercase
        '
        Me.cbSpellingIgnoreUppercase.AutoSize = True
        Me.cbSpellingIgnoreUppercase.Location = New System.Drawing.Point(7, 148)
        Me.cbSpellingIgnoreUppercase.Name = "cbSpellingIgnoreUppercase"
        Me.cbSpellingIgnoreUppercase.Size = New System.Drawing.Size(81, 17)
        Me.cbSpellingIgnoreUppercase.TabIndex = 7
        Me.cbSpellingIgnoreUppercase.Text = "CheckBox1"
        Me.cbSpellingIgnoreUppercase.UseVisualStyleBackColor = True
        '
        'btnAddCustomToWord
        '
        Me.btnAddCustomToWord.Location = New System.Drawing.Point(199, 115)
        Me.btnAddCustomToWord.Name = "btnAddCustomToWord"
        Me.btnAddCustomToWord.Size = New System.Drawing.Size(124, 23)
        Me.btnAddCustomToWord.TabIndex = 6
        Me.btnAddCustomToWord.Text = "Add to Word"
        Me.btnAddCustomToWord.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Image = Global.ePUBTools.My.Resources.Resources.edit
        Me.btnEdit.Location = New System.Drawing.Point(171, 115)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(23, 23)
        Me.btnEdit.TabIndex = 5
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'lblCustomDic
        '
        Me.lblCustomDic.Location = New System.Drawing.Point(4, 96)
        Me.lblCustomDic.Name = "lblCustomDic"
        Me.lblCustomDic.Size = New System.Drawing.Size(167, 18)
        Me.lblCustomDic.TabIndex = 4
        Me.lblCustomDic.Text = "Default Custom Dictionary"
        Me.lblCustomDic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbCustomDic
        '
        Me.cbCustomDic.FormattingEnabled = True
        Me.cbCustomDic.Location = New System.Drawing.Point(7, 117)
        Me.cbCustomDic.Name = "cbCustomDic"
        Me.cbCustomDic.Size = New System.Drawing.Size(136, 21)
        Me.cbCustomDic.TabIndex = 3
        '
        'cbHunspellLang
        '
        Me.cbHunspellLang.FormattingEnabled = True
        Me.cbHunspellLang.Location = New System.Drawing.Point(33, 63)
        Me.cbHunspellLang.Name = "cbHunspellLang"
        Me.cbHunspellLang.Size = New System.Drawing.Size(139, 21)
        Me.cbHunspellLang.TabIndex = 2
        '
        'rbHunspell
        '
        Me.rbHunspell.AutoSize = True
        Me.rbHunspell.Location = New System.Drawing.Point(7, 43)
        Me.rbHunspell.Name = "rbHunspell"
        Me.rbHunspell.Size = New System.Drawing.Size(90, 17)
        Me.rbHunspell.TabIndex = 1
        Me.rbHunspell.TabStop = True
        Me.rbHunspell.Text = "RadioButton2"
        Me.rbHunspell.UseVisualStyleBackColor = True
        '
        'rbWordEngine
        '
        Me.rbWordEngine.AutoSize = True
        Me.rbWordEngine.Location = New System.Drawing.Point(7, 20)
        Me.rbWordEngine.Name = "rbWordEngine"
        Me.rbWordEngine.Size = New System.Drawing.Size(90, 17)
        Me.rbWordEngine.TabIndex = 0
        Me.rbWordEngine.TabStop = True
        Me.rbWordEngine.Text = "RadioButton1"
        Me.rbWordEngine.UseVisualStyleBackColor = True
        '
        'cbSkipConfirmation
        '
        Me.cbSkipConfirmation.AutoSize = True
        Me.cbSkipConfirmation.Location = New System.Drawing.Point(21, 427)
        Me.cbSkipConfirmation.Name = "cbSkipConfirmation"
        Me.cbSkipConfirmation.Size = New System.Drawing.Size(81, 17)
        Me.cbSkipConfirmation.TabIndex = 9
        Me.cbSkipConfirmation.Text = "CheckBox1"
        Me.cbSkipConfirmation.UseVisualStyleBackColor = True
        '
        'UC_spelling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbSkipConfirmation)
        Me.Controls.Add(Me.gbEngine)
        Me.Controls.Add(Me.gbFont)
        Me.Name = "UC_spelling"
        Me.Size = New System.Drawing.Size(367, 459)
        CType(Me.trackFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFont.ResumeLayout(False)
        Me.gbFont.PerformLayout()
        Me.gbEngine.ResumeLayout(False)
        Me.gbEngine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbUseMono As System.Windows.Forms.CheckBox
    Friend WithEvents cbFontName As System.Windows.Forms.ComboBox
    Friend WithEvents trackFontSize As System.Windows.Forms.TrackBar
    Friend WithEvents tbFontSize As System.Windows.Forms.TextBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents lblExample As System.Windows.Forms.Label
    Friend WithEvents gbFont As System.Windows.Forms.GroupBox
    Friend WithEvents gbEngine As System.Windows.Forms.GroupBox
    Friend WithEvents cbHunspellLang As System.Windows.Forms.ComboBox
    Friend WithEvents rbHunspell As System.Windows.Forms.RadioButton
    Friend WithEvents rbWordEngine As System.Windows.Forms.RadioButton
    Friend WithEvents lblCustomDic As System.Windows.Forms.Label
    Friend WithEvents cbCustomDic As System.Windows.Forms.ComboBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnAddCustomToWord As System.Windows.Forms.Button
    Friend WithEvents cbIgnoreInternet As System.Windows.Forms.CheckBox
    Friend WithEvents cbWordsWithNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents cbSpellingIgnoreUppercase As System.Windows.Forms.CheckBox
    Friend WithEvents btnCreateCustomDic As System.Windows.Forms.Button
    Friend WithEvents cbSkipConfirmation As System.Windows.Forms.CheckBox
End Class
