' Stand-in for Microsoft Word's object model (not Microsoft's code): the enumerations the add-in uses.
Namespace Microsoft.Office.Interop.Word
    Public Enum WdUnits
        wdCharacter = 1
        wdParagraph = 4
        wdLine = 5
        wdStory = 6
    End Enum
    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
        wdCollapseStart = 1
    End Enum
    Public Enum WdConstants
        wdUndefined = 9999999
        wdForward = 1073741823
        wdBackward = -1073741823
    End Enum
    Public Enum WdFindWrap
        wdFindStop = 0
        wdFindContinue = 1
    End Enum
    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum
    Public Enum WdInformation
        wdHorizontalPositionRelativeToTextBoundary = 7
    End Enum
    Public Enum WdInternationalIndex
        wdListSeparator = 17
    End Enum
    Public Enum WdStatistic
        wdStatisticWords = 0
        wdStatisticParagraphs = 4
    End Enum
    Public Enum WdViewType
        wdNormalView = 1
        wdPrintView = 3
    End Enum
    Public Enum WdNoteNumberStyle
        wdNoteNumberStyleArabic = 0
        wdNoteNumberStyleUppercaseRoman = 1
        wdNoteNumberStyleLowercaseRoman = 2
        wdNoteNumberStyleUppercaseLetter = 3
        wdNoteNumberStyleLowercaseLetter = 4
        wdNoteNumberStyleSymbol = 9
    End Enum
    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
        wdSaveChanges = -1
    End Enum
    Public Enum WdSaveFormat
        wdFormatFilteredHTML = 10
        wdFormatDocumentDefault = 16
    End Enum
    Public Enum WdOpenFormat
        wdOpenFormatAuto = 0
        wdOpenFormatUnicodeText = 5
    End Enum
    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphCenter = 1
        wdAlignParagraphRight = 2
        wdAlignParagraphJustify = 3
    End Enum
    Public Enum WdLineStyle
        wdLineStyleNone = 0
        wdLineStyleSingle = 1
    End Enum
    Public Enum WdListType
        wdListNoNumbering = 0
        wdListBullet = 2
        wdListSimpleNumbering = 3
    End Enum
    Public Enum WdInlineShapeType
        wdInlineShapePicture = 3
        wdInlineShapeLinkedPicture = 4
    End Enum
    Public Enum WdFieldType
        wdFieldEmpty = -1
        wdFieldTOC = 13
    End Enum
    Public Enum WdProtectionType
        wdNoProtection = -1
        wdAllowOnlyReading = 3
    End Enum
    Public Enum WdStoryType
        wdMainTextStory = 1
        wdFootnotesStory = 2
        wdEndnotesStory = 3
        wdCommentsStory = 4
        wdTextFrameStory = 5
        wdEvenPagesHeaderStory = 6
        wdPrimaryHeaderStory = 7
        wdEvenPagesFooterStory = 8
        wdPrimaryFooterStory = 9
        wdFirstPageHeaderStory = 10
        wdFirstPageFooterStory = 11
    End Enum
    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
        wdHeaderFooterEvenPages = 3
    End Enum
    Public Enum WdOutlineLevel
        wdOutlineLevelBodyText = 10
    End Enum
    Public Enum WdLanguageID
        wdEnglishUS = 1033
    End Enum
    Public Enum WdStyleType
        wdStyleTypeParagraph = 1
        wdStyleTypeCharacter = 2
        wdStyleTypeTable = 3
        wdStyleTypeList = 4
    End Enum
    Public Enum WdBuiltinStyle
        wdStyleNormal = -1
        wdStyleHeading1 = -2
        wdStyleHeading6 = -7
    End Enum
    Public Enum WdColorIndex
        wdNoHighlight = 0
        wdBlack = 1
        wdBlue = 2
        wdTurquoise = 3
        wdBrightGreen = 4
        wdPink = 5
        wdRed = 6
        wdYellow = 7
        wdDarkBlue = 9
        wdTeal = 10
        wdGreen = 11
        wdViolet = 12
        wdDarkRed = 13
        wdDarkYellow = 14
        wdGray50 = 15
        wdGray25 = 16
    End Enum
    ''' <summary>
    ''' Word's WdColor has many more members, such as the grey shades from wdColorGray05 to
    ''' wdColorGray95. This stub lists only these, so Helper.FillSystemColors, which walks
    ''' Enum.GetValues, maps only these values, and ConvertWdColorToSystemColor throws
    ''' KeyNotFoundException for any other.
    ''' </summary>
    Public Enum WdColor
        wdColorAutomatic = -16777216
        wdColorBlack = 0
        wdColorRed = 255
        wdColorDarkRed = 128
        wdColorDarkYellow = 32896
        wdColorYellow = 65535
        wdColorBrightGreen = 65280
        wdColorGreen = 32768
        wdColorTeal = 8421376
        wdColorTurquoise = 16776960
        wdColorBlue = 16711680
        wdColorDarkBlue = 8388608
        wdColorViolet = 8388736
        wdColorPink = 16711935
        wdColorGray25 = 12632256
        wdColorGray50 = 8421504
        wdColorWhite = 16777215
    End Enum
End Namespace
