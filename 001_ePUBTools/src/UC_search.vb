' Provides a user control for choosing the S/R rules file as DOCX or XML, opening it in the
' editor, converting DOCX rules to XML and rebuilding the XML. The controls mirror shared values:
' the constructor loads locVervang, AutoProc, ForceXML and SRType into them, and the change
' handlers write them back once Preload is set. A changed path recomputes CRC32hash and
' SRTimeStamp, and the edit and convert actions store the path and hash through ConfigOpt.
' CheckSRFile compares the file's extension with SRType, and on a mismatch the buttons reset the
' radio buttons from the extension before acting.
Imports System.IO
Imports System.Resources
Imports Dordara.TDialog
Imports Dordara.TorviZo
Imports ePUBTools.SettingsDialog

Public Class UC_search
    ''' <summary>
    ''' Stays False while the constructor fills the controls, so the change handlers ignore those
    ''' events and write nothing back to the shared values.
    ''' </summary>
    Dim Preload As Boolean = False
    ''' <summary>
    ''' Path last seen by Element_Changed; the hash and timestamp are recomputed only when the box
    ''' text differs from it.
    ''' </summary>
    Dim CurrentDoc As String
    Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_search).Assembly)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        tbVervangDoc.Text = locVervang
        cbAutoProc.Checked = AutoProc
        cbForceXML.Checked = ForceXML
        ' Seeded with the loaded path so that only a later, real change of path counts as new.
        CurrentDoc = tbVervangDoc.Text
        ' SRType True means DOCX rules and False means XML rules throughout this control.
        If SRType = True Then
            rbDOCX.Checked = True
            rbXML.Checked = False
        Else
            rbXML.Checked = True
            rbDOCX.Checked = False
        End If

        lblSearch.Text = RM.GetString("lblSearch")
        btnVervang.Text = RM.GetString("btnVervang")
        btnEditDoc.Text = RM.GetString("btnEditDoc")
        btnConvert.Text = RM.GetString("btnXMLConvert")
        btnRecreateXML.Text = RM.GetString("btnRecreateXML")
        cbAutoProc.Text = RM.GetString("cbAutoProc")
        cbForceXML.Text = RM.GetString("cbForceXML")
        gbExt.Text = RM.GetString("gbExt")
        rbDOCX.Text = RM.GetString("rbDOCX")
        rbXML.Text = RM.GetString("rbXML")

        ' Set last, so from here on TextChanged and CheckedChanged events update the shared
        ' values.
        Preload = True
    End Sub

    Private Sub btnVervang_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVervang.Click

        Dim ext As String

        Dim myOpenFileDialog As OpenFileDialog = New OpenFileDialog()
        myOpenFileDialog.Filter = "Supported types|*.docx;*.xml"
        myOpenFileDialog.Title = RM.GetString("SelReplace")
        myOpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        myOpenFileDialog.FilterIndex = 2
        myOpenFileDialog.CheckFileExists = True
        ' A cancelled dialog leaves the chosen file as it was.
        If myOpenFileDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' Setting the text fires Element_Changed, which copies it into locVervang, so the next
        ' line reads the extension of the newly chosen file.
        tbVervangDoc.Text = myOpenFileDialog.FileName
        myOpenFileDialog.Dispose()
        ext = Path.GetExtension(locVervang)
        If ext = ".xml" Then rbXML.Checked = True
        If ext = ".docx" Then rbDOCX.Checked = True

        ' A path that CheckTempFile rejects is cleared from both the box and locVervang.
        If Not CheckTempFile(tbVervangDoc.Text) Then
            tbVervangDoc.Text = ""
            locVervang = ""
        End If

        ' Any other extension is cleared and reported; for example, notes.txt leaves an empty box
        ' and an error message.
        If ext <> ".docx" And ext <> ".xml" Then
            tbVervangDoc.Text = ""
            locVervang = ""
            TDialog.Show(RM.GetString("Extnotallowed"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Open selected S/R rules in the editor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEditDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditDoc.Click
        ' A rejected or empty path stops here without a message; only an existing-file check
        ' reports an error.
        If Not CheckTempFile(tbVervangDoc.Text) Then Exit Sub
        If tbVervangDoc.Text = "" Then Exit Sub
        If Not File.Exists(tbVervangDoc.Text) Then
            TDialog.Show(RM.GetString("replacedocnotexist"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim result As String
            ' When the extension disagrees with SRType, the radio buttons follow the extension,
            ' which also updates SRType through CheckedChanged; an unknown extension stops here.
            If Not CheckSRFile() Then
                Dim ext As String

                ext = Path.GetExtension(locVervang)
                Select Case ext
                    Case ".xml"
                        rbXML.Checked = True
                    Case ".doc", ".docx"
                        rbDOCX.Checked = True
                    Case Else
                        TDialog.Show(RM.GetString("NoMatch"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select

            End If
            If rbXML.Checked = True Then
                result = ValidateSRR(tbVervangDoc.Text)
                ' ValidateSRR must return exactly "Valid"; any other text is shown under the error
                ' message, and the editor is not opened.
                If result <> "Valid" Then
                    TDialog.Show(RM.GetString("NoValidate") & ControlChars.NewLine & result, RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            'EDIT CALL
            Call ConfigOpt.Initialize(cfgFileName)
            Call ConfigOpt.SetString("locVervang", tbVervangDoc.Text)
            Call ConfigOpt.Store()
            callVE1(tbVervangDoc.Text)

        End If
    End Sub

    ''' <summary>
    ''' Triggered when something changed in the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Element_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cbAutoProc.CheckedChanged, tbVervangDoc.TextChanged

        If Preload = True Then
            ' Only a new path triggers the recompute; a failure is logged and leaves the earlier
            ' hash and timestamp in place.
            If CurrentDoc <> tbVervangDoc.Text Then 'Only if S/R file changed
                Try
                    CRC32hash = Encryption.CRC32_hash(tbVervangDoc.Text)
                    SRTimeStamp = DateTimeRoutines.GetLastWriteDateFileS(tbVervangDoc.Text)
                Catch ex As Exception
                    LogAppEvent(ex.Message, True)
                End Try
            End If
            ' These copies run on every event after preload, including changes to the checkbox
            ' alone.
            AutoProc = cbAutoProc.Checked
            locVervang = tbVervangDoc.Text
            CurrentDoc = tbVervangDoc.Text
        End If

    End Sub

    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbDOCX.CheckedChanged, rbXML.CheckedChanged
        If Preload = True Then
            ' Both radio buttons raise this event on a switch; reading Checked instead of the
            ' sender keeps SRType right whichever event arrives first.
            If rbDOCX.Checked = True Then SRType = True
            If rbXML.Checked = True Then SRType = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the shared locVervang and SRType, not the controls, and returns True only when they
    ''' agree: .xml with False, or .doc or .docx with True. Any other or missing extension gives
    ''' False; for example, rules.docx with SRType False gives False.
    ''' </summary>
    Public Shared Function CheckSRFile() As Boolean
        Dim ext As String
        Dim status As Boolean = False
        ext = Path.GetExtension(locVervang)
        If ext = ".xml" Then
            If SRType = False Then
                status = True
            Else
                status = False
            End If
        End If
        If ext = ".doc" Or ext = ".docx" Then
            If SRType = True Then
                status = True
            Else
                status = False
            End If
        End If
        Return status
    End Function

    ''' <summary>
    ''' If the document is DOCX then convert the S/R rules to XML
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnConvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConvert.Click

        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Dim hash As String

        If Not tbVervangDoc.Text = "" Then
            If File.Exists(tbVervangDoc.Text) Then
                If Not CheckSRFile() Then
                    Dim ext As String
                    'Corner case: S/R type set differently than the document extension says.
                    ext = Path.GetExtension(locVervang)
                    Select Case ext
                        Case ".xml"
                            rbXML.Checked = True
                        Case ".doc", ".docx"
                            rbDOCX.Checked = True
                        Case Else
                            TDialog.Show(RM.GetString("NoMatch"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                    End Select
                End If
                ' An XML file needs no conversion, so only an informational message is shown.
                If rbXML.Checked = True Then
                    TDialog.Show(RM.GetString("NoConvert"), RM.GetString("Information"), MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            'save location of S/R file
            Call SaveSingleOption("locVervang", tbVervangDoc.Text)
            'Change "source" detector location
            Call ChangeDetectorLocation()
            'its NOT an XML file, so lets do the conversion...
            VervangHash = ConfigOpt.GetString("CRC32hash")
            Call ProcessVervangDoc.CreateVervangXML(True)
            ' Same folder and name with a new extension, e.g. C:\rules\sr.docx becomes
            ' C:\rules\sr.xml, which an earlier conversion may have made; setting the text then
            ' also fires Element_Changed, which recomputes CRC32hash and SRTimeStamp.
            File.Copy(xmlSRFile, Path.ChangeExtension(tbVervangDoc.Text, ".xml"), True)
            tbVervangDoc.Text = Path.ChangeExtension(tbVervangDoc.Text, ".xml")
            ' Checking rbXML already sets SRType through CheckedChanged; the explicit assignment
            ' below gives the same value.
            rbXML.Checked = True
            SRType = False
            ' The hash and timestamp are recomputed for the new .xml path and stored with it in
            ' one configuration write.
            hash = Encryption.CRC32_hash(tbVervangDoc.Text)
            Call ConfigOpt.Initialize(cfgFileName)
            Call ConfigOpt.SetString("locVervang", tbVervangDoc.Text)
            Call ConfigOpt.SetString("CRC32hash", hash)
            Call ConfigOpt.SetString("SRTimeStamp", DateTimeRoutines.GetLastWriteDateFileS(tbVervangDoc.Text))
            Call ConfigOpt.Store()

        End If
    End Sub

    ''' <summary>
    ''' Recreate the XML version of the S/R rules.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRecreateXML_Click(sender As Object, e As EventArgs) Handles btnRecreateXML.Click


        Call LogAppEvent("Recreating S/R XML File", True)
        ' The hash and timestamp come from the path now in the box and are stored before
        ' CreateVervangXML rebuilds the XML.
        CRC32hash = Encryption.CRC32_hash(tbVervangDoc.Text)
        SRTimeStamp = DateTimeRoutines.GetLastWriteDateFileS(tbVervangDoc.Text)
        Call LogAppEvent("Recalculate CRC32 hash of S/R file", True)
        Call ConfigOpt.SetString("locVervang", tbVervangDoc.Text)
        Call ConfigOpt.SetString("CRC32hash", CRC32hash)
        Call ConfigOpt.SetString("SRTimeSTamp", SRTimeStamp)
        Call ConfigOpt.Store()
        Call ProcessVervangDoc.CreateVervangXML(True)


    End Sub

    Private Sub cbForceXML_CheckedChanged(sender As Object, e As EventArgs) Handles cbForceXML.CheckedChanged
        ' There is no Preload check here: the constructor's assignment also fires this handler,
        ' but it writes back the same value.
        ForceXML = cbForceXML.Checked
    End Sub
End Class
