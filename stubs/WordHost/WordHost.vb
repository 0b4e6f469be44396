' Stand-in for the host (Word): opens a document, starts the add-in through the VSTO loader stand-in, shows the
' add-in's ribbon groups as buttons and the active document's text, and has Word's File commands.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Applications.Runtime

Module HostProgram
    ' WordHost [file.docx] [add-in.dll]; the add-in is ePUBTools.dll beside the host unless a .dll path is given.
    <STAThread>
    Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim addInPath As String = If(args.FirstOrDefault(Function(a) a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase)),
                                     IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ePUBTools.dll"))
        Application.Run(New HostForm(addInPath, args.FirstOrDefault(Function(a) Not a.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))))
    End Sub
End Module

Public Class HostForm
    Inherits Form

    Private ReadOnly word As New Microsoft.Office.Interop.Word.Application
    Private ReadOnly loader As New AddInLoader(word)
    Private ReadOnly addInPath As String
    Private ReadOnly documentPath As String
    Private ReadOnly ribbonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
    ''' <summary>
    ''' The document text is shown read-only, so it cannot be typed into here as it can in Word.
    ''' </summary>
    Private ReadOnly textView As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    ''' <summary>
    ''' The add-in's controls are read again every half second, instead of Word redrawing the ribbon
    ''' when the add-in changes a control.
    ''' </summary>
    Private ReadOnly refresher As New Timer With {.Interval = 500}
    Private ReadOnly tips As New ToolTip
    ' Each window control with the ribbon part it shows.
    Private ReadOnly controlParts As New Dictionary(Of Control, RibbonComponent)

    Public Sub New(addInPath As String, documentPath As String)
        Me.addInPath = addInPath
        Me.documentPath = documentPath
        Text = "WordHost"
        Size = New Size(1000, 700)
        Dim file As New ToolStripMenuItem("&File")
        file.DropDownItems.Add("&Open...", Nothing, Sub() OpenDocument())
        file.DropDownItems.Add("&New", Nothing, Sub() word.Documents.Add())
        file.DropDownItems.Add("&Save", Nothing, Sub() SaveDocument(False))
        file.DropDownItems.Add("Save &As...", Nothing, Sub() SaveDocument(True))
        file.DropDownItems.Add("&Close", Nothing, Sub() If word.Documents.Count > 0 Then word.ActiveDocument.Close())
        file.DropDownItems.Add("E&xit", Nothing, Sub() Close())
        Dim menu As New MenuStrip
        menu.Items.Add(file)
        Controls.Add(textView)
        Controls.Add(ribbonPanel)
        Controls.Add(menu)
        MainMenuStrip = menu
        AddHandler refresher.Tick, Sub() RefreshView()
    End Sub

    ' As Word: the window is up, the add-in starts, then the file given on the command line opens.
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        Try
            loader.Load(addInPath)
        Catch ex As Exception
            MessageBox.Show(Me, ex.ToString(), "Add-in failed to load")
        End Try
        If loader.Ribbons IsNot Nothing Then ShowRibbons()
        If documentPath IsNot Nothing Then word.Documents.Open(IO.Path.GetFullPath(documentPath))
        RefreshView()
        refresher.Start()
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        refresher.Stop()
        Do While word.Documents.Count > 0
            word.ActiveDocument.Close()
        Loop
        If loader.Ribbons IsNot Nothing Then loader.Unload()
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub ShowRibbons()
        For Each ribbon As RibbonBase In loader.Ribbons
            For Each ribbonTab As RibbonTab In ribbon.Tabs
                ' The groups of every tab are laid out side by side in one panel, unlike Word,
                ' which shows one ribbon tab at a time.
                For Each group As RibbonGroup In ribbonTab.Groups
                    Dim row As New FlowLayoutPanel With {.Location = New Point(3, 16), .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False}
                    Dim box As New GroupBox With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                    box.Controls.Add(row)
                    controlParts.Add(box, group)
                    For Each item As RibbonControl In group.Items
                        row.Controls.Add(MakeButton(item))
                    Next
                    ribbonPanel.Controls.Add(box)
                Next
            Next
        Next
    End Sub

    ' A toggle button is a push-like check box; a menu is a button that drops its items down.
    Private Function MakeButton(item As RibbonControl) As Control
        ' Each item becomes a push button or a push-like check box, whatever its ribbon type.
        ' Unlike Word, there is no drop-down, combo box, gallery or edit box.
        Dim button As ButtonBase
        If TypeOf item Is RibbonToggleButton Then
            button = New CheckBox With {.Appearance = Appearance.Button, .AutoCheck = False}
        Else
            button = New Button
        End If
        button.AutoSize = True
        AddHandler button.Click, Sub() ClickControl(item, button)
        controlParts.Add(button, item)
        Return button
    End Function

    Private Sub ClickControl(item As RibbonControl, button As Control)
        If TypeOf item Is RibbonMenu Then
            Dim dropDown As New ContextMenuStrip
            ' Items are listed one level deep. A menu inside a menu gets a single entry here,
            ' where Word would open its own submenu.
            For Each menuItem As RibbonControl In CType(item, RibbonMenu).Items.ToArray()
                Dim entry As ToolStripItem = dropDown.Items.Add(menuItem.Label, If(menuItem.ShowImage, menuItem.Image, Nothing), Sub() menuItem.PerformClick())
                entry.Enabled = menuItem.Enabled
                entry.Visible = menuItem.Visible
                entry.ToolTipText = menuItem.ScreenTip
            Next
            dropDown.Show(button, New Point(0, button.Height))
        Else
            item.PerformClick()
        End If
        RefreshView()
    End Sub

    ' The add-in changes its controls at any time (also from its worker thread), so they are read again each tick.
    Private Sub RefreshView()
        For Each pair As KeyValuePair(Of Control, RibbonComponent) In controlParts
            Dim control As Control = pair.Key, part As RibbonComponent = pair.Value
            If control.Text <> part.Label Then control.Text = part.Label
            control.Enabled = part.Enabled
            control.Visible = part.Visible
            If TypeOf part Is RibbonToggleButton Then CType(control, CheckBox).Checked = CType(part, RibbonToggleButton).Checked
            If TypeOf part Is RibbonControl Then ShowLook(CType(control, ButtonBase), CType(part, RibbonControl))
        Next
        Dim documentText As String = ""
        If word.Documents.Count > 0 Then
            documentText = word.ActiveDocument.Content.Text.Replace(vbCr, vbCrLf).Replace(Chr(11), vbCrLf)
            Text = "WordHost - " & word.ActiveDocument.FullName
        Else
            Text = "WordHost"
        End If
        If textView.Text <> documentText Then
            textView.Text = documentText
            textView.Select(0, 0)
        End If
    End Sub

    ' Large controls: 32-pixel image above the label; regular ones: 16 pixels before it.
    Private Sub ShowLook(button As ButtonBase, part As RibbonControl)
        Dim side As Integer = If(part.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge, 32, 16)
        If part.ShowImage AndAlso part.Image IsNot Nothing AndAlso (button.Image Is Nothing OrElse button.Image.Width <> side) Then
            button.Image = New Bitmap(part.Image, side, side)
            button.TextImageRelation = If(side = 32, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)
        End If
        If tips.GetToolTip(button) <> If(part.ScreenTip, "") Then tips.SetToolTip(button, part.ScreenTip)
    End Sub

    Private Sub OpenDocument()
        Using dialog As New OpenFileDialog With {.Filter = "Word documents (*.docx)|*.docx|All files|*.*"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then word.Documents.Open(dialog.FileName)
        End Using
    End Sub

    Private Sub SaveDocument(askName As Boolean)
        If word.Documents.Count = 0 Then Return
        Dim document As Microsoft.Office.Interop.Word.Document = word.ActiveDocument
        If Not askName AndAlso document.Path <> "" Then
            document.Save()
            Return
        End If
        Using dialog As New SaveFileDialog With {.Filter = "Word document (*.docx)|*.docx|All files|*.*", .FileName = document.Name}
            If dialog.ShowDialog(Me) = DialogResult.OK Then document.SaveAs(dialog.FileName)
        End Using
    End Sub
End Class
