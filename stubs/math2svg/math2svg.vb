' Stand-in for the SVGMath math2svg renderer (MathML to SVG), which is not rebuilt here. Called as
' math2svg -s -o "out.svg" "in.mml", it writes an SVG holding the MathML's text on one line.
Module math2svg

    Sub Main(ByVal args As String())
        Dim svgname As String = args(Array.IndexOf(args, "-o") + 1)
        Dim mmlname As String = args(args.Length - 1)
        Dim text As String = XDocument.Load(mmlname).Root.Value
        Dim svg As XNamespace = "http://www.w3.org/2000/svg"
        Dim picture As New XElement(svg + "svg",
                                    New XAttribute("width", 10 + 10 * text.Length),
                                    New XAttribute("height", 24),
                                    New XElement(svg + "text", New XAttribute("x", 5), New XAttribute("y", 18), New XAttribute("font-size", 16), text))
        picture.Save(svgname)
    End Sub

End Module
