' Stand-in for Microsoft Word (not Microsoft's code): Range and Selection over a story, with their
' fonts, paragraph formats and unit moves.
Namespace Microsoft.Office.Interop.Word
    Public Class Range
        Friend St As Story
        Friend S, E As Integer
        Private _find As Find

        Friend Sub New(st As Story, s As Integer, e As Integer)
            Me.St = st
            SetRange(s, e)
            st.Track(Me)
        End Sub

        Public ReadOnly Property Start As Integer
            Get
                Return S
            End Get
        End Property
        Public ReadOnly Property [End] As Integer
            Get
                Return E
            End Get
        End Property
        Friend Sub SetRange(Start As Integer, [End] As Integer)
            Dim n = St.Length
            S = Math.Max(0, Math.Min(Start, n)) : E = Math.Max(0, Math.Min([End], n))
            If E < S Then Dim t = S : S = E : E = t
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return St.Doc
            End Get
        End Property

        Public Property Text As String
            Get
                Return St.T.Substring(S, E - S)
            End Get
            Set(value As String)
                Dim n = If(value, "").Length
                If E > S AndAlso St.T(E - 1) = ChrW(7) Then E -= 1
                S = St.Edit(S, E, value) : E = S + n
            End Set
        End Property

        Public Overridable ReadOnly Property Find As Find
            Get
                If _find Is Nothing Then _find = New Find(St.Doc.App, Me)
                Return _find
            End Get
        End Property

        Public Function Duplicate() As Range
            Return New Range(St, S, E)
        End Function

        Public Sub [Select]()
            Dim sel = St.Doc.Sel
            sel.St = St : sel.SetRange(S, E) : St.Track(sel)
        End Sub

        Public Sub Collapse(Optional Direction As WdCollapseDirection = WdCollapseDirection.wdCollapseStart)
            If Direction = WdCollapseDirection.wdCollapseEnd Then S = E Else E = S
        End Sub

        Public Function Delete(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            ' Unit is ignored and Count always counts characters, whereas Word deletes Count units
            ' of the given kind; the result is characters removed, not units.
            If S = E Then E = Math.Min(S + Count, St.Length)
            Dim n = E - S
            S = St.Edit(S, E, "") : E = S
            Return n
        End Function

        Public Sub InsertBefore(Text As String)
            Dim n = If(Text, "").Length, len = E - S
            S = St.Edit(S, S, Text) : E = S + n + len
        End Sub
        Public Sub InsertAfter(Text As String)
            Dim n = If(Text, "").Length, s0 = S
            Dim p = St.Edit(E, E, Text)
            S = Math.Min(s0, p) : E = p + n
        End Sub
        Public Sub InsertParagraphAfter()
            InsertAfter(vbCr)
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Font With {.R = Me}
            End Get
        End Property
        Public Property HighlightColorIndex As WdColorIndex
            Get
                Return CType(Uniform("Highlight"), WdColorIndex)
            End Get
            Set(value As WdColorIndex)
                St.ChangeFmt(S, E, Sub(f) f.Highlight = value)
            End Set
        End Property
        Public Property LanguageID As WdLanguageID
            Get
                Return CType(Uniform("LanguageID"), WdLanguageID)
            End Get
            Set(value As WdLanguageID)
                St.ChangeFmt(S, E, Sub(f) f.LanguageID = value)
            End Set
        End Property
        ' The value of a font field over the range, or wdUndefined when it varies.
        Friend Function Uniform(k As String) As Object
            Dim v As Object = St.F(Math.Min(S, St.Length - 1)).GetV(k)
            For i = S + 1 To E - 1
                If St.F(i) IsNot St.F(i - 1) AndAlso Not Equals(St.F(i).GetV(k), v) Then Return If(TypeOf v Is String, "", CObj(9999999))
            Next
            Return v
        End Function

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(Function() St.ParasIn(S, E))
            End Get
        End Property
        Friend Property Style As Object
            Get
                Return St.Doc.Styles(St.ParaOf(S).Style)
            End Get
            Set(value As Object)
                Dim n = If(TypeOf value Is Style, DirectCast(value, Style).NameLocal, CStr(value))
                For Each p In St.ParasIn(S, E)
                    p.Style = n
                Next
            End Set
        End Property
        Public ReadOnly Property ListFormat As ListFormat
            Get
                Return New ListFormat With {.R = Me}
            End Get
        End Property

        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters With {.R = Me}
            End Get
        End Property
        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(St, S, E)
            End Get
        End Property
        Public ReadOnly Property ListParagraphs As Paragraphs
            Get
                Return New Paragraphs(St, S, E, True)
            End Get
        End Property
        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(St, S, E)
            End Get
        End Property
        Public ReadOnly Property Revisions As Revisions
            Get
                ' Gives the whole document's revisions rather than only those inside this range,
                ' as Word's Range.Revisions does.
                Return St.Doc.Revisions
            End Get
        End Property

        Default Public ReadOnly Property Information(Type As WdInformation) As Object
            Get
                ' Type is ignored and the horizontal position of the start is always returned,
                ' whereas Word's Information returns a different value for each WdInformation
                ' constant.
                Return Layout.XOf(St, S)
            End Get
        End Property

        Public Function ComputeStatistics(Statistic As WdStatistic) As Integer
            Dim t = Text
            ' Only wdStatisticParagraphs is treated apart; every other statistic, including
            ' characters, lines and pages, counts words, unlike Word, which computes each
            ' statistic separately.
            If Statistic = WdStatistic.wdStatisticParagraphs Then Return t.Split({ChrW(13), ChrW(7)}).Count(Function(p) p.Trim().Length > 0)
            Return t.Split({" "c, ChrW(13), vbTab(0), ChrW(11), ChrW(12), ChrW(7), ChrW(160)}, StringSplitOptions.RemoveEmptyEntries).Count(Function(w) w.Any(Function(c) Char.IsLetterOrDigit(c)))
        End Function

        ' Position after moving count units from p (Count negative: backward).
        Friend Function UnitPos(p As Integer, unit As WdUnits, count As Integer) As Integer
            Dim n = St.Length
            Select Case unit
                Case WdUnits.wdStory
                    Return If(count > 0, n, 0)
                Case WdUnits.wdCharacter
                    Return Math.Max(0, Math.Min(n, p + count))
            End Select
            For k = 1 To Math.Abs(count)
                If count > 0 Then
                    If p >= n Then Exit For
                    Select Case unit
                        Case WdUnits.wdParagraph : p = St.ParaEnd(p)
                        Case Else : p = Layout.NextLine(St, p)
                    End Select
                Else
                    If p <= 0 Then Exit For
                    Select Case unit
                        Case WdUnits.wdParagraph
                            Dim q = St.ParaStart(p)
                            p = If(q < p, q, St.ParaStart(p - 1))
                        Case Else : p = Layout.PrevLine(St, p)
                    End Select
                End If
            Next
            Return p
        End Function

        Public Function MoveStart(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            Dim old = S
            S = UnitPos(S, Unit, Count)
            If S > E Then E = S
            Return S - old
        End Function
        Public Function MoveEnd(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            Dim old = E
            E = UnitPos(E, Unit, Count)
            If E < S Then S = E
            Return E - old
        End Function
        Public Overridable Function Move(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            ' The result is the requested count, less one when the range was collapsed first, even
            ' when the story edge stops the move; Word returns the number of units actually moved.
            If Count = 0 Then Return 0
            If S <> E Then
                Collapse(If(Count > 0, WdCollapseDirection.wdCollapseEnd, WdCollapseDirection.wdCollapseStart))
                Count -= Math.Sign(Count)
            End If
            Dim p = UnitPos(S, Unit, Count)
            S = p : E = p
            Return Count
        End Function

        Public Function MoveStartWhile(Cset As Object, Optional Count As Object = WdConstants.wdForward) As Integer
            Dim r = While_(S, CStr(Cset), CInt(Count))
            S += r
            If S > E Then E = S
            Return r
        End Function
        Public Function MoveEndWhile(Cset As Object, Optional Count As Object = WdConstants.wdForward) As Integer
            Dim r = While_(E, CStr(Cset), CInt(Count))
            E += r
            If E < S Then S = E
            Return r
        End Function
        ' How far from p the Cset characters reach (negative backward).
        Private Function While_(p As Integer, cset As String, count As Integer) As Integer
            Dim n = 0
            If count > 0 Then
                While p + n < St.Length AndAlso n < count AndAlso cset.IndexOf(St.T(p + n)) >= 0 : n += 1 : End While
                Return n
            End If
            While p - n > 0 AndAlso n < -CLng(count) AndAlso cset.IndexOf(St.T(p - n - 1)) >= 0 : n += 1 : End While
            Return -n
        End Function

        Public Function MoveEndUntil(Cset As Object, Optional Count As Object = WdConstants.wdForward) As Integer
            Dim r = Until(E, CStr(Cset), CInt(Count))
            If r = 0 Then Return 0
            E += r - Math.Sign(r)
            If E < S Then S = E
            Return r
        End Function
        Public Function MoveStartUntil(Cset As Object, Optional Count As Object = WdConstants.wdForward) As Integer
            Dim r = Until(S, CStr(Cset), CInt(Count))
            If r = 0 Then Return 0
            S += r - Math.Sign(r)
            If S > E Then E = S
            Return r
        End Function
        ' Distance to the first Cset character from p (+1 forward, -1 backward), or 0.
        Private Function Until(p As Integer, cset As String, count As Integer) As Integer
            If count > 0 Then
                For i = p To Math.Min(St.Length, CLng(p) + count) - 1
                    If cset.IndexOf(St.T(i)) >= 0 Then Return i - p + 1
                Next
            Else
                For i = p - 1 To Math.Max(0, CLng(p) + count) Step -1
                    If cset.IndexOf(St.T(i)) >= 0 Then Return -(p - i - 1) - 1
                Next
            End If
            Return 0
        End Function

        Public Sub InsertFile(FileName As String, Optional Range As Object = Nothing, Optional ConfirmConversions As Object = Nothing, Optional Link As Object = Nothing, Optional Attachment As Object = Nothing)
            ' Only HtmlIO's import is used, and the Range, ConfirmConversions, Link and Attachment
            ' arguments are ignored, unlike Word, which honors them.
            HtmlIO.Import(Me, FileName)
        End Sub
        Public ReadOnly Property WordOpenXML As String
            Get
                Return DocxIO.FlatXml(St.Doc, Me)
            End Get
        End Property
        Public Sub Copy()
            ' Only plain text reaches the clipboard, with an empty range sent as one space,
            ' whereas Word copies the formatted content.
            Dim t = Text.Replace(vbCr, vbCrLf).Replace(ChrW(11), vbLf)
            Windows.Forms.Clipboard.SetText(If(t = "", " ", t))
        End Sub
    End Class

    Public Class Selection
        Inherits Range

        Friend Sub New(st As Story)
            MyBase.New(st, 0, 0)
        End Sub
        Public Overrides ReadOnly Property Find As Find
            Get
                Return St.Doc.App.SelFind
            End Get
        End Property
        Public ReadOnly Property Range As Range
            Get
                Return New Range(St, S, E)
            End Get
        End Property
        Private Sub Home(p As Integer)
            S = p : E = p
            St.Doc.App.SelFind.ResetChain()
        End Sub
        Public Function HomeKey(Optional Unit As WdUnits = WdUnits.wdLine, Optional Extend As Object = Nothing) As Integer
            ' Extend is ignored, so the selection always collapses, and 0 is always returned; Word
            ' extends the selection when asked and returns the number of characters moved.
            Home(If(Unit = WdUnits.wdStory, 0, If(Unit = WdUnits.wdLine, Layout.LineStart(St, S), St.ParaStart(S))))
            Return 0
        End Function
        Public Function EndKey(Optional Unit As WdUnits = WdUnits.wdLine, Optional Extend As Object = Nothing) As Integer
            ' As with HomeKey, Extend is ignored and 0 is always returned instead of the distance
            ' moved.
            Home(If(Unit = WdUnits.wdStory, St.Length - 1, If(Unit = WdUnits.wdLine, Layout.NextLine(St, S) - 1, St.ParaEnd(S) - 1)))
            Return 0
        End Function
        Public Sub WholeStory()
            SetRange(0, St.Length)
            St.Doc.App.SelFind.ResetChain()
        End Sub
        Public Function MoveRight(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1, Optional Extend As Object = Nothing) As Integer
            ' Extend is ignored here and in MoveLeft, so the selection always collapses; Word
            ' extends it when wdExtend is passed.
            Return Move(Unit, Count)
        End Function
        Public Function MoveLeft(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1, Optional Extend As Object = Nothing) As Integer
            Return -Move(Unit, -Count)
        End Function
        Public Function MoveUp(Optional Unit As WdUnits = WdUnits.wdLine, Optional Count As Integer = 1, Optional Extend As Object = Nothing) As Integer
            ' Unit and Extend are ignored, moving is always by lines, and Count is returned even
            ' when the story start stops it, whereas Word returns the lines actually moved.
            Dim p = Layout.LineStart(St, S)
            For k = 1 To Count
                p = Layout.PrevLine(St, p)
            Next
            S = p : E = p
            Return Count
        End Function
        Public Sub TypeText(Text As String)
            Dim n = If(Text, "").Length
            S = St.Edit(S, E, Text) + n : E = S
        End Sub
        Public Sub TypeParagraph()
            TypeText(vbCr)
        End Sub
        ' Back to the Normal style without direct formatting (language and links stay).
        Public Sub ClearFormatting()
            St.ChangeFmt(S, E, Sub(f) f.ResetTo(New CharFmt With {.LanguageID = f.LanguageID, .Link = f.Link}))
            For Each p In St.ParasIn(S, E)
                Dim d As New ParaFmt With {.InTable = p.InTable, .RowEnd = p.RowEnd, .Frame = p.Frame}
                For Each fi In GetType(ParaFmt).GetFields()
                    fi.SetValue(p, fi.GetValue(d))
                Next
            Next
        End Sub
    End Class

    Public Class Font
        Friend R As Range
        Friend Fmt As CharFmt
        Friend Crit As Dictionary(Of String, Object)
        Friend Owner As Find

        Private Function G(k As String) As Object
            If R IsNot Nothing OrElse Fmt IsNot Nothing Then
                Dim v = If(Fmt Is Nothing, R.Uniform(k), Fmt.GetV(k))
                Return If(TypeOf v Is Boolean, If(CBool(v), -1, 0), v)
            End If
            Dim c As Object = Nothing
            If Crit.TryGetValue(k, c) Then Return c
            Return If(k = "Name", "", CObj(9999999))
        End Function
        Private Sub SetV(k As String, v As Object)
            If Fmt IsNot Nothing Then
                Fmt.SetV(k, v)
            ElseIf R IsNot Nothing Then
                R.St.ChangeFmt(R.S, R.E, Sub(f) f.SetV(k, v))
            Else
                Crit(k) = If(k = "Name" OrElse k = "Size", v, CObj(CInt(v)))
                Owner._format = True
            End If
        End Sub

        Public Property Name As String
            Get
                Return CStr(G("Name"))
            End Get
            Set(value As String)
                SetV("Name", value)
            End Set
        End Property
        Public Property Size As Single
            Get
                Return CSng(G("Size"))
            End Get
            Set(value As Single)
                SetV("Size", value)
            End Set
        End Property
        Public Property Bold As Integer
            Get
                Return CInt(G("Bold"))
            End Get
            Set(value As Integer)
                SetV("Bold", value)
            End Set
        End Property
        Public Property Italic As Integer
            Get
                Return CInt(G("Italic"))
            End Get
            Set(value As Integer)
                SetV("Italic", value)
            End Set
        End Property
        Public Property Underline As Integer
            Get
                Return CInt(G("Underline"))
            End Get
            Set(value As Integer)
                SetV("Underline", value)
            End Set
        End Property
        Public Property StrikeThrough As Integer
            Get
                Return CInt(G("StrikeThrough"))
            End Get
            Set(value As Integer)
                SetV("StrikeThrough", value)
            End Set
        End Property
        Public Property SmallCaps As Integer
            Get
                Return CInt(G("SmallCaps"))
            End Get
            Set(value As Integer)
                SetV("SmallCaps", value)
            End Set
        End Property
        Public Property AllCaps As Integer
            Get
                Return CInt(G("AllCaps"))
            End Get
            Set(value As Integer)
                SetV("AllCaps", value)
            End Set
        End Property
        Public Property Superscript As Integer
            Get
                Return CInt(G("Superscript"))
            End Get
            Set(value As Integer)
                SetV("Superscript", value)
            End Set
        End Property
        Public Property Subscript As Integer
            Get
                Return CInt(G("Subscript"))
            End Get
            Set(value As Integer)
                SetV("Subscript", value)
            End Set
        End Property
        Public Property Hidden As Integer
            Get
                Return CInt(G("Hidden"))
            End Get
            Set(value As Integer)
                SetV("Hidden", value)
            End Set
        End Property
    End Class

    Public Class ParagraphFormat
        Private Paras As Func(Of List(Of ParaFmt))
        Friend Sub New(paras As Func(Of List(Of ParaFmt)))
            Me.Paras = paras
        End Sub
        Private Function G(k As String) As Object
            Return GetType(ParaFmt).GetField(k).GetValue(Paras()(0))
        End Function
        Private Sub SetV(k As String, v As Object)
            Dim f = GetType(ParaFmt).GetField(k)
            For Each p In Paras()
                f.SetValue(p, Convert.ChangeType(v, f.FieldType))
            Next
        End Sub
        Public Property Alignment As WdParagraphAlignment
            Get
                Return CType(G("Alignment"), WdParagraphAlignment)
            End Get
            Set(value As WdParagraphAlignment)
                SetV("Alignment", CInt(value))
            End Set
        End Property
        Public Property LeftIndent As Single
            Get
                Return CSng(G("LeftIndent"))
            End Get
            Set(value As Single)
                SetV("LeftIndent", value)
            End Set
        End Property
        Public Property RightIndent As Single
            Get
                Return CSng(G("RightIndent"))
            End Get
            Set(value As Single)
                SetV("RightIndent", value)
            End Set
        End Property
        Public Property FirstLineIndent As Single
            Get
                Return CSng(G("FirstLineIndent"))
            End Get
            Set(value As Single)
                SetV("FirstLineIndent", value)
            End Set
        End Property
        Public Property SpaceBefore As Single
            Get
                Return CSng(G("SpaceBefore"))
            End Get
            Set(value As Single)
                SetV("SpaceBefore", value)
            End Set
        End Property
        Public Property SpaceAfter As Single
            Get
                Return CSng(G("SpaceAfter"))
            End Get
            Set(value As Single)
                SetV("SpaceAfter", value)
            End Set
        End Property
    End Class

    Public Class Characters
        Friend R As Range
        Public ReadOnly Property First As Range
            Get
                Return New Range(R.St, R.S, Math.Min(R.S + 1, R.St.Length))
            End Get
        End Property
        Public ReadOnly Property Last As Range
            Get
                Return If(R.E > R.S, New Range(R.St, R.E - 1, R.E), First)
            End Get
        End Property
    End Class

    Public Class Paragraph
        Friend R As Range
        Friend ReadOnly Property Fmt As ParaFmt
            Get
                Return R.St.Pf(Math.Max(R.S, R.E - 1))
            End Get
        End Property
        Public ReadOnly Property Range As Range
            Get
                Return R.Duplicate()
            End Get
        End Property
        Public ReadOnly Property Format As ParagraphFormat
            Get
                Return R.ParagraphFormat
            End Get
        End Property
        Public Property Style As Object
            Get
                Return R.Style
            End Get
            Set(value As Object)
                R.Style = value
            End Set
        End Property
        Public Property Alignment As WdParagraphAlignment
            Get
                Return Format.Alignment
            End Get
            Set(value As WdParagraphAlignment)
                Format.Alignment = value
            End Set
        End Property
        Public Property FirstLineIndent As Single
            Get
                Return Format.FirstLineIndent
            End Get
            Set(value As Single)
                Format.FirstLineIndent = value
            End Set
        End Property
        Public Property SpaceBefore As Single
            Get
                Return Format.SpaceBefore
            End Get
            Set(value As Single)
                Format.SpaceBefore = value
            End Set
        End Property
        Public ReadOnly Property OutlineLevel As WdOutlineLevel
            Get
                ' The level comes only from a style named like "Heading 1", otherwise body text
                ' (10); Word reads the paragraph's own outline level, which direct formatting can
                ' also set.
                Dim m = Text.RegularExpressions.Regex.Match(Fmt.Style, "^[Hh]eading ?(\d)$")
                Return CType(If(m.Success, CInt(m.Groups(1).Value), 10), WdOutlineLevel)
            End Get
        End Property
    End Class

    Public Class Paragraphs
        Implements IEnumerable
        Private St As Story
        Private S, E As Integer
        Private ListOnly As Boolean
        Friend Sub New(st As Story, s As Integer, e As Integer, Optional listOnly As Boolean = False)
            Me.St = st : Me.S = s : Me.E = e : Me.ListOnly = listOnly
        End Sub
        ' Start and end of each paragraph that [S, E) touches.
        Private Function Bounds() As List(Of Tuple(Of Integer, Integer))
            Dim l As New List(Of Tuple(Of Integer, Integer))
            Dim ms = St.MarkList()
            For k = St.MarkIndex(S) To ms.Count - 1
                Dim a = If(k = 0, 0, ms(k - 1) + 1)
                If a >= E AndAlso l.Count > 0 Then Exit For
                If Not ListOnly OrElse St.Pf(ms(k)).ListType <> 0 Then l.Add(Tuple.Create(a, ms(k) + 1))
                If ms(k) + 1 >= E Then Exit For
            Next
            Return l
        End Function
        Private Function Make(b As Tuple(Of Integer, Integer)) As Paragraph
            Return New Paragraph With {.R = New Range(St, b.Item1, b.Item2)}
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Bounds().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Paragraph
            Get
                If Not ListOnly AndAlso S = 0 AndAlso E >= St.Length Then
                    Dim ms = St.MarkList()
                    Return Make(Tuple.Create(If(Index = 1, 0, ms(Index - 2) + 1), ms(Index - 1) + 1))
                End If
                Return Make(Bounds()(Index - 1))
            End Get
        End Property
        Public WriteOnly Property LeftIndent As Single
            Set(value As Single)
                For Each p In St.ParasIn(S, E)
                    p.LeftIndent = value
                Next
            End Set
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Bounds().Select(AddressOf Make).ToList().GetEnumerator()
        End Function
    End Class

    ' A fixed layout: each character advances half its font size; lines wrap at the first section's
    ' text width less the indents; Chr(11) and paragraph marks end lines.
    Friend Module Layout
        ' Starts of the lines of the paragraph that holds p, with the x of each character.
        Private Function Lines(st As Story, p As Integer, ByRef xs As Dictionary(Of Integer, Single)) As List(Of Integer)
            Dim a = st.ParaStart(p), b = st.ParaEnd(p)
            Dim pf = st.Pf(b - 1)
            Dim ps = st.Doc.Setup
            Dim width = ps.PageWidth - ps.LeftMargin - ps.RightMargin - pf.RightIndent
            Dim starts As New List(Of Integer) From {a}
            xs = New Dictionary(Of Integer, Single)
            Dim lineX = pf.LeftIndent + pf.FirstLineIndent, x = lineX
            Dim wordStart = a, wordX = x
            For i = a To b - 1
                Dim c = st.T(i)
                If i > a AndAlso (st.T(i - 1) = " "c) AndAlso c <> " "c Then wordStart = i : wordX = x
                Dim adv = st.F(i).Size * 0.5F
                If x + adv > width AndAlso c <> " "c AndAlso Not Story.IsMark(c) AndAlso wordStart > starts.Last() Then
                    ' the word moves to the next line
                    starts.Add(wordStart)
                    lineX = pf.LeftIndent : x = lineX
                    For j = wordStart To i - 1
                        xs(j) = x : x += st.F(j).Size * 0.5F
                    Next
                End If
                xs(i) = x : x += adv
                If c = ChrW(11) AndAlso i + 1 < b Then
                    starts.Add(i + 1) : lineX = pf.LeftIndent : x = lineX : wordStart = i + 1
                End If
            Next
            xs(b) = pf.LeftIndent + If(b < st.Length, st.Pf(st.ParaEnd(b) - 1).FirstLineIndent, 0)
            Return starts
        End Function
        Function XOf(st As Story, p As Integer) As Single
            Dim xs As Dictionary(Of Integer, Single) = Nothing
            Lines(st, Math.Min(p, st.Length - 1), xs)
            Dim x As Single
            Return If(xs.TryGetValue(p, x), x, 0)
        End Function
        Function LineStart(st As Story, p As Integer) As Integer
            Dim xs As Dictionary(Of Integer, Single) = Nothing
            Return Lines(st, Math.Min(p, st.Length - 1), xs).Last(Function(q) q <= p)
        End Function
        Function NextLine(st As Story, p As Integer) As Integer
            If p >= st.Length Then Return st.Length
            Dim xs As Dictionary(Of Integer, Single) = Nothing
            Dim l = Lines(st, p, xs)
            Dim n = l.FirstOrDefault(Function(q) q > p)
            Return If(n > p, n, st.ParaEnd(p))
        End Function
        Function PrevLine(st As Story, p As Integer) As Integer
            If p <= 0 Then Return 0
            Dim q = LineStart(st, p)
            Return If(q < p, q, LineStart(st, p - 1))
        End Function
        Function LineNumber(st As Story, p As Integer) As Integer
            Dim n = 0, q = 0
            While q <= p AndAlso q < st.Length
                n += 1 : q = NextLine(st, q)
            End While
            Return Math.Max(n, 1)
        End Function
    End Module
End Namespace
