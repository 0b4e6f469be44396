' Converts quote characters throughout the active Word document by running a fixed list of
' wildcard find-and-replace passes, which load_array supplies as pattern and replacement pairs.
' The first two passes replace a character with itself while Word's replace-quotes autoformat
' option is on, relying on Word to apply that option during replacement. The remaining passes run
' with the option off and adjust the results around spaces, paragraph marks, letters and dashes.
' The user's autoformat setting is saved before the loop and put back after it.
Imports Microsoft.Office.Interop
Imports Dordara.TDialog
Imports System.Resources

Module SmartQuotes
    Public Sub smarten_quotes(Optional Direct As Boolean = True)

        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)

        Dim autoformat As Boolean
        Dim array(,) As String
        autoformat = Helper.wordapp.Options.AutoFormatAsYouTypeReplaceQuotes

        array = CType(load_array(), String(,))

        Helper.LogAppEvent("Changing straight quotes to curly quotes", True)

        For index As Integer = 0 To UBound(array)
            If index = 0 Or index = 1 Then
                Helper.wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = True
            Else
                Helper.wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = False
            End If

            ' Each pass starts at the beginning of the story and wraps, so every pass covers the
            ' whole story and works on the output of the passes before it; reordering the rows
            ' changes the result.
            Helper.wordapp.Selection.HomeKey(Word.WdUnits.wdStory)
            With Helper.wordapp.Selection.Find
                .ClearFormatting()
                .Replacement.ClearFormatting()
                .Text = array(index, 0)
                .Replacement.Text = array(index, 1)
                .Forward = True
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                ' With wildcards on, \1 and \2 in a replacement stand for the first and second
                ' bracketed groups, so row 10 on x, the coded character and y keeps x and y around
                ' the new character.
                .MatchWildcards = True
            End With
            With Helper.wordapp.Selection.Find
                .Execute(Replace:=Word.WdReplace.wdReplaceAll)
            End With

        Next

        Helper.wordapp.Options.AutoFormatAsYouTypeReplaceQuotes = autoformat
        ' Passing False skips the closing dialog for callers that run this as one step of a longer
        ' job.
        If Direct Then
            TDialog.Show(RM.GetString("EndProc"), RM.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

    End Sub

    Public Function load_array() As Array
        ' The array has 15 rows, filled from 0 to 14, and smarten_quotes loops to UBound.
        Dim smartasarray(,) As String = New String(14, 1) {}
        smartasarray(0, 0) = "'"
        smartasarray(0, 1) = "'"
        smartasarray(1, 0) = """"
        smartasarray(1, 1) = """"
        smartasarray(2, 0) = "^32^0145([snkmrt0-9])([0-9.:;\!\?^32^0133])"
        smartasarray(2, 1) = "^32^0146\1\2"
        smartasarray(3, 0) = "^32^0145^13"
        smartasarray(3, 1) = "^0146^p"
        smartasarray(4, 0) = "^13^0146^32"
        smartasarray(4, 1) = "^p^0145"
        smartasarray(5, 0) = ":^0146"
        smartasarray(5, 1) = ":^32^0145"
        smartasarray(6, 0) = "^0146([A-Z])"
        smartasarray(6, 1) = "^0145\1"
        smartasarray(7, 0) = "^0146^0148"
        smartasarray(7, 1) = "^0148^0146"
        smartasarray(8, 0) = "^0145^0145([snkmrt0-9])([0-9.:;\!\?^32^0133])"
        smartasarray(8, 1) = "^0145^0146\1\2"
        smartasarray(9, 0) = "([a-z])([sxz])^0145>"
        smartasarray(9, 1) = "\1\2^0146"
        smartasarray(10, 0) = "([a-z])^0145([a-z])"
        smartasarray(10, 1) = "\1^0146\2"
        smartasarray(11, 0) = "([-])^0145([^32])"
        smartasarray(11, 1) = "^0150^0146\2"
        smartasarray(12, 0) = "([^0151^0150])^0145([^32])"
        smartasarray(12, 1) = "\1^0146\2"
        smartasarray(13, 0) = "^0145^32"
        smartasarray(13, 1) = "^0145"
        smartasarray(14, 0) = "^0146^32^0145"
        smartasarray(14, 1) = "^0146^p^0145"
        Return smartasarray
    End Function
End Module
