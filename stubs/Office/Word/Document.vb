' Stand-in for Microsoft Word (not Microsoft's code): a document with its stories, notes, styles,
' properties and files.
Namespace Microsoft.Office.Interop.Word
    Public Class Document
        Friend App As Application
        Friend Main As Story
        Friend Sel As Selection
        Friend Win As Window
        Friend NoteList As New List(Of NoteData)
        Friend HeaderFooterList As New List(Of HeaderFooter)
        Friend ShapeList As New List(Of Shape)
        Friend CommentList As New List(Of Comment)
        Friend RevisionList As New List(Of Revision)
        Friend BookmarkList As New List(Of Bookmark)
        Friend StyleList As New List(Of Style)
        Friend Setup As New PageSetup
        Friend Props As New DocumentProperties
        Friend EndnoteStyle As WdNoteNumberStyle
        Friend ShowCodes As Boolean
        Private _fullName As String
        Private UndoText As String, UndoF As List(Of CharFmt), UndoP As List(Of ParaFmt)
        Friend Saved As Boolean = True
        Public Property TrackRevisions As Boolean
        Public Property ShowRevisions As Boolean = True
        Public Property SaveEncoding As Core.MsoEncoding = Core.MsoEncoding.msoEncodingUTF8
        Public Property ProtectionType As WdProtectionType = WdProtectionType.wdNoProtection

        Friend Sub New(app As Application, name As String)
            Me.App = app : _fullName = name
            Main = New Story(Me, WdStoryType.wdMainTextStory)
            Sel = New Selection(Main)
            Win = New Window With {.Doc = Me}
            ' A new document here has only these twelve styles, while Word gives every document
            ' its full set of built-in styles.
            For Each n In {"Normal", "Heading 1", "Heading 2", "Heading 3", "Heading 4", "Heading 5", "Heading 6", "Caption", "List Paragraph", "Footnote Text", "Endnote Text", "Title"}
                StyleList.Add(New Style With {.Doc = Me, .NameLocal = n})
            Next
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return _fullName
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(_fullName.Replace("\", "/"))
            End Get
        End Property
        Public ReadOnly Property Path As String
            Get
                Return If(_fullName.Contains("/") OrElse _fullName.Contains("\"), IO.Path.GetDirectoryName(_fullName), "")
            End Get
        End Property

        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Dim s = If(Start Is Nothing, 0, CInt(Start))
            Dim e = If([End] Is Nothing, If(Start Is Nothing, Main.Length, s), CInt([End]))
            Return New Range(Main, s, e)
        End Function
        Public ReadOnly Property Content As Range
            Get
                Return New Range(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property ListParagraphs As Paragraphs
            Get
                Return New Paragraphs(Main, 0, Main.Length, True)
            End Get
        End Property
        Public ReadOnly Property Lists As Lists
            Get
                Return New Lists(Main)
            End Get
        End Property
        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes With {.Doc = Me}
            End Get
        End Property
        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property OMaths As OMaths
            Get
                Return New OMaths(Main, 0, Main.Length)
            End Get
        End Property
        Public ReadOnly Property Footnotes As Footnotes
            Get
                Return New Footnotes(Me, False)
            End Get
        End Property
        Public ReadOnly Property Endnotes As Endnotes
            Get
                Return New Endnotes(Me)
            End Get
        End Property
        Public ReadOnly Property Sections As Sections
            Get
                Return New Sections With {.Doc = Me}
            End Get
        End Property
        Public ReadOnly Property Styles As Styles
            Get
                Return New Styles With {.Doc = Me}
            End Get
        End Property
        Public ReadOnly Property Comments As Comments
            Get
                Return New Comments With {.Doc = Me}
            End Get
        End Property
        Public ReadOnly Property Revisions As Revisions
            Get
                Return New Revisions With {.Doc = Me}
            End Get
        End Property
        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return New Bookmarks(Me)
            End Get
        End Property
        Public ReadOnly Property Frames As Frames
            Get
                Return New Frames(Main)
            End Get
        End Property
        Public ReadOnly Property BuiltInDocumentProperties As Object
            Get
                Return Props
            End Get
        End Property
        Public ReadOnly Property ActiveWindow As Window
            Get
                Return Win
            End Get
        End Property
        Public ReadOnly Property WordOpenXML As String
            Get
                Return DocxIO.FlatXml(Me, Nothing)
            End Get
        End Property
        Public ReadOnly Property SpellingErrors As ProofreadingErrors
            Get
                Return New ProofreadingErrors(App, Main)
            End Get
        End Property

        ' Every story: main text, notes, headers and footers, text boxes.
        Friend Function AllStories() As List(Of Story)
            Dim l As New List(Of Story) From {Main}
            l.AddRange(NoteList.Where(Function(n) n.Alive).OrderBy(Function(n) n.IsEnd).Select(Function(n) n.St))
            l.AddRange(HeaderFooterList.Select(Function(h) h.St))
            l.AddRange(ShapeList.Where(Function(s) s.Frame IsNot Nothing).Select(Function(s) s.Frame.St))
            Return l
        End Function
        Public Function StoryRanges() As List(Of Range)
            Return AllStories().Select(Function(s) New Range(s, 0, s.Length)).ToList()
        End Function

        Public Sub Activate()
            App.Active = Me
        End Sub
        ''' <summary>
        ''' A document that has never been saved throws here. In Word, Save on such a document shows
        ''' the Save As dialog.
        ''' </summary>
        Public Sub Save()
            If Path = "" Then Throw New System.Runtime.InteropServices.COMException("The document has not been saved yet: use SaveAs.")
            SaveAs(_fullName)
        End Sub
        Public Sub SaveAs(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing, Optional LockComments As Object = Nothing, Optional Password As Object = Nothing,
                          Optional AddToRecentFiles As Object = Nothing, Optional WritePassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional EmbedTrueTypeFonts As Object = Nothing, Optional SaveNativePictureFormat As Object = Nothing, Optional SaveFormsData As Object = Nothing,
                          Optional SaveAsAOCELetter As Object = Nothing, Optional Encoding As Object = Nothing)
            Dim f = IO.Path.GetFullPath(CStr(If(FileName, _fullName)).Replace("\", "/"))
            Dim fmt = If(FileFormat Is Nothing, WdSaveFormat.wdFormatDocumentDefault, CType(FileFormat, WdSaveFormat))
            ' Only filtered HTML is written as HTML. Every other format, plain text included, is
            ' written as a package, and Encoding, the passwords and the other options are ignored.
            If fmt = WdSaveFormat.wdFormatFilteredHTML Then HtmlIO.Export(Me, f) Else DocxIO.Save(Me, f)
            _fullName = f : Saved = True
        End Sub
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            Dim cancel = False
            App.BeforeClose(Me, cancel)
            If cancel Then Return
            ' If SaveChanges is left out, an unsaved document closes without being saved, where
            ' Word would ask the user.
            If SaveChanges IsNot Nothing AndAlso CInt(SaveChanges) = WdSaveOptions.wdSaveChanges AndAlso Not Saved Then Save()
            App.Docs.Remove(Me)
            If App.Active Is Me Then App.Active = App.Docs.LastOrDefault()
        End Sub

        Friend Sub KeepUndo(st As Story)
            If st IsNot Main Then Return
            UndoText = Main.Str() : UndoF = New List(Of CharFmt)(Main.F) : UndoP = New List(Of ParaFmt)(Main.Pf)
        End Sub
        ''' <summary>
        ''' Only one step is kept, for the main story only, and Times is ignored. Word keeps an undo
        ''' stack and undoes Times actions.
        ''' </summary>
        Public Function Undo(Optional Times As Object = Nothing) As Boolean
            If UndoText Is Nothing Then Return False
            Main.T = UndoText : Main.F = UndoF : Main.Pf = UndoP : Main.Version += 1
            UndoText = Nothing
            Dim r = Sel : r.SetRange(r.S, r.E)
            Return True
        End Function

        ''' <summary>
        ''' Only the type is stored. The password and the other options are ignored, and editing is
        ''' not restricted, unlike in Word.
        ''' </summary>
        Public Sub Protect(Type As WdProtectionType, Optional NoReset As Object = Nothing, Optional Password As Object = Nothing, Optional UseIRM As Object = Nothing, Optional EnforceStyleLock As Object = Nothing)
            ProtectionType = Type
        End Sub
        Public Sub DeleteAllComments()
            For Each c In CommentList.ToList()
                c.Delete()
            Next
        End Sub
    End Class

    Public Class Documents
        Friend App As Application
        Public ReadOnly Property Count As Integer
            Get
                Return App.Docs.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Document
            Get
                ' If a name matches no document, First throws InvalidOperationException, where
                ' Word raises a COM error.
                If TypeOf Index Is String Then Return App.Docs.First(Function(d) d.Name = CStr(Index) OrElse d.FullName = CStr(Index))
                Return App.Docs(CInt(Index) - 1)
            End Get
        End Property
        ''' <summary>
        ''' Template and the other arguments are ignored, while Word bases the new document on the
        ''' given template.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing, Optional DocumentType As Object = Nothing, Optional Visible As Object = Nothing) As Document
            App.Counter += 1
            Dim d As New Document(App, "Document" & App.Counter)
            d.Saved = True
            App.Docs.Add(d) : App.Active = d
            Return d
        End Function
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional AddToRecentFiles As Object = Nothing,
                             Optional PasswordDocument As Object = Nothing, Optional PasswordTemplate As Object = Nothing, Optional Revert As Object = Nothing,
                             Optional WritePasswordDocument As Object = Nothing, Optional WritePasswordTemplate As Object = Nothing, Optional Format As Object = Nothing,
                             Optional Encoding As Object = Nothing, Optional Visible As Object = Nothing, Optional OpenAndRepair As Object = Nothing,
                             Optional DocumentDirection As Object = Nothing, Optional NoEncodingDialog As Object = Nothing, Optional XMLTransform As Object = Nothing) As Document
            Dim f = IO.Path.GetFullPath(CStr(FileName).Replace("\", "/"))
            If Not IO.File.Exists(f) Then Throw New System.Runtime.InteropServices.COMException("This file could not be found: " & f)
            Dim d As New Document(App, f)
            Dim fmt = If(Format Is Nothing, WdOpenFormat.wdOpenFormatAuto, CType(Format, WdOpenFormat))
            If fmt = WdOpenFormat.wdOpenFormatAuto AndAlso DocxIO.IsPackage(f) Then
                DocxIO.Load(d, f)
            ElseIf fmt = WdOpenFormat.wdOpenFormatAuto AndAlso {".htm", ".html", ".xhtml"}.Contains(IO.Path.GetExtension(f).ToLower()) Then
                HtmlIO.Import(d.Content, f)
            Else
                ' Any other file, including one opened with an explicit format, is read as plain
                ' text, with its line breaks turned into paragraph marks. Word would convert
                ' formats such as RTF or .doc instead.
                d.Main.Edit(0, 0, IO.File.ReadAllText(f).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).TrimEnd(vbCr(0)))
            End If
            d.Saved = True
            App.Docs.Add(d) : App.Active = d
            App.Opened(d)
            Return d
        End Function
    End Class
End Namespace
