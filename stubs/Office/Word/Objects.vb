' Stand-in for Microsoft Word (not Microsoft's code): tables, pictures, shapes, fields, equations,
' notes, sections, lists, styles and the document's other collections.
Namespace Microsoft.Office.Interop.Word
    ' A 1-based read-only list, the shape of most Word collections.
    Public Class WordCollection(Of T)
        Implements IEnumerable
        Friend Items As New List(Of T)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public Overridable ReadOnly Property Item(Index As Object) As T
            Get
                ' An index below 1 or above Count raises the list's ArgumentOutOfRangeException
                ' here, whereas Word reports a bad collection index with a COMException.
                Return Items(CInt(Index) - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

#Region "Tables"
    Public Class Table
        Friend St As Story
        Friend Anchor As Range
        ' Rows of cells, each cell [start, end) with its end mark; a row's last mark ends the row.
        Friend Function Grid() As List(Of List(Of Tuple(Of Integer, Integer)))
            Dim g As New List(Of List(Of Tuple(Of Integer, Integer)))
            Dim ext = Tables.Extents(St).First(Function(x) x.Item2 > Anchor.S)
            Dim row As New List(Of Tuple(Of Integer, Integer))
            Dim a = ext.Item1
            For Each m In St.MarkList().Where(Function(x) x >= ext.Item1 AndAlso x < ext.Item2)
                If St.T(m) <> ChrW(7) Then Continue For
                If St.Pf(m).RowEnd Then
                    g.Add(row) : row = New List(Of Tuple(Of Integer, Integer))
                Else
                    row.Add(Tuple.Create(a, m + 1))
                End If
                a = m + 1
            Next
            Return g
        End Function
        Public ReadOnly Property Range As Range
            Get
                Dim ext = Tables.Extents(St).First(Function(x) x.Item2 > Anchor.S)
                Return New Range(St, ext.Item1, ext.Item2)
            End Get
        End Property
        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows With {.Tbl = Me}
            End Get
        End Property
        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns With {.Tbl = Me}
            End Get
        End Property
        Public Function Cell(Row As Integer, Column As Integer) As Cell
            Return New Cell With {.Tbl = Me, .RowIndex = Row, .ColumnIndex = Column}
        End Function
        Public ReadOnly Property Borders As New Borders
    End Class

    Public Class Borders
        Public Property InsideLineStyle As WdLineStyle = WdLineStyle.wdLineStyleSingle
        Public Property OutsideLineStyle As WdLineStyle = WdLineStyle.wdLineStyleSingle
    End Class

    Public Class Tables
        Inherits WordCollection(Of Table)
        Private St As Story
        ' Start and end of each table: a run of paragraphs that lie in table cells.
        Friend Shared Function Extents(st As Story) As List(Of Tuple(Of Integer, Integer))
            Dim l As New List(Of Tuple(Of Integer, Integer))
            Dim a = -1, prev = 0
            For Each m In st.MarkList()
                If st.Pf(m).InTable Then
                    If a < 0 Then a = prev
                ElseIf a >= 0 Then
                    l.Add(Tuple.Create(a, prev)) : a = -1
                End If
                prev = m + 1
            Next
            If a >= 0 Then l.Add(Tuple.Create(a, prev))
            Return l
        End Function
        Friend Sub New(st As Story, s As Integer, e As Integer)
            Me.St = st
            For Each x In Extents(st).Where(Function(t) t.Item2 > s AndAlso (t.Item1 < e OrElse s = e AndAlso t.Item1 <= s))
                Items.Add(New Table With {.St = st, .Anchor = New Range(st, x.Item1, x.Item1)})
            Next
        End Sub
        Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer, Optional DefaultTableBehavior As Object = Nothing, Optional AutoFitBehavior As Object = Nothing) As Table
            Dim p = Range.S
            If p <> Range.St.ParaStart(p) Then p = Range.St.Edit(p, p, vbCr) + 1
            Dim pf = Range.St.ParaOf(p)
            Dim pl As New List(Of ParaFmt)
            For i = 1 To NumRows * (NumColumns + 1)
                Dim f = pf.Clone()
                f.InTable = True : f.RowEnd = i Mod (NumColumns + 1) = 0 : f.ListType = 0
                pl.Add(f)
            Next
            p = Range.St.Edit(p, p, New String(ChrW(7), pl.Count), Nothing, pl)
            Return New Table With {.St = Range.St, .Anchor = New Range(Range.St, p, p)}
        End Function
    End Class

    Public Class Row
        Friend Tbl As Table
        Friend Index As Integer
        Friend Function Bounds() As Tuple(Of Integer, Integer)
            Dim r = Tbl.Grid()(Index - 1)
            Return Tuple.Create(r.First().Item1, r.Last().Item2 + 1)
        End Function
        Public Sub Delete()
            Dim b = Bounds()
            Tbl.St.Edit(b.Item1, b.Item2, "")
        End Sub
    End Class

    Public Class Rows
        Implements IEnumerable
        Friend Tbl As Table
        Public ReadOnly Property Count As Integer
            Get
                Return Tbl.Grid().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Row
            Get
                Return New Row With {.Tbl = Tbl, .Index = Index}
            End Get
        End Property
        ' A new row like the last one, at the end of the table (or before BeforeRow).
        Public Function Add(Optional BeforeRow As Object = Nothing) As Row
            Dim g = Tbl.Grid()
            Dim last = g.Last()
            Dim p = If(BeforeRow Is Nothing, last.Last().Item2 + 1, DirectCast(BeforeRow, Row).Bounds().Item1)
            Dim pl As New List(Of ParaFmt)
            For i = 0 To last.Count
                Dim f = Tbl.St.Pf(last.Last().Item2 - 1).Clone()
                f.RowEnd = i = last.Count
                pl.Add(f)
            Next
            Tbl.St.Edit(p, p, New String(ChrW(7), pl.Count), Nothing, pl)
            Return New Row With {.Tbl = Tbl, .Index = If(BeforeRow Is Nothing, g.Count + 1, DirectCast(BeforeRow, Row).Index)}
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(1, Count).Select(Function(i) Item(i)).ToList().GetEnumerator()
        End Function
    End Class

    Public Class Column
        Friend Tbl As Table
        Friend Index As Integer
    End Class

    Public Class Columns
        Friend Tbl As Table
        Public ReadOnly Property Count As Integer
            Get
                Return Tbl.Grid().Max(Function(r) r.Count)
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Column
            Get
                Return New Column With {.Tbl = Tbl, .Index = Index}
            End Get
        End Property
        ' A new empty cell in every row, before column BeforeColumn or at the row's end.
        Public Function Add(Optional BeforeColumn As Object = Nothing) As Column
            Dim idx = If(BeforeColumn Is Nothing, Integer.MaxValue, DirectCast(BeforeColumn, Column).Index)
            Dim eds As New List(Of Story.EditItem)
            For Each r In Tbl.Grid()
                Dim p = If(idx <= r.Count, r(idx - 1).Item1, r.Last().Item2)
                Dim f = Tbl.St.Pf(r.Last().Item2 - 1).Clone()
                eds.Add(New Story.EditItem With {.S = p, .E = p, .Text = ChrW(7), .P = New List(Of ParaFmt) From {f}})
            Next
            Tbl.St.ApplyEdits(eds)
            Return New Column With {.Tbl = Tbl, .Index = Math.Min(idx, Count)}
        End Function
    End Class

    Public Class Cell
        Friend Tbl As Table
        Friend RowIndex, ColumnIndex As Integer
        Public ReadOnly Property Range As Range
            Get
                Dim c = Tbl.Grid()(RowIndex - 1)(ColumnIndex - 1)
                Return New Range(Tbl.St, c.Item1, c.Item2)
            End Get
        End Property
    End Class
#End Region

#Region "Pictures and shapes"
    Public Class InlineShape
        Friend R As Range
        Friend Data As Byte()
        Friend Ext As String = ".png"
        Friend LinkPath As String
        Friend SaveWithDoc As Boolean = True
        Friend Width As Single = 100
        Friend Height As Single = 100
        Friend AlternativeText As String = ""
        Public ReadOnly Property Range As Range
            Get
                Return R.Duplicate()
            End Get
        End Property
        Public ReadOnly Property Type As WdInlineShapeType
            Get
                Return If(LinkPath Is Nothing, WdInlineShapeType.wdInlineShapePicture, WdInlineShapeType.wdInlineShapeLinkedPicture)
            End Get
        End Property
        Public ReadOnly Property LinkFormat As LinkFormat
            Get
                Return If(LinkPath Is Nothing, Nothing, New LinkFormat With {.Pic = Me})
            End Get
        End Property
        Public Sub [Select]()
            R.Select()
        End Sub
        Public Sub Delete()
            R.Delete()
        End Sub
        ' The picture's bytes: embedded, or read from its link.
        Friend Function Bytes() As Byte()
            If Data Is Nothing AndAlso LinkPath IsNot Nothing AndAlso IO.File.Exists(LinkPath.Replace("\", "/")) Then Return IO.File.ReadAllBytes(LinkPath.Replace("\", "/"))
            Return Data
        End Function
    End Class

    Public Class LinkFormat
        Friend Pic As InlineShape
        Public Property SavePictureWithDocument As Boolean
            Get
                Return Pic.SaveWithDoc
            End Get
            Set(value As Boolean)
                Pic.SaveWithDoc = value
                If value Then Pic.Data = Pic.Bytes()
            End Set
        End Property
        Public Sub BreakLink()
            Pic.Data = Pic.Bytes()
            If Pic.Data Is Nothing Then Throw New System.Runtime.InteropServices.COMException("The linked file is not available: " & Pic.LinkPath)
            Pic.LinkPath = Nothing
        End Sub
    End Class

    Public Class InlineShapes
        Inherits WordCollection(Of InlineShape)
        Friend Sub New(st As Story, s As Integer, e As Integer)
            Items = Anchored(Of InlineShape)(st, s, e, Function(x) x.R)
        End Sub
        Friend Shared Function Anchored(Of T)(st As Story, s As Integer, e As Integer, rng As Func(Of T, Range)) As List(Of T)
            Return st.Objs.OfType(Of T)().Where(Function(x) rng(x).E > rng(x).S AndAlso rng(x).S < Math.Max(e, s + 1) AndAlso rng(x).E > s).OrderBy(Function(x) rng(x).S).ToList()
        End Function
    End Class

    Public Class TextFrame
        Friend St As Story
        Public ReadOnly Property HasText As Boolean
            Get
                Return St.Str().Trim().Length > 0
            End Get
        End Property
    End Class

    ' A floating shape: a text box (with its own story) or a picture, anchored in the main text.
    Public Class Shape
        Friend Doc As Document
        Friend AnchorR As Range
        Friend Frame As TextFrame
        Friend Pic As InlineShape
        Friend Width As Single = 100
        Friend Height As Single = 100
        Public ReadOnly Property Type As Core.MsoShapeType
            Get
                Return If(Frame IsNot Nothing, Core.MsoShapeType.msoTextBox, If(Pic IsNot Nothing, Core.MsoShapeType.msoPicture, Core.MsoShapeType.msoAutoShape))
            End Get
        End Property
        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return If(Frame, New TextFrame With {.St = New Story(Doc, WdStoryType.wdTextFrameStory)})
            End Get
        End Property
        Public Function ConvertToInlineShape() As InlineShape
            If Pic Is Nothing Then Throw New System.Runtime.InteropServices.COMException("This shape cannot be converted to an inline shape.")
            Dim p = AnchorR.St.Edit(AnchorR.S, AnchorR.S, ChrW(1))
            Pic.R = New Range(AnchorR.St, p, p + 1)
            AnchorR.St.Objs.Add(Pic)
            Doc.ShapeList.Remove(Me)
            Return Pic
        End Function
        Public Sub [Select]()
            AnchorR.Select()
        End Sub
    End Class

    Public Class Shapes
        Implements IEnumerable
        Friend Doc As Document
        Public ReadOnly Property Count As Integer
            Get
                Return Doc.ShapeList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Shape
            Get
                Return Doc.ShapeList(CInt(Index) - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Doc.ShapeList.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Frame
        Friend R As Range
        ' Removes the frame; its text stays in the flow.
        Public Sub Delete()
            For Each p In R.St.ParasIn(R.S, R.E)
                p.Frame = False
            Next
        End Sub
    End Class

    Public Class Frames
        Inherits WordCollection(Of Frame)
        Friend Sub New(st As Story)
            Dim a = -1, prev = 0
            For Each m In st.MarkList().Concat({-1})
                If m >= 0 AndAlso st.Pf(m).Frame Then
                    If a < 0 Then a = prev
                ElseIf a >= 0 Then
                    Items.Add(New Frame With {.R = New Range(st, a, prev)}) : a = -1
                End If
                prev = m + 1
            Next
        End Sub
    End Class
#End Region

#Region "Fields, links, equations, bookmarks"
    Public Class Field
        Friend R As Range
        Friend Code As String = ""
        Public ReadOnly Property Type As WdFieldType
            Get
                ' Only a code that starts with TOC is recognised, so every other field reads as
                ' wdFieldEmpty here; Word reports the field's actual type.
                Return If(Code.Trim().Split(" "c)(0).ToUpper() = "TOC", WdFieldType.wdFieldTOC, WdFieldType.wdFieldEmpty)
            End Get
        End Property
        Public Sub [Select]()
            R.Select()
        End Sub
        ' The field's result stays as plain text.
        Public Sub Unlink()
            R.St.Objs.Remove(Me)
        End Sub
    End Class

    Public Class Fields
        Inherits WordCollection(Of Field)
        Private St As Story
        Friend Sub New(st As Story, s As Integer, e As Integer)
            Me.St = st
            Items = InlineShapes.Anchored(Of Field)(st, s, e, Function(x) x.R)
        End Sub
        Public Sub ToggleShowCodes()
            St.Doc.ShowCodes = Not St.Doc.ShowCodes
        End Sub
    End Class

    Public Class Hyperlink
        Friend R As Range
        ' The link target is kept as address#subaddress.
        Public Property Address As String
            Get
                Return R.St.F(R.S).Link.Split("#"c)(0)
            End Get
            Set(value As String)
                Dim sa = SubAddress
                R.St.ChangeFmt(R.S, R.E, Sub(f) f.Link = value & If(sa = "", "", "#" & sa))
            End Set
        End Property
        Public ReadOnly Property SubAddress As String
            Get
                Dim l = R.St.F(R.S).Link
                Return If(l.Contains("#"), l.Substring(l.IndexOf("#"c) + 1), "")
            End Get
        End Property
    End Class

    Public Class Hyperlinks
        Inherits WordCollection(Of Hyperlink)
        Friend Sub New(st As Story, s As Integer, e As Integer)
            Dim i = s
            While i < Math.Min(e, st.Length)
                Dim l = st.F(i).Link
                Dim j = i + 1
                If l IsNot Nothing Then
                    While j < st.Length AndAlso st.F(j).Link = l : j += 1 : End While
                    Items.Add(New Hyperlink With {.R = New Range(st, i, j)})
                End If
                i = j
            End While
        End Sub
    End Class

    ' An equation: its text in the story, its Office Math markup kept as it was read.
    Public Class OMath
        Friend R As Range
        Friend Xml As String
        Public ReadOnly Property Range As Range
            Get
                Return R.Duplicate()
            End Get
        End Property
        Public Sub Remove()
            R.St.Objs.Remove(Me)
        End Sub
    End Class

    Public Class OMaths
        Inherits WordCollection(Of OMath)
        Friend Sub New(st As Story, s As Integer, e As Integer)
            Items = InlineShapes.Anchored(Of OMath)(st, s, e, Function(x) x.R)
        End Sub
    End Class

    Public Class Bookmark
        Friend R As Range
        Friend Doc As Document
        Friend Name As String
        Public Sub Delete()
            Doc.BookmarkList.Remove(Me)
        End Sub
    End Class

    Public Class Bookmarks
        Inherits WordCollection(Of Bookmark)
        Private Doc As Document
        ''' <summary>
        ''' Setting this changes nothing in this stub, because the collection is already built in
        ''' the constructor. In Word, the flag decides whether hidden bookmarks are included.
        ''' </summary>
        Public Property ShowHidden As Boolean
        Friend Sub New(doc As Document)
            Me.Doc = doc
            Items = doc.BookmarkList.OrderBy(Function(b) b.R.S).ToList()
        End Sub
        Default Public Overrides ReadOnly Property Item(Index As Object) As Bookmark
            Get
                ' A name with no match makes First raise InvalidOperationException here, rather
                ' than the COMException that Word raises for a missing bookmark.
                If TypeOf Index Is String Then Return Items.First(Function(b) b.Name = CStr(Index))
                Return Items(CInt(Index) - 1)
            End Get
        End Property
        ''' <summary>
        ''' Any name is accepted here, including one with spaces or a leading digit. Word rejects
        ''' such bookmark names with an error.
        ''' </summary>
        Public Function Add(Name As String, Optional Range As Object = Nothing) As Bookmark
            Dim r = If(TryCast(Range, Range), Doc.Sel.Range)
            Doc.BookmarkList.RemoveAll(Function(x) x.Name = Name)
            Dim bm As New Bookmark With {.Doc = Doc, .Name = Name, .R = r.Duplicate()}
            Doc.BookmarkList.Add(bm)
            Return bm
        End Function
    End Class
#End Region

#Region "Notes, sections, headers and footers"
    Friend Class NoteData
        Public Ref As Range
        Public St As Story
        Public IsEnd As Boolean
        Function Alive() As Boolean
            Return Ref.E > Ref.S
        End Function
    End Class

    Public Class Footnote
        Friend N As NoteData
        Public ReadOnly Property Range As Range
            Get
                Return New Range(N.St, 0, N.St.Length - 1)
            End Get
        End Property
    End Class

    Public Class Endnote
        Inherits Footnote
    End Class

    Public Class Footnotes
        Inherits WordCollection(Of Footnote)
        Protected Doc As Document
        Protected IsEnd As Boolean
        Friend Sub New(doc As Document, isEnd As Boolean)
            Me.Doc = doc : Me.IsEnd = isEnd
            For Each n In doc.NoteList.Where(Function(x) x.Alive() AndAlso x.IsEnd = isEnd).OrderBy(Function(x) x.Ref.S)
                Items.Add(If(isEnd, New Endnote With {.N = n}, New Footnote With {.N = n}))
            Next
        End Sub
        ' Turns footnotes into endnotes (or endnotes into footnotes).
        Public Sub Convert()
            For Each n In Items
                n.N.IsEnd = Not IsEnd
            Next
        End Sub
    End Class

    Public Class Endnotes
        Inherits Footnotes
        Friend Sub New(doc As Document)
            MyBase.New(doc, True)
        End Sub
        Public Property NumberStyle As WdNoteNumberStyle
            Get
                Return Doc.EndnoteStyle
            End Get
            Set(value As WdNoteNumberStyle)
                Doc.EndnoteStyle = value
            End Set
        End Property
    End Class

    Public Class PageSetup
        Public Property PageWidth As Single = 595.3F
        Public Property PageHeight As Single = 841.9F
        Public Property LeftMargin As Single = 72
        Public Property RightMargin As Single = 72
        Public Property TopMargin As Single = 72
        Public Property BottomMargin As Single = 72
    End Class

    Public Class HeaderFooter
        Friend St As Story
        Friend IsFooter As Boolean
        Friend Index As WdHeaderFooterIndex
        ''' <summary>
        ''' In this stub the property is always False and cannot be set, whereas in Word it can be
        ''' both read and written.
        ''' </summary>
        Public ReadOnly Property LinkToPrevious As Boolean
        Public ReadOnly Property Range As Range
            Get
                Return New Range(St, 0, St.Length)
            End Get
        End Property
        Friend ReadOnly Property Exists As Boolean
            Get
                Return St.Length > 1
            End Get
        End Property
    End Class

    Public Class HeadersFooters
        Inherits WordCollection(Of HeaderFooter)
        Private Doc As Document
        Private Footer As Boolean
        Friend Sub New(doc As Document, footer As Boolean)
            Me.Doc = doc : Me.Footer = footer
            For Each i In {WdHeaderFooterIndex.wdHeaderFooterPrimary, WdHeaderFooterIndex.wdHeaderFooterFirstPage, WdHeaderFooterIndex.wdHeaderFooterEvenPages}
                Items.Add(Item(i))
            Next
        End Sub
        Default Public Overrides ReadOnly Property Item(Index As Object) As HeaderFooter
            Get
                Dim i = CType(CInt(Index), WdHeaderFooterIndex)
                Dim h = Doc.HeaderFooterList.FirstOrDefault(Function(x) x.IsFooter = Footer AndAlso x.Index = i)
                If h Is Nothing Then
                    Dim t = If(Footer, {WdStoryType.wdPrimaryFooterStory, WdStoryType.wdFirstPageFooterStory, WdStoryType.wdEvenPagesFooterStory}, {WdStoryType.wdPrimaryHeaderStory, WdStoryType.wdFirstPageHeaderStory, WdStoryType.wdEvenPagesHeaderStory})(i - 1)
                    h = New HeaderFooter With {.St = New Story(Doc, t), .IsFooter = Footer, .Index = i}
                    Doc.HeaderFooterList.Add(h)
                End If
                Return h
            End Get
        End Property
    End Class

    Public Class Section
        Friend Doc As Document
        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return Doc.Setup
            End Get
        End Property
        Public ReadOnly Property Headers As HeadersFooters
            Get
                Return New HeadersFooters(Doc, False)
            End Get
        End Property
        Public ReadOnly Property Footers As HeadersFooters
            Get
                Return New HeadersFooters(Doc, True)
            End Get
        End Property
    End Class

    ' One section: the stand-in keeps a single page setup for the whole document.
    Public Class Sections
        Inherits WordCollection(Of Section)
        Friend WriteOnly Property Doc As Document
            Set(value As Document)
                Items.Add(New Section With {.Doc = value})
            End Set
        End Property
    End Class
#End Region

#Region "Lists and styles"
    Public Class ListFormat
        Friend R As Range
        Public ReadOnly Property ListType As WdListType
            Get
                Return CType(R.St.ParaOf(R.S).ListType, WdListType)
            End Get
        End Property
        Public ReadOnly Property ListLevelNumber As Integer
            Get
                Return R.St.ParaOf(R.S).ListLevel
            End Get
        End Property
        ' The marker as shown: the bullet, or the number in the level's format.
        Public ReadOnly Property ListString As String
            Get
                Dim pf = R.St.ParaOf(R.S)
                If pf.ListType = 0 Then Return ""
                If pf.ListType = WdListType.wdListBullet Then Return pf.ListText
                Return pf.ListText.Replace("%" & pf.ListLevel, Lists.Number(ListValue, pf.ListNumFmt))
            End Get
        End Property
        Private ReadOnly Property ListValue As Integer
            Get
                Dim pf = R.St.ParaOf(R.S)
                Dim n = 0
                For Each m In R.St.MarkList().TakeWhile(Function(x) x < R.St.ParaEnd(R.S))
                    Dim q = R.St.Pf(m)
                    If q.ListId = pf.ListId AndAlso q.ListType <> 0 Then
                        If q.ListLevel = pf.ListLevel Then n += 1 Else If q.ListLevel < pf.ListLevel Then n = 0
                    End If
                Next
                Return n
            End Get
        End Property
        Public Sub RemoveNumbers(Optional NumberType As Object = Nothing)
            For Each p In R.St.ParasIn(R.S, R.E)
                p.ListType = 0
            Next
        End Sub
    End Class

    Public Class List
        Friend St As Story
        Friend Id As Integer
        Public ReadOnly Property ListParagraphs As WordCollection(Of Paragraph)
            Get
                Dim l As New WordCollection(Of Paragraph)
                Dim ms = St.MarkList()
                For k = 0 To ms.Count - 1
                    If St.Pf(ms(k)).ListId = Id AndAlso St.Pf(ms(k)).ListType <> 0 Then l.Items.Add(New Paragraph With {.R = New Range(St, If(k = 0, 0, ms(k - 1) + 1), ms(k) + 1)})
                Next
                Return l
            End Get
        End Property
        Public ReadOnly Property Range As Range
            Get
                Dim l = ListParagraphs
                Return New Range(St, l.Items.First().R.S, l.Items.Last().R.E)
            End Get
        End Property
        Public ReadOnly Property SingleListTemplate As Boolean
            Get
                ' This stub always returns True; Word reports whether the list really uses a
                ' single list template.
                Return True
            End Get
        End Property
    End Class

    Public Class Lists
        Inherits WordCollection(Of List)
        Friend Sub New(st As Story)
            For Each id In st.MarkList().Select(Function(m) st.Pf(m)).Where(Function(p) p.ListType <> 0).Select(Function(p) p.ListId).Distinct()
                Items.Add(New List With {.St = st, .Id = id})
            Next
        End Sub
        Friend Shared Function Number(n As Integer, fmt As String) As String
            Select Case fmt
                Case "lowerLetter", "upperLetter"
                    Dim s = ""
                    While n > 0
                        s = ChrW(97 + (n - 1) Mod 26) & s : n = (n - 1) \ 26
                    End While
                    Return If(fmt = "upperLetter", s.ToUpper(), s)
                Case "lowerRoman", "upperRoman"
                    Dim s = ""
                    Dim vals = {1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1}
                    Dim syms = {"m", "cm", "d", "cd", "c", "xc", "l", "xl", "x", "ix", "v", "iv", "i"}
                    For i = 0 To vals.Length - 1
                        While n >= vals(i)
                            s &= syms(i) : n -= vals(i)
                        End While
                    Next
                    Return If(fmt = "upperRoman", s.ToUpper(), s)
                Case Else
                    Return n.ToString()
            End Select
        End Function
    End Class

    Public Class Style
        Friend Doc As Document
        Friend PF As New ParaFmt
        Friend CF As New CharFmt
        Public Property NameLocal As String
        Friend Type As WdStyleType = WdStyleType.wdStyleTypeParagraph
        Friend BaseStyle As String = ""
        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(Function() New List(Of ParaFmt) From {PF})
            End Get
        End Property
        Public ReadOnly Property Font As Font
            Get
                Return New Font With {.Fmt = CF}
            End Get
        End Property
        Public ReadOnly Property InUse As Boolean
            Get
                Return Doc.Main.MarkList().Any(Function(m) Doc.Main.Pf(m).Style = NameLocal)
            End Get
        End Property
        Public ReadOnly Property BuiltIn As Boolean
            Get
                ' Only the few names in BuiltInNames count as built in here, so any other style
                ' Word ships with reads as not built in.
                Return Styles.BuiltInNames.Values.Contains(NameLocal)
            End Get
        End Property
    End Class

    Public Class Styles
        Implements IEnumerable
        Friend Doc As Document
        Friend Shared ReadOnly BuiltInNames As New Dictionary(Of Integer, String) From {{-1, "Normal"}, {-2, "Heading 1"}, {-3, "Heading 2"}, {-4, "Heading 3"}, {-5, "Heading 4"}, {-6, "Heading 5"},
            {-7, "Heading 6"}, {-8, "Heading 7"}, {-9, "Heading 8"}, {-10, "Heading 9"}, {-30, "Footnote Text"}, {-35, "Caption"}, {-44, "Endnote Text"}, {-63, "Title"}, {-180, "List Paragraph"}}
        Default Public ReadOnly Property Item(Index As Object) As Style
            Get
                Dim name As String
                If TypeOf Index Is String Then
                    name = CStr(Index)
                ElseIf CInt(Index) < 0 Then
                    ' A negative index that is not in BuiltInNames raises KeyNotFoundException
                    ' here, rather than a COMException as in Word.
                    name = BuiltInNames(CInt(Index))
                Else
                    Return Doc.StyleList(CInt(Index) - 1)
                End If
                Dim s = Doc.StyleList.FirstOrDefault(Function(x) String.Equals(x.NameLocal, name, StringComparison.OrdinalIgnoreCase))
                If s Is Nothing AndAlso BuiltInNames.ContainsValue(name) Then s = Add(name)
                If s Is Nothing Then Throw New System.Runtime.InteropServices.COMException("The requested member of the collection does not exist.")
                Return s
            End Get
        End Property
        Private Function Add(Name As String) As Style
            Dim s As New Style With {.Doc = Doc, .NameLocal = Name}
            Doc.StyleList.Add(s)
            Return s
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Doc.StyleList.ToList().GetEnumerator()
        End Function
    End Class
#End Region

#Region "Comments, revisions, properties"
    Public Class Comment
        Friend Doc As Document
        Friend Scope_ As Range
        Friend St As Story
        Friend Author As String = ""
        Public Sub Delete()
            Doc.CommentList.Remove(Me)
        End Sub
    End Class

    Public Class Comments
        Implements IEnumerable
        Friend Doc As Document
        Public ReadOnly Property Count As Integer
            Get
                Return Doc.CommentList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Comment
            Get
                Return Doc.CommentList(Index - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Doc.CommentList.ToList().GetEnumerator()
        End Function
    End Class

    ' A tracked change: inserted (Type 1) or deleted (Type 2) text still in the story.
    Public Class Revision
        Friend R As Range
        Friend Type As Integer
        Friend Author As String = ""
    End Class

    Public Class Revisions
        Friend Doc As Document
        Public ReadOnly Property Count As Integer
            Get
                Return Doc.RevisionList.Count
            End Get
        End Property
        ' Deleted text goes; inserted text stays as plain text.
        Public Sub AcceptAll()
            For Each r In Doc.RevisionList.Where(Function(x) x.Type = 2).ToList()
                r.R.Delete()
            Next
            Doc.RevisionList.Clear()
        End Sub
    End Class

    Public Class DocumentProperty
        Public Property Name As String
        Public Property Value As Object = ""
    End Class

    Public Class DocumentProperties
        Friend ReadOnly List As New List(Of DocumentProperty)
        Default Public ReadOnly Property Item(Index As Object) As DocumentProperty
            Get
                If Not TypeOf Index Is String Then Return List(CInt(Index) - 1)
                Dim p = List.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                ' An unknown name adds and returns a new property whose value is an empty string,
                ' whereas Word raises an error for a property that does not exist.
                If p Is Nothing Then p = New DocumentProperty With {.Name = CStr(Index)} : List.Add(p)
                Return p
            End Get
        End Property
    End Class
#End Region
End Namespace
