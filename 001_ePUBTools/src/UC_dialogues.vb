''' <summary>
''' Hosts the dialogue and quotation options of the settings and keeps them in sync with
''' SettingsDialog. The constructor checks the radio button in each quote group whose name matches
''' the stored style, or falls back to a default button when none matches. It then loads the
''' checkbox states and sets the captions. Only after that does it set Preload. From then on,
''' Element_Changed writes the full state of every group and checkbox back to SettingsDialog on any
''' change.
''' </summary>
Public Class UC_dialogues

    ''' <summary>
    ''' Stays False while the constructor sets up the controls, so the change handler ignores events
    ''' raised during loading.
    ''' </summary>
    Private Preload As Boolean = False

#Region "Load"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(UC_dialogues).Assembly)

        ' Each flag records whether the stored style for that group matched one of the group's
        ' radio button names.
        Dim DoubleFound As Boolean = False
        Dim SingleFound As Boolean = False
        Dim AngleFound As Boolean = False

        ' Checking a button here raises CheckedChanged, but Preload is still False, so the
        ' checkbox values that are not yet loaded are not written over the stored settings.
        For Each rb As RadioButton In gbDouble.Controls
            If rb.Name = SettingsDialog.dblQuoteStyle Then
                rb.Checked = True
                DoubleFound = True
            End If
        Next

        For Each rb As RadioButton In gbSingle.Controls
            If rb.Name = SettingsDialog.sglQuoteStyle Then
                rb.Checked = True
                SingleFound = True
            End If
        Next

        For Each rb As RadioButton In gbAngle.Controls
            If rb.Name = SettingsDialog.gsQuoteStyle Then
                rb.Checked = True
                AngleFound = True
            End If
        Next

        ' check if there is a radio button selected
        ' If there isn't, default an entry for each group
        If DoubleFound = False Then
            ' With no match, the group falls back to its first button, or to the sixth for angle
            ' quotes, and the stored style is reset to match.
            rbDouble1.Checked = True
            SettingsDialog.dblQuoteStyle = 1
        End If
        If SingleFound = False Then
            rbSingle1.Checked = True
            SettingsDialog.sglQuoteStyle = 1
        End If
        If AngleFound = False Then
            rbAngle6.Checked = True
            SettingsDialog.gsQuoteStyle = 6
        End If

        ' gets data from the settings page
        cbCheckBraces.Checked = SettingsDialog.CheckBraces
        cbCheckBrackets.Checked = SettingsDialog.CheckBrackets
        cbCheckChevron.Checked = SettingsDialog.CheckChevrons
        cbCheckParenthesis.Checked = SettingsDialog.CheckParenthesis
        cbParaQuote.Checked = SettingsDialog.ParaQuote
        cbCD2ShowStep.Checked = SettingsDialog.CD2ShowStep
        cbAutoBreakDia.Checked = SettingsDialog.AutoBreakDia

        lblQuotations.Text = rm.GetString("lblQuotations")
        gbDouble.Text = rm.GetString("gbDouble")
        gbSingle.Text = rm.GetString("gbSingle")
        gbAngle.Text = rm.GetString("gbAngle")
        gbAdditional.Text = rm.GetString("gbAdditional")

        rbDouble6.Text = rm.GetString("rbDouble6")
        rbSingle6.Text = rm.GetString("rbSingle6")
        rbAngle6.Text = rm.GetString("rbAngle6")

        ' ChrW(8220) and ChrW(8221) are the Unicode left and right double quotation marks, so the
        ' captions show each quote pair literally.
        rbDouble1.Text = ChrW(8220) & "…" & ChrW(8221)
        rbDouble2.Text = ChrW(8221) & "…" & ChrW(8221)
        rbDouble3.Text = "„…" & ChrW(8221)
        rbDouble4.Text = "„…" & ChrW(8220)
        rbDouble5.Text = """…"""

        cbParaQuote.Text = rm.GetString("ParaQuote")
        cbCD2ShowStep.Text = rm.GetString("CD2ShowStep")
        cbAutoBreakDia.Text = rm.GetString("AutoBreakDia")

        ' From here on, any user change is saved through Element_Changed.
        Preload = True

    End Sub

    Private Sub Element_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rbAngle6.CheckedChanged, rbAngle4.CheckedChanged, rbAngle3.CheckedChanged, rbAngle2.CheckedChanged, rbAngle1.CheckedChanged, _
                rbSingle6.CheckedChanged, rbSingle5.CheckedChanged, rbSingle4.CheckedChanged, rbSingle3.CheckedChanged, rbSingle2.CheckedChanged, rbSingle1.CheckedChanged, _
                rbDouble6.CheckedChanged, rbDouble5.CheckedChanged, rbDouble4.CheckedChanged, rbDouble3.CheckedChanged, rbDouble2.CheckedChanged, rbDouble1.CheckedChanged, _
                cbCheckBraces.CheckedChanged, cbCheckBrackets.CheckedChanged, cbCheckChevron.CheckedChanged, cbCheckParenthesis.CheckedChanged, cbParaQuote.CheckedChanged, cbCD2ShowStep.CheckedChanged, cbAutoBreakDia.CheckedChanged

        ' Every option is rewritten on each event, not just the sender, so the handler does not
        ' need to know which control fired.
        If Preload = True Then
            Dim tempControl As RadioButton = _
                gbDouble.Controls.OfType(Of RadioButton)().SingleOrDefault(Function(r) r.Checked)

            ' SingleOrDefault expects at most one checked button per group box, which radio
            ' buttons sharing a container keep to.
            SettingsDialog.dblQuoteStyle = tempControl.Name
            tempControl = gbSingle.Controls.OfType(Of RadioButton)().SingleOrDefault(Function(r) r.Checked)
            SettingsDialog.sglQuoteStyle = tempControl.Name
            tempControl = gbAngle.Controls.OfType(Of RadioButton)().SingleOrDefault(Function(r) r.Checked)
            SettingsDialog.gsQuoteStyle = tempControl.Name

            SettingsDialog.CheckBrackets = cbCheckBrackets.Checked
            SettingsDialog.CheckBraces = cbCheckBraces.Checked
            SettingsDialog.CheckChevrons = cbCheckChevron.Checked
            SettingsDialog.CheckParenthesis = cbCheckParenthesis.Checked

            SettingsDialog.ParaQuote = cbParaQuote.Checked
            SettingsDialog.CD2ShowStep = cbCD2ShowStep.Checked
            SettingsDialog.AutoBreakDia = cbAutoBreakDia.Checked
        End If

    End Sub

#End Region

End Class
