' Stand-in for Microsoft Word (not Microsoft's code): the application object with its documents,
' options, windows, events and spelling.
Namespace Microsoft.Office.Interop.Word
    Public Class Application
        Friend Docs As New List(Of Document)
        Friend Active As Document
        Friend Counter As Integer
        Friend SelFind As Find
        Public Event DocumentOpen(Doc As Document)
        Public Event DocumentBeforeClose(Doc As Document, ByRef Cancel As Boolean)
        Public ReadOnly Property Options As New Options
        Public ReadOnly Property CustomDictionaries As New Dictionaries
        Public ReadOnly Property LanguageSettings As New Core.LanguageSettings
        Public ReadOnly Property DefaultWebOptions As New DefaultWebOptions
        Public Property ScreenUpdating As Boolean = True
        Public Property Visible As Boolean = True
        Public Property CheckLanguage As Boolean = True

        Public Sub New()
            SelFind = New Find(Me, Nothing)
        End Sub

        Friend Sub Opened(d As Document)
            RaiseEvent DocumentOpen(d)
        End Sub
        Friend Sub BeforeClose(d As Document, ByRef cancel As Boolean)
            RaiseEvent DocumentBeforeClose(d, cancel)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Documents As Documents
            Get
                Return New Documents With {.App = Me}
            End Get
        End Property
        Public ReadOnly Property ActiveDocument As Document
            Get
                If Active Is Nothing Then Throw New System.Runtime.InteropServices.COMException("This command is not available because no document is open.")
                Return Active
            End Get
        End Property
        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Sel
            End Get
        End Property
        Public ReadOnly Property ActiveWindow As Window
            Get
                Return ActiveDocument.Win
            End Get
        End Property
        ''' <summary>
        ''' In this stub, every index gives the current culture's list separator. In Word, each
        ''' WdInternationalIndex value returns its own setting.
        ''' </summary>
        Public ReadOnly Property International(Index As WdInternationalIndex) As Object
            Get
                Return Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            End Get
        End Property
        Public ReadOnly Property WordBasic As Object
            Get
                Return Me
            End Get
        End Property
        ''' <summary>
        ''' Only the documents are closed here, with SaveChanges passed on to each. OriginalFormat
        ''' and RouteDocument are ignored, and unlike Word the application object stays usable
        ''' afterwards.
        ''' </summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            For Each d In Docs.ToList()
                d.Close(SaveChanges)
            Next
        End Sub

        ''' <summary>
        ''' CustomDictionary and IgnoreUppercase are ignored in this stub, whereas Word applies them
        ''' to the check.
        ''' </summary>
        Public Function CheckSpelling(Word As String, Optional CustomDictionary As Object = Nothing, Optional IgnoreUppercase As Object = Nothing) As Boolean
            Return Spelling.Check(Me, Word)
        End Function
        Public Function GetSpellingSuggestions(Word As String, Optional CustomDictionary As Object = Nothing, Optional IgnoreUppercase As Object = Nothing) As SpellingSuggestions
            Return New SpellingSuggestions With {.List = Spelling.Suggest(Me, Word).Select(Function(w) New SpellingSuggestion With {.Name = w}).ToList()}
        End Function
    End Class

    Public Class Options
        Public Property AutoFormatAsYouTypeReplaceQuotes As Boolean = True
        Public Property IgnoreUppercase As Boolean = True
        Public Property IgnoreMixedDigits As Boolean = True
        Public Property IgnoreInternetAndFileAddresses As Boolean = True
        Public Property DefaultHighlightColorIndex As WdColorIndex = WdColorIndex.wdYellow
        Public Property Pagination As Boolean = True
        Public Property OMathCopyLF As Boolean
    End Class

    Public Class DefaultWebOptions
        Public Property Encoding As Core.MsoEncoding = Core.MsoEncoding.msoEncodingUTF8
    End Class

    Public Class Window
        Friend Doc As Document
        Public ReadOnly Property View As New View
        Public ReadOnly Property Selection As Selection
            Get
                Return Doc.Sel
            End Get
        End Property
        ' Screen pixels of obj from the fixed layout (96 pixels to 72 points, 1.2 line heights).
        Public Sub GetPoint(ByRef ScreenPixelsLeft As Integer, ByRef ScreenPixelsTop As Integer, ByRef ScreenPixelsWidth As Integer, ByRef ScreenPixelsHeight As Integer, obj As Object)
            Dim r = DirectCast(obj, Range)
            Dim sz = r.St.F(Math.Min(r.S, r.St.Length - 1)).Size
            ScreenPixelsLeft = CInt((Doc.Setup.LeftMargin + Layout.XOf(r.St, r.S)) * 96 / 72)
            ScreenPixelsTop = CInt((Doc.Setup.TopMargin + (Layout.LineNumber(r.St, r.S) - 1) * sz * 1.2) * 96 / 72)
            ScreenPixelsWidth = CInt((r.E - r.S) * sz * 0.5 * 96 / 72)
            ScreenPixelsHeight = CInt(sz * 1.2 * 96 / 72)
        End Sub
        ' Without a screen the document is always in view.
        Public Sub ScrollIntoView(Obj As Object, Optional Start As Object = Nothing)
        End Sub
    End Class

    Public Class View
        Public Property Type As WdViewType = WdViewType.wdPrintView
        Public ReadOnly Property Zoom As New Zoom
        Public Property ShowHiddenText As Boolean
    End Class

    Public Class Zoom
        Public Property Percentage As Integer = 100
    End Class
End Namespace
