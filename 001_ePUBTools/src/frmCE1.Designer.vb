<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCE1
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.tbTitle = New System.Windows.Forms.TextBox()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.tbAuthor = New System.Windows.Forms.TextBox()
        Me.lblFileAs = New System.Windows.Forms.Label()
        Me.tbFileAs = New System.Windows.Forms.TextBox()
        Me.lblSeries = New System.Windows.Forms.Label()
        Me.tbSeries = New System.Windows.Forms.TextBox()
        Me.tbSeriesNumber = New System.Windows.Forms.TextBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.tbSubject = New System.Windows.Forms.TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.tbDesc = New System.Windows.Forms.TextBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.tbFileName = New System.Windows.Forms.TextBox()
        Me.pbCover = New System.Windows.Forms.PictureBox()
        Me.btnCover = New System.Windows.Forms.Button()
        Me.btnGenerate = New System.Windows.Forms.Button()
        CType(Me.pbCover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(12, 18)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(60, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        '
        'tbTitle
        '
        Me.tbTitle.Location = New System.Drawing.Point(110, 15)
        Me.tbTitle.Name = "tbTitle"
        Me.tbTitle.Size = New System.Drawing.Size(250, 20)
        Me.tbTitle.TabIndex = 1
        '
        'lblAuthor
        '
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.Location = New System.Drawing.Point(12, 44)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(60, 13)
        Me.lblAuthor.TabIndex = 2
        Me.lblAuthor.Text = "Author"
        '
        'tbAuthor
        '
        Me.tbAuthor.Location = New System.Drawing.Point(110, 41)
        Me.tbAuthor.Name = "tbAuthor"
        Me.tbAuthor.Size = New System.Drawing.Size(250, 20)
        Me.tbAuthor.TabIndex = 3
        '
        'lblFileAs
        '
        Me.lblFileAs.AutoSize = True
        Me.lblFileAs.Location = New System.Drawing.Point(12, 70)
        Me.lblFileAs.Name = "lblFileAs"
        Me.lblFileAs.Size = New System.Drawing.Size(60, 13)
        Me.lblFileAs.TabIndex = 4
        Me.lblFileAs.Text = "FileAs"
        '
        'tbFileAs
        '
        Me.tbFileAs.Location = New System.Drawing.Point(110, 67)
        Me.tbFileAs.Name = "tbFileAs"
        Me.tbFileAs.Size = New System.Drawing.Size(250, 20)
        Me.tbFileAs.TabIndex = 5
        '
        'lblSeries
        '
        Me.lblSeries.AutoSize = True
        Me.lblSeries.Location = New System.Drawing.Point(12, 96)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(60, 13)
        Me.lblSeries.TabIndex = 6
        Me.lblSeries.Text = "Series"
        '
        'tbSeries
        '
        Me.tbSeries.Location = New System.Drawing.Point(110, 93)
        Me.tbSeries.Name = "tbSeries"
        Me.tbSeries.Size = New System.Drawing.Size(190, 20)
        Me.tbSeries.TabIndex = 7
        '
        'tbSeriesNumber
        '
        Me.tbSeriesNumber.Location = New System.Drawing.Point(306, 93)
        Me.tbSeriesNumber.Name = "tbSeriesNumber"
        Me.tbSeriesNumber.Size = New System.Drawing.Size(54, 20)
        Me.tbSeriesNumber.TabIndex = 8
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Location = New System.Drawing.Point(12, 122)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(60, 13)
        Me.lblSubject.TabIndex = 9
        Me.lblSubject.Text = "Subject"
        '
        'tbSubject
        '
        Me.tbSubject.Location = New System.Drawing.Point(110, 119)
        Me.tbSubject.Name = "tbSubject"
        Me.tbSubject.Size = New System.Drawing.Size(250, 20)
        Me.tbSubject.TabIndex = 10
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(12, 148)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(60, 13)
        Me.lblDesc.TabIndex = 11
        Me.lblDesc.Text = "Desc"
        '
        'tbDesc
        '
        Me.tbDesc.Location = New System.Drawing.Point(110, 145)
        Me.tbDesc.Multiline = True
        Me.tbDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbDesc.Name = "tbDesc"
        Me.tbDesc.Size = New System.Drawing.Size(250, 80)
        Me.tbDesc.TabIndex = 12
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(12, 236)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(60, 13)
        Me.lblFileName.TabIndex = 13
        Me.lblFileName.Text = "FileName"
        '
        'tbFileName
        '
        Me.tbFileName.Location = New System.Drawing.Point(110, 233)
        Me.tbFileName.Name = "tbFileName"
        Me.tbFileName.Size = New System.Drawing.Size(250, 20)
        Me.tbFileName.TabIndex = 14
        '
        'pbCover
        '
        Me.pbCover.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCover.Location = New System.Drawing.Point(376, 12)
        Me.pbCover.Name = "pbCover"
        Me.pbCover.Size = New System.Drawing.Size(130, 180)
        Me.pbCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbCover.TabIndex = 15
        Me.pbCover.TabStop = False
        '
        'btnCover
        '
        Me.btnCover.Location = New System.Drawing.Point(376, 198)
        Me.btnCover.Name = "btnCover"
        Me.btnCover.Size = New System.Drawing.Size(130, 23)
        Me.btnCover.TabIndex = 16
        Me.btnCover.Text = "Cover"
        Me.btnCover.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(376, 231)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(130, 23)
        Me.btnGenerate.TabIndex = 17
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'frmCE1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 270)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.btnCover)
        Me.Controls.Add(Me.pbCover)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.tbTitle)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.tbAuthor)
        Me.Controls.Add(Me.lblFileAs)
        Me.Controls.Add(Me.tbFileAs)
        Me.Controls.Add(Me.lblSeries)
        Me.Controls.Add(Me.tbSeries)
        Me.Controls.Add(Me.tbSeriesNumber)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.tbSubject)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.tbDesc)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.tbFileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCE1"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generate ePUB"
        CType(Me.pbCover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents tbTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents tbAuthor As System.Windows.Forms.TextBox
    Friend WithEvents lblFileAs As System.Windows.Forms.Label
    Friend WithEvents tbFileAs As System.Windows.Forms.TextBox
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents tbSeries As System.Windows.Forms.TextBox
    Friend WithEvents tbSeriesNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents tbSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents tbDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents tbFileName As System.Windows.Forms.TextBox
    Friend WithEvents pbCover As System.Windows.Forms.PictureBox
    Friend WithEvents btnCover As System.Windows.Forms.Button
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
End Class
