' Stand-in for Microsoft Word (not Microsoft's code): the in-memory text model. A story is a string of
' characters, each with its font; each paragraph mark (Chr(13), or Chr(7) ending a table cell or row)
' carries its paragraph format. Ranges register here and follow every edit.
Imports System.Text

Namespace Microsoft.Office.Interop.Word
    Friend Class CharFmt
        Public Name As String = "Times New Roman"
        Public Size As Single = 12
        Public Bold, Italic, StrikeThrough, SmallCaps, AllCaps, Superscript, Subscript, Hidden As Boolean
        Public Underline, Color, Highlight As Integer
        Public LanguageID As Integer = 1033
        Public Link As String

        Function Clone() As CharFmt
            Return DirectCast(MemberwiseClone(), CharFmt)
        End Function
        Sub ResetTo(d As CharFmt)
            For Each fi In GetType(CharFmt).GetFields()
                fi.SetValue(Me, fi.GetValue(d))
            Next
        End Sub
        Function GetV(k As String) As Object
            Return GetType(CharFmt).GetField(k).GetValue(Me)
        End Function
        Sub SetV(k As String, v As Object)
            Dim f = GetType(CharFmt).GetField(k)
            If f.FieldType Is GetType(Boolean) Then
                f.SetValue(Me, CBool(v))
            ElseIf k = "Underline" Then
                f.SetValue(Me, If(CInt(v) = -1, 1, CInt(v)))
            Else
                f.SetValue(Me, Convert.ChangeType(v, f.FieldType))
            End If
        End Sub
        ' True when this character satisfies the criterion value v of a Find font.
        Function Fits(k As String, v As Object) As Boolean
            Dim mine = GetV(k)
            If TypeOf mine Is Boolean Then Return CBool(mine) = CBool(v)
            If k = "Underline" AndAlso CInt(v) = -1 Then Return CInt(mine) <> 0
            If TypeOf mine Is String Then Return String.Equals(CStr(mine), CStr(v), StringComparison.OrdinalIgnoreCase)
            Return CDbl(mine) = CDbl(v)
        End Function
    End Class

    Friend Class ParaFmt
        Public Style As String = "Normal"
        Public Alignment As Integer
        Public LeftIndent, RightIndent, FirstLineIndent, SpaceBefore, SpaceAfter As Single
        Public ListType, ListId As Integer
        Public ListLevel As Integer = 1
        Public ListText As String = ChrW(&H2022)
        Public ListNumFmt As String = "decimal"
        Public InTable, RowEnd, Frame As Boolean

        Function Clone() As ParaFmt
            Return DirectCast(MemberwiseClone(), ParaFmt)
        End Function
    End Class

    Friend Class Story
        Friend Doc As Document
        Friend Type As WdStoryType
        Friend T As String = vbCr
        Friend F As New List(Of CharFmt)
        Friend Pf As New List(Of ParaFmt)
        Friend Objs As New List(Of Object)
        Friend Version As Integer
        Private Live As New List(Of WeakReference)
        Private LiveKept As Integer = 64
        Private Marks As List(Of Integer)
        Private MarksVer As Integer = -1

        Sub New(doc As Document, type As WdStoryType)
            Me.Doc = doc : Me.Type = type
            F.Add(New CharFmt) : Pf.Add(New ParaFmt)
        End Sub

        ReadOnly Property Length As Integer
            Get
                Return T.Length
            End Get
        End Property

        Function Str() As String
            Return T
        End Function

        ''' <summary>
        ''' A table cell or row end is the single character Chr(7) here, and it counts as a
        ''' paragraph mark. Word's Range.Text shows such an end as Chr(13) followed by Chr(7).
        ''' </summary>
        Shared Function IsMark(c As Char) As Boolean
            Return c = ChrW(13) OrElse c = ChrW(7)
        End Function

        Sub Track(r As Range)
            SyncLock Live
                Live.Add(New WeakReference(r))
                If Live.Count > LiveKept * 2 Then
                    Live.RemoveAll(Function(w) Not w.IsAlive)
                    LiveKept = Math.Max(64, Live.Count)
                End If
            End SyncLock
        End Sub

        ' Positions of the paragraph marks, cached until the text changes.
        Function MarkList() As List(Of Integer)
            If MarksVer <> Version Then
                Dim l As New List(Of Integer)
                For i = 0 To T.Length - 1
                    If IsMark(T(i)) Then l.Add(i)
                Next
                Marks = l : MarksVer = Version
            End If
            Return Marks
        End Function

        ' Index in MarkList of the first mark at or after position p.
        Function MarkIndex(p As Integer) As Integer
            Dim l = MarkList()
            Dim i = l.BinarySearch(p)
            Return If(i < 0, Not i, i)
        End Function

        Function ParaStart(p As Integer) As Integer
            Dim k = MarkIndex(p) - 1
            Dim l = MarkList()
            If k >= 0 AndAlso k < l.Count AndAlso l(k) >= p Then k -= 1
            Return If(k < 0, 0, l(k) + 1)
        End Function

        Function ParaEnd(p As Integer) As Integer
            Dim l = MarkList()
            Dim k = MarkIndex(p)
            Return If(k < l.Count, l(k) + 1, T.Length)
        End Function

        ' The format of the paragraph that holds position p.
        Function ParaOf(p As Integer) As ParaFmt
            Return Pf(Math.Min(ParaEnd(p), T.Length) - 1)
        End Function

        ' The font that text typed at p takes: that of the character before, else the one after.
        Function FmtAt(p As Integer) As CharFmt
            If p > 0 AndAlso p <= T.Length AndAlso Not IsMark(T(p - 1)) Then Return F(p - 1)
            Return F(Math.Min(p, T.Length - 1))
        End Function

        ' Replace [s, e) by text; returns the start of the new text. The final mark is kept.
        Function Edit(s As Integer, e As Integer, text As String, Optional fmts As List(Of CharFmt) = Nothing, Optional pfmts As List(Of ParaFmt) = Nothing) As Integer
            Dim ed As New EditItem With {.S = s, .E = e, .Text = If(text, ""), .F = fmts, .P = pfmts}
            ApplyEdits(New List(Of EditItem) From {ed})
            Return ed.S
        End Function

        Friend Class EditItem
            Public S, E As Integer
            Public Text As String
            Public F As List(Of CharFmt)
            Public P As List(Of ParaFmt)
        End Class

        ' Apply sorted, non-overlapping edits at once and move every live range.
        Sub ApplyEdits(eds As List(Of EditItem))
            Dim len = T.Length
            For Each ed In eds
                ' replacing the final mark keeps it, so a mark at the end of the new text is dropped
                If ed.E >= len AndAlso ed.S < ed.E AndAlso ed.Text.Length > 0 AndAlso IsMark(ed.Text.Last()) Then
                    ed.Text = ed.Text.Remove(ed.Text.Length - 1)
                    If ed.F IsNot Nothing Then ed.F = ed.F.Take(ed.Text.Length).ToList()
                    If ed.P IsNot Nothing Then ed.P = ed.P.Take(ed.Text.Length).ToList()
                End If
                ed.S = Math.Max(0, Math.Min(ed.S, len - 1))
                ed.E = Math.Max(ed.S, Math.Min(ed.E, len - 1))
                Dim n = ed.Text.Length
                If ed.F Is Nothing Then
                    Dim cf = FmtAt(ed.S)
                    ed.F = Enumerable.Repeat(cf, n).ToList()
                End If
                If ed.P Is Nothing Then
                    ed.P = New List(Of ParaFmt)
                    Dim para = ParaOf(ed.E)
                    For Each c In ed.Text
                        ed.P.Add(If(IsMark(c), para.Clone(), Nothing))
                    Next
                End If
            Next
            eds.RemoveAll(Function(x) x.S = x.E AndAlso x.Text.Length = 0)
            If eds.Count = 0 Then Return
            Dim old = T, refs = Doc.NoteList.Where(Function(x) x.Ref.St Is Me AndAlso x.Alive()).Select(Function(x) Tuple.Create(x.Ref, x.Ref.S)).ToList()
            If eds.Count = 1 Then
                Dim ed = eds(0)
                T = T.Remove(ed.S, ed.E - ed.S).Insert(ed.S, ed.Text)
                F.RemoveRange(ed.S, ed.E - ed.S) : F.InsertRange(ed.S, ed.F)
                Pf.RemoveRange(ed.S, ed.E - ed.S) : Pf.InsertRange(ed.S, ed.P)
            Else
                Dim nt As New StringBuilder(len), nf As New List(Of CharFmt)(len), np As New List(Of ParaFmt)(len)
                Dim pos = 0
                For Each ed In eds
                    nt.Append(T, pos, ed.S - pos).Append(ed.Text)
                    nf.AddRange(F.GetRange(pos, ed.S - pos)) : nf.AddRange(ed.F)
                    np.AddRange(Pf.GetRange(pos, ed.S - pos)) : np.AddRange(ed.P)
                    pos = ed.E
                Next
                nt.Append(T, pos, len - pos)
                nf.AddRange(F.GetRange(pos, len - pos)) : np.AddRange(Pf.GetRange(pos, len - pos))
                T = nt.ToString() : F = nf : Pf = np
            End If
            Version += 1 : Doc.Saved = False
            Dim starts = eds.Select(Function(x) x.S).ToArray()
            Dim cum(eds.Count) As Integer
            For i = 0 To eds.Count - 1
                cum(i + 1) = cum(i) + eds(i).Text.Length - (eds(i).E - eds(i).S)
            Next
            Dim map = Function(x As Integer) As Integer
                          Dim lo = 0, hi = starts.Length
                          While lo < hi
                              Dim m = (lo + hi) \ 2
                              If starts(m) < x Then lo = m + 1 Else hi = m
                          End While
                          If lo = 0 Then Return x
                          Dim ed = eds(lo - 1)
                          Return If(x >= ed.E, x + cum(lo), ed.S + cum(lo - 1))
                      End Function
            SyncLock Live
                For Each w In Live
                    Dim r = TryCast(w.Target, Range)
                    If r IsNot Nothing Then
                        r.S = map(r.S) : r.E = Math.Max(r.S, map(r.E))
                    End If
                Next
            End SyncLock
            ' a note's reference stays on its one-character mark; in replaced text it goes to the same mark
            ' of the new text (^& keeps it), else the note is gone
            For Each nr In refs
                Dim x = nr.Item2, i = eds.FindLastIndex(Function(ed) ed.S <= x), p = x + cum(i + 1)
                If i >= 0 AndAlso x < eds(i).E Then
                    Dim k = old.Substring(eds(i).S, x - eds(i).S).Count(Function(c) c = ChrW(2))
                    Dim marks = Enumerable.Range(0, eds(i).Text.Length).Where(Function(m) eds(i).Text(m) = ChrW(2)).ToList()
                    p = If(k < marks.Count, eds(i).S + cum(i) + marks(k), -1)
                End If
                If p >= 0 Then nr.Item1.S = p : nr.Item1.E = p + 1 Else nr.Item1.E = nr.Item1.S
            Next
        End Sub

        ' Change the font of [s, e): each distinct font is copied once and changed by act.
        Sub ChangeFmt(s As Integer, e As Integer, act As Action(Of CharFmt))
            Dim done As New Dictionary(Of CharFmt, CharFmt)
            Doc.Saved = False
            For i = s To Math.Min(e, T.Length) - 1
                Dim nf As CharFmt = Nothing
                If Not done.TryGetValue(F(i), nf) Then
                    nf = F(i).Clone() : act(nf) : done(F(i)) = nf
                End If
                F(i) = nf
            Next
        End Sub

        ' The paragraph formats of the paragraphs that [s, e) touches.
        Function ParasIn(s As Integer, e As Integer) As List(Of ParaFmt)
            Dim l As New List(Of ParaFmt)
            Dim ms = MarkList()
            For k = MarkIndex(s) To ms.Count - 1
                l.Add(Pf(ms(k)))
                If ms(k) >= e - 1 Then Exit For
            Next
            Return l
        End Function
    End Class
End Namespace
