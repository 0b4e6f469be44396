' Converts the Office Math equations in the active Word document to MathML, using an XSLT loaded
' from the embedded resources, and writes each one to a numbered .mml file. It can also turn each
' file into SVG through an external math2svg program. HandleEquations runs the loop and calls
' ConvertMMLtoSVG per file. In export mode the files go to a temporary directory, each MathML
' string is recorded in htmlclean.Equationlist, and the equation in the document is replaced by an
' [svg: path] placeholder. Word's OMathCopyLF option is switched off during the run and put back
' when the folder dialog is cancelled or the loop ends.
Imports System.Xml
Imports Microsoft.Office.Interop.Word
Imports Dordara

Module Equations
    'change the equations to mathml format using the omml2mml.xslt file
    Public Sub HandleEquations(Optional ByVal export As Boolean = False)
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmCE1).Assembly)
        ' The user's setting is remembered here so it can be restored at the cancel exit and after
        ' the loop.
        Dim saveOMlf As Boolean = wordapp.Options.OMathCopyLF
        wordapp.Options.OMathCopyLF = False
        Dim ms As New IO.MemoryStream(My.Resources.OMML2MML)
        Dim xmlTR As New XmlTextReader(ms)
        Dim XSL As New Xsl.XslCompiledTransform()
        Dim eqDoc As New XmlDocument
        Dim n As Integer = 1
        Dim format As String = "000"
        ' The compiled transform is loaded once and reused for every equation.
        XSL.Load(xmlTR)
        ' With no equations, interactive mode shows an error, while export mode falls through and
        ' the loop runs zero times.
        If worddoc.OMaths.Count = 0 And Not export Then
            TDialog.TDialog.Show(RM.GetString("NoEquation"), RM.GetString("ErrorTitle"), _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim equationpath As String = ""
            If export Then
                equationpath = TorviZo.OperationsIO.GetTempDirectory()
                IO.Directory.CreateDirectory(equationpath)
            Else
                ' A folder is asked for when no file exists at the document's full name or the
                ' ChooseEqFolder option is on; otherwise files go beside the document.
                If Not IO.File.Exists(worddoc.FullName) Or _
                ConfigOpt.GetBool("ChooseEqFolder") Then
                    Dim objFolderDialog As New FolderBrowserDialog
                    If objFolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        equationpath = objFolderDialog.SelectedPath
                    Else
                        wordapp.Options.OMathCopyLF = saveOMlf
                        Exit Sub
                    End If
                Else
                    equationpath = worddoc.Path
                End If
            End If
            ' The equations are copied into a list first because export mode deletes each equation
            ' from the document inside the loop.
            For Each Equation As OMath In worddoc.OMaths.Cast(Of OMath).ToList()
                ' n starts at 1 and the three-digit format pads it, so the first file is
                ' Equation001.mml; from 1000 on the number grows to four digits.
                Dim fname As String = equationpath & "\Equation" & n.ToString(format) & ".mml"
                n += 1
                Dim wr As String = Equation.Range.WordOpenXML
                eqDoc.LoadXml(wr)
                Dim ms2 As New IO.MemoryStream
                XSL.Transform(eqDoc, Nothing, ms2)
                ms2.Flush()
                ms2.Position = 0
                Dim sr As New IO.StreamReader(ms2)
                Dim mml As String = sr.ReadToEnd()
                ' The first 39 characters of the transform output are cut off, and the mml: prefix
                ' is stripped everywhere, leaving unprefixed MathML text.
                mml = mml.Remove(0, 39)
                mml = mml.Replace("mml:", "")
                TorviZo.OperationsIO.WriteStr2File(fname, mml)
                If export Then
                    ' Keyed by the base file name, for example Equation001.
                    htmlclean.Equationlist.Add(IO.Path.GetFileNameWithoutExtension(fname), mml)
                    Dim res2 As Boolean = ConvertMMLtoSVG(fname)
                    If Not res2 Then
                        Helper.LogAppEvent("Error writing equation " & n.ToString(format) & " to disk.", True)
                    End If
                    ' In export mode only the SVG is kept; the .mml is deleted whether or not the
                    ' conversion succeeded.
                    IO.File.Delete(fname)
                    ' The equation is replaced by a placeholder naming the SVG, e.g. [svg:
                    ' C:\temp\Equation001.svg], and the OMath object is then removed.
                    Equation.Range.Copy()
                    Equation.Range.Select()
                    wordapp.Selection.Delete()
                    wordapp.Selection.TypeText("[svg: " & IO.Path.ChangeExtension(fname, ".svg") & "]")
                    Equation.Remove()
                Else
                    ' rbMML keeps only the .mml file, rbSVG converts and deletes it, and rbBoth
                    ' converts and keeps it; any other value behaves like rbMML.
                    Dim method As String = ConfigOpt.GetString("StoreEquationsMethod")
                    Select Case method
                        Case "rbMML"
                        Case "rbSVG"
                            Dim res2 As Boolean = ConvertMMLtoSVG(fname)
                            If Not res2 Then
                                Helper.LogAppEvent("Error writing equation " & n.ToString(format) & " to disk.", True)
                            End If
                            IO.File.Delete(fname)
                        Case "rbBoth"
                            Dim res2 As Boolean = ConvertMMLtoSVG(fname)
                            If Not res2 Then
                                Helper.LogAppEvent("Error writing equation " & n.ToString(format) & " to disk.", True)
                            End If
                    End Select
                    Helper.LogAppEvent("Writing equation " & fname & " to disk.", True)
                End If
            Next
            wordapp.Options.OMathCopyLF = saveOMlf
            If Not export Then
                TDialog.TDialog.Show(RM.GetString("EndProc"), _
                                RM.GetString("Information"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces every .mml in the path to get the SVG name, then runs math2svg from the SVGMath
    ''' folder next to this assembly with both paths quoted so spaces survive; the result is
    ''' whatever ShellandWait reports.
    ''' </summary>
    Public Function ConvertMMLtoSVG(ByVal mmlname As String) As Boolean
        Dim svgname As String = mmlname.Replace(".mml", ".svg")
        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim uri As New Uri(Asm.CodeBase)
        Dim math2SVG As String = IO.Path.GetDirectoryName(uri.LocalPath) & "\SVGMath\math2svg"
        Dim Options As String = "-s -o """ & svgname & """ """ & mmlname & """"
        Dim result As Boolean = TorviZo.OperationsIO.ShellandWait(math2SVG, Options)
        Return result
    End Function
End Module
