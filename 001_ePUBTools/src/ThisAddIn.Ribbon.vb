Partial Class ThisAddIn

    ''' <summary>
    ''' Hands the ribbon to the host, which then shows it as Globals.Ribbons.Ribbon1.
    ''' </summary>
    Protected Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {New Ribbon1()}
    End Function

End Class
