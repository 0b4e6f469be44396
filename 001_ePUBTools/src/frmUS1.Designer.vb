<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUS1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUS1))
        Me.clbStyles = New System.Windows.Forms.CheckedListBox()
        Me.btnStyle = New System.Windows.Forms.Button()
        Me.lblstylesinuse = New System.Windows.Forms.Label()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'clbStyles
        '
        Me.clbStyles.CheckOnClick = True
        Me.clbStyles.FormattingEnabled = True
        resources.ApplyResources(Me.clbStyles, "clbStyles")
        Me.clbStyles.Name = "clbStyles"
        Me.clbStyles.Sorted = True
        '
        'btnStyle
        '
        resources.ApplyResources(Me.btnStyle, "btnStyle")
        Me.btnStyle.Name = "btnStyle"
        Me.btnStyle.UseVisualStyleBackColor = True
        '
        'lblstylesinuse
        '
        resources.ApplyResources(Me.lblstylesinuse, "lblstylesinuse")
        Me.lblstylesinuse.Name = "lblstylesinuse"
        '
        'btnSelectAll
        '
        resources.ApplyResources(Me.btnSelectAll, "btnSelectAll")
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'frmUS1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.lblstylesinuse)
        Me.Controls.Add(Me.btnStyle)
        Me.Controls.Add(Me.clbStyles)
        Me.Name = "frmUS1"
        Me.ShowIcon = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents clbStyles As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnStyle As System.Windows.Forms.Button
    Friend WithEvents lblstylesinuse As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
End Class
