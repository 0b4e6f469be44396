Imports System.Globalization
Imports Dordara.TorviZo
Imports System.Drawing
Imports Word = Microsoft.Office.Interop.Word
Module styles

    'Declare Variables
    Public normal_marginlft As Integer
    Public normal_marginrght As Integer
    Public normal_margintop As Integer
    Public normal_marginbot As Integer
    Public normal_indent As Decimal
    Public normal_fontsize As Decimal
    Public normal_alignment As String
    Public normal As String

    Public stylesheet As String
    Public fontface As String
    Public DistinctStyles As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Create the stylesheet.
    ''' </summary>
    ''' <remarks> The main purpose of this module is to set the style for the 'normal' style (the paragraph style with no style name) and derive the css for the 'named' styles from it.\n
    ''' The normal style cannot be defined or suggested in a CSS in ePub, since a CSS only can defined named styles. So as a work-a-round we give all paragraphs in the ePub\n
    ''' with no style name explicit formatting in the form of each an unique class in its style attribute. To make this as lightweight as possible, we only do this\n
    ''' for the difference with the normal style. Done properly, this can save a lot of file size</remarks>
    Public Sub create_stylesheet()
        ' The normal style must be gathered before the named styles, because the named styles are
        ' written only as their difference from normal.
        gather_normal()
        get_styles()
        If ConfigOpt.GetBool("FontInStyles") Then
            GetStandardStyles()
        End If
        Call GetFontFaces()
    End Sub
    Public Sub GetFontFaces()
        ' Distinct means each font family gets its @font-face rules once, even when several
        ' entries map to the same font.
        For Each fnt As String In htmlclean.Fontlist.Values.Distinct()
            fontface += GetFontFace(fnt)
        Next
    End Sub
    Public Function GetFontFace(fontname As String) As String
        Dim resultstring = ""
        Dim fntname = FontRoutines.GetFontFileName(fontname, True)
        Dim fntnb = FontRoutines.GetFontFileName(fontname & " Bold", True)
        Dim fntni = FontRoutines.GetFontFileName(fontname & " Italic", True)
        Dim fntnbi = FontRoutines.GetFontFileName(fontname & " Bold Italic", True)
        ' If only the plain file exists, its rule is written without font-style and font-weight.
        Dim Normalneverused = True

        ' Any bold, italic or bold italic file means several rules share one family name, so the
        ' plain rule must state normal style and weight to be told apart.
        If Not fntnb = "" Or Not fntni = "" Or Not fntnbi = "" Then Normalneverused = False

        ' Rules come out in the order normal, bold, italic, bold italic. A variant whose file name
        ' is empty is skipped, so a font with no files found gives "".
        For cases = 1 To 4
            Select Case cases
                Case 1
                    'Normal font face
                    If Not fntname = "" Then
                        ' This assigns rather than appends; it works because this is the first
                        ' rule written.
                        resultstring = "@font-face {" & vbCr
                        resultstring &= "font-family: """ & fontname & """;" & vbCr
                        If Not Normalneverused Then resultstring &= "font-style: normal;" & vbCr & "font-weight: normal;" & vbCr
                        ' Font paths are relative to the stylesheet, one folder up, then into
                        ' Fonts.
                        resultstring &= "src:url(""../Fonts/" & fntname & """);}" & vbCr & vbCr
                    End If

                Case 2
                    'Bold font face
                    If Not fntnb = "" Then
                        resultstring &= "@font-face {" & vbCr
                        resultstring &= "font-family: """ & fontname & """;" & vbCr
                        resultstring &= "font-style: normal;" & vbCr & "font-weight: bold;" & vbCr
                        resultstring &= "src:url(""../Fonts/" & fntnb & """);}" & vbCr & vbCr
                    End If
                Case 3
                    'Italic font face
                    If Not fntni = "" Then
                        resultstring &= "@font-face {" & vbCr
                        resultstring &= "font-family: """ & fontname & """;" & vbCr
                        resultstring &= "font-style: italic;" & vbCr & "font-weight: normal;" & vbCr
                        resultstring &= "src:url(""../Fonts/" & fntni & """);}" & vbCr & vbCr
                    End If
                Case 4
                    'bold italic font face
                    If Not fntnbi = "" Then
                        resultstring &= "@font-face {" & vbCr
                        resultstring &= "font-family: """ & fontname & """;" & vbCr
                        resultstring &= "font-style: italic;" & vbCr & "font-weight: bold;" & vbCr
                        resultstring &= "src:url(""../Fonts/" & fntnbi & """);}" & vbCr & vbCr
                    End If
            End Select
        Next
        Return resultstring
    End Function

    ''' <summary>
    ''' Routine to read the marginsettings from the Word-style
    ''' </summary>
    ''' <param name="stijl">The word stijl to get the marginsettings from</param>
    ''' <param name="direction">The direction of the setting: margin left =1, margin right = 2, margin top = 3, margin bottom =4 and indent = 5</param>
    ''' <returns></returns>
    ''' <remarks>As long as the difference between normal and the other style is one or more, we apply a margin setting. It is very important to be very careful with this, since this is a setting that is easy to\n
    ''' overdo. This one is much more complicated than you would think and an example of what happens when MS software uses a design that is only implemented in 1 program; they do not care if it is overly complicated and rarely used,\n
    ''' since they own the complete software chain and controls the complete design consequently.</remarks>
    Public Function getmargin(stijl As Word.Style, direction As Integer) As Integer
        Dim result As String
        Select Case direction
            Case 1 ' Margin left
                result = stijl.ParagraphFormat.LeftIndent.ToString
                getmargin = CInt(Int(result)) 'Word stores va parameters with 2 decimals, int() rounds to integer downwards.
            Case 2 'Margin right
                result = stijl.ParagraphFormat.RightIndent.ToString
                getmargin = CInt(Int(result))
            Case 3 'margin top
                result = stijl.ParagraphFormat.SpaceBefore.ToString
                getmargin = CInt(Int(result))
            Case 4 'margin bottom
                result = stijl.ParagraphFormat.SpaceAfter.ToString
                getmargin = CInt(Int(result))
            Case 5 ' text indent
                result = stijl.ParagraphFormat.FirstLineIndent.ToString
                getmargin = CInt(Int(result))
        End Select
    End Function
    ''' <summary>
    ''' Word setting to CSS string
    ''' </summary>
    ''' <param name="value">The word alignement value as integer</param>
    ''' <returns>The CSS string</returns>
    Public Function get_alignment(value As Integer) As String
        Dim result = ""
        ' Values other than 0 to 3 return an empty string.
        Select Case value
            Case Word.WdParagraphAlignment.wdAlignParagraphLeft
                result = "left"
            Case Word.WdParagraphAlignment.wdAlignParagraphCenter
                result = "center"
            Case Word.WdParagraphAlignment.wdAlignParagraphRight
                result = "right"
            Case Word.WdParagraphAlignment.wdAlignParagraphJustify
                result = "justify"
        End Select
        get_alignment = result
    End Function

    ''' <summary>
    ''' Assumes 16 points per em. Decimal.Round rounds halves to even: 18 pt is 1.125, giving 1.1;
    ''' 20 pt is 1.25, giving 1.2; 12 pt is 0.75, giving 0.8.
    ''' </summary>
    Function pt2em(pt As Integer) As Decimal
        Dim empoint As Decimal = CDec(pt / 16)
        pt2em = Decimal.Round(empoint, 1)
    End Function

    ''' <summary>
    ''' Read the Normal style into the normal_ variables and start the stylesheet with its rule.
    ''' </summary>
    Public Sub gather_normal()
        Dim stijl As Word.Style = worddoc.Styles(Word.WdBuiltinStyle.wdStyleNormal)
        normal_marginlft = getmargin(stijl, 1)
        normal_marginrght = getmargin(stijl, 2)
        normal_margintop = getmargin(stijl, 3)
        normal_marginbot = getmargin(stijl, 4)
        normal_indent = getmargin(stijl, 5)
        normal_fontsize = stijl.Font.Size
        normal_alignment = get_alignment(stijl.ParagraphFormat.Alignment)

        normal = "p {" & vbCr
        normal &= "margin-left: " & em(normal_marginlft) & ";" & vbCr
        normal &= "margin-right: " & em(normal_marginrght) & ";" & vbCr
        normal &= "margin-top: " & em(normal_margintop) & ";" & vbCr
        normal &= "margin-bottom: " & em(normal_marginbot) & ";" & vbCr
        normal &= "text-indent: " & em(normal_indent) & ";" & vbCr
        normal &= "text-align: " & normal_alignment & ";" & vbCr
        normal &= "font-family: """ & stijl.Font.Name & """;}" & vbCr & vbCr
        stylesheet = normal
    End Sub

    ''' <summary>
    ''' One rule per kept style (also for Word's CxSpFirst/Middle/Last classes), holding only what differs
    ''' from Normal. The class name is the style name cleaned as in frmUS1.
    ''' </summary>
    Public Sub get_styles()
        Dim stijl As Word.Style, klasse As String, rule As String
        For Each stylename As String In DistinctStyles.Distinct()
            stijl = worddoc.Styles(stylename)
            klasse = Replace(Replace(Replace(Replace(stylename, "_", ""), " ", ""), "(", ""), ")", "")
            rule = ""
            If getmargin(stijl, 1) <> normal_marginlft Then rule &= "margin-left: " & em(getmargin(stijl, 1)) & ";" & vbCr
            If getmargin(stijl, 2) <> normal_marginrght Then rule &= "margin-right: " & em(getmargin(stijl, 2)) & ";" & vbCr
            If getmargin(stijl, 3) <> normal_margintop Then rule &= "margin-top: " & em(getmargin(stijl, 3)) & ";" & vbCr
            If getmargin(stijl, 4) <> normal_marginbot Then rule &= "margin-bottom: " & em(getmargin(stijl, 4)) & ";" & vbCr
            If getmargin(stijl, 5) <> normal_indent Then rule &= "text-indent: " & em(getmargin(stijl, 5)) & ";" & vbCr
            If get_alignment(stijl.ParagraphFormat.Alignment) <> normal_alignment Then rule &= "text-align: " & get_alignment(stijl.ParagraphFormat.Alignment) & ";" & vbCr
            If stijl.Font.Size <> normal_fontsize Then rule &= "font-size: " & fontsize(stijl.Font.Size) & ";" & vbCr
            If ConfigOpt.GetBool("FontInStyles") Then
                rule &= "font-family: """ & stijl.Font.Name & """;" & vbCr
                htmlclean.Fontlist(stijl.NameLocal) = stijl.Font.Name
            End If
            stylesheet &= "p." & klasse & ", p." & klasse & "CxSpFirst, p." & klasse & "CxSpMiddle, p." & klasse & "CxSpLast {" & vbCr & rule & "}" & vbCr & vbCr
        Next
    End Sub

    ''' <summary>
    ''' Font and size of the headings h1 to h6 from Word's Heading 1 to Heading 6 styles.
    ''' </summary>
    Public Sub GetStandardStyles()
        Dim stijl As Word.Style
        For i = 1 To 6
            ' wdStyleHeading1 is -2, wdStyleHeading6 is -7.
            stijl = worddoc.Styles(Word.WdBuiltinStyle.wdStyleHeading1 - (i - 1))
            htmlclean.Fontlist(stijl.NameLocal) = stijl.Font.Name
            stylesheet &= "h" & i & " {" & vbCr
            stylesheet &= "font-family: """ & stijl.Font.Name & """;" & vbCr
            stylesheet &= "font-size: " & fontsize(stijl.Font.Size) & ";}" & vbCr & vbCr
        Next
    End Sub

    Private Function em(pt As Integer) As String
        Return pt2em(pt).ToString(CultureInfo.InvariantCulture) & "em"
    End Function

    ''' <summary>
    ''' A font size relative to the size of Normal, e.g. 18 pt against 12 pt gives 1.5em.
    ''' </summary>
    Private Function fontsize(size As Decimal) As String
        Return Decimal.Round(size / normal_fontsize, 2).ToString(CultureInfo.InvariantCulture) & "em"
    End Function
End Module
