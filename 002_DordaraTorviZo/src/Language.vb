''' <summary>
''' Lists a fixed set of Windows locale identifiers and turns them, through CultureInfo, into
''' English names, native names, culture names and two-letter ISO codes. GetLCID builds the master
''' set; the three GetLCID_ builders run every entry through one of the name lookups and collect
''' name-to-LCID pairs in a dictionary sorted by the current culture. The lookups share one pattern:
''' an LCID the framework rejects yields an empty string, which the builders treat as a signal to
''' skip it. TranslateLangName stands apart, mapping a few native language names back to LCIDs.
''' </summary>
Public Module Language

    'https://msdn.microsoft.com/en-us/library/windows/desktop/dd318693%28v=vs.85%29.aspx
    'Most of these are outdated
    'that's why the new ones are nullsafed (comments after use, since it can backfire)

    Public Function EnglishNameLCID(ByVal LCID As Integer) As String
        ' Starts empty so that an LCID that GetCultureInfo rejects (it throws
        ' CultureNotFoundException for unknown identifiers) comes back as an empty string rather
        ' than an exception; GetLCID_English relies on that to drop the entry.
        Dim EnglishName As String = ""
        Try
            EnglishName = System.Globalization.CultureInfo.GetCultureInfo(LCID).EnglishName
        Catch ex As Exception
        End Try
        Return EnglishName
    End Function

    Public Function NativeNameLCID(ByVal LCID As Integer) As String
        ' Same empty-on-failure rule as EnglishNameLCID; here the name is in the culture's own
        ' language, which is what GetLCID_Native sorts on.
        Dim NativeName As String = ""
        Try
            NativeName = System.Globalization.CultureInfo.GetCultureInfo(LCID).NativeName
        Catch ex As Exception
        End Try
        Return NativeName
    End Function

    Public Function NameLCID(ByVal LCID As Integer) As String
        ' Returns the culture's name tag, or an empty string when the lookup throws.
        Dim CultureName As String = ""
        Try
            CultureName = System.Globalization.CultureInfo.GetCultureInfo(LCID).Name
        Catch ex As Exception
        End Try
        Return CultureName
    End Function

    Public Function TwoLetterISOLCID(ByVal LCID As Integer) As String
        ' Several LCIDs share one two-letter code, so this result is not unique per LCID and
        ' GetLCID_ISO has to deduplicate it.
        Dim TwoLetterISO As String = ""
        Try
            TwoLetterISO = System.Globalization.CultureInfo.GetCultureInfo(LCID).TwoLetterISOLanguageName
        Catch ex As Exception
        End Try
        Return TwoLetterISO
    End Function

    ''' <summary>
    ''' Converts TXT, DUIResources, items to LCID
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TranslateLangName(ByVal Name As String) As Integer

        'if C#, add the variable types as this doesn't like my shit
        Dim Langs As New Dictionary(Of String, Integer)

        ' The table is rebuilt on every call; Add would throw on a repeated key, so each name may
        ' appear only once.
        Langs.Add("Deutsch", 1031) 'coded by Native name, not English name
        Langs.Add("English (United Kingdom)", 2057)
        Langs.Add("English (United States)", 1033)
        Langs.Add("Español", 3082)
        Langs.Add("Français", 1036)
        Langs.Add("Nederlands", 1043)

        ' Keys match exactly with the dictionary's default case-sensitive comparer, so "Français"
        ' gives 1036 while "francais" or the English "French" fall through to the not-found value;
        ' a Nothing name makes ContainsKey throw instead.
        If Langs.ContainsKey(Name) Then
            Return Langs(Name)
        Else
            ' Callers must test for this marker; it means the name is not in the table and is not
            ' one of the LCIDs in GetLCID's set.
            Return 999999
        End If

    End Function

    ''' <summary>
    ''' Builds a new set on each call, so callers may change it freely. Insertion order only matters
    ''' through enumeration: the builders below keep the first LCID they meet for a repeated name,
    ''' and a HashSet gives no promise about its order.
    ''' </summary>
    Public Function GetLCID() As HashSet(Of Integer)
        Dim LCIDs As New HashSet(Of Integer)
        'Afrikaans
        LCIDs.Add(1078)
        'Albanian
        LCIDs.Add(1052)
        'Alsatian
        LCIDs.Add(1156)
        'Amharic
        LCIDs.Add(1118)
        'Arabic
        LCIDs.Add(1025)
        ' Regional variants follow the base entry under the same language comment; HashSet.Add
        ' ignores a value already present, so listing an LCID twice would not change the set.
        LCIDs.Add(5121)
        LCIDs.Add(15361)
        LCIDs.Add(3073)
        LCIDs.Add(2049)
        LCIDs.Add(11265)
        LCIDs.Add(13313)
        LCIDs.Add(12289)
        LCIDs.Add(4097)
        LCIDs.Add(6145)
        LCIDs.Add(8193)
        LCIDs.Add(16385)
        LCIDs.Add(10241)
        LCIDs.Add(7169)
        LCIDs.Add(14337)
        LCIDs.Add(9217)
        'Armenian
        LCIDs.Add(1067)
        'Assamese
        LCIDs.Add(1101)
        'Azeri
        LCIDs.Add(2092)
        LCIDs.Add(1068)
        'Bashkir
        LCIDs.Add(1133)
        'Basque
        LCIDs.Add(1069)
        'Byelorussian
        LCIDs.Add(1059)
        'Bengali
        LCIDs.Add(1093)
        LCIDs.Add(2117)
        'Bosnian
        LCIDs.Add(5146)
        'Breton
        LCIDs.Add(1150)
        'Bulgarian
        LCIDs.Add(1026)
        'Burmese
        LCIDs.Add(1109)
        'Catalan
        LCIDs.Add(1027)
        'Cherokee
        LCIDs.Add(1116)
        'Chinese Simplified
        LCIDs.Add(2052)
        LCIDs.Add(4100)
        'Chinese Traditional
        LCIDs.Add(1028)
        LCIDs.Add(3076)
        LCIDs.Add(5124)
        'Corsican
        LCIDs.Add(1155)
        'Croatian
        LCIDs.Add(1050)
        LCIDs.Add(4122)
        'Czech
        LCIDs.Add(1029)
        'Danish
        LCIDs.Add(1030)
        'Dari
        LCIDs.Add(1164)
        'Divehi;Dhivehi;Maldivian
        LCIDs.Add(1125)
        'Dutch
        LCIDs.Add(1043)
        LCIDs.Add(2067)
        'Edo
        LCIDs.Add(1126)
        'English
        LCIDs.Add(1033)
        LCIDs.Add(2057)
        LCIDs.Add(3081)
        LCIDs.Add(10249)
        LCIDs.Add(4105)
        LCIDs.Add(9225)
        LCIDs.Add(15369)
        LCIDs.Add(16393)
        LCIDs.Add(14345)
        LCIDs.Add(6153)
        LCIDs.Add(8201)
        LCIDs.Add(17417)
        LCIDs.Add(5129)
        LCIDs.Add(13321)
        LCIDs.Add(18441)
        LCIDs.Add(7177)
        LCIDs.Add(11273)
        LCIDs.Add(12297)
        'Estonian
        LCIDs.Add(1061)
        'Faroese
        LCIDs.Add(1080)
        'Persian
        LCIDs.Add(1065)
        'Filipino
        LCIDs.Add(1124)
        'Finnish
        LCIDs.Add(1035)
        'French
        LCIDs.Add(1036)
        LCIDs.Add(2060)
        LCIDs.Add(11276)
        LCIDs.Add(3084)
        LCIDs.Add(9228)
        LCIDs.Add(12300)
        LCIDs.Add(15372)
        LCIDs.Add(5132)
        LCIDs.Add(13324)
        LCIDs.Add(6156)
        LCIDs.Add(14348)
        LCIDs.Add(58380)
        LCIDs.Add(8204)
        LCIDs.Add(10252)
        LCIDs.Add(4108)
        LCIDs.Add(7180)
        'Frisian;Western Frisian
        LCIDs.Add(1122)
        'Fulah
        LCIDs.Add(1127)
        'Macedonian
        LCIDs.Add(1071)
        'Galician
        LCIDs.Add(1110)
        'Georgian
        LCIDs.Add(1079)
        'German
        LCIDs.Add(1031)
        LCIDs.Add(3079)
        LCIDs.Add(5127)
        LCIDs.Add(4103)
        LCIDs.Add(2055)
        'Greek
        LCIDs.Add(1032)
        'Greenlandic
        LCIDs.Add(1135)
        'Guarani
        LCIDs.Add(1140)
        'Gujarati
        LCIDs.Add(1095)
        'Hausa
        LCIDs.Add(1128)
        'Hawaiian
        LCIDs.Add(1141)
        'Hebrew
        LCIDs.Add(1037)
        'Hindi
        LCIDs.Add(1081)
        'Hungarian
        LCIDs.Add(1038)
        'Ibibio
        LCIDs.Add(1129)
        'Icelandic
        LCIDs.Add(1039)
        'Igbo
        LCIDs.Add(1136)
        'Indonesian
        LCIDs.Add(1057)
        'Inuktitut
        LCIDs.Add(1117)
        'Irish
        LCIDs.Add(2108)
        'Italian
        LCIDs.Add(1040)
        LCIDs.Add(2064)
        'Japanese
        LCIDs.Add(1041)
        'K'iche
        LCIDs.Add(1158)
        'Kannada
        LCIDs.Add(1099)
        'Kanuri
        LCIDs.Add(1137)
        'Kashmiri
        LCIDs.Add(2144)
        LCIDs.Add(1120)
        'Kazakh
        LCIDs.Add(1087)
        'Khmer
        LCIDs.Add(1107)
        'Kinyarwanda
        LCIDs.Add(1159)
        'Konkani
        LCIDs.Add(1111)
        'Korean
        LCIDs.Add(1042)
        'Kirghiz
        LCIDs.Add(1088)
        'Lao
        LCIDs.Add(1108)
        'Latin
        LCIDs.Add(1142)
        'Latvian
        LCIDs.Add(1062)
        'Lithuanian
        LCIDs.Add(1063)
        'Luxembourgish;Letzeburgesch
        LCIDs.Add(1134)
        'Malay
        LCIDs.Add(1086)
        LCIDs.Add(2110)
        'Malayalam
        LCIDs.Add(1100)
        'Maltese
        LCIDs.Add(1082)
        'Manipuri
        LCIDs.Add(1112)
        'Maori
        LCIDs.Add(1153)
        'Mapudungun
        LCIDs.Add(1146)
        'Marathi
        LCIDs.Add(1102)
        'Mohawk
        LCIDs.Add(1148)
        'Mongolian
        LCIDs.Add(1104)
        LCIDs.Add(2128)
        'Nepali
        LCIDs.Add(1121)
        LCIDs.Add(2145)
        'Norwegian
        LCIDs.Add(1044)
        LCIDs.Add(2068)
        'Occitan
        LCIDs.Add(1154)
        'Odia; Oriya
        LCIDs.Add(1096)
        'Oromo
        LCIDs.Add(1138)
        'Papiamentu
        LCIDs.Add(1145)
        'Pashto;Pushto
        LCIDs.Add(1123)
        'Polish
        LCIDs.Add(1045)
        'Portuguese
        LCIDs.Add(1046)
        LCIDs.Add(2070)
        'Punjabi; Eastern Punjabi
        LCIDs.Add(1094)
        LCIDs.Add(2118)
        'Quechua
        LCIDs.Add(1131)
        LCIDs.Add(2155)
        LCIDs.Add(3179)
        'Rhaeto-Romanic
        LCIDs.Add(1047)
        'Romanian
        LCIDs.Add(1048)
        LCIDs.Add(2072)
        'Russian
        LCIDs.Add(1049)
        LCIDs.Add(2073)
        'Sami
        LCIDs.Add(1083)
        'Sanskrit
        LCIDs.Add(1103)
        'Scottish Gaelic
        LCIDs.Add(1084)
        'Sepedi
        LCIDs.Add(1132)
        'Serbian
        LCIDs.Add(3098)
        LCIDs.Add(2074)
        'Sindhi
        LCIDs.Add(1113)
        LCIDs.Add(2137)
        'Sinhala, Sinhalese
        LCIDs.Add(1115)
        'Slovak
        LCIDs.Add(1051)
        'Slovenian
        LCIDs.Add(1060)
        'Somali
        LCIDs.Add(1143)
        'Sorbian
        LCIDs.Add(1070)
        'Spanish
        LCIDs.Add(3082)
        LCIDs.Add(1034)
        LCIDs.Add(11274)
        LCIDs.Add(16394)
        LCIDs.Add(13322)
        LCIDs.Add(9226)
        LCIDs.Add(5130)
        LCIDs.Add(7178)
        LCIDs.Add(12298)
        LCIDs.Add(17418)
        LCIDs.Add(4106)
        LCIDs.Add(18442)
        LCIDs.Add(22538)
        LCIDs.Add(2058)
        LCIDs.Add(19466)
        LCIDs.Add(6154)
        LCIDs.Add(15370)
        LCIDs.Add(10250)
        LCIDs.Add(20490)
        LCIDs.Add(21514)
        LCIDs.Add(14346)
        LCIDs.Add(8202)
        'Sutu
        LCIDs.Add(1072)
        'Swahili
        LCIDs.Add(1089)
        'Swedish
        LCIDs.Add(1053)
        LCIDs.Add(2077)
        'Syriac
        LCIDs.Add(1114)
        'Tajik
        LCIDs.Add(1064)
        'Tamazight
        LCIDs.Add(1119)
        LCIDs.Add(2143)
        'Tamil
        LCIDs.Add(1097)
        'Tatar
        LCIDs.Add(1092)
        'Telugu
        LCIDs.Add(1098)
        'Thai
        LCIDs.Add(1054)
        'Tibetan
        LCIDs.Add(2129)
        LCIDs.Add(1105)
        'Tigrigna
        LCIDs.Add(2163)
        LCIDs.Add(1139)
        'Tsonga
        LCIDs.Add(1073)
        'Tswana
        LCIDs.Add(1074)
        'Turkish
        LCIDs.Add(1055)
        'Turkmen
        LCIDs.Add(1090)
        'Uyghur
        LCIDs.Add(1152)
        'Ukrainian
        LCIDs.Add(1058)
        'Urdu
        LCIDs.Add(1056)
        LCIDs.Add(2080)
        'Uzbek
        LCIDs.Add(2115)
        LCIDs.Add(1091)
        'Venda
        LCIDs.Add(1075)
        'Vietnamese
        LCIDs.Add(1066)
        'Welsh; Cymraeg
        LCIDs.Add(1106)
        'Wolof
        LCIDs.Add(1160)
        'Xhosa
        LCIDs.Add(1076)
        'Yakut
        LCIDs.Add(1157)
        'yi
        LCIDs.Add(1144)
        'Yiddish
        LCIDs.Add(1085)
        'Yoruba
        LCIDs.Add(1130)
        'Zulu
        LCIDs.Add(1077)

        ' GetLCID_English, GetLCID_Native and GetLCID_ISO each call this afresh, so the set is
        ' rebuilt once per builder used.
        Return LCIDs
    End Function

    Public Function GetLCID_English() As SortedDictionary(Of String, Integer)
        ' Keys compare and sort with the culture current when the dictionary is created, so both
        ' the order and which names count as equal can change with the user's culture.
        Dim LCIDs_SortByEnglish As New SortedDictionary(Of String, Integer)(StringComparer.CurrentCulture)
        Dim List_LCIDs As HashSet(Of Integer) = GetLCID()
        ' Each LCID costs a CultureInfo lookup through EnglishNameLCID; failed ones return an
        ' empty name and are skipped by the next test.
        For Each LCID_Listed In List_LCIDs
            Dim EnglishName = EnglishNameLCID(LCID_Listed)
            If EnglishName <> "" Then
                ' There is no ContainsKey guard here, unlike the other two builders, so this
                ' relies on every listed LCID having a distinct English name; a repeat would make
                ' Add throw out of the method.
                LCIDs_SortByEnglish.Add(EnglishName, LCID_Listed)
            End If
        Next
        Return LCIDs_SortByEnglish
    End Function

    Public Function GetLCID_Native() As SortedDictionary(Of String, Integer)
        ' Same shape as GetLCID_English, but keyed on native names, so names written in many
        ' scripts share one culture-sorted list.
        Dim LCIDs_SortByNative As New SortedDictionary(Of String, Integer)(StringComparer.CurrentCulture)
        Dim List_LCIDs As HashSet(Of Integer) = GetLCID()
        For Each LCID_Listed In List_LCIDs
            Dim NativeName = NativeNameLCID(LCID_Listed)
            If NativeName <> "" AndAlso Not LCIDs_SortByNative.ContainsKey(NativeName) Then
                ' A repeated native name keeps the LCID enumerated first, as in GetLCID_ISO.
                LCIDs_SortByNative.Add(NativeName, LCID_Listed)
            End If
        Next
        Return LCIDs_SortByNative
    End Function

    ''' <summary>
    ''' Collapses the set to one LCID per two-letter code, giving a list keyed by codes such as "en"
    ''' or "fr".
    ''' </summary>
    Public Function GetLCID_ISO() As SortedDictionary(Of String, Integer)
        Dim LCIDs_SortByISO As New SortedDictionary(Of String, Integer)(StringComparer.CurrentCulture)
        Dim List_LCIDs As HashSet(Of Integer) = GetLCID()
        For Each LCID_Listed In List_LCIDs
            Dim TwoLetterISO = TwoLetterISOLCID(LCID_Listed)
            ' Many LCIDs map to the same code, for instance the regional variants listed under the
            ' English comment all share one language code; only the first one the set yields is
            ' stored, and later ones are dropped rather than overwriting it.
            If TwoLetterISO <> "" AndAlso Not LCIDs_SortByISO.ContainsKey(TwoLetterISO) Then
                LCIDs_SortByISO.Add(TwoLetterISO, LCID_Listed)
            End If
        Next
        ' Values are LCIDs, so a caller can pass one straight back to EnglishNameLCID or
        ' NativeNameLCID to get a label for the code.
        Return LCIDs_SortByISO
    End Function

End Module
