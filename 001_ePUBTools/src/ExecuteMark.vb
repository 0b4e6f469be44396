Imports Microsoft.Office.Tools
Imports Dordara.TDialog
Imports System.Windows.Forms
Imports System.Resources

Module ExecuteMark
    Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(Ribbon1).Assembly)

    Public Sub CatchMarkButtonEvent(ByVal sender As Object, ByVal e As Ribbon.RibbonControlEventArgs)
        Dim btn As Ribbon.RibbonButton = CType(sender, Ribbon.RibbonButton)
        Dim markFile As String = String.Empty

        For Each row As System.Data.DataRow In Helper.MarkTable.Rows
            ' Buttons are matched to mark rows by ScreenTip against column 0. No match leaves
            ' markFile empty, and then nothing runs.
            If row(0) = btn.ScreenTip Then
                markFile = CType(row(0), String)
                Exit For
            End If
        Next
        If markFile = "" Then
        Else
            markeren.ExecuteMark(markFile)
        End If
    End Sub
End Module
