' Validates XML files against XSD schemas embedded in the assembly as manifest resources and
' returns the outcome as one string. Each validate function clears the shared Message field, then
' reads the whole file through a schema-validating reader whose events go to
' ValidationEventHandler. The handler overwrites Message, and if no event arrives the function
' sets it to "Valid". The CheckTemp functions return False and show a localized error dialog when
' the chosen path equals the matching temp file path.
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO
Imports System.Reflection
Imports Dordara
Imports System.Xml.Linq
Imports System.Resources
Imports System.Windows.Forms

Module Validate_XML

    ''' <summary>
    ''' Written by both validate functions and by the handler. It ends up as "Valid", the text of
    ''' the latest validation event, or an exception message.
    ''' </summary>
    Public Message As String
    Public ErrorsCount As Integer
    Public Function CheckTempFile(filename As String) As Boolean
        Dim resUmgr As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        CheckTempFile = True
        ' Plain string equality, so a different spelling of the same path still passes.
        If filename = xmlSRFile Then
            TDialog.TDialog.Show(resUmgr.GetString("Tempnotallowed"), resUmgr.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckTempFile = False
        End If

    End Function
    Public Function ValidateSRR(FileName As String) As String
        Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
        ' If this resource name is not found, the stream is Nothing and XmlSchema.Read fails
        ' outside the Try block, so the exception reaches the caller.
        Dim myStream As Stream = myAssembly.GetManifestResourceStream("ePUBTools.SSRSchema.xsd")
        Dim myScheme As XmlSchema = XmlSchema.Read(myStream, Nothing)

        Message = "" 'Reset Messages before validation started
        Try
            Dim myschemaSet As New XmlSchemaSet()
            Dim myxmlSettings As New XmlReaderSettings()

            'XMLSettings
            myschemaSet.Add(myScheme)
            myxmlSettings.Schemas = myschemaSet
            myxmlSettings.ValidationType = ValidationType.Schema

            'Create EventHandler to get validation messages (Show Messages Method)
            AddHandler myxmlSettings.ValidationEventHandler, New ValidationEventHandler(AddressOf ValidationEventHandler)

            Using myReader As XmlReader = XmlReader.Create(FileName, myxmlSettings)
                ' Loading the document is what drives the reader over every node and triggers
                ' validation.
                Dim xDoc As XDocument = XDocument.Load(myReader)
            End Using

            If Message.Length < 1 Then Message = "Valid"

        Catch ex As Exception
            ' Catches failures such as a missing file or malformed XML, which are not reported as
            ' validation events.
            Message = ex.Message

        End Try
        myStream.Dispose()
        Return Message
    End Function

    Public Function CheckTempMarkFile(filename As String) As Boolean
        Dim resUmgr As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        CheckTempMarkFile = True
        If filename = xmlMarkFile Then
            TDialog.TDialog.Show(resUmgr.GetString("Tempnotallowed"), resUmgr.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckTempMarkFile = False
        End If

    End Function
    ''' <summary>
    ''' Works the same way as ValidateSRR, but uses the MarkSchema resource.
    ''' </summary>
    Public Function ValidateMark(FileName As String) As String
        Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim myStream As Stream = myAssembly.GetManifestResourceStream("ePUBTools.MarkSchema.xsd")
        Dim myScheme As XmlSchema = XmlSchema.Read(myStream, Nothing)

        Message = "" 'Reset Messages before validation started
        Try
            Dim myschemaSet As New XmlSchemaSet()
            Dim myxmlSettings As New XmlReaderSettings()

            'XMLSettings
            myschemaSet.Add(myScheme)
            myxmlSettings.Schemas = myschemaSet
            myxmlSettings.ValidationType = ValidationType.Schema

            'Create EventHandler to get validation messages (Show Messages Method)
            AddHandler myxmlSettings.ValidationEventHandler, New ValidationEventHandler(AddressOf ValidationEventHandler)

            Using myReader As XmlReader = XmlReader.Create(FileName, myxmlSettings)
                Dim xDoc As XDocument = XDocument.Load(myReader)
            End Using

            If Message.Length < 1 Then Message = "Valid"

        Catch ex As Exception
            Message = ex.Message

        End Try
        myStream.Dispose()
        Return Message
    End Function
    'ShowValidMessage event handler (Message method)
    Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        Select Case e.Severity
            Case XmlSeverityType.Error
                Message = e.Message & " on line " & e.Exception.LineNumber
            Case XmlSeverityType.Warning
                Message = e.Message & " on line " & e.Exception.LineNumber
        End Select
    End Sub

    Public Sub CheckResources()
        'Check Resources:
        Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim resources As String() = myAssembly.GetManifestResourceNames()
        Dim result As String = ""
        ' Collects every manifest resource name, one per line.
        For Each resource As String In resources
            result &= resource & vbCrLf
        Next


    End Sub

End Module
