' Stand-in for the VSTO ribbon (Microsoft.Office.Tools.Ribbon): the ribbon, its tabs, groups and controls as plain
' objects. The host example shows them; PerformClick is what Office does when the user clicks a control.
Namespace Microsoft.Office.Tools.Ribbon

    Public Class RibbonFactory
        ' The ribbons the add-in registered (CreateRibbonObjects), filled by AddInLoader.
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function

        Public Function CreateRibbonToggleButton() As RibbonToggleButton
            Return New RibbonToggleButton
        End Function

        Public Function CreateRibbonMenu() As RibbonMenu
            Return New RibbonMenu
        End Function
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonBase
        Inherits System.ComponentModel.Component

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property Name As String
        Public Property RibbonType As String

        Public Event Load(sender As Object, e As RibbonUIEventArgs)
        Public Event Close(sender As Object, e As EventArgs)

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Friend Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs)
        End Sub

        Friend Sub OnClose()
            RaiseEvent Close(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RibbonCollectionBase
        Private ReadOnly factory As RibbonFactory

        Public Sub New(factory As RibbonFactory)
            Me.factory = factory
        End Sub

        Protected Function GetRibbon(Of T)() As T
            Return factory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

    Public Class RibbonComponent
        Public Property Name As String
        Public Property Label As String
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True

        ''' <summary>
        ''' The layout calls do nothing in this stub; the controls are plain objects and nothing is
        ''' drawn.
        ''' </summary>
        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonControl
        Inherits RibbonComponent
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Public Property Image As System.Drawing.Image
        Public Property ShowImage As Boolean
        Public Property ScreenTip As String

        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        Public Overridable Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs)
        End Sub
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
    End Class

    Public Class RibbonToggleButton
        Inherits RibbonControl
        Public Property Checked As Boolean

        ' Office flips the state before it calls the Click handlers.
        Public Overrides Sub PerformClick()
            Checked = Not Checked
            MyBase.PerformClick()
        End Sub
    End Class

    Public Class RibbonMenu
        Inherits RibbonControl
        ''' <summary>
        ''' Here Items can be changed whatever Dynamic is set to. In VSTO, a menu's items can be
        ''' changed after the ribbon loads only when Dynamic is True.
        ''' </summary>
        Public Property Dynamic As Boolean
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

End Namespace
