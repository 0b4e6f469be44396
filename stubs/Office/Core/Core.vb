' Stand-in for Microsoft Office core (Microsoft.Office.Core), not Microsoft's code: the enums and the
' language settings the add-in uses.
Namespace Microsoft.Office.Core
    Public Enum MsoEncoding
        msoEncodingUTF8 = 65001
    End Enum
    Public Enum MsoAppLanguageID
        msoLanguageIDUI = 2
    End Enum
    Public Enum MsoShapeType
        msoAutoShape = 1
        msoPicture = 13
        msoTextBox = 17
    End Enum
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum

    Public Class LanguageSettings
        Public ReadOnly Property LanguageID(Id As MsoAppLanguageID) As Integer
            Get
                Return Globalization.CultureInfo.CurrentUICulture.LCID
            End Get
        End Property
    End Class
End Namespace
