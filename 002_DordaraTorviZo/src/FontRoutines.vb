Imports System.Drawing
Imports Microsoft.Win32
Public Module FontRoutines

    ''' <summary>
    ''' Finds all the fixed-width installed fonts on the system.
    ''' </summary>
    ''' <param name="g">the Graphics context to use for testing font widths</param>
    Public Function GetMonoSpacedFonts(ByVal g As Graphics) As List(Of String)

        'this list will hold the name of all the fixed-width fonts that
        'are installed on the system
        Dim fontList As New List(Of String)

        'Loop through each font family and add it to the list if it
        'is fixed-width in the regular style formatting
        For Each ff As FontFamily In FontFamily.Families

            If ff.IsStyleAvailable(FontStyle.Regular) Then

                ' Families without a Regular style are skipped entirely; 8 point is only a
                ' measuring size.
                Dim fnt As New Font(ff, 8, FontStyle.Regular, GraphicsUnit.Point)

                'add this font to the list if its fixed-width
                If IsFixedWidth(fnt, g) Then
                    ' Family names are added in the order FontFamily.Families returns them.
                    fontList.Add(ff.Name)
                End If

            End If

        Next

        Return fontList

    End Function

    ''' <summary>
    ''' Tells you if this font is fixed-width or not
    ''' </summary>
    ''' <param name="ft">the font whose pitch we will check</param>
    ''' <param name="g">the Graphics object to use in measuring</param>
    Private Function IsFixedWidth(ByVal ft As Font, ByVal g As Graphics) As Boolean

        'a sample of characters with different proportional widths,
        'so if these characters all have the same width, we will
        'assume that the font is mono-spaced
        Dim wideChars As Char() = {"i"c, "a"c, "Z"c, "%"c, "#"c, "a"c, "B"c, "l"c, "m"c, ","c, "."c}

        'measure the proportional width of a thin char and get
        'a point of reference.
        Dim thinWidth As Single = g.MeasureString("I", ft).Width

        'flag that tells us if this font is mono-spaced or not
        Dim isMono As Boolean = True

        'measure each character in the list of characters.
        'As each successive character varies in width, then
        'this font is not monospaced.
        For Each ch As Char In wideChars

            ' Widths are compared against "I" for exact Single equality, with no tolerance. Any
            ' fractional difference marks the font as proportional. MeasureString adds the same
            ' padding to every measurement.
            If g.MeasureString(ch.ToString(), ft).Width <> thinWidth _
            Then
                isMono = False
            End If

        Next

        ' The loop never stops early, so every sample is measured even after a mismatch; the
        ' result is the same either way.
        Return isMono

    End Function

    ''' <summary>
    ''' Returns name of reg key which has fonts
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>There's a difference between through Win 2000 and Win XP</remarks>
    Public Function GetFontRegKey() As String

        'This key exists in W2k and previous versions
        Dim strRegKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"

        'see if it's available. If not try the newer version key
        Dim Reg_Key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion\\Fonts", False)
        ' OpenSubKey returns Nothing when the key does not exist. Only the key path is returned,
        ' relative to HKEY_LOCAL_MACHINE.
        If Reg_Key Is Nothing Then
            'XP uses newer key
            strRegKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Fonts"
        Else
            Reg_Key.Close()
        End If

        Return strRegKey

    End Function


    Public Function GetFontFileName(ByVal FontName As String, ByVal NameOnly As Boolean) As String

        'Should search in "Windows Font" folder for font, typefaceName is basically just the name of font w/o ".ttf"
        Dim fontPath As String = ""
        Dim ErrInfo As String = "" 'Variable to hold the error message of ReadRegValue
        Dim strRegKey As String 'Variable to hold registry location of installed fonts
        Dim fontFile As String = "" 'Variable to hold the font file name

        'Get the registry key containing the fonts
        strRegKey = GetFontRegKey()

        ' If WinDir is not set, ExpandEnvironmentVariables leaves "%WinDir%" unchanged in the
        ' path.
        Dim winDir As String = System.Environment.ExpandEnvironmentVariables("%WinDir%")

        'Read in the registry value for the font name
        Do Until 1 = 0
            ' The loop body runs at most once, and Exit Do serves as an early exit. The value name
            ' is tried as given, then with " (TrueType)", then with " (All res)"; the first
            ' non-empty result wins.
            fontPath = ReadRegValue(RegistryHive.LocalMachine, strRegKey, FontName, ErrInfo)
            If fontPath <> "" Then
                fontFile = fontPath
                Exit Do
            End If

            fontPath = ReadRegValue(RegistryHive.LocalMachine, strRegKey, FontName & " (TrueType)", ErrInfo)
            If fontPath <> "" Then
                fontFile = fontPath
                Exit Do
            End If

            'The following reg value occurs when >1 file exists for font
            fontPath = ReadRegValue(RegistryHive.LocalMachine, strRegKey, FontName & " (All res)", ErrInfo)
            If fontPath <> "" Then
                fontFile = fontPath
                Exit Do
            End If

            'None of the font definition keys work, Windows usually has tacked on the
            'font type after the font name.
            Exit Do

        Loop

        'If they want the full path, put the Windows font folder in front
        If fontFile <> "" And NameOnly = False Then
            ' The folder is prefixed only when a value was found, so an unknown font returns "" in
            ' both modes.
            fontFile = winDir & "\Fonts\" & fontFile
        End If

        'Return to sender, address unknown
        Return fontFile

    End Function

End Module
