Imports Word = Microsoft.Office.Interop.Word

Partial Module OpenePUB

    ''' <summary>
    ''' Links between the chapters still point at the chapter files of the extracted ePUB. Inside the
    ''' new document they point at the anchor (bookmark) instead. Returns how many were relinked.
    ''' </summary>
    Function adjust_notes() As Integer
        Dim notes As Integer = 0
        For Each link As Word.Hyperlink In Document.Hyperlinks
            If link.SubAddress <> "" AndAlso Not (link.Address.StartsWith("http") OrElse link.Address.StartsWith("mailto:")) Then
                link.Address = ""
                notes += 1
            End If
        Next
        Return notes
    End Function

End Module
