' Edits two sets of per-button flags held as shared fields on SettingsDialog, both keyed by the
' localized captions in the ePUBTools.stringcol resource. Each checkbox mirrors one plain flag:
' the constructor seeds it and Element_Changed writes every checkbox back on any change. The
' second set, the "_icon" flags, is shown as two list boxes: lbSmall holds the captions whose flag
' is True and lbNormal holds those whose flag is False. Dragging a caption from one list to the
' other runs lbMouseDown, then lbDragOver, then lbDragDrop, and finally setVariable, which stores
' the new flag in the matching SettingsDialog field.
Imports System.Resources
Imports System.Windows.Forms

Public Class UC_CustomRibbon
    ''' <summary>
    ''' Stays False while the constructor seeds the checkboxes, so the CheckedChanged events raised
    ''' during seeding do not write half-loaded state back to SettingsDialog.
    ''' </summary>
    Private Preload As Boolean = False
    ''' <summary>
    ''' Maps each localized caption to its "_icon" flag. It is filled by LoadListboxes, updated by
    ''' lbDragDrop and read by setVariable. The caption text is the only link between a list entry
    ''' and its flag, so the captions must be unique and must match the Case values in setVariable.
    ''' </summary>
    Dim IconText As Dictionary(Of String, Boolean)

    Public Sub New()

        InitializeComponent()
        ' The same resource keys are used again in LoadListboxes and setVariable, so each caption
        ' set here is the same text that appears as a list entry.
        Dim RM = New ResourceManager("ePUBTools.stringcol", GetType(UC_CustomRibbon).Assembly)
        gbProcess.Text = RM.GetString("grpImExport")
        gbTags.Text = RM.GetString("grpInserts")
        gbCheckTools.Text = RM.GetString("grpCheckers")
        gbAdditional.Text = RM.GetString("grpTools")
        cbPrep.Text = RM.GetString("btnPostOCR")
        cbSearch.Text = RM.GetString("btnZoekVervang")
        cbDial.Text = RM.GetString("btnCDialog")
        cbAccent.Text = RM.GetString("btnCAccent")
        cbHTML.Text = RM.GetString("btnExport")
        cbePUB.Text = RM.GetString("btnEPUB")
        cbSceneBreak.Text = RM.GetString("btnScene")
        cbChapBreak.Text = RM.GetString("btnChap")
        cbSmallCaps.Text = RM.GetString("btnScaps")
        cbCheckScript.Text = RM.GetString("btnScript")
        cbSpellCheck.Text = RM.GetString("btnSpellCheck")
        cbCheckImages.Text = RM.GetString("btnImages")
        cbFormatting.Text = RM.GetString("btnFormat")
        cbMark.Text = RM.GetString("btnMark")
        cbCleanup.Text = RM.GetString("btnCleanup")
        cbSmartQuote.Text = RM.GetString("btnSmartQuote")
        cbTogQuotes.Text = RM.GetString("btnQuotes")
        cbFieldCodes.Text = RM.GetString("btnFieldCodes")
        cbVerCheck.Text = RM.GetString("btnUpdate")
        cbimpePUB.Text = RM.GetString("btnOpenePUB")
        cbMathML.Text = RM.GetString("btnMathML")
        cbRuleSets.Text = RM.GetString("mnRulesets")
        cbSymbol.Text = RM.GetString("btnSymbol")

        ' Each assignment that changes a checkbox fires Element_Changed, but Preload is still
        ' False at this point, so nothing is copied back.
        cbPrep.Checked = SettingsDialog.btnPrep
        cbSearch.Checked = SettingsDialog.btnSearch
        cbDial.Checked = SettingsDialog.btnDial
        cbAccent.Checked = SettingsDialog.btnAcc
        cbHTML.Checked = SettingsDialog.btnHTML
        cbePUB.Checked = SettingsDialog.btnePUB

        cbSceneBreak.Checked = SettingsDialog.btnSceneBreak
        cbChapBreak.Checked = SettingsDialog.btnChapBreak
        cbSmallCaps.Checked = SettingsDialog.btnSmallCaps
        cbCheckScript.Checked = SettingsDialog.btnCheckScript
        cbSpellCheck.Checked = SettingsDialog.btnSpellCheck
        cbCheckImages.Checked = SettingsDialog.btnCheckImages

        cbFormatting.Checked = SettingsDialog.btnFormatting
        cbMark.Checked = SettingsDialog.btnMark
        cbCleanup.Checked = SettingsDialog.btnCleanup
        cbSmartQuote.Checked = SettingsDialog.btnSmartQuote
        cbTogQuotes.Checked = SettingsDialog.btnTogQuotes
        cbFieldCodes.Checked = SettingsDialog.btnFieldCodes
        cbVerCheck.Checked = SettingsDialog.btnVerCheck
        cbimpePUB.Checked = SettingsDialog.btnImpePUB
        cbMathML.Checked = SettingsDialog.btnMathML
        cbRuleSets.Checked = SettingsDialog.mnRuleSets
        cbSymbol.Checked = SettingsDialog.btnSymbol

        ' The list boxes are filled from the "_icon" flags here; drag moves do not depend on
        ' Preload.
        LoadListboxes()

        lblCustomizeRibbon.Text = RM.GetString("lblCustomizeRibbon")


        ' From here on, every checkbox change is written straight to SettingsDialog.
        Preload = True

    End Sub

    Private Sub Element_Changed(sender As Object, e As EventArgs) Handles cbPrep.CheckedChanged, _
        cbSearch.CheckedChanged, cbDial.CheckedChanged, cbAccent.CheckedChanged, _
        cbHTML.CheckedChanged, cbePUB.CheckedChanged, _
        cbSceneBreak.CheckedChanged, cbChapBreak.CheckedChanged, cbSmallCaps.CheckedChanged, _
        cbCheckScript.CheckedChanged, cbSpellCheck.CheckedChanged, cbCheckImages.CheckedChanged, _
        cbFormatting.CheckedChanged, cbMark.CheckedChanged, cbCleanup.CheckedChanged, _
        cbSmartQuote.CheckedChanged, cbTogQuotes.CheckedChanged, cbFieldCodes.CheckedChanged, _
        cbVerCheck.CheckedChanged, cbimpePUB.CheckedChanged, cbMathML.CheckedChanged, _
        cbRuleSets.CheckedChanged, cbSymbol.CheckedChanged
        ' A single change rewrites all of the flags from the current checkbox states, so
        ' afterwards the flags always equal what the checkboxes show.
        If Preload = True Then
            SettingsDialog.btnPrep = cbPrep.Checked
            SettingsDialog.btnSearch = cbSearch.Checked
            SettingsDialog.btnDial = cbDial.Checked
            SettingsDialog.btnAcc = cbAccent.Checked
            SettingsDialog.btnHTML = cbHTML.Checked
            SettingsDialog.btnePUB = cbePUB.Checked

            SettingsDialog.btnSceneBreak = cbSceneBreak.Checked
            SettingsDialog.btnChapBreak = cbChapBreak.Checked
            SettingsDialog.btnSmallCaps = cbSmallCaps.Checked
            SettingsDialog.btnCheckScript = cbCheckScript.Checked
            SettingsDialog.btnSpellCheck = cbSpellCheck.Checked
            SettingsDialog.btnCheckImages = cbCheckImages.Checked

            SettingsDialog.btnFormatting = cbFormatting.Checked
            SettingsDialog.btnMark = cbMark.Checked
            SettingsDialog.btnCleanup = cbCleanup.Checked
            SettingsDialog.btnSmartQuote = cbSmartQuote.Checked
            SettingsDialog.btnTogQuotes = cbTogQuotes.Checked
            SettingsDialog.btnFieldCodes = cbFieldCodes.Checked
            SettingsDialog.btnVerCheck = cbVerCheck.Checked
            SettingsDialog.btnImpePUB = cbimpePUB.Checked
            SettingsDialog.btnMathML = cbMathML.Checked
            SettingsDialog.mnRuleSets = cbRuleSets.Checked
            SettingsDialog.btnSymbol = cbSymbol.Checked
        End If
    End Sub

    Public Sub LoadListboxes()
        Dim RM = New ResourceManager("ePUBTools.stringcol", GetType(UC_CustomRibbon).Assembly)

        ' Dictionary.Add throws ArgumentException if two resource strings resolve to the same
        ' caption. It throws ArgumentNullException if a resource key is absent, because GetString
        ' then returns Nothing.
        IconText = New Dictionary(Of String, Boolean)
        IconText.Add(RM.GetString("btnPostOCR"), SettingsDialog.btnPrep_icon)
        IconText.Add(RM.GetString("btnZoekVervang"), SettingsDialog.btnSearch_icon)
        IconText.Add(RM.GetString("btnCDialog"), SettingsDialog.btnDial_icon)
        IconText.Add(RM.GetString("btnCAccent"), SettingsDialog.btnAcc_icon)
        IconText.Add(RM.GetString("btnExport"), SettingsDialog.btnHTML_icon)
        IconText.Add(RM.GetString("btnEPUB"), SettingsDialog.btnePUB_icon)

        IconText.Add(RM.GetString("btnScene"), SettingsDialog.btnSceneBreak_icon)
        IconText.Add(RM.GetString("btnChap"), SettingsDialog.btnChapBreak_icon)
        ' This entry has a list caption and an "_icon" flag but no checkbox in this control.
        IconText.Add(RM.GetString("btnSettings"), SettingsDialog.btnHTMLSettings_icon)
        IconText.Add(RM.GetString("btnScaps"), SettingsDialog.btnSmallCaps_icon)
        IconText.Add(RM.GetString("btnScript"), SettingsDialog.btnCheckScript_icon)
        IconText.Add(RM.GetString("btnSpellCheck"), SettingsDialog.btnSpellCheck_icon)
        IconText.Add(RM.GetString("btnImages"), SettingsDialog.btnCheckImages_icon)

        IconText.Add(RM.GetString("btnOpenePUB"), SettingsDialog.btnImpePUB_icon)
        IconText.Add(RM.GetString("btnFormat"), SettingsDialog.btnFormatting_icon)
        IconText.Add(RM.GetString("btnFieldCodes"), SettingsDialog.btnFieldCodes_icon)
        IconText.Add(RM.GetString("btnMark"), SettingsDialog.btnMark_icon)
        IconText.Add(RM.GetString("mnRulesets"), SettingsDialog.mnRuleSets_icon)
        IconText.Add(RM.GetString("btnCleanup"), SettingsDialog.btnCleanup_icon)
        IconText.Add(RM.GetString("btnSmartQuote"), SettingsDialog.btnSmartQuote_icon)
        IconText.Add(RM.GetString("btnQuotes"), SettingsDialog.btnTogQuotes_icon)
        IconText.Add(RM.GetString("btnMathML"), SettingsDialog.btnMathML_icon)
        IconText.Add(RM.GetString("btnUpdate"), SettingsDialog.btnVerCheck_icon)
        IconText.Add(RM.GetString("btnSymbol"), SettingsDialog.btnInsertSymbol_icon)


        ' Each caption lands in exactly one list. For example, if btnSmallCaps_icon is True, the
        ' small-caps caption goes to lbSmall; if it is False, the caption goes to lbNormal.
        For Each key In IconText.Keys()
            If IconText(key) Then
                lbSmall.Items.Add(key)
            Else
                lbNormal.Items.Add(key)
            End If
        Next
    End Sub

    ''' <summary>
    ''' sender.name is late-bound and tells which list was clicked. The item under the pointer is
    ''' dragged as a plain string. DoDragDrop does not return until the drop ends, and by then
    ''' lbDragDrop on the other list has already updated IconText and SettingsDialog.
    ''' </summary>
    Private Sub lbMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbNormal.MouseDown, lbSmall.MouseDown
        If sender.name = "lbNormal" Then
            If lbNormal.Items.Count = 0 Then Exit Sub
            If lbNormal.IndexFromPoint(e.X, e.Y) = ListBox.NoMatches Then Exit Sub
            Dim itemSelected As String = lbNormal.Items.Item(lbNormal.IndexFromPoint(e.X, e.Y)).ToString()
            Dim dropEffect As DragDropEffects = DoDragDrop(itemSelected, DragDropEffects.All)
            ' The item is removed from the source only after the other list has added it; a drop
            ' on the same list is refused (lbDragOver), so the item stays in place.
            If dropEffect = DragDropEffects.All Then
                ' The index is computed again from the original mouse-down point. The source list
                ' cannot take the drop because it already contains the string, so it has not
                ' changed during the drag and the same item is removed.
                lbNormal.Items.RemoveAt(lbNormal.IndexFromPoint(e.X, e.Y))
            End If
        ElseIf sender.name = "lbSmall" Then
            ' Mirrors the lbNormal branch with the roles of the two lists swapped.
            If lbSmall.Items.Count = 0 Then Exit Sub
            If lbSmall.IndexFromPoint(e.X, e.Y) = ListBox.NoMatches Then Exit Sub
            Dim itemSelected As String = lbSmall.Items.Item(lbSmall.IndexFromPoint(e.X, e.Y)).ToString()
            Dim dropEffect As DragDropEffects = DoDragDrop(itemSelected, DragDropEffects.All)
            If dropEffect = DragDropEffects.All Then
                lbSmall.Items.RemoveAt(lbSmall.IndexFromPoint(e.X, e.Y))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Worked case: dragging the small-caps caption from lbNormal onto lbSmall adds it to lbSmall
    ''' and sets IconText to True. setVariable then sets btnSmallCaps_icon to True, and lbMouseDown
    ''' removes the caption from lbNormal.
    ''' </summary>
    Private Sub lbDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSmall.DragDrop, lbNormal.DragDrop
        If sender.name = "lbSmall" Then
            If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
                Dim node As String = e.Data.GetData(DataFormats.StringFormat)
                lbSmall.Items.Add(node)
                ' The indexer replaces the value of an existing key. The key is always present,
                ' because every list caption was added by LoadListboxes.
                IconText(node) = True
                ' Must run after IconText is updated, because setVariable reads the new flag from
                ' it.
                Call setVariable(node)
            End If
        ElseIf sender.name = "lbNormal" Then
            If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
                Dim node As String = e.Data.GetData(DataFormats.StringFormat)
                lbNormal.Items.Add(node)
                ' Moving an item into lbNormal clears its flag, the reverse of the lbSmall branch.
                IconText(node) = False
                Call setVariable(node)
            End If

        End If
    End Sub

    Private Sub lbDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSmall.DragOver, lbNormal.DragOver
        ' A drag is accepted by the other list only, so a click that drops an item on its own list
        ' leaves it in place. lbDragDrop checks for a string before using it.
        e.Effect = If(sender.Items.Contains(e.Data.GetData(DataFormats.StringFormat)), DragDropEffects.None, DragDropEffects.All)
    End Sub

    ''' <summary>
    ''' Finds the SettingsDialog field that belongs to a caption and copies the caption's current
    ''' IconText value into it. The Case values are checked in order and the first match wins; a
    ''' string that matches none leaves every flag unchanged. Dictionary.Item throws
    ''' KeyNotFoundException if str is not a key.
    ''' </summary>
    Sub setVariable(ByVal str As String)
        Dim RM = New ResourceManager("ePUBTools.stringcol", GetType(UC_CustomRibbon).Assembly)

        ' Each Case value is fetched from the resource only when it is reached, so a caption near
        ' the end needs more lookups before it matches.
        Select Case str
            Case RM.GetString("btnPostOCR") : SettingsDialog.btnPrep_icon = IconText.Item(str)
            Case RM.GetString("btnZoekVervang") : SettingsDialog.btnSearch_icon = IconText.Item(str)
            Case RM.GetString("btnCDialog") : SettingsDialog.btnDial_icon = IconText.Item(str)
            Case RM.GetString("btnCAccent") : SettingsDialog.btnAcc_icon = IconText.Item(str)
            Case RM.GetString("btnExport") : SettingsDialog.btnHTML_icon = IconText.Item(str)
            Case RM.GetString("btnEPUB") : SettingsDialog.btnePUB_icon = IconText.Item(str)

            Case RM.GetString("btnScene") : SettingsDialog.btnSceneBreak_icon = IconText.Item(str)
            Case RM.GetString("btnChap") : SettingsDialog.btnChapBreak_icon = IconText.Item(str)
            ' Keeps the list-only btnSettings entry in step with btnHTMLSettings_icon, since it
            ' has no checkbox.
            Case RM.GetString("btnSettings") : SettingsDialog.btnHTMLSettings_icon = IconText.Item(str)
            Case RM.GetString("btnScaps") : SettingsDialog.btnSmallCaps_icon = IconText.Item(str)
            Case RM.GetString("btnScript") : SettingsDialog.btnCheckScript_icon = IconText.Item(str)
            Case RM.GetString("btnSpellCheck") : SettingsDialog.btnSpellCheck_icon = IconText.Item(str)
            Case RM.GetString("btnImages") : SettingsDialog.btnCheckImages_icon = IconText.Item(str)

            Case RM.GetString("btnOpenePUB") : SettingsDialog.btnImpePUB_icon = IconText.Item(str)
            Case RM.GetString("btnFormat") : SettingsDialog.btnFormatting_icon = IconText.Item(str)
            Case RM.GetString("btnFieldCodes") : SettingsDialog.btnFieldCodes_icon = IconText.Item(str)
            Case RM.GetString("btnMark") : SettingsDialog.btnMark_icon = IconText.Item(str)
            Case RM.GetString("mnRulesets") : SettingsDialog.mnRuleSets_icon = IconText.Item(str)
            Case RM.GetString("btnCleanup") : SettingsDialog.btnCleanup_icon = IconText.Item(str)
            Case RM.GetString("btnSmartQuote") : SettingsDialog.btnSmartQuote_icon = IconText.Item(str)
            Case RM.GetString("btnQuotes") : SettingsDialog.btnTogQuotes_icon = IconText.Item(str)
            Case RM.GetString("btnMathML") : SettingsDialog.btnMathML_icon = IconText.Item(str)
            Case RM.GetString("btnUpdate") : SettingsDialog.btnVerCheck_icon = IconText.Item(str)
            Case RM.GetString("btnSymbol") : SettingsDialog.btnInsertSymbol_icon = IconText.Item(str)
        End Select
    End Sub

End Class
