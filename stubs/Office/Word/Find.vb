' Stand-in for Microsoft Word (not Microsoft's code): Find and Replacement. Word's search syntax
' (special codes and wildcards) is translated to a .NET regular expression; font criteria filter the
' hits; an empty search text with font criteria finds maximal runs of formatted characters.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Word
    ''' <summary>
    ''' Imitates Word's Find and Replacement objects. Execute turns the search text into a .NET
    ''' regular expression and, when Format is set, filters hits by Font criteria only. Word can
    ''' also search by paragraph format, style and highlight, which this stub has no way to set.
    ''' </summary>
    Public Class Find
        Friend App As Application
        Friend Rng As Range
        Private _text As String = ""
        Friend _format As Boolean
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        Public Property MatchCase As Boolean
        Public Property MatchWholeWord As Boolean
        Public Property MatchWildcards As Boolean
        ''' <summary>
        ''' MatchSoundsLike and MatchAllWordForms are only stored here, because BuildRegex never
        ''' reads them, so they do not change a search; in Word they widen the match to sound-alike
        ''' words or to other forms of a word.
        ''' </summary>
        Public Property MatchSoundsLike As Boolean
        Public Property MatchAllWordForms As Boolean
        Public ReadOnly Property Found As Boolean
        Public ReadOnly Property Font As Font
        Public ReadOnly Property Replacement As Replacement
        Private ChainSig As String
        Private ChainOrigin As Range
        Private Wrapped As Boolean
        Private LastHit As Range
        Private Cut, CutFrom As String

        Friend Sub New(app As Application, rng As Range)
            Me.App = app : Me.Rng = rng
            Font = New Font With {.Crit = New Dictionary(Of String, Object), .Owner = Me}
            Replacement = New Replacement(Me)
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property
        Public Property Format As Boolean
            Get
                Return _format
            End Get
            Set(value As Boolean)
                _format = value
            End Set
        End Property
        Public Sub ClearFormatting()
            Font.Crit.Clear() : _format = False
        End Sub
        Friend Sub ResetChain()
            ChainSig = Nothing
        End Sub

        ''' <summary>
        ''' Word's Execute also takes the find text, the match options, Forward, Wrap, Format and
        ''' ReplaceWith as optional arguments, but this stub accepts only Replace, so those
        ''' properties must be set before the call.
        ''' </summary>
        Public Function Execute(Optional Replace As WdReplace = WdReplace.wdReplaceNone) As Boolean
            Dim mode = Replace
            Dim target As Range = If(Rng, App.Selection)
            Dim st = target.St
            Dim rx = BuildRegex()
            If rx Is Nothing AndAlso Crit.Count = 0 Then _Found = False : Return False

            If mode = WdReplace.wdReplaceAll Then
                Dim a = 0, b = st.Length
                ' wdFindAsk behaves here like wdFindContinue: a replace-all covers the whole
                ' story, and a repeated search wraps without asking. Word instead asks the user
                ' whether to search the rest of the document.
                If Me.Wrap = WdFindWrap.wdFindStop Then
                    If target.S <> target.E Then
                        a = target.S : b = target.E
                    ElseIf Me.Forward Then
                        a = target.S
                    Else
                        b = target.S
                    End If
                End If
                Dim hits As New List(Of Hit)
                Dim p = a
                Do
                    Dim h = FirstHit(st, rx, p, b)
                    If h Is Nothing Then Exit Do
                    hits.Add(h) : p = h.Index + Math.Max(h.Length, 1)
                Loop
                ApplyReplacements(st, hits)
                ResetChain()
                _Found = hits.Count > 0
                Return _Found
            End If

            Dim hit = NextHit(target, st, rx)
            _Found = hit IsNot Nothing
            If Not _Found Then Return False
            If mode = WdReplace.wdReplaceOne Then
                Dim n = ApplyReplacements(st, New List(Of Hit) From {hit})
                target.SetRange(hit.Index, hit.Index + n)
            Else
                target.SetRange(hit.Index, hit.Index + hit.Length)
            End If
            LastHit = New Range(st, target.S, target.E)
            Return True
        End Function

        Private ReadOnly Property Crit As Dictionary(Of String, Object)
            Get
                Return If(_format, Font.Crit, New Dictionary(Of String, Object))
            End Get
        End Property

        Private Function NextHit(target As Range, st As Story, rx As Regex) As Hit
            Dim sig = String.Join("|", _text, MatchCase, MatchWholeWord, MatchWildcards, Forward, Wrap, _format, String.Join(",", Crit.Select(Function(kv) kv.Key & "=" & CStr(kv.Value))), st.GetHashCode())
            If sig <> ChainSig Then ChainSig = sig : ChainOrigin = Nothing : Wrapped = False
            Dim hit As Hit = Nothing
            If target.S <> target.E Then
                If Rng IsNot Nothing Then Return InScope(st, rx, target.S, target.E, Forward)
                If LastHit Is Nothing OrElse LastHit.St IsNot st OrElse LastHit.S <> target.S OrElse LastHit.E <> target.E Then
                    hit = InScope(st, rx, target.S, target.E, Forward)
                    If hit IsNot Nothing OrElse Wrap = WdFindWrap.wdFindStop Then Return hit
                End If
            End If
            Dim pos = If(Forward, target.E, target.S)
            If ChainOrigin Is Nothing Then ChainOrigin = New Range(st, pos, pos) : Wrapped = False
            Dim origin = ChainOrigin.S
            If Forward Then
                hit = FirstHit(st, rx, pos, st.Length)
                If hit IsNot Nothing AndAlso Wrapped AndAlso hit.Index >= origin Then hit = Nothing
                If hit Is Nothing AndAlso Not Wrapped AndAlso Wrap <> WdFindWrap.wdFindStop Then
                    Wrapped = True
                    hit = FirstHit(st, rx, 0, st.Length)
                    If hit IsNot Nothing AndAlso hit.Index >= origin Then hit = Nothing
                End If
            Else
                hit = InScope(st, rx, 0, pos, False)
                If hit IsNot Nothing AndAlso Wrapped AndAlso hit.Index < origin Then hit = Nothing
                If hit Is Nothing AndAlso Not Wrapped AndAlso Wrap <> WdFindWrap.wdFindStop Then
                    Wrapped = True
                    hit = InScope(st, rx, 0, st.Length, False)
                    If hit IsNot Nothing AndAlso hit.Index < origin Then hit = Nothing
                End If
            End If
            If hit Is Nothing Then ChainSig = Nothing
            Return hit
        End Function

        ' The first (or, backward, the last) hit inside [a, b).
        Private Function InScope(st As Story, rx As Regex, a As Integer, b As Integer, fwd As Boolean) As Hit
            If fwd Then Return FirstHit(st, rx, a, b)
            ' backward: the last hit of a window before b, widened until one is found
            Dim w = 4096
            Do
                Dim last As Hit = Nothing, p = Math.Max(a, b - w)
                Do
                    Dim h = FirstHit(st, rx, p, b)
                    If h Is Nothing Then Exit Do
                    last = h : p = h.Index + Math.Max(h.Length, 1)
                Loop
                If last IsNot Nothing OrElse b - w <= a Then Return last
                w *= 8
            Loop
        End Function

        ' The first hit starting at or after p and ending by b.
        Private Function FirstHit(st As Story, rx As Regex, p As Integer, b As Integer) As Hit
            Dim crit = Me.Crit
            Dim known As New Dictionary(Of CharFmt, Boolean)
            Dim fits = Function(i As Integer) As Boolean
                           Dim r As Boolean
                           If Not known.TryGetValue(st.F(i), r) Then
                               r = crit.All(Function(kv) st.F(i).Fits(kv.Key, kv.Value)) : known(st.F(i)) = r
                           End If
                           Return r
                       End Function
            If rx Is Nothing Then
                b = Math.Min(b, st.Length - 1)
                For i = p To b - 1
                    If fits(i) Then
                        Dim j = i + 1
                        While j < b AndAlso fits(j) : j += 1 : End While
                        Return New Hit With {.Index = i, .Length = j - i}
                    End If
                Next
                Return Nothing
            End If
            Dim s = st.Str()
            ' a search that must end by b does not look further than the character after b
            If b + 1 < s.Length Then
                If CutFrom IsNot s OrElse Cut.Length <> b + 1 Then CutFrom = s : Cut = s.Substring(0, b + 1)
                s = Cut
            End If
            Dim m = rx.Match(s, Math.Min(p, s.Length))
            While m.Success AndAlso m.Index < b
                If m.Length > 0 AndAlso m.Index + m.Length <= b AndAlso Enumerable.Range(m.Index, m.Length).All(fits) Then Return New Hit With {.Index = m.Index, .Length = m.Length, .M = m}
                If m.Index + 1 > s.Length Then Exit While
                m = rx.Match(s, m.Index + 1)
            End While
            Return Nothing
        End Function

        ' Replace each hit by the replacement text; returns the length of the last replacement.
        Private Function ApplyReplacements(st As Story, hits As List(Of Hit)) As Integer
            Dim eds As New List(Of Story.EditItem)
            Dim n = 0
            Dim s = st.Str()
            If hits.Count > 0 Then st.Doc.KeepUndo(st)
            For Each h In hits
                Dim t As String = Nothing, f As List(Of CharFmt) = Nothing, p As List(Of ParaFmt) = Nothing
                Build(st, h, t, f, p)
                n = t.Length
                If t = s.Substring(h.Index, h.Length) Then
                    For i = 0 To n - 1
                        st.F(h.Index + i) = f(i)
                    Next
                Else
                    eds.Add(New Story.EditItem With {.S = h.Index, .E = h.Index + h.Length, .Text = t, .F = f, .P = p})
                End If
            Next
            st.ApplyEdits(eds)
            Return n
        End Function

        Private Shared ReadOnly Quotes As String = "'""" & ChrW(&H2018) & ChrW(&H2019) & ChrW(&H201C) & ChrW(&H201D)

        ' The replacement text of one hit, with the font of each character and the format of each mark.
        Private Sub Build(st As Story, h As Hit, ByRef t As String, ByRef f As List(Of CharFmt), ByRef p As List(Of ParaFmt))
            Dim rt = Replacement.Text
            Dim over As New Dictionary(Of String, Object)(If(_format, Replacement.Font.Crit, New Dictionary(Of String, Object)))
            If _format AndAlso Replacement.Highlight <> 9999999 Then over("Highlight") = If(Replacement.Highlight = 0, 0, CInt(App.Options.DefaultHighlightColorIndex))
            If rt = "" AndAlso over.Count > 0 Then rt = "^&"
            Dim changed As New Dictionary(Of CharFmt, CharFmt)
            Dim apply = Function(cf As CharFmt) As CharFmt
                            If over.Count = 0 Then Return cf
                            Dim r As CharFmt = Nothing
                            If Not changed.TryGetValue(cf, r) Then
                                r = cf.Clone()
                                For Each kv In over
                                    r.SetV(kv.Key, kv.Value)
                                Next
                                changed(cf) = r
                            End If
                            Return r
                        End Function
            Dim baseF = If(h.Length > 0, st.F(h.Index), st.FmtAt(h.Index))
            Dim marks As New Queue(Of ParaFmt)
            For i = h.Index To h.Index + h.Length - 1
                If st.Pf(i) IsNot Nothing Then marks.Enqueue(st.Pf(i))
            Next
            Dim sb As New StringBuilder
            Dim fl As New List(Of CharFmt), pl As New List(Of ParaFmt)
            Dim copy = Sub(a As Integer, len As Integer)
                           For i = a To a + len - 1
                               sb.Append(st.T(i)) : fl.Add(apply(st.F(i))) : pl.Add(st.Pf(i)?.Clone())
                           Next
                       End Sub
            Dim lit = Sub(c As Char)
                          If App.Options.AutoFormatAsYouTypeReplaceQuotes AndAlso (c = "'"c OrElse c = """"c) Then
                              Dim prev = If(sb.Length > 0, sb(sb.Length - 1), If(h.Index > 0, st.T(h.Index - 1), vbCr(0)))
                              Dim opening = Char.IsWhiteSpace(prev) OrElse Story.IsMark(prev) OrElse ("([{" & ChrW(&H2018) & ChrW(&H201C) & ChrW(&H2013) & ChrW(&H2014) & ChrW(11) & ChrW(12)).IndexOf(prev) >= 0
                              c = Quotes(If(c = "'"c, 2, 4) + If(opening, 0, 1))
                          End If
                          sb.Append(c) : fl.Add(apply(baseF))
                          pl.Add(If(Story.IsMark(c), If(marks.Count > 0, marks.Dequeue(), st.ParaOf(h.Index + h.Length)).Clone(), Nothing))
                      End Sub
            Dim k = 0
            While k < rt.Length
                Dim c = rt(k)
                If c = "^"c AndAlso k + 1 < rt.Length AndAlso rt(k + 1) = "&"c Then
                    copy(h.Index, h.Length) : k += 2
                ElseIf c = "^"c Then
                    Dim code = ReplaceCode(rt, k)
                    If code.Length = 1 Then
                        lit(code(0))
                    Else
                        For Each ch In code
                            sb.Append(ch) : fl.Add(apply(baseF)) : pl.Add(Nothing)
                        Next
                    End If
                ElseIf c = "\"c AndAlso MatchWildcards AndAlso k + 1 < rt.Length Then
                    If Char.IsDigit(rt(k + 1)) Then
                        Dim g = h.M?.Groups(AscW(rt(k + 1)) - 48)
                        If g IsNot Nothing AndAlso g.Success Then copy(g.Index, g.Length)
                    Else
                        lit(rt(k + 1))
                    End If
                    k += 2
                Else
                    lit(c) : k += 1
                End If
            End While
            t = sb.ToString() : f = fl : p = pl
        End Sub

        ' A replacement special code at rt(k) ("^p", "^0146", ...); k moves past it.
        Private Shared Function ReplaceCode(rt As String, ByRef k As Integer) As String
            Dim c = Decode(rt, k)
            ' Codes that Decode does not know, such as ^c, give empty replacement text in this
            ' stub, whereas Word inserts the clipboard contents for ^c.
            Return If(c, "")
        End Function

        Private Shared ReadOnly Cp1252 As Integer() = {&H20AC, &H81, &H201A, &H192, &H201E, &H2026, &H2020, &H2021, &H2C6, &H2030, &H160, &H2039, &H152, &H8D, &H17D, &H8F,
                                                      &H90, &H2018, &H2019, &H201C, &H201D, &H2022, &H2013, &H2014, &H2DC, &H2122, &H161, &H203A, &H153, &H9D, &H17E, &H178}
        Friend Shared Function AnsiChar(n As Integer) As Char
            Return ChrW(If(n >= 128 AndAlso n < 160, Cp1252(n - 128), n))
        End Function

        ' The character a caret code stands for (Nothing for codes that are classes in a search);
        ' k is moved past the code.
        Private Shared Function Decode(t As String, ByRef k As Integer) As String
            k += 1
            If k >= t.Length Then Return "^"
            Dim c = t(k)
            If Char.IsDigit(c) Then
                Dim len = If(c = "0"c, 4, 0)
                If len = 0 Then
                    len = 1
                    While len < 3 AndAlso k + len < t.Length AndAlso Char.IsDigit(t(k + len)) : len += 1 : End While
                End If
                len = Math.Min(len, t.Length - k)
                Dim v = CInt(t.Substring(k, len))
                k += len
                Return AnsiChar(v)
            End If
            k += 1
            Select Case c
                Case "p"c : Return vbCr
                Case "l"c : Return ChrW(11)
                Case "t"c : Return vbTab
                Case "m"c, "b"c : Return ChrW(12)
                Case "n"c : Return ChrW(14)
                Case "-"c : Return ChrW(31)
                Case "~"c : Return ChrW(30)
                Case "s"c : Return ChrW(160)
                Case "+"c : Return ChrW(&H2014)
                Case "="c : Return ChrW(&H2013)
                Case "f"c, "e"c : Return ChrW(2)
                Case "g"c : Return ChrW(1)
                Case "^"c : Return "^"
                Case Else : Return Nothing
            End Select
        End Function

        Private Shared ReadOnly RxCache As New Dictionary(Of String, Regex)
        Private Const WordChars As String = "\p{L}\p{N}_'" & ChrW(&H2019)

        Private Function BuildRegex() As Regex
            If _text = "" Then Return Nothing
            Dim key = String.Join(ChrW(0), _text, MatchWildcards, MatchCase, MatchWholeWord)
            SyncLock RxCache
                Dim r As Regex = Nothing
                If RxCache.TryGetValue(key, r) Then Return r
                Dim sb As New StringBuilder
                Dim t = _text, k = 0
                Dim one = Function(ch As Char) "\u" & AscW(ch).ToString("X4")
                While k < t.Length
                    Dim c = t(k)
                    If c = "^"c Then
                        Dim code = t(Math.Min(k + 1, t.Length - 1))
                        Dim d = Decode(t, k)
                        If d IsNot Nothing Then
                            sb.Append(If(d = ChrW(12) AndAlso code = "m"c, "\f", one(d(0))))
                        Else
                            sb.Append(If(code = "#"c, "\d", If(code = "$"c, "\p{L}", If(code = "w"c, "\s+", "."))))
                        End If
                        Continue While
                    End If
                    k += 1
                    ' Without wildcards a typed straight quote also finds the curly ones, as in Word.
                    If Not MatchWildcards Then sb.Append(If(c = "'"c, "['\u2018\u2019]", If(c = """"c, "[""\u201C\u201D]", one(c)))) : Continue While
                    Select Case c
                        Case "\"c
                            If k < t.Length Then sb.Append(one(t(k))) : k += 1
                        Case "("c, ")"c : sb.Append(c)
                        Case "?"c : sb.Append(".")
                        Case "*"c : sb.Append(".*?")
                        Case "@"c : sb.Append("+")
                        Case "<"c : sb.Append("(?<![" & WordChars & "])")
                        Case ">"c : sb.Append("(?![" & WordChars & "])")
                        Case "{"c
                            Dim j = t.IndexOf("}"c, k)
                            sb.Append("{" & t.Substring(k, j - k).Replace(";", ",") & "}") : k = j + 1
                        Case "["c
                            sb.Append("[")
                            If k < t.Length AndAlso t(k) = "!"c Then sb.Append("^") : k += 1
                            Dim item = Function() As Char
                                           Dim ch = t(k)
                                           If ch = "\"c Then k += 2 : Return t(k - 1)
                                           If ch = "^"c Then Return Decode(t, k)(0)
                                           k += 1 : Return ch
                                       End Function
                            Dim first = True
                            While k < t.Length AndAlso (t(k) <> "]"c OrElse first)
                                first = False
                                Dim lo = item()
                                sb.Append(one(lo))
                                If k + 1 < t.Length AndAlso t(k) = "-"c AndAlso t(k + 1) <> "]"c Then
                                    k += 1 : sb.Append("-" & one(item()))
                                End If
                            End While
                            sb.Append("]") : k += 1
                        Case Else : sb.Append(one(c))
                    End Select
                End While
                Dim pat = sb.ToString()
                If MatchWholeWord AndAlso Not MatchWildcards Then pat = "(?<![\p{L}\p{N}_])" & pat & "(?![\p{L}\p{N}_])"
                Dim opts = RegexOptions.Singleline Or RegexOptions.CultureInvariant
                If Not MatchWildcards AndAlso Not MatchCase Then opts = opts Or RegexOptions.IgnoreCase
                r = New Regex(pat, opts)
                RxCache(key) = r
                Return r
            End SyncLock
        End Function

        ' A hit: a regular-expression match, or a run of formatted characters (M is Nothing).
        Private Class Hit
            Public Index, Length As Integer
            Public M As Match
        End Class
    End Class

    Public Class Replacement
        Private Owner As Find
        Public Property Text As String = ""
        Public Property Highlight As Integer = 9999999
        Public ReadOnly Property Font As Font
        Friend Sub New(owner As Find)
            Me.Owner = owner
            Font = New Font With {.Crit = New Dictionary(Of String, Object), .Owner = owner}
        End Sub
        Public Sub ClearFormatting()
            Font.Crit.Clear() : Highlight = 9999999
        End Sub
    End Class
End Namespace
