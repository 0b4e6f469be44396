' Runs a chosen rule set over the active Word document when its ribbon button is clicked. The
' button label is matched in the rule set table to get a numeric id, and the user is asked to
' confirm. The view then switches to normal, with zoom raised to at least 100 percent, while the
' vervang steps run. Afterwards the earlier view type is restored, but the zoom is not.
Imports Microsoft.Office.Tools
Imports Dordara.TDialog
Imports System.Windows.Forms
Imports System.Resources

Module ExecuteRuleSet
    Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(Ribbon1).Assembly)

    Public Sub CatchRuleButtonEvent(ByVal sender As Object, ByVal e As Ribbon.RibbonControlEventArgs)
        Dim btn As Ribbon.RibbonButton = CType(sender, Ribbon.RibbonButton)

        ' 999 means no match: if no row's column 1 equals the label, the click does nothing.
        Dim ruleset As Integer = 999
        For Each row As System.Data.DataRow In Helper.RulesetTable.Rows
            If row(1) = btn.Label Then
                ruleset = CType(row(0), Integer)
                Exit For
            End If
        Next
        If ruleset = 999 Then
        Else
            Dim info As String = RM.GetString("tabdesc") & vbNewLine & btn.Label & " " & RM.GetString("tabproc")

            Dim mbr As DialogResult = TDialog.Show(info, RM.GetString("Information"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If mbr = DialogResult.Yes Then
                Dim previousView As Microsoft.Office.Interop.Word.WdViewType
                previousView = Helper.wordapp.ActiveWindow.View.Type
                Helper.wordapp.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdNormalView

                If Helper.wordapp.ActiveWindow.View.Zoom.Percentage < 100 Then
                    Helper.wordapp.ActiveWindow.View.Zoom.Percentage = 100
                End If

                ' The id is passed to LeesTabel and also set on VM4TeVerwerkenTabel before
                ' Verwerkopdrachten runs.
                vervang.TabelVolgorde()
                vervang.LeesTabel(ruleset)
                vervang.VM4TeVerwerkenTabel = ruleset
                vervang.Verwerkopdrachten(1)

                TDialog.Show(RM.GetString("searchended"), RM.GetString("searchproc"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                Helper.wordapp.ActiveWindow.View.Type = previousView
            End If
        End If
    End Sub
End Module
