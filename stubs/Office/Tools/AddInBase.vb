' Stand-in for the VSTO runtime (Microsoft.Office.Tools): the add-in base class that ThisAddIn.Designer.vb
' inherits, and the collections and factory it asks for. AddInLoader (Runtime.vb) drives it as the runtime does.
Namespace Microsoft.Office.Tools

    Public Class AddInBase
        Private ReadOnly serviceProvider As IServiceProvider

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Public Sub New(factory As Microsoft.Office.Tools.Word.ApplicationFactory, serviceProvider As IServiceProvider, primaryCookie As String, identifier As String)
            Me.serviceProvider = serviceProvider
        End Sub

        ' No cached data in this stand-in; the generated code skips its cache calls when this is Nothing.
        Protected ReadOnly Property DataHost As Object
            Get
                Return Nothing
            End Get
        End Property

        Protected Friend Overridable Sub Initialize()
        End Sub

        Protected Friend Overridable Sub InitializeDataBindings()
        End Sub

        Protected Friend Overridable Sub FinishInitialization()
            OnStartup()
        End Sub

        Protected Friend Overridable Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Return New Microsoft.Office.Tools.Ribbon.RibbonBase() {}
        End Function

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Friend Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        ' The host object (the Word Application) comes from the service provider the loader passed in.
        Protected Function GetHostItem(Of T)(type As Type, name As String) As T
            Return CType(serviceProvider.GetService(type), T)
        End Function

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub.
        ''' </summary>
        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub
    End Class

    Public Class CustomTaskPaneCollection
        Implements IDisposable

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        ''' <summary>
        ''' Dispose does nothing in this stub, and the collection holds no panes. In VSTO, this
        ''' collection holds the add-in's custom task panes.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SmartTagCollection
        Implements IDisposable

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Word

    Public Class ApplicationFactory
        Private ReadOnly ribbonFactory As New Microsoft.Office.Tools.Ribbon.RibbonFactory

        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return ribbonFactory
        End Function

        Public Function CreateCustomTaskPaneCollection(serviceProvider As IServiceProvider, hostContext As Object, primaryCookie As String, identifier As String, containerComponent As Object) As CustomTaskPaneCollection
            Return New CustomTaskPaneCollection
        End Function

        Public Function CreateSmartTagCollection(serviceProvider As IServiceProvider, hostContext As Object, primaryCookie As String, identifier As String, containerComponent As Object) As SmartTagCollection
            Return New SmartTagCollection
        End Function
    End Class

End Namespace
