<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_EPUB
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
        Me.gbStyleSheet = New System.Windows.Forms.GroupBox()
        Me.rbStyleDefault = New System.Windows.Forms.RadioButton()
        Me.rbStyleOwn = New System.Windows.Forms.RadioButton()
        Me.tbOwnStylesheet = New System.Windows.Forms.TextBox()
        Me.btnOwnStylesheet = New System.Windows.Forms.Button()
        Me.rbSSgenerate = New System.Windows.Forms.RadioButton()
        Me.cbWhiteLines = New System.Windows.Forms.CheckBox()
        Me.cbFontStyles = New System.Windows.Forms.CheckBox()
        Me.gbChapters = New System.Windows.Forms.GroupBox()
        Me.rbSplitChap = New System.Windows.Forms.RadioButton()
        Me.cbSplitChapter = New System.Windows.Forms.ComboBox()
        Me.rbSplitMarker = New System.Windows.Forms.RadioButton()
        Me.rbSigilSplit = New System.Windows.Forms.RadioButton()
        Me.rbNoSplit = New System.Windows.Forms.RadioButton()
        Me.gbNotes = New System.Windows.Forms.GroupBox()
        Me.rbEndOfChapter = New System.Windows.Forms.RadioButton()
        Me.rbEndofBook = New System.Windows.Forms.RadioButton()
        Me.cbNotesinTable = New System.Windows.Forms.CheckBox()
        Me.gbDocType = New System.Windows.Forms.GroupBox()
        Me.rbDoctype = New System.Windows.Forms.RadioButton()
        Me.rbNoDoctype = New System.Windows.Forms.RadioButton()
        Me.gbOpenePUB = New System.Windows.Forms.GroupBox()
        Me.cbOpenePUB = New System.Windows.Forms.CheckBox()
        Me.rbAssociated = New System.Windows.Forms.RadioButton()
        Me.rbWithSelected = New System.Windows.Forms.RadioButton()
        Me.tbOpenSelected = New System.Windows.Forms.TextBox()
        Me.btnOpenSelected = New System.Windows.Forms.Button()
        Me.gbCloseWord = New System.Windows.Forms.GroupBox()
        Me.cbCloseWord = New System.Windows.Forms.CheckBox()
        Me.gbPrefill = New System.Windows.Forms.GroupBox()
        Me.cbPrefill = New System.Windows.Forms.CheckBox()
        Me.cbAutomaticHTML = New System.Windows.Forms.CheckBox()
        Me.cbPrefOutput = New System.Windows.Forms.CheckBox()
        Me.tbPrefOutput = New System.Windows.Forms.TextBox()
        Me.btnPrefOutput = New System.Windows.Forms.Button()
        Me.cbLangePUB = New System.Windows.Forms.CheckBox()
        Me.cbePUBLang = New System.Windows.Forms.ComboBox()
        Me.pnlePUBVersion = New System.Windows.Forms.Panel()
        Me.rbePUB2 = New System.Windows.Forms.RadioButton()
        Me.rbePUB3 = New System.Windows.Forms.RadioButton()
        Me.cbMathML = New System.Windows.Forms.CheckBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.cbFileName = New System.Windows.Forms.ComboBox()
        Me.gbStyleSheet.SuspendLayout()
        Me.gbChapters.SuspendLayout()
        Me.gbNotes.SuspendLayout()
        Me.gbDocType.SuspendLayout()
        Me.gbOpenePUB.SuspendLayout()
        Me.gbCloseWord.SuspendLayout()
        Me.gbPrefill.SuspendLayout()
        Me.pnlePUBVersion.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbStyleSheet
        '
        Me.gbStyleSheet.Controls.Add(Me.rbStyleDefault)
        Me.gbStyleSheet.Controls.Add(Me.rbStyleOwn)
        Me.gbStyleSheet.Controls.Add(Me.tbOwnStylesheet)
        Me.gbStyleSheet.Controls.Add(Me.btnOwnStylesheet)
        Me.gbStyleSheet.Controls.Add(Me.rbSSgenerate)
        Me.gbStyleSheet.Location = New System.Drawing.Point(12, 6)
        Me.gbStyleSheet.Name = "gbStyleSheet"
        Me.gbStyleSheet.Size = New System.Drawing.Size(290, 120)
        Me.gbStyleSheet.TabIndex = 0
        Me.gbStyleSheet.Text = "Stylesheet"
        '
        'rbStyleDefault
        '
        Me.rbStyleDefault.AutoSize = True
        Me.rbStyleDefault.Location = New System.Drawing.Point(7, 20)
        Me.rbStyleDefault.Name = "rbStyleDefault"
        Me.rbStyleDefault.Size = New System.Drawing.Size(113, 17)
        Me.rbStyleDefault.TabIndex = 1
        Me.rbStyleDefault.Text = "Default stylesheet"
        '
        'rbStyleOwn
        '
        Me.rbStyleOwn.AutoSize = True
        Me.rbStyleOwn.Location = New System.Drawing.Point(7, 43)
        Me.rbStyleOwn.Name = "rbStyleOwn"
        Me.rbStyleOwn.Size = New System.Drawing.Size(98, 17)
        Me.rbStyleOwn.TabIndex = 2
        Me.rbStyleOwn.Text = "Own stylesheet"
        '
        'tbOwnStylesheet
        '
        Me.tbOwnStylesheet.Location = New System.Drawing.Point(25, 66)
        Me.tbOwnStylesheet.Name = "tbOwnStylesheet"
        Me.tbOwnStylesheet.Size = New System.Drawing.Size(220, 20)
        Me.tbOwnStylesheet.TabIndex = 3
        '
        'btnOwnStylesheet
        '
        Me.btnOwnStylesheet.Location = New System.Drawing.Point(250, 64)
        Me.btnOwnStylesheet.Name = "btnOwnStylesheet"
        Me.btnOwnStylesheet.Size = New System.Drawing.Size(30, 23)
        Me.btnOwnStylesheet.TabIndex = 4
        Me.btnOwnStylesheet.Text = "..."
        '
        'rbSSgenerate
        '
        Me.rbSSgenerate.AutoSize = True
        Me.rbSSgenerate.Location = New System.Drawing.Point(7, 92)
        Me.rbSSgenerate.Name = "rbSSgenerate"
        Me.rbSSgenerate.Size = New System.Drawing.Size(122, 17)
        Me.rbSSgenerate.TabIndex = 5
        Me.rbSSgenerate.Text = "Generate stylesheet"
        '
        'cbWhiteLines
        '
        Me.cbWhiteLines.AutoSize = True
        Me.cbWhiteLines.Location = New System.Drawing.Point(12, 132)
        Me.cbWhiteLines.Name = "cbWhiteLines"
        Me.cbWhiteLines.Size = New System.Drawing.Size(108, 17)
        Me.cbWhiteLines.TabIndex = 6
        Me.cbWhiteLines.Text = "Keep white lines"
        '
        'cbFontStyles
        '
        Me.cbFontStyles.AutoSize = True
        Me.cbFontStyles.Location = New System.Drawing.Point(12, 155)
        Me.cbFontStyles.Name = "cbFontStyles"
        Me.cbFontStyles.Size = New System.Drawing.Size(151, 17)
        Me.cbFontStyles.TabIndex = 7
        Me.cbFontStyles.Text = "Include fonts in the styles"
        '
        'gbChapters
        '
        Me.gbChapters.Controls.Add(Me.rbSplitChap)
        Me.gbChapters.Controls.Add(Me.cbSplitChapter)
        Me.gbChapters.Controls.Add(Me.rbSplitMarker)
        Me.gbChapters.Controls.Add(Me.rbSigilSplit)
        Me.gbChapters.Controls.Add(Me.rbNoSplit)
        Me.gbChapters.Location = New System.Drawing.Point(12, 178)
        Me.gbChapters.Name = "gbChapters"
        Me.gbChapters.Size = New System.Drawing.Size(290, 115)
        Me.gbChapters.TabIndex = 8
        Me.gbChapters.Text = "Split chapters"
        '
        'rbSplitChap
        '
        Me.rbSplitChap.AutoSize = True
        Me.rbSplitChap.Location = New System.Drawing.Point(7, 20)
        Me.rbSplitChap.Name = "rbSplitChap"
        Me.rbSplitChap.Size = New System.Drawing.Size(122, 17)
        Me.rbSplitChap.TabIndex = 9
        Me.rbSplitChap.Text = "At chapter headings"
        '
        'cbSplitChapter
        '
        Me.cbSplitChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSplitChapter.Items.AddRange(New Object() {"h1", "h2", "h3", "h4", "h5", "h6"})
        Me.cbSplitChapter.Location = New System.Drawing.Point(200, 18)
        Me.cbSplitChapter.Name = "cbSplitChapter"
        Me.cbSplitChapter.Size = New System.Drawing.Size(60, 21)
        Me.cbSplitChapter.TabIndex = 10
        '
        'rbSplitMarker
        '
        Me.rbSplitMarker.AutoSize = True
        Me.rbSplitMarker.Location = New System.Drawing.Point(7, 43)
        Me.rbSplitMarker.Name = "rbSplitMarker"
        Me.rbSplitMarker.Size = New System.Drawing.Size(145, 17)
        Me.rbSplitMarker.TabIndex = 11
        Me.rbSplitMarker.Text = "At chapter break markers"
        '
        'rbSigilSplit
        '
        Me.rbSigilSplit.AutoSize = True
        Me.rbSigilSplit.Location = New System.Drawing.Point(7, 66)
        Me.rbSigilSplit.Name = "rbSigilSplit"
        Me.rbSigilSplit.Size = New System.Drawing.Size(116, 17)
        Me.rbSigilSplit.TabIndex = 12
        Me.rbSigilSplit.Text = "Sigil split markers"
        '
        'rbNoSplit
        '
        Me.rbNoSplit.AutoSize = True
        Me.rbNoSplit.Location = New System.Drawing.Point(7, 89)
        Me.rbNoSplit.Name = "rbNoSplit"
        Me.rbNoSplit.Size = New System.Drawing.Size(85, 17)
        Me.rbNoSplit.TabIndex = 13
        Me.rbNoSplit.Text = "Do not split"
        '
        'gbNotes
        '
        Me.gbNotes.Controls.Add(Me.rbEndOfChapter)
        Me.gbNotes.Controls.Add(Me.rbEndofBook)
        Me.gbNotes.Controls.Add(Me.cbNotesinTable)
        Me.gbNotes.Location = New System.Drawing.Point(12, 299)
        Me.gbNotes.Name = "gbNotes"
        Me.gbNotes.Size = New System.Drawing.Size(290, 95)
        Me.gbNotes.TabIndex = 14
        Me.gbNotes.Text = "Notes"
        '
        'rbEndOfChapter
        '
        Me.rbEndOfChapter.AutoSize = True
        Me.rbEndOfChapter.Location = New System.Drawing.Point(7, 20)
        Me.rbEndOfChapter.Name = "rbEndOfChapter"
        Me.rbEndOfChapter.Size = New System.Drawing.Size(155, 17)
        Me.rbEndOfChapter.TabIndex = 15
        Me.rbEndOfChapter.Text = "At the end of each chapter"
        '
        'rbEndofBook
        '
        Me.rbEndofBook.AutoSize = True
        Me.rbEndofBook.Location = New System.Drawing.Point(7, 43)
        Me.rbEndofBook.Name = "rbEndofBook"
        Me.rbEndofBook.Size = New System.Drawing.Size(137, 17)
        Me.rbEndofBook.TabIndex = 16
        Me.rbEndofBook.Text = "At the end of the book"
        '
        'cbNotesinTable
        '
        Me.cbNotesinTable.AutoSize = True
        Me.cbNotesinTable.Location = New System.Drawing.Point(7, 66)
        Me.cbNotesinTable.Name = "cbNotesinTable"
        Me.cbNotesinTable.Size = New System.Drawing.Size(107, 17)
        Me.cbNotesinTable.TabIndex = 17
        Me.cbNotesinTable.Text = "Notes in a table"
        '
        'gbDocType
        '
        Me.gbDocType.Controls.Add(Me.rbDoctype)
        Me.gbDocType.Controls.Add(Me.rbNoDoctype)
        Me.gbDocType.Location = New System.Drawing.Point(12, 400)
        Me.gbDocType.Name = "gbDocType"
        Me.gbDocType.Size = New System.Drawing.Size(290, 48)
        Me.gbDocType.TabIndex = 18
        Me.gbDocType.Text = "Document type"
        '
        'rbDoctype
        '
        Me.rbDoctype.AutoSize = True
        Me.rbDoctype.Location = New System.Drawing.Point(7, 20)
        Me.rbDoctype.Name = "rbDoctype"
        Me.rbDoctype.Size = New System.Drawing.Size(95, 17)
        Me.rbDoctype.TabIndex = 19
        Me.rbDoctype.Text = "With DOCTYPE"
        '
        'rbNoDoctype
        '
        Me.rbNoDoctype.AutoSize = True
        Me.rbNoDoctype.Location = New System.Drawing.Point(150, 20)
        Me.rbNoDoctype.Name = "rbNoDoctype"
        Me.rbNoDoctype.Size = New System.Drawing.Size(110, 17)
        Me.rbNoDoctype.TabIndex = 20
        Me.rbNoDoctype.Text = "Without DOCTYPE"
        '
        'gbOpenePUB
        '
        Me.gbOpenePUB.Controls.Add(Me.cbOpenePUB)
        Me.gbOpenePUB.Controls.Add(Me.rbAssociated)
        Me.gbOpenePUB.Controls.Add(Me.rbWithSelected)
        Me.gbOpenePUB.Controls.Add(Me.tbOpenSelected)
        Me.gbOpenePUB.Controls.Add(Me.btnOpenSelected)
        Me.gbOpenePUB.Location = New System.Drawing.Point(310, 6)
        Me.gbOpenePUB.Name = "gbOpenePUB"
        Me.gbOpenePUB.Size = New System.Drawing.Size(290, 95)
        Me.gbOpenePUB.TabIndex = 21
        Me.gbOpenePUB.Text = "Open ePUB"
        '
        'cbOpenePUB
        '
        Me.cbOpenePUB.AutoSize = True
        Me.cbOpenePUB.Location = New System.Drawing.Point(7, 20)
        Me.cbOpenePUB.Name = "cbOpenePUB"
        Me.cbOpenePUB.Size = New System.Drawing.Size(180, 17)
        Me.cbOpenePUB.TabIndex = 22
        Me.cbOpenePUB.Text = "Open the ePUB after generating"
        '
        'rbAssociated
        '
        Me.rbAssociated.AutoSize = True
        Me.rbAssociated.Location = New System.Drawing.Point(7, 43)
        Me.rbAssociated.Name = "rbAssociated"
        Me.rbAssociated.Size = New System.Drawing.Size(166, 17)
        Me.rbAssociated.TabIndex = 23
        Me.rbAssociated.Text = "With the associated program"
        '
        'rbWithSelected
        '
        Me.rbWithSelected.AutoSize = True
        Me.rbWithSelected.Location = New System.Drawing.Point(7, 66)
        Me.rbWithSelected.Name = "rbWithSelected"
        Me.rbWithSelected.Size = New System.Drawing.Size(118, 17)
        Me.rbWithSelected.TabIndex = 24
        Me.rbWithSelected.Text = "With the selected program"
        '
        'tbOpenSelected
        '
        Me.tbOpenSelected.Location = New System.Drawing.Point(135, 64)
        Me.tbOpenSelected.Name = "tbOpenSelected"
        Me.tbOpenSelected.Size = New System.Drawing.Size(110, 20)
        Me.tbOpenSelected.TabIndex = 25
        '
        'btnOpenSelected
        '
        Me.btnOpenSelected.Location = New System.Drawing.Point(250, 62)
        Me.btnOpenSelected.Name = "btnOpenSelected"
        Me.btnOpenSelected.Size = New System.Drawing.Size(30, 23)
        Me.btnOpenSelected.TabIndex = 26
        Me.btnOpenSelected.Text = "..."
        '
        'gbCloseWord
        '
        Me.gbCloseWord.Controls.Add(Me.cbCloseWord)
        Me.gbCloseWord.Location = New System.Drawing.Point(310, 105)
        Me.gbCloseWord.Name = "gbCloseWord"
        Me.gbCloseWord.Size = New System.Drawing.Size(290, 45)
        Me.gbCloseWord.TabIndex = 27
        Me.gbCloseWord.Text = "After generating"
        '
        'cbCloseWord
        '
        Me.cbCloseWord.AutoSize = True
        Me.cbCloseWord.Location = New System.Drawing.Point(7, 20)
        Me.cbCloseWord.Name = "cbCloseWord"
        Me.cbCloseWord.Size = New System.Drawing.Size(200, 17)
        Me.cbCloseWord.TabIndex = 28
        Me.cbCloseWord.Text = "Close the document after generating"
        '
        'gbPrefill
        '
        Me.gbPrefill.Controls.Add(Me.cbPrefill)
        Me.gbPrefill.Location = New System.Drawing.Point(310, 154)
        Me.gbPrefill.Name = "gbPrefill"
        Me.gbPrefill.Size = New System.Drawing.Size(290, 45)
        Me.gbPrefill.TabIndex = 29
        Me.gbPrefill.Text = "Metadata"
        '
        'cbPrefill
        '
        Me.cbPrefill.AutoSize = True
        Me.cbPrefill.Location = New System.Drawing.Point(7, 20)
        Me.cbPrefill.Name = "cbPrefill"
        Me.cbPrefill.Size = New System.Drawing.Size(260, 17)
        Me.cbPrefill.TabIndex = 30
        Me.cbPrefill.Text = "Prefill metadata from the document properties"
        '
        'cbAutomaticHTML
        '
        Me.cbAutomaticHTML.AutoSize = True
        Me.cbAutomaticHTML.Location = New System.Drawing.Point(310, 205)
        Me.cbAutomaticHTML.Name = "cbAutomaticHTML"
        Me.cbAutomaticHTML.Size = New System.Drawing.Size(290, 17)
        Me.cbAutomaticHTML.TabIndex = 31
        Me.cbAutomaticHTML.Text = "Convert to HTML automatically before generating the ePUB"
        '
        'cbPrefOutput
        '
        Me.cbPrefOutput.AutoSize = True
        Me.cbPrefOutput.Location = New System.Drawing.Point(310, 228)
        Me.cbPrefOutput.Name = "cbPrefOutput"
        Me.cbPrefOutput.Size = New System.Drawing.Size(137, 17)
        Me.cbPrefOutput.TabIndex = 32
        Me.cbPrefOutput.Text = "Preferred output folder"
        '
        'tbPrefOutput
        '
        Me.tbPrefOutput.Location = New System.Drawing.Point(328, 251)
        Me.tbPrefOutput.Name = "tbPrefOutput"
        Me.tbPrefOutput.Size = New System.Drawing.Size(232, 20)
        Me.tbPrefOutput.TabIndex = 33
        '
        'btnPrefOutput
        '
        Me.btnPrefOutput.Location = New System.Drawing.Point(566, 249)
        Me.btnPrefOutput.Name = "btnPrefOutput"
        Me.btnPrefOutput.Size = New System.Drawing.Size(30, 23)
        Me.btnPrefOutput.TabIndex = 34
        Me.btnPrefOutput.Text = "..."
        '
        'cbLangePUB
        '
        Me.cbLangePUB.AutoSize = True
        Me.cbLangePUB.Location = New System.Drawing.Point(310, 280)
        Me.cbLangePUB.Name = "cbLangePUB"
        Me.cbLangePUB.Size = New System.Drawing.Size(113, 17)
        Me.cbLangePUB.TabIndex = 35
        Me.cbLangePUB.Text = "Set ePUB language"
        '
        'cbePUBLang
        '
        Me.cbePUBLang.Location = New System.Drawing.Point(328, 303)
        Me.cbePUBLang.Name = "cbePUBLang"
        Me.cbePUBLang.Size = New System.Drawing.Size(268, 21)
        Me.cbePUBLang.TabIndex = 36
        '
        'pnlePUBVersion
        '
        Me.pnlePUBVersion.Controls.Add(Me.rbePUB2)
        Me.pnlePUBVersion.Controls.Add(Me.rbePUB3)
        Me.pnlePUBVersion.Location = New System.Drawing.Point(310, 332)
        Me.pnlePUBVersion.Name = "pnlePUBVersion"
        Me.pnlePUBVersion.Size = New System.Drawing.Size(290, 23)
        Me.pnlePUBVersion.TabIndex = 37
        '
        'rbePUB2
        '
        Me.rbePUB2.AutoSize = True
        Me.rbePUB2.Location = New System.Drawing.Point(0, 3)
        Me.rbePUB2.Name = "rbePUB2"
        Me.rbePUB2.Size = New System.Drawing.Size(60, 17)
        Me.rbePUB2.TabIndex = 38
        Me.rbePUB2.Text = "ePUB 2"
        '
        'rbePUB3
        '
        Me.rbePUB3.AutoSize = True
        Me.rbePUB3.Location = New System.Drawing.Point(100, 3)
        Me.rbePUB3.Name = "rbePUB3"
        Me.rbePUB3.Size = New System.Drawing.Size(60, 17)
        Me.rbePUB3.TabIndex = 39
        Me.rbePUB3.Text = "ePUB 3"
        '
        'cbMathML
        '
        Me.cbMathML.AutoSize = True
        Me.cbMathML.Location = New System.Drawing.Point(310, 360)
        Me.cbMathML.Name = "cbMathML"
        Me.cbMathML.Size = New System.Drawing.Size(148, 17)
        Me.cbMathML.TabIndex = 40
        Me.cbMathML.Text = "Use MathML for equations"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(310, 388)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(52, 13)
        Me.lblFileName.TabIndex = 41
        Me.lblFileName.Text = "File name"
        '
        'cbFileName
        '
        Me.cbFileName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFileName.Items.AddRange(New Object() {"Document name", "Author - Title", "Title - Author"})
        Me.cbFileName.Location = New System.Drawing.Point(328, 406)
        Me.cbFileName.Name = "cbFileName"
        Me.cbFileName.Size = New System.Drawing.Size(268, 21)
        Me.cbFileName.TabIndex = 42
        '
        'UC_EPUB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbStyleSheet)
        Me.Controls.Add(Me.cbWhiteLines)
        Me.Controls.Add(Me.cbFontStyles)
        Me.Controls.Add(Me.gbChapters)
        Me.Controls.Add(Me.gbNotes)
        Me.Controls.Add(Me.gbDocType)
        Me.Controls.Add(Me.gbOpenePUB)
        Me.Controls.Add(Me.gbCloseWord)
        Me.Controls.Add(Me.gbPrefill)
        Me.Controls.Add(Me.cbAutomaticHTML)
        Me.Controls.Add(Me.cbPrefOutput)
        Me.Controls.Add(Me.tbPrefOutput)
        Me.Controls.Add(Me.btnPrefOutput)
        Me.Controls.Add(Me.cbLangePUB)
        Me.Controls.Add(Me.cbePUBLang)
        Me.Controls.Add(Me.pnlePUBVersion)
        Me.Controls.Add(Me.cbMathML)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.cbFileName)
        Me.Name = "UC_EPUB"
        Me.Size = New System.Drawing.Size(610, 460)
        Me.gbStyleSheet.ResumeLayout(False)
        Me.gbStyleSheet.PerformLayout()
        Me.gbChapters.ResumeLayout(False)
        Me.gbChapters.PerformLayout()
        Me.gbNotes.ResumeLayout(False)
        Me.gbNotes.PerformLayout()
        Me.gbDocType.ResumeLayout(False)
        Me.gbDocType.PerformLayout()
        Me.gbOpenePUB.ResumeLayout(False)
        Me.gbOpenePUB.PerformLayout()
        Me.gbCloseWord.ResumeLayout(False)
        Me.gbCloseWord.PerformLayout()
        Me.gbPrefill.ResumeLayout(False)
        Me.gbPrefill.PerformLayout()
        Me.pnlePUBVersion.ResumeLayout(False)
        Me.pnlePUBVersion.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbStyleSheet As System.Windows.Forms.GroupBox
    Friend WithEvents rbStyleDefault As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyleOwn As System.Windows.Forms.RadioButton
    Friend WithEvents tbOwnStylesheet As System.Windows.Forms.TextBox
    Friend WithEvents btnOwnStylesheet As System.Windows.Forms.Button
    Friend WithEvents rbSSgenerate As System.Windows.Forms.RadioButton
    Friend WithEvents cbWhiteLines As System.Windows.Forms.CheckBox
    Friend WithEvents cbFontStyles As System.Windows.Forms.CheckBox
    Friend WithEvents gbChapters As System.Windows.Forms.GroupBox
    Friend WithEvents rbSplitChap As System.Windows.Forms.RadioButton
    Friend WithEvents cbSplitChapter As System.Windows.Forms.ComboBox
    Friend WithEvents rbSplitMarker As System.Windows.Forms.RadioButton
    Friend WithEvents rbSigilSplit As System.Windows.Forms.RadioButton
    Friend WithEvents rbNoSplit As System.Windows.Forms.RadioButton
    Friend WithEvents gbNotes As System.Windows.Forms.GroupBox
    Friend WithEvents rbEndOfChapter As System.Windows.Forms.RadioButton
    Friend WithEvents rbEndofBook As System.Windows.Forms.RadioButton
    Friend WithEvents cbNotesinTable As System.Windows.Forms.CheckBox
    Friend WithEvents gbDocType As System.Windows.Forms.GroupBox
    Friend WithEvents rbDoctype As System.Windows.Forms.RadioButton
    Friend WithEvents rbNoDoctype As System.Windows.Forms.RadioButton
    Friend WithEvents gbOpenePUB As System.Windows.Forms.GroupBox
    Friend WithEvents cbOpenePUB As System.Windows.Forms.CheckBox
    Friend WithEvents rbAssociated As System.Windows.Forms.RadioButton
    Friend WithEvents rbWithSelected As System.Windows.Forms.RadioButton
    Friend WithEvents tbOpenSelected As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenSelected As System.Windows.Forms.Button
    Friend WithEvents gbCloseWord As System.Windows.Forms.GroupBox
    Friend WithEvents cbCloseWord As System.Windows.Forms.CheckBox
    Friend WithEvents gbPrefill As System.Windows.Forms.GroupBox
    Friend WithEvents cbPrefill As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutomaticHTML As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrefOutput As System.Windows.Forms.CheckBox
    Friend WithEvents tbPrefOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnPrefOutput As System.Windows.Forms.Button
    Friend WithEvents cbLangePUB As System.Windows.Forms.CheckBox
    Friend WithEvents cbePUBLang As System.Windows.Forms.ComboBox
    Friend WithEvents pnlePUBVersion As System.Windows.Forms.Panel
    Friend WithEvents rbePUB2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbePUB3 As System.Windows.Forms.RadioButton
    Friend WithEvents cbMathML As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents cbFileName As System.Windows.Forms.ComboBox

End Class
