Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Word = Microsoft.Office.Interop.Word

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the add-in once, as the host does: a Word Application, the VSTO loader and the ribbon, with
' a temporary home for the Dordara folder (the application data folder under Mono).
Public Class AddInFixture
    Public Shared ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "epubtools-tests-" & Guid.NewGuid.ToString("N"))
    Public Shared App As Word.Application
    Public Shared Loader As AddInLoader

    Public Sub New()
        If App IsNot Nothing Then Return
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Home)
        App = New Word.Application
        Loader = New AddInLoader(App)
        Loader.Load(GetType(ePUBTools.ThisAddIn).Assembly.Location)
    End Sub

    Public Shared ReadOnly Property Ribbon As ePUBTools.Ribbon1
        Get
            Return ePUBTools.Globals.Ribbons.Ribbon1
        End Get
    End Property

    ' Saves a new document holding the text (paragraphs split on vbCr) as a .docx and opens it as a
    ' user would, so the add-in sees DocumentOpen.
    Public Shared Function OpenDocument(text As String, Optional format As Action(Of Word.Document) = Nothing) As Word.Document
        Dim file As String = Path.Combine(Home, "doc" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".docx")
        Dim doc As Word.Document = App.Documents.Add()
        doc.Content.Text = text
        If format IsNot Nothing Then format(doc)
        doc.SaveAs(file)
        doc.Close()
        Return App.Documents.Open(file)
    End Function

    Public Shared Sub CloseAll()
        While App.Documents.Count > 0
            App.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
        End While
    End Sub
End Class

<CollectionDefinition("AddIn")>
Public Class AddInCollection
    Implements ICollectionFixture(Of AddInFixture)
End Class
