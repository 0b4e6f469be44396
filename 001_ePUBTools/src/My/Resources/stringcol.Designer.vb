Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class stringcol

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ePUBTools.stringcol", GetType(stringcol).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property accentwoorden() As String
            Get
                Return ResourceManager.GetString("accentwoorden", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property accentwordsfile() As String
            Get
                Return ResourceManager.GetString("accentwordsfile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Actie1() As String
            Get
                Return ResourceManager.GetString("Actie1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Actie2() As String
            Get
                Return ResourceManager.GetString("Actie2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Actie3() As String
            Get
                Return ResourceManager.GetString("Actie3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ActionRequired() As String
            Get
                Return ResourceManager.GetString("ActionRequired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Active() As String
            Get
                Return ResourceManager.GetString("Active", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AddToDictionary() As String
            Get
                Return ResourceManager.GetString("AddToDictionary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AddToExclude() As String
            Get
                Return ResourceManager.GetString("AddToExclude", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoBreakDia() As String
            Get
                Return ResourceManager.GetString("AutoBreakDia", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackProc() As String
            Get
                Return ResourceManager.GetString("BackProc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property bestaat() As String
            Get
                Return ResourceManager.GetString("bestaat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property bestand() As String
            Get
                Return ResourceManager.GetString("bestand", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakOutExpDialogue1() As String
            Get
                Return ResourceManager.GetString("BreakOutExpDialogue1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakOutExpDialogue2() As String
            Get
                Return ResourceManager.GetString("BreakOutExpDialogue2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakOutExpDialogue3() As String
            Get
                Return ResourceManager.GetString("BreakOutExpDialogue3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakOutExpText1() As String
            Get
                Return ResourceManager.GetString("BreakOutExpText1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakOutExpText2() As String
            Get
                Return ResourceManager.GetString("BreakOutExpText2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakOutText() As String
            Get
                Return ResourceManager.GetString("BreakOutText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BtnAccent() As String
            Get
                Return ResourceManager.GetString("BtnAccent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnAddCustomToWord() As String
            Get
                Return ResourceManager.GetString("btnAddCustomToWord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnAddToDic() As String
            Get
                Return ResourceManager.GetString("btnAddToDic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnAlinea() As String
            Get
                Return ResourceManager.GetString("btnAlinea", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnBreakAll() As String
            Get
                Return ResourceManager.GetString("btnBreakAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnBreakColor() As String
            Get
                Return ResourceManager.GetString("btnBreakColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnBreakLink() As String
            Get
                Return ResourceManager.GetString("btnBreakLink", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCAccent() As String
            Get
                Return ResourceManager.GetString("btnCAccent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCancel() As String
            Get
                Return ResourceManager.GetString("btnCancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCDialog() As String
            Get
                Return ResourceManager.GetString("btnCDialog", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnChap() As String
            Get
                Return ResourceManager.GetString("btnChap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCleanup() As String
            Get
                Return ResourceManager.GetString("btnCleanup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCover() As String
            Get
                Return ResourceManager.GetString("btnCover", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCreateCustomDic() As String
            Get
                Return ResourceManager.GetString("btnCreateCustomDic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnDefaultSymbols() As String
            Get
                Return ResourceManager.GetString("btnDefaultSymbols", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnDelete() As String
            Get
                Return ResourceManager.GetString("btnDelete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnDeleteAll() As String
            Get
                Return ResourceManager.GetString("btnDeleteAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnDelImage() As String
            Get
                Return ResourceManager.GetString("btnDelImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnEditDoc() As String
            Get
                Return ResourceManager.GetString("btnEditDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnEditSmallcaps() As String
            Get
                Return ResourceManager.GetString("btnEditSmallcaps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnEnd() As String
            Get
                Return ResourceManager.GetString("btnEnd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnEndProc() As String
            Get
                Return ResourceManager.GetString("btnEndProc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnEPUB() As String
            Get
                Return ResourceManager.GetString("btnEPUB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnExit() As String
            Get
                Return ResourceManager.GetString("btnExit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnExport() As String
            Get
                Return ResourceManager.GetString("btnExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnFieldCodes() As String
            Get
                Return ResourceManager.GetString("btnFieldCodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnFindNext() As String
            Get
                Return ResourceManager.GetString("btnFindNext", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnFormat() As String
            Get
                Return ResourceManager.GetString("btnFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnGenerate() As String
            Get
                Return ResourceManager.GetString("btnGenerate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnIgnore() As String
            Get
                Return ResourceManager.GetString("btnIgnore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnImages() As String
            Get
                Return ResourceManager.GetString("btnImages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnMark() As String
            Get
                Return ResourceManager.GetString("btnMark", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnMarkColor() As String
            Get
                Return ResourceManager.GetString("btnMarkColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnMathML() As String
            Get
                Return ResourceManager.GetString("btnMathML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnNo() As String
            Get
                Return ResourceManager.GetString("btnNo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnNoAll() As String
            Get
                Return ResourceManager.GetString("btnNoAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnOK() As String
            Get
                Return ResourceManager.GetString("btnOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnOpenePUB() As String
            Get
                Return ResourceManager.GetString("btnOpenePUB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnPageColor() As String
            Get
                Return ResourceManager.GetString("btnPageColor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnPause() As String
            Get
                Return ResourceManager.GetString("btnPause", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnPostOCR() As String
            Get
                Return ResourceManager.GetString("btnPostOCR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnQuotes() As String
            Get
                Return ResourceManager.GetString("btnQuotes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnQuotesOff() As String
            Get
                Return ResourceManager.GetString("btnQuotesOff", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnQuotesOn() As String
            Get
                Return ResourceManager.GetString("btnQuotesOn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnRecreateXML() As String
            Get
                Return ResourceManager.GetString("btnRecreateXML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnRemFor() As String
            Get
                Return ResourceManager.GetString("btnRemFor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnRemSel() As String
            Get
                Return ResourceManager.GetString("btnRemSel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnReplace() As String
            Get
                Return ResourceManager.GetString("btnReplace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSaveExit() As String
            Get
                Return ResourceManager.GetString("btnSaveExit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnScaps() As String
            Get
                Return ResourceManager.GetString("btnScaps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnScene() As String
            Get
                Return ResourceManager.GetString("btnScene", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnScript() As String
            Get
                Return ResourceManager.GetString("btnScript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSettings() As String
            Get
                Return ResourceManager.GetString("btnSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSmartQuote() As String
            Get
                Return ResourceManager.GetString("btnSmartQuote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSpellCheck() As String
            Get
                Return ResourceManager.GetString("btnSpellCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnStyleSelect() As String
            Get
                Return ResourceManager.GetString("btnStyleSelect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnStyleSelectAll() As String
            Get
                Return ResourceManager.GetString("btnStyleSelectAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnStyleSelectNone() As String
            Get
                Return ResourceManager.GetString("btnStyleSelectNone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSymbol() As String
            Get
                Return ResourceManager.GetString("btnSymbol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnUndo() As String
            Get
                Return ResourceManager.GetString("btnUndo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnUpdate() As String
            Get
                Return ResourceManager.GetString("btnUpdate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnVervang() As String
            Get
                Return ResourceManager.GetString("btnVervang", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnVolgende() As String
            Get
                Return ResourceManager.GetString("btnVolgende", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnXMLConvert() As String
            Get
                Return ResourceManager.GetString("btnXMLConvert", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnYes() As String
            Get
                Return ResourceManager.GetString("btnYes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnYesAdd() As String
            Get
                Return ResourceManager.GetString("btnYesAdd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnYesAll() As String
            Get
                Return ResourceManager.GetString("btnYesAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnZoekVervang() As String
            Get
                Return ResourceManager.GetString("btnZoekVervang", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property buildlist() As String
            Get
                Return ResourceManager.GetString("buildlist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property by() As String
            Get
                Return ResourceManager.GetString("by", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Caution() As String
            Get
                Return ResourceManager.GetString("Caution", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbAddQuotMarks() As String
            Get
                Return ResourceManager.GetString("cbAddQuotMarks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbAllWords() As String
            Get
                Return ResourceManager.GetString("cbAllWords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbAutomaticHTML() As String
            Get
                Return ResourceManager.GetString("cbAutomaticHTML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbAutoProc() As String
            Get
                Return ResourceManager.GetString("cbAutoProc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbAutoSCList() As String
            Get
                Return ResourceManager.GetString("cbAutoSCList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbBold() As String
            Get
                Return ResourceManager.GetString("cbBold", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbBookmark() As String
            Get
                Return ResourceManager.GetString("cbBookmark", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbCaseSensitive() As String
            Get
                Return ResourceManager.GetString("cbCaseSensitive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbChooseFolder() As String
            Get
                Return ResourceManager.GetString("cbChooseFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbCloseWord() As String
            Get
                Return ResourceManager.GetString("cbCloseWord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbColorCoding() As String
            Get
                Return ResourceManager.GetString("cbColorCoding", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbDblQuotes() As String
            Get
                Return ResourceManager.GetString("cbDblQuotes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbEMSTRONG() As String
            Get
                Return ResourceManager.GetString("cbEMSTRONG", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbEquationsSVG() As String
            Get
                Return ResourceManager.GetString("cbEquationsSVG", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbFontName() As String
            Get
                Return ResourceManager.GetString("cbFontName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbFontStyles() As String
            Get
                Return ResourceManager.GetString("cbFontStyles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbForceXML() As String
            Get
                Return ResourceManager.GetString("cbForceXML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbFrames() As String
            Get
                Return ResourceManager.GetString("cbFrames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbIgnCorSpel() As String
            Get
                Return ResourceManager.GetString("cbIgnCorSpel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbIgnoreCheck() As String
            Get
                Return ResourceManager.GetString("cbIgnoreCheck", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbIgnoreInternet() As String
            Get
                Return ResourceManager.GetString("cbIgnoreInternet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbItalic() As String
            Get
                Return ResourceManager.GetString("cbItalic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbLang() As String
            Get
                Return ResourceManager.GetString("cbLang", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbLangePUB() As String
            Get
                Return ResourceManager.GetString("cbLangePUB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbNotesinTable() As String
            Get
                Return ResourceManager.GetString("cbNotesinTable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbOpenePUB() As String
            Get
                Return ResourceManager.GetString("cbOpenePUB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbPrefill() As String
            Get
                Return ResourceManager.GetString("cbPrefill", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbPrefOutput() As String
            Get
                Return ResourceManager.GetString("cbPrefOutput", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbQuoteMarks() As String
            Get
                Return ResourceManager.GetString("cbQuoteMarks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbRemoveHiddenText() As String
            Get
                Return ResourceManager.GetString("cbRemoveHiddenText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbRightAlign() As String
            Get
                Return ResourceManager.GetString("cbRightAlign", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbScene() As String
            Get
                Return ResourceManager.GetString("cbScene", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbSCIgnore() As String
            Get
                Return ResourceManager.GetString("cbSCIgnore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbShapes() As String
            Get
                Return ResourceManager.GetString("cbShapes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbSkipConfirmation() As String
            Get
                Return ResourceManager.GetString("cbSkipConfirmation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbSpellingIgnoreUppercase() As String
            Get
                Return ResourceManager.GetString("cbSpellingIgnoreUppercase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbUnderline() As String
            Get
                Return ResourceManager.GetString("cbUnderline", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbUseMono() As String
            Get
                Return ResourceManager.GetString("cbUseMono", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbWhiteLines() As String
            Get
                Return ResourceManager.GetString("cbWhiteLines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cbWordsWithNumbers() As String
            Get
                Return ResourceManager.GetString("cbWordsWithNumbers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CD2Head() As String
            Get
                Return ResourceManager.GetString("CD2Head", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CD2ShowStep() As String
            Get
                Return ResourceManager.GetString("CD2ShowStep", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckAcc() As String
            Get
                Return ResourceManager.GetString("CheckAcc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckBraces() As String
            Get
                Return ResourceManager.GetString("CheckBraces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckBrackets() As String
            Get
                Return ResourceManager.GetString("CheckBrackets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckChevrons() As String
            Get
                Return ResourceManager.GetString("CheckChevrons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckDia() As String
            Get
                Return ResourceManager.GetString("CheckDia", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckParenthesis() As String
            Get
                Return ResourceManager.GetString("CheckParenthesis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckSC() As String
            Get
                Return ResourceManager.GetString("CheckSC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckSpelling() As String
            Get
                Return ResourceManager.GetString("CheckSpelling", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckSS() As String
            Get
                Return ResourceManager.GetString("CheckSS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckSubp() As String
            Get
                Return ResourceManager.GetString("CheckSubp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkBold() As String
            Get
                Return ResourceManager.GetString("chkBold", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSaveOther() As String
            Get
                Return ResourceManager.GetString("chkSaveOther", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkScaps() As String
            Get
                Return ResourceManager.GetString("chkScaps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkStyles() As String
            Get
                Return ResourceManager.GetString("chkStyles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkUnderline() As String
            Get
                Return ResourceManager.GetString("chkUnderline", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CleanCopy() As String
            Get
                Return ResourceManager.GetString("CleanCopy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CloseCurrentDoc() As String
            Get
                Return ResourceManager.GetString("CloseCurrentDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property codebetween() As String
            Get
                Return ResourceManager.GetString("codebetween", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property commentsfound() As String
            Get
                Return ResourceManager.GetString("commentsfound", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContainsNotes1() As String
            Get
                Return ResourceManager.GetString("ContainsNotes1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContainsNotes2() As String
            Get
                Return ResourceManager.GetString("ContainsNotes2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContainsSVG1() As String
            Get
                Return ResourceManager.GetString("ContainsSVG1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContainsSVG2() As String
            Get
                Return ResourceManager.GetString("ContainsSVG2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContextIgnore() As String
            Get
                Return ResourceManager.GetString("ContextIgnore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContextReplaceBy() As String
            Get
                Return ResourceManager.GetString("ContextReplaceBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property convNC() As String
            Get
                Return ResourceManager.GetString("convNC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property convSC() As String
            Get
                Return ResourceManager.GetString("convSC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property convSub() As String
            Get
                Return ResourceManager.GetString("convSub", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property convSup() As String
            Get
                Return ResourceManager.GetString("convSup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyError() As String
            Get
                Return ResourceManager.GetString("CopyError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyToClipboard() As String
            Get
                Return ResourceManager.GetString("CopyToClipboard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property createwordlist() As String
            Get
                Return ResourceManager.GetString("createwordlist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomDicAdded() As String
            Get
                Return ResourceManager.GetString("CustomDicAdded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomDicCreated() As String
            Get
                Return ResourceManager.GetString("CustomDicCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DicNoName() As String
            Get
                Return ResourceManager.GetString("DicNoName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DicOtherName() As String
            Get
                Return ResourceManager.GetString("DicOtherName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DicRefresh() As String
            Get
                Return ResourceManager.GetString("DicRefresh", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property doorstart1() As String
            Get
                Return ResourceManager.GetString("doorstart1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property doorstart2() As String
            Get
                Return ResourceManager.GetString("doorstart2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditList() As String
            Get
                Return ResourceManager.GetString("EditList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmbedImage() As String
            Get
                Return ResourceManager.GetString("EmbedImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EndProc() As String
            Get
                Return ResourceManager.GetString("EndProc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ePUBgen() As String
            Get
                Return ResourceManager.GetString("ePUBgen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ePUBStep1() As String
            Get
                Return ResourceManager.GetString("ePUBStep1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ePUBStep2() As String
            Get
                Return ResourceManager.GetString("ePUBStep2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ePUBStep3() As String
            Get
                Return ResourceManager.GetString("ePUBStep3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ePUBStep4() As String
            Get
                Return ResourceManager.GetString("ePUBStep4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ePUBStep5() As String
            Get
                Return ResourceManager.GetString("ePUBStep5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorTitle() As String
            Get
                Return ResourceManager.GetString("ErrorTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExclusionNotAll() As String
            Get
                Return ResourceManager.GetString("ExclusionNotAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Extnotallowed() As String
            Get
                Return ResourceManager.GetString("Extnotallowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fout() As String
            Get
                Return ResourceManager.GetString("fout", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fout1() As String
            Get
                Return ResourceManager.GetString("Fout1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fout2() As String
            Get
                Return ResourceManager.GetString("Fout2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fout3() As String
            Get
                Return ResourceManager.GetString("Fout3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FrameExpText1() As String
            Get
                Return ResourceManager.GetString("FrameExpText1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FrameExpText2() As String
            Get
                Return ResourceManager.GetString("FrameExpText2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FrameText() As String
            Get
                Return ResourceManager.GetString("FrameText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frmVE2Name() As String
            Get
                Return ResourceManager.GetString("frmVE2Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbAdditional() As String
            Get
                Return ResourceManager.GetString("gbAdditional", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbAngle() As String
            Get
                Return ResourceManager.GetString("gbAngle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbChapters() As String
            Get
                Return ResourceManager.GetString("gbChapters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbCloseWord() As String
            Get
                Return ResourceManager.GetString("gbCloseWord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbDocType() As String
            Get
                Return ResourceManager.GetString("gbDocType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbDouble() As String
            Get
                Return ResourceManager.GetString("gbDouble", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbEngine() As String
            Get
                Return ResourceManager.GetString("gbEngine", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbExt() As String
            Get
                Return ResourceManager.GetString("gbExt", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbFont() As String
            Get
                Return ResourceManager.GetString("gbFont", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbInsBreak() As String
            Get
                Return ResourceManager.GetString("gbInsBreak", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbNotes() As String
            Get
                Return ResourceManager.GetString("gbNotes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbOpenePUB() As String
            Get
                Return ResourceManager.GetString("gbOpenePUB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbPrefill() As String
            Get
                Return ResourceManager.GetString("gbPrefill", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbSingle() As String
            Get
                Return ResourceManager.GetString("gbSingle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbSmallCaps() As String
            Get
                Return ResourceManager.GetString("gbSmallCaps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbStoreEquation() As String
            Get
                Return ResourceManager.GetString("gbStoreEquation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbStyleSheet() As String
            Get
                Return ResourceManager.GetString("gbStyleSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbTagFormat() As String
            Get
                Return ResourceManager.GetString("gbTagFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gbUILanguage() As String
            Get
                Return ResourceManager.GetString("gbUILanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property gridchanged() As String
            Get
                Return ResourceManager.GetString("gridchanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpCheckers() As String
            Get
                Return ResourceManager.GetString("grpCheckers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpExport() As String
            Get
                Return ResourceManager.GetString("grpExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpImExport() As String
            Get
                Return ResourceManager.GetString("grpImExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpInserts() As String
            Get
                Return ResourceManager.GetString("grpInserts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpTools() As String
            Get
                Return ResourceManager.GetString("grpTools", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLnorun() As String
            Get
                Return ResourceManager.GetString("HTMLnorun", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLrun() As String
            Get
                Return ResourceManager.GetString("HTMLrun", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep10() As String
            Get
                Return ResourceManager.GetString("HTMLStep10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep11() As String
            Get
                Return ResourceManager.GetString("HTMLStep11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep12() As String
            Get
                Return ResourceManager.GetString("HTMLStep12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep13() As String
            Get
                Return ResourceManager.GetString("HTMLStep13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep14() As String
            Get
                Return ResourceManager.GetString("HTMLStep14", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep15() As String
            Get
                Return ResourceManager.GetString("HTMLStep15", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep16() As String
            Get
                Return ResourceManager.GetString("HTMLStep16", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep17() As String
            Get
                Return ResourceManager.GetString("HTMLStep17", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep18() As String
            Get
                Return ResourceManager.GetString("HTMLStep18", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep19() As String
            Get
                Return ResourceManager.GetString("HTMLStep19", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep2() As String
            Get
                Return ResourceManager.GetString("HTMLStep2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep3() As String
            Get
                Return ResourceManager.GetString("HTMLStep3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep4() As String
            Get
                Return ResourceManager.GetString("HTMLStep4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep5() As String
            Get
                Return ResourceManager.GetString("HTMLStep5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep6() As String
            Get
                Return ResourceManager.GetString("HTMLStep6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep7() As String
            Get
                Return ResourceManager.GetString("HTMLStep7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep8() As String
            Get
                Return ResourceManager.GetString("HTMLStep8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HTMLStep9() As String
            Get
                Return ResourceManager.GetString("HTMLStep9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Information() As String
            Get
                Return ResourceManager.GetString("Information", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InsertCharacter() As String
            Get
                Return ResourceManager.GetString("InsertCharacter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property klaar() As String
            Get
                Return ResourceManager.GetString("klaar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lastcancel() As String
            Get
                Return ResourceManager.GetString("lastcancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblAdditionalChars() As String
            Get
                Return ResourceManager.GetString("lblAdditionalChars", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblAuthor() As String
            Get
                Return ResourceManager.GetString("lblAuthor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblChapBreak() As String
            Get
                Return ResourceManager.GetString("lblChapBreak", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustomDic() As String
            Get
                Return ResourceManager.GetString("lblCustomDic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustomizeRibbon() As String
            Get
                Return ResourceManager.GetString("lblCustomizeRibbon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblDesc() As String
            Get
                Return ResourceManager.GetString("lblDesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEndnote() As String
            Get
                Return ResourceManager.GetString("lblEndnote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblExample() As String
            Get
                Return ResourceManager.GetString("lblExample", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFileAs() As String
            Get
                Return ResourceManager.GetString("lblFileAs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFileName() As String
            Get
                Return ResourceManager.GetString("lblFileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFilter() As String
            Get
                Return ResourceManager.GetString("lblFilter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFont() As String
            Get
                Return ResourceManager.GetString("lblFont", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFontSize() As String
            Get
                Return ResourceManager.GetString("lblFontSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblLang() As String
            Get
                Return ResourceManager.GetString("lblLang", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblManualCorr() As String
            Get
                Return ResourceManager.GetString("lblManualCorr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMark() As String
            Get
                Return ResourceManager.GetString("lblMark", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMarkTag() As String
            Get
                Return ResourceManager.GetString("lblMarkTag", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMinChar() As String
            Get
                Return ResourceManager.GetString("lblMinChar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblQuotations() As String
            Get
                Return ResourceManager.GetString("lblQuotations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblScBreak() As String
            Get
                Return ResourceManager.GetString("lblScBreak", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblScene() As String
            Get
                Return ResourceManager.GetString("lblScene", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSearch() As String
            Get
                Return ResourceManager.GetString("lblSearch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSelCol() As String
            Get
                Return ResourceManager.GetString("lblSelCol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSeries() As String
            Get
                Return ResourceManager.GetString("lblSeries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblStylesheet() As String
            Get
                Return ResourceManager.GetString("lblStylesheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSubject() As String
            Get
                Return ResourceManager.GetString("lblSubject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSuggestion() As String
            Get
                Return ResourceManager.GetString("lblSuggestion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblTitle() As String
            Get
                Return ResourceManager.GetString("lblTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblUIRestart() As String
            Get
                Return ResourceManager.GetString("lblUIRestart", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblUserDic() As String
            Get
                Return ResourceManager.GetString("lblUserDic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LinkedImage() As String
            Get
                Return ResourceManager.GetString("LinkedImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LinkImage() As String
            Get
                Return ResourceManager.GetString("LinkImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LinkImageContent1() As String
            Get
                Return ResourceManager.GetString("LinkImageContent1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LinkImageContent2() As String
            Get
                Return ResourceManager.GetString("LinkImageContent2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LinkImageContent3() As String
            Get
                Return ResourceManager.GetString("LinkImageContent3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ListorText() As String
            Get
                Return ResourceManager.GetString("ListorText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lstAantal() As String
            Get
                Return ResourceManager.GetString("lstAantal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lstWoord() As String
            Get
                Return ResourceManager.GetString("lstWoord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LT1Name() As String
            Get
                Return ResourceManager.GetString("LT1Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LT1No() As String
            Get
                Return ResourceManager.GetString("LT1No", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LT1NoAll() As String
            Get
                Return ResourceManager.GetString("LT1NoAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LT1Yes() As String
            Get
                Return ResourceManager.GetString("LT1Yes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LT1YesAll() As String
            Get
                Return ResourceManager.GetString("LT1YesAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManualReplace() As String
            Get
                Return ResourceManager.GetString("ManualReplace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property markdoc() As String
            Get
                Return ResourceManager.GetString("markdoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property markdocerr() As String
            Get
                Return ResourceManager.GetString("markdocerr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Marked() As String
            Get
                Return ResourceManager.GetString("Marked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MarkRunning() As String
            Get
                Return ResourceManager.GetString("MarkRunning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property marks() As String
            Get
                Return ResourceManager.GetString("marks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MarkSaveFailed() As String
            Get
                Return ResourceManager.GetString("MarkSaveFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property metaincomplete() As String
            Get
                Return ResourceManager.GetString("metaincomplete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property mnRulesets() As String
            Get
                Return ResourceManager.GetString("mnRulesets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewRuleset() As String
            Get
                Return ResourceManager.GetString("NewRuleset", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property newversion() As String
            Get
                Return ResourceManager.GetString("newversion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoAdd() As String
            Get
                Return ResourceManager.GetString("NoAdd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoConvert() As String
            Get
                Return ResourceManager.GetString("NoConvert", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nocover() As String
            Get
                Return ResourceManager.GetString("nocover", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nocover2() As String
            Get
                Return ResourceManager.GetString("nocover2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoDoc() As String
            Get
                Return ResourceManager.GetString("NoDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoEdit() As String
            Get
                Return ResourceManager.GetString("NoEdit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoEquation() As String
            Get
                Return ResourceManager.GetString("NoEquation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoMatch() As String
            Get
                Return ResourceManager.GetString("NoMatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoMatchSave() As String
            Get
                Return ResourceManager.GetString("NoMatchSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nonewversion() As String
            Get
                Return ResourceManager.GetString("nonewversion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NonMarked() As String
            Get
                Return ResourceManager.GetString("NonMarked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoOpen() As String
            Get
                Return ResourceManager.GetString("NoOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoQuotePairs() As String
            Get
                Return ResourceManager.GetString("NoQuotePairs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoRowsSelected() As String
            Get
                Return ResourceManager.GetString("NoRowsSelected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoSelectedRows() As String
            Get
                Return ResourceManager.GetString("NoSelectedRows", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property noserienum() As String
            Get
                Return ResourceManager.GetString("noserienum", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property nosugg() As String
            Get
                Return ResourceManager.GetString("nosugg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property notag() As String
            Get
                Return ResourceManager.GetString("notag", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoValidate() As String
            Get
                Return ResourceManager.GetString("NoValidate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ParaQuote() As String
            Get
                Return ResourceManager.GetString("ParaQuote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepDone() As String
            Get
                Return ResourceManager.GetString("PrepDone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep10() As String
            Get
                Return ResourceManager.GetString("PrepStep10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep11() As String
            Get
                Return ResourceManager.GetString("PrepStep11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep12() As String
            Get
                Return ResourceManager.GetString("PrepStep12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep13() As String
            Get
                Return ResourceManager.GetString("PrepStep13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep14() As String
            Get
                Return ResourceManager.GetString("PrepStep14", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep15() As String
            Get
                Return ResourceManager.GetString("PrepStep15", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep2() As String
            Get
                Return ResourceManager.GetString("PrepStep2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep3() As String
            Get
                Return ResourceManager.GetString("PrepStep3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep4() As String
            Get
                Return ResourceManager.GetString("PrepStep4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep5() As String
            Get
                Return ResourceManager.GetString("PrepStep5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep6() As String
            Get
                Return ResourceManager.GetString("PrepStep6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep7() As String
            Get
                Return ResourceManager.GetString("PrepStep7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep8() As String
            Get
                Return ResourceManager.GetString("PrepStep8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepStep9() As String
            Get
                Return ResourceManager.GetString("PrepStep9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property procann() As String
            Get
                Return ResourceManager.GetString("procann", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property procended() As String
            Get
                Return ResourceManager.GetString("procended", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property proctables() As String
            Get
                Return ResourceManager.GetString("proctables", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property question() As String
            Get
                Return ResourceManager.GetString("question", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property quotesoff() As String
            Get
                Return ResourceManager.GetString("quotesoff", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property quoteson() As String
            Get
                Return ResourceManager.GetString("quoteson", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbAddHunspell() As String
            Get
                Return ResourceManager.GetString("rbAddHunspell", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbAddWord() As String
            Get
                Return ResourceManager.GetString("rbAddWord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbAfter() As String
            Get
                Return ResourceManager.GetString("rbAfter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbAngle6() As String
            Get
                Return ResourceManager.GetString("rbAngle6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbAssociated() As String
            Get
                Return ResourceManager.GetString("rbAssociated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbBefore() As String
            Get
                Return ResourceManager.GetString("rbBefore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbBoth() As String
            Get
                Return ResourceManager.GetString("rbBoth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbDefault() As String
            Get
                Return ResourceManager.GetString("rbDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbDoctype() As String
            Get
                Return ResourceManager.GetString("rbDoctype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbDOCX() As String
            Get
                Return ResourceManager.GetString("rbDOCX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbDouble6() As String
            Get
                Return ResourceManager.GetString("rbDouble6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbEn() As String
            Get
                Return ResourceManager.GetString("rbEn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbEndofBook() As String
            Get
                Return ResourceManager.GetString("rbEndofBook", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbEndOfChapter() As String
            Get
                Return ResourceManager.GetString("rbEndOfChapter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbePUB2() As String
            Get
                Return ResourceManager.GetString("rbePUB2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbePUB3() As String
            Get
                Return ResourceManager.GetString("rbePUB3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbHunspell() As String
            Get
                Return ResourceManager.GetString("rbHunspell", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbLeeg() As String
            Get
                Return ResourceManager.GetString("rbLeeg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbMML() As String
            Get
                Return ResourceManager.GetString("rbMML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbNl() As String
            Get
                Return ResourceManager.GetString("rbNl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbNoDoctype() As String
            Get
                Return ResourceManager.GetString("rbNoDoctype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbNoSplit() As String
            Get
                Return ResourceManager.GetString("rbNoSplit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbSigilSplit() As String
            Get
                Return ResourceManager.GetString("rbSigilSplit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbSingle6() As String
            Get
                Return ResourceManager.GetString("rbSingle6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbSplitChap() As String
            Get
                Return ResourceManager.GetString("rbSplitChap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbSplitMarker() As String
            Get
                Return ResourceManager.GetString("rbSplitMarker", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbSSgenerate() As String
            Get
                Return ResourceManager.GetString("rbSSgenerate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbStyleDefault() As String
            Get
                Return ResourceManager.GetString("rbStyleDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbStyleOwn() As String
            Get
                Return ResourceManager.GetString("rbStyleOwn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbSVG() As String
            Get
                Return ResourceManager.GetString("rbSVG", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbTag() As String
            Get
                Return ResourceManager.GetString("rbTag", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbWithSelected() As String
            Get
                Return ResourceManager.GetString("rbWithSelected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbWordEngine() As String
            Get
                Return ResourceManager.GetString("rbWordEngine", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rbXML() As String
            Get
                Return ResourceManager.GetString("rbXML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property regnum() As String
            Get
                Return ResourceManager.GetString("regnum", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property remhyphens() As String
            Get
                Return ResourceManager.GetString("remhyphens", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RemImage() As String
            Get
                Return ResourceManager.GetString("RemImage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RemImageContent1() As String
            Get
                Return ResourceManager.GetString("RemImageContent1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RemImageContent2() As String
            Get
                Return ResourceManager.GetString("RemImageContent2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RemImageContent3() As String
            Get
                Return ResourceManager.GetString("RemImageContent3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RepBy() As String
            Get
                Return ResourceManager.GetString("RepBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property repeat() As String
            Get
                Return ResourceManager.GetString("repeat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property replace() As String
            Get
                Return ResourceManager.GetString("replace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property replacedocnotexist() As String
            Get
                Return ResourceManager.GetString("replacedocnotexist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReturnNote() As String
            Get
                Return ResourceManager.GetString("ReturnNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property revisionsfound() As String
            Get
                Return ResourceManager.GetString("revisionsfound", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RuleSetActive() As String
            Get
                Return ResourceManager.GetString("RuleSetActive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RulesetDesc() As String
            Get
                Return ResourceManager.GetString("RulesetDesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RulesetNotExist() As String
            Get
                Return ResourceManager.GetString("RulesetNotExist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RuleSetProc() As String
            Get
                Return ResourceManager.GetString("RuleSetProc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveList() As String
            Get
                Return ResourceManager.GetString("SaveList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SaveWordlist() As String
            Get
                Return ResourceManager.GetString("SaveWordlist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property scapsfile() As String
            Get
                Return ResourceManager.GetString("scapsfile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScapsStyle() As String
            Get
                Return ResourceManager.GetString("ScapsStyle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SceneDistance() As String
            Get
                Return ResourceManager.GetString("SceneDistance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCStep1() As String
            Get
                Return ResourceManager.GetString("SCStep1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCStep2() As String
            Get
                Return ResourceManager.GetString("SCStep2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property searchended() As String
            Get
                Return ResourceManager.GetString("searchended", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property searchproc() As String
            Get
                Return ResourceManager.GetString("searchproc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelectedRowsMoved() As String
            Get
                Return ResourceManager.GetString("SelectedRowsMoved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property selectionschanged() As String
            Get
                Return ResourceManager.GetString("selectionschanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelExec() As String
            Get
                Return ResourceManager.GetString("SelExec", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelMark() As String
            Get
                Return ResourceManager.GetString("SelMark", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelReplace() As String
            Get
                Return ResourceManager.GetString("SelReplace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SelStyle() As String
            Get
                Return ResourceManager.GetString("SelStyle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShapesDel() As String
            Get
                Return ResourceManager.GetString("ShapesDel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property smallcapitals() As String
            Get
                Return ResourceManager.GetString("smallcapitals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SREditorRunning() As String
            Get
                Return ResourceManager.GetString("SREditorRunning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SRRunning() As String
            Get
                Return ResourceManager.GetString("SRRunning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SRSaveFailed() As String
            Get
                Return ResourceManager.GetString("SRSaveFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property stap() As String
            Get
                Return ResourceManager.GetString("stap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property stijl() As String
            Get
                Return ResourceManager.GetString("stijl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StylesinUse() As String
            Get
                Return ResourceManager.GetString("StylesinUse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SubStep() As String
            Get
                Return ResourceManager.GetString("SubStep", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SupStep() As String
            Get
                Return ResourceManager.GetString("SupStep", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SuretoAll() As String
            Get
                Return ResourceManager.GetString("SuretoAll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabdesc() As String
            Get
                Return ResourceManager.GetString("tabdesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabel() As String
            Get
                Return ResourceManager.GetString("tabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabproc() As String
            Get
                Return ResourceManager.GetString("tabproc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tempnotallowed() As String
            Get
                Return ResourceManager.GetString("Tempnotallowed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipAccent() As String
            Get
                Return ResourceManager.GetString("TipAccent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipChap() As String
            Get
                Return ResourceManager.GetString("TipChap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipCleanup() As String
            Get
                Return ResourceManager.GetString("TipCleanup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipDialog() As String
            Get
                Return ResourceManager.GetString("TipDialog", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipEPUB() As String
            Get
                Return ResourceManager.GetString("TipEPUB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipExport() As String
            Get
                Return ResourceManager.GetString("TipExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipFieldcodes() As String
            Get
                Return ResourceManager.GetString("TipFieldcodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipFormat() As String
            Get
                Return ResourceManager.GetString("TipFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipImages() As String
            Get
                Return ResourceManager.GetString("TipImages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipMark() As String
            Get
                Return ResourceManager.GetString("TipMark", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipMathML() As String
            Get
                Return ResourceManager.GetString("TipMathML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipPrep() As String
            Get
                Return ResourceManager.GetString("TipPrep", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipQuotes() As String
            Get
                Return ResourceManager.GetString("TipQuotes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipRuleSet() As String
            Get
                Return ResourceManager.GetString("TipRuleSet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipScaps() As String
            Get
                Return ResourceManager.GetString("TipScaps", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipScene() As String
            Get
                Return ResourceManager.GetString("TipScene", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipScript() As String
            Get
                Return ResourceManager.GetString("TipScript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipSettings() As String
            Get
                Return ResourceManager.GetString("TipSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipSmartQuote() As String
            Get
                Return ResourceManager.GetString("TipSmartQuote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipUpdate() As String
            Get
                Return ResourceManager.GetString("TipUpdate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TipZoekVervang() As String
            Get
                Return ResourceManager.GetString("TipZoekVervang", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property trackchanges() As String
            Get
                Return ResourceManager.GetString("trackchanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property US1title() As String
            Get
                Return ResourceManager.GetString("US1title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseePUB3() As String
            Get
                Return ResourceManager.GetString("UseePUB3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseMathML() As String
            Get
                Return ResourceManager.GetString("UseMathML", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UsingHunspell() As String
            Get
                Return ResourceManager.GetString("UsingHunspell", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UsingWordspelling() As String
            Get
                Return ResourceManager.GetString("UsingWordspelling", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property van() As String
            Get
                Return ResourceManager.GetString("van", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property vervangdoc() As String
            Get
                Return ResourceManager.GetString("vervangdoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property vervangdocerr() As String
            Get
                Return ResourceManager.GetString("vervangdocerr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VM4bExpCont1() As String
            Get
                Return ResourceManager.GetString("VM4bExpCont1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VM4bExpCont2() As String
            Get
                Return ResourceManager.GetString("VM4bExpCont2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VM4bExpCont3() As String
            Get
                Return ResourceManager.GetString("VM4bExpCont3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VM4bTitle() As String
            Get
                Return ResourceManager.GetString("VM4bTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VM4Ignore() As String
            Get
                Return ResourceManager.GetString("VM4Ignore", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VM4RepOcc() As String
            Get
                Return ResourceManager.GetString("VM4RepOcc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Wait() As String
            Get
                Return ResourceManager.GetString("Wait", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property warning() As String
            Get
                Return ResourceManager.GetString("warning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WrongVersion() As String
            Get
                Return ResourceManager.GetString("WrongVersion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property wstijl() As String
            Get
                Return ResourceManager.GetString("wstijl", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property XMLFileCreated() As String
            Get
                Return ResourceManager.GetString("XMLFileCreated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YesAdd() As String
            Get
                Return ResourceManager.GetString("YesAdd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property zoekvervang() As String
            Get
                Return ResourceManager.GetString("zoekvervang", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
