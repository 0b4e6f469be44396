' Stand-in for the VSTO runtime (Microsoft.VisualStudio.Tools.Applications.Runtime): the attribute that marks the
' add-in's startup class, and AddInLoader, which loads and starts an add-in as the runtime does inside Word.
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(index As Integer)
        End Sub
    End Class

    Public Class AddInLoader
        Implements IServiceProvider

        Private ReadOnly hostApplication As Object
        Public Property AddIn As AddInBase
        Public Property Ribbons As RibbonBase()

        ' application: the host's Word Application, handed to the add-in through GetHostItem.
        Public Sub New(application As Object)
            hostApplication = application
        End Sub

        ' Loads the add-in assembly at path, builds its startup class, runs the start sequence, registers its
        ' ribbons and raises their Load event.
        Public Function Load(path As String) As AddInBase
            Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(System.IO.Path.GetFullPath(path))
            Dim startupType As Type = assembly.GetTypes().First(Function(t) t.IsDefined(GetType(StartupObjectAttribute), False))
            Dim factory As New Microsoft.Office.Tools.Word.ApplicationFactory
            AddIn = CType(Activator.CreateInstance(startupType, factory, CType(Me, IServiceProvider)), AddInBase)
            AddIn.Initialize()
            Ribbons = AddIn.CreateRibbonObjects()
            factory.GetRibbonFactory().Ribbons.AddRange(Ribbons)
            AddIn.InitializeDataBindings()
            AddIn.FinishInitialization()
            For Each ribbon As RibbonBase In Ribbons
                ribbon.OnLoad()
            Next
            Return AddIn
        End Function

        ' What the runtime does when Word exits: the add-in's Shutdown, then its ribbons are closed.
        Public Sub Unload()
            AddIn.OnShutdown()
            For Each ribbon As RibbonBase In Ribbons
                ribbon.OnClose()
                ribbon.Dispose()
            Next
        End Sub

        Private Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            If serviceType.IsInstanceOfType(hostApplication) Then Return hostApplication
            Return Nothing
        End Function
    End Class

End Namespace
