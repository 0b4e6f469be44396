Imports Dordara.TorviZo
Imports Dordara.TDialog

Public Class LibraryTests

    <Fact>
    Public Sub TranslateLangName_gives_the_LCID_or_999999()
        Assert.Equal(1043, Language.TranslateLangName("Nederlands"))
        ' A name that is not known yields the value 999999 instead of an error.
        Assert.Equal(999999, Language.TranslateLangName("Klingon"))
    End Sub

    <Fact>
    Public Sub CRC32_hash_of_a_file_and_of_a_missing_one()
        Dim f = Path.GetTempFileName()
        File.WriteAllText(f, "123456789")
        ' "123456789" is the standard CRC-32 check input, whose digest is CBF43926. A missing file
        ' gives an empty string, not an exception.
        Assert.Equal("CBF43926", Encryption.CRC32_hash(f))
        File.Delete(f)
        Assert.Equal("", Encryption.CRC32_hash(f))
    End Sub

    <Fact>
    Public Sub IsPathValid_needs_a_drive_root_and_no_invalid_characters()
        Assert.True(OperationsIO.IsPathValid("C:\Temp"))
        ' A forward slash counts as an invalid character, and a path without a drive root fails.
        Assert.False(OperationsIO.IsPathValid("C:\Temp/1"))
        Assert.False(OperationsIO.IsPathValid("Temp\Books"))
    End Sub

    <Fact>
    Public Sub WordTrim_and_EntityToUnicode()
        ' Leading and trailing spaces, dashes, quotes and commas are stripped, while the inner
        ' apostrophe stays.
        Assert.Equal("don't", StringManipulation.WordTrim(" - ""don't"", "))
        ' &mdash; becomes the decimal reference &#8212;, while the hex reference and &Auml; are
        ' expected unchanged.
        Assert.Equal("en&#8212;dash &#x2013; &Auml;", StringManipulation.EntityToUnicode("en&mdash;dash &#x2013; &Auml;"))
    End Sub

    <Fact>
    Public Sub TDialog_returns_the_button_pressed_and_where_it_stood()
        Using New DialogDriver("No")
            Assert.Equal(DialogResult.No, TDialog.Show("Delete?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
        End Using
        Dim myD As New TDialog With {.Content = "Picture", .xPosition = 40, .yPosition = 50,
            .Buttons = {New TDialogButton(TDialogResult.Yes, "Delete", False), New TDialogButton(TDialogResult.Retry, False)}}
        Using New DialogDriver("Delete")
            ' A custom button is pressed by its caption "Delete" and returns the TDialogResult it
            ' was built with. Result keeps that value after Show, and the given position stays in
            ' _xPosition.
            Assert.Equal(TDialogResult.Yes, myD.Show())
        End Using
        Assert.Equal(TDialogResult.Yes, myD.Result)
        Assert.Equal(40, myD._xPosition)
    End Sub

End Class
