' Shows a dialog where the user views or edits the options of one third-party print provider for
' one print job type. On Load, a stored procedure keyed on the job type and provider name returns
' rows that become ProviderOption objects, and each option's stored value is copied into the
' matching control of that provider's panel. The provider name passed to the constructor is
' matched as an exact string to pick the panel, the first focused control, the load mapping and
' the read-back mapping. Reading SelectedOptions writes the current control states back into those
' same ProviderOption objects and returns the list. Save and Cancel only set DialogResult.
Imports AlmeVo

Public Class frmUserSelectOptions
    Private mPrintJobType As Assignment.PrintJobTypes
    ''' <summary>
    ''' Filled once in Load and returned by SelectedOptions, so the caller gets these same objects
    ''' with their Value fields overwritten from the controls.
    ''' </summary>
    Private options As New List(Of ProviderOption)
    Private mPrinterName As String
    Private mReadOnly As Boolean = False
    ''' <summary>
    ''' Makes the Activated handler set focus only on the first activation, so switching back to the
    ''' form later does not move the user's focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Each read overwrites opt.Value from the controls, so it should be read after the dialog
    ''' closes and before the form is disposed. Options whose lowercased name matches no case keep
    ''' the value from Load. A combo with no selection also leaves the loaded value untouched, so an
    ''' unmatched stored value passes through unchanged.
    ''' </summary>
    Public ReadOnly Property SelectedOptions As List(Of ProviderOption)
        Get
            For Each opt In options
                ' The provider match is case-sensitive and exact, while option names are
                ' lowercased before matching, so the case labels below must be written in lower
                ' case.
                Select Case mPrinterName
                    Case "LetterStream"
                        Select Case opt.Name.ToLower
                            Case "mail type"
                                If cboLSMailType.SelectedItem IsNot Nothing Then opt.Value = cboLSMailType.SelectedItem.ToString
                            Case "paper"
                                If cboLSPaper.SelectedItem IsNot Nothing Then opt.Value = cboLSPaper.SelectedItem.ToString
                            Case "cover sheet"
                                opt.Value = chkLSCoverSheet.Checked
                            Case "duplex"
                                opt.Value = chkLSDuplex.Checked
                            Case "colored ink"
                                opt.Value = chkLSColorInk.Checked
                            Case "return envelope"
                                opt.Value = chkLSReturnEnvelope.Checked
                            Case "affidavit"
                                opt.Value = chkLSAffidavit.Checked
                        End Select
                    Case "Optimal Outsource"
                        Select Case opt.Name.ToLower
                            Case "mail type"
                                ' Any state other than the certified radio checked yields
                                ' "first-class", mirroring Load, which checks general mailing for
                                ' every value except "certified". For example, a stored value of
                                ' "priority" comes back as "first-class".
                                opt.Value = IIf(rOOCertifiedMailing.Checked, "certified", "first-class")
                            Case "color printing"
                                opt.Value = chkOOUseColorInk.Checked
                        End Select
                    Case "Page-per-Page"
                        Select Case opt.Name.ToLower
                            Case "postage"
                                If cboPPPPostage.SelectedItem IsNot Nothing Then opt.Value = cboPPPPostage.SelectedItem.ToString
                            Case "paper color"
                                If cboPPPPaperColor.SelectedItem IsNot Nothing Then opt.Value = cboPPPPaperColor.SelectedItem.ToString
                            Case "colored ink"
                                opt.Value = chkPPPColorInk.Checked
                            Case "double-sided"
                                opt.Value = chkPPPDuplex.Checked
                            Case "rush order"
                                opt.Value = chkPPPRush.Checked
                            Case "instructions"
                                ' The text is copied even when empty, so clearing the box replaces
                                ' a stored instruction with an empty string.
                                opt.Value = txtPPPInstructions.Text
                            Case "certified"
                                opt.Value = chkPPPCertified.Checked
                            Case "first class"
                                opt.Value = chkPPPFirstClass.Checked
                        End Select
                    Case "SouthData"
                        Select Case opt.Name.ToLower
                            Case "postage"
                                If cboSDPostage.SelectedItem IsNot Nothing Then opt.Value = cboSDPostage.SelectedItem.ToString
                            Case "paper color"
                                If cboSDPaperColor.SelectedItem IsNot Nothing Then opt.Value = cboSDPaperColor.SelectedItem.ToString
                            Case "colored ink"
                                opt.Value = chkSDColorInk.Checked
                            Case "double-sided"
                                opt.Value = chkSDDuplex.Checked
                        End Select
                    Case "HOAMailers"
                        Select Case opt.Name.ToLower
                            ' HOAMailers option names carry a "-hm" suffix, so they must match
                            ' these labels exactly, including the suffix.
                            Case "certified-hm"
                                opt.Value = chkHOACertified.Checked
                            Case "duplex-hm"
                                opt.Value = chkHOADuplex.Checked
                            Case "color-hm"
                                opt.Value = chkHOAColor.Checked
                            Case "include return envelopes-hm"
                                opt.Value = chkHOAIncludeReturnEnvelopes.Checked
                        End Select
                End Select
            Next

            Return options
        End Get

    End Property

    ''' <summary>
    ''' A PrinterName matching none of the five cases leaves every provider panel as the designer
    ''' set it, and Load and SelectedOptions then map no option.
    ''' </summary>
    Public Sub New(pjType As Assignment.PrintJobTypes, PrinterName As String, bReadOnly As Boolean, Optional ResetCurrentTheme As Boolean = False)
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mPrintJobType = pjType
        mPrinterName = PrinterName
        mReadOnly = bReadOnly

        ' The bonus skins are registered before the global theme is applied so that a theme name
        ' from that skin set can be resolved.
        If ResetCurrentTheme Then
            DevExpress.UserSkins.BonusSkins.Register()
            LookAndFeel.SetSkinStyle(Common_Objects.Globals.CurrentTheme)
        End If

        Select Case PrinterName
            Case "LetterStream"
                pnlLetterStream.Dock = DockStyle.Fill
                pnlLetterStream.Visible = True
                ' Read-only mode disables the whole LetterStream panel, so its controls still show
                ' their values but cannot be changed.
                pnlLetterStream.Enabled = Not mReadOnly
            Case "Optimal Outsource"
                pnlOptimalOutsource.Dock = DockStyle.Fill
                pnlOptimalOutsource.Visible = True
                pnlOptimalOutsource.Enabled = Not mReadOnly
            Case "Page-per-Page"
                pnlPagePerPage.Dock = DockStyle.Fill
                pnlPagePerPage.Visible = True
                ' For Page-per-Page, and also for SouthData, only the inner options panel is
                ' disabled, not the outer provider panel.
                pnlPPPOptions.Enabled = Not mReadOnly
            Case "SouthData"
                pnlSouthData.Dock = DockStyle.Fill
                pnlSouthData.Visible = True
                pnlSDOptions.Enabled = Not mReadOnly
            Case "HOAMailers"
                pnlHOAMailers.Dock = DockStyle.Fill
                pnlHOAMailers.Visible = True
                pnlHOAMailers.Enabled = Not mReadOnly
        End Select
    End Sub

    Private Sub frmUserSelectOptions_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            Select Case mPrinterName
                Case "LetterStream"
                    cboLSMailType.Focus()
                Case "Optimal Outsource"
                    rOOGeneralMailing.Focus()
                Case "Page-per-Page"
                    ' In read-only mode focus goes to the instructions box rather than the postage
                    ' combo.
                    If mReadOnly Then
                        txtPPPInstructions.Focus()
                    Else
                        cboPPPPostage.Focus()
                    End If
                Case "SouthData"
                    cboSDPostage.Focus()
                Case "HOAMailers"
                    chkHOACertified.Focus()
            End Select
        End If
    End Sub

    Private Sub frmUserSelectOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sFldrs As String = ""
        Dim DS As New DataSet

        Dim sSQL As String = ""
        ' The command text is built by interpolation, with the job type and provider name each
        ' formatted by the xNullFunctions helpers first.
        sSQL = $"EXEC TPP_LoadProviderOptionsFromName {xNullFunctions.iNull(Me.mPrintJobType, 1, True)}, {xNullFunctions.sNull(Me.mPrinterName, 1, True)}"
        ' If SelectFill returns False, options stays empty: no control is filled and
        ' SelectedOptions returns an empty list.
        If Globals.DT.SelectFill(sSQL, "Opt", DS, sFldrs) Then
            For Each dr As DataRow In DS.Tables("Opt").Rows
                options.Add(New ProviderOption(dr))
            Next
        End If

        ' Each combo is cleared and rebuilt from PossibleValues, and the entry equal to the stored
        ' value is selected. With PossibleValues {"A","B"} and a stored value of "C", both items
        ' are added and nothing is selected.
        For Each opt In options
            Select Case mPrinterName
                Case "LetterStream"
                    Select Case opt.Name.ToLower
                        Case "mail type"
                            cboLSMailType.Items.Clear()
                            For Each item In opt.PossibleValues
                                cboLSMailType.Items.Add(item)
                                ' The comparison uses Visual Basic's = on the item and the stored
                                ' value, so it runs once per item and the last equal item added
                                ' becomes the selection.
                                If item = opt.Value Then cboLSMailType.SelectedItem = item
                            Next
                        Case "paper"
                            cboLSPaper.Items.Clear()
                            For Each item In opt.PossibleValues
                                cboLSPaper.Items.Add(item)
                                If item = opt.Value Then cboLSPaper.SelectedItem = item
                            Next
                        Case "cover sheet"
                            ' bNull turns the stored option value into the checkbox's Boolean
                            ' state, and this pattern repeats for every checkbox option below.
                            chkLSCoverSheet.Checked = xNullFunctions.bNull(opt.Value)
                        Case "duplex"
                            chkLSDuplex.Checked = xNullFunctions.bNull(opt.Value)
                        Case "colored ink"
                            chkLSColorInk.Checked = xNullFunctions.bNull(opt.Value)
                        Case "return envelope"
                            chkLSReturnEnvelope.Checked = xNullFunctions.bNull(opt.Value)
                        Case "affidavit"
                            chkLSAffidavit.Checked = xNullFunctions.bNull(opt.Value)
                    End Select
                Case "Optimal Outsource"
                    Select Case opt.Name.ToLower
                        Case "mail type"
                            ' Only the exact lowercase string "certified" checks the certified
                            ' radio. Every other value, including a missing one, checks general
                            ' mailing, so one of the two radios is always set.
                            If xNullFunctions.sNull(opt.Value) = "certified" Then
                                rOOCertifiedMailing.Checked = True
                            Else
                                rOOGeneralMailing.Checked = True
                            End If
                        Case "color printing"
                            chkOOUseColorInk.Checked = xNullFunctions.bNull(opt.Value)
                    End Select
                Case "Page-per-Page"
                    Select Case opt.Name.ToLower
                        Case "postage"
                            cboPPPPostage.Items.Clear()
                            For Each item In opt.PossibleValues
                                cboPPPPostage.Items.Add(item)
                                If item = opt.Value Then cboPPPPostage.SelectedItem = item
                            Next
                        Case "paper color"
                            cboPPPPaperColor.Items.Clear()
                            For Each item In opt.PossibleValues
                                cboPPPPaperColor.Items.Add(item)
                                If item = opt.Value Then cboPPPPaperColor.SelectedItem = item
                            Next
                        Case "colored ink"
                            chkPPPColorInk.Checked = xNullFunctions.bNull(opt.Value)
                        Case "double-sided"
                            chkPPPDuplex.Checked = xNullFunctions.bNull(opt.Value)
                        Case "rush order"
                            chkPPPRush.Checked = xNullFunctions.bNull(opt.Value)
                        Case "instructions"
                            ' sNull turns a missing instruction value into a string for the text
                            ' box.
                            txtPPPInstructions.Text = xNullFunctions.sNull(opt.Value)
                        ' These two checkboxes are filled here, and SelectedOptions reads them
                        ' back.
                        Case "certified"
                            chkPPPCertified.Checked = xNullFunctions.bNull(opt.Value)
                        Case "first class"
                            chkPPPFirstClass.Checked = xNullFunctions.bNull(opt.Value)
                    End Select
                Case "SouthData"
                    Select Case opt.Name.ToLower
                        Case "postage"
                            cboSDPostage.Items.Clear()
                            For Each item In opt.PossibleValues
                                cboSDPostage.Items.Add(item)
                                If item = opt.Value Then cboSDPostage.SelectedItem = item
                            Next
                        Case "paper color"
                            cboSDPaperColor.Items.Clear()
                            For Each item In opt.PossibleValues
                                cboSDPaperColor.Items.Add(item)
                                If item = opt.Value Then cboSDPaperColor.SelectedItem = item
                            Next
                        Case "colored ink"
                            chkSDColorInk.Checked = xNullFunctions.bNull(opt.Value)
                        Case "double-sided"
                            chkSDDuplex.Checked = xNullFunctions.bNull(opt.Value)
                    End Select
                Case "HOAMailers"
                    Select Case opt.Name.ToLower
                        Case "certified-hm"
                            ' A checkbox whose option is absent from the returned rows keeps its
                            ' designer default, and SelectedOptions has no option object to write
                            ' it back to.
                            chkHOACertified.Checked = xNullFunctions.bNull(opt.Value)
                        Case "duplex-hm"
                            chkHOADuplex.Checked = xNullFunctions.bNull(opt.Value)
                        Case "color-hm"
                            chkHOAColor.Checked = xNullFunctions.bNull(opt.Value)
                        Case "include return envelopes-hm"
                            chkHOAIncludeReturnEnvelopes.Checked = xNullFunctions.bNull(opt.Value)
                    End Select
            End Select
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a modally shown form. Nothing is persisted here; the caller
        ' reads SelectedOptions afterwards.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves the option objects as loaded only if the caller does not read
        ' SelectedOptions, because that getter copies control states regardless of how the dialog
        ' closed.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmUserSelectOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient is redrawn over the whole client area on every paint, so resizing repaints
        ' the background to the new size.
        Globals.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
