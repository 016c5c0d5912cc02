' Shows a dialog for viewing and editing the printing options of one assignment for the
' third-party print provider it uses. The constructor sets the title from the print job type and
' shows only the panel for that provider. Load fills that panel's controls from the assignment's
' provider options, matching each option by its lower-cased name. Save writes the control states
' back into the same option objects and into AllowUserEdit, then returns OK; Close returns Cancel
' without writing anything. The caller gets the edited assignment through the Assignment property
' after checking the dialog result.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects

Public Class frmAssignedOptions

    ''' <summary>
    ''' Holds the same Assignment instance that was passed to the constructor. Save changes this
    ''' object directly, so the caller's reference sees the edits.
    ''' </summary>
    Private mAssignment As Assignment
    '--- PUBLIC PROPERTIES
    Public ReadOnly Property Assignment() As Assignment
        Get
            Return mAssignment
        End Get
    End Property

    ''' <summary>
    ''' A print job type other than these four leaves the designer's title in place. PrintJobType is
    ''' read before the field is stored, so a null assignment fails here at the first Select.
    ''' </summary>
    Public Sub New(ByVal a As Assignment)
        'This call is for the Windows form designer
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Select Case a.PrintJobType
            Case Assignment.PrintJobTypes.Compliance
                Me.Text = "Assigned Options - Compliance Letters"
            Case Assignment.PrintJobTypes.Maintenance
                Me.Text = "Assigned Options - Maintenance Work Orders"
            Case Assignment.PrintJobTypes.Miscellaneous
                Me.Text = "Assigned Options - Miscellaneous Letters"
            Case Assignment.PrintJobTypes.Delinquency
                Me.Text = "Assigned Options - Delinquency"
        End Select
        mAssignment = a

        ' Only the panel for the assignment's provider is docked to fill and made visible. For any
        ' other provider no panel appears, and both Load and Save skip every option because no
        ' outer Case matches.
        Select Case a.Provider.PrinterProvider
            Case Enums.PrintingProviders.LetterStream
                pnlLetterStream.Dock = DockStyle.Fill
                pnlLetterStream.Visible = True
            Case Enums.PrintingProviders.OptimalOutsource
                pnlOptimalOutsource.Dock = DockStyle.Fill
                pnlOptimalOutsource.Visible = True
            Case Enums.PrintingProviders.PagePerPage
                pnlPagePerPage.Dock = DockStyle.Fill
                pnlPagePerPage.Visible = True
            Case Enums.PrintingProviders.SouthData
                pnlSouthData.Dock = DockStyle.Fill
                pnlSouthData.Visible = True
            Case Enums.PrintingProviders.HOAMailers
                pnlHoaMailers.Dock = DockStyle.Fill
                pnlHoaMailers.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' LoadProviderOptions has to run before ProviderOptions is read, because Load and Save both
    ''' walk that list. An option whose lower-cased name matches no Case is ignored, and its control
    ''' keeps the designer default.
    ''' </summary>
    Private Sub frmAssignedOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mAssignment.LoadProviderOptions()

        For Each d In mAssignment.ProviderOptions
            Select Case mAssignment.Provider.PrinterProvider
                Case Enums.PrintingProviders.LetterStream
                    ' Each combo is cleared and refilled from PossibleValues. An item is selected
                    ' only when it equals the stored Value exactly, so "Standard" does not select
                    ' "standard". If nothing matches, the combo stays unselected and Save leaves
                    ' the stored value unchanged.
                    Select Case d.Name.ToLower
                        Case "mail type"
                            cboLSMailType.Items.Clear()
                            For Each pv As String In d.PossibleValues
                                cboLSMailType.Items.Add(pv)
                                If pv = d.Value Then cboLSMailType.SelectedItem = pv
                            Next
                        Case "paper"
                            cboLSPaper.Items.Clear()
                            For Each pv As String In d.PossibleValues
                                cboLSPaper.Items.Add(pv)
                                If pv = d.Value Then cboLSPaper.SelectedItem = pv
                            Next
                        Case "cover sheet"
                            ' The checkbox state comes from the stored value through the shared
                            ' bNull helper rather than a direct cast.
                            chkLSCoverSheet.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "duplex"
                            chkLSDuplex.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "colored ink"
                            chkLSColorInk.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "return envelope"
                            chkLSReturnEnvelope.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "affidavit"
                            chkLSAffidavit.Checked = xNullFunctions.bNull(d.Value, 0, True)
                    End Select
                Case Enums.PrintingProviders.OptimalOutsource
                    Select Case d.Name.ToLower
                        Case "mail type"
                            ' Only the exact text "certified" selects the certified radio. Any
                            ' other or missing value selects general mailing. Save then writes
                            ' "first-class" for that case, so an unrecognised stored value is
                            ' rewritten on save.
                            If xNullFunctions.sNull(d.Value, 0, True) = "certified" Then
                                rOOCertifiedMailing.Checked = True
                            Else
                                rOOGeneralMailing.Checked = True
                            End If
                        Case "color printing"
                            chkOOUseColorInk.Checked = xNullFunctions.bNull(d.Value, 0, True)
                    End Select
                Case Enums.PrintingProviders.PagePerPage
                    Select Case d.Name.ToLower
                        Case "postage"
                            cboPPPPostage.Items.Clear()
                            For Each pv As String In d.PossibleValues
                                cboPPPPostage.Items.Add(pv)
                                If pv = d.Value Then cboPPPPostage.SelectedItem = pv
                            Next
                        Case "paper color"
                            cboPPPPaperColor.Items.Clear()
                            For Each pv As String In d.PossibleValues
                                cboPPPPaperColor.Items.Add(pv)
                                If pv = d.Value Then cboPPPPaperColor.SelectedItem = pv
                            Next
                        Case "colored ink"
                            chkPPPColorInk.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "double-sided"
                            chkPPPDuplex.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "rush order"
                            chkPPPRush.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "certified"
                            chkPPPCertified.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "first class"
                            chkPPPFirstClass.Checked = xNullFunctions.bNull(d.Value, 0, True)
                    End Select
                Case Enums.PrintingProviders.SouthData
                    Select Case d.Name.ToLower
                        Case "postage"
                            cboSDPostage.Items.Clear()
                            For Each pv As String In d.PossibleValues
                                cboSDPostage.Items.Add(pv)
                                If pv = d.Value Then cboSDPostage.SelectedItem = pv
                            Next
                        Case "paper color"
                            cboSDPaperColor.Items.Clear()
                            For Each pv As String In d.PossibleValues
                                cboSDPaperColor.Items.Add(pv)
                                If pv = d.Value Then cboSDPaperColor.SelectedItem = pv
                            Next
                        Case "colored ink"
                            chkSDColorInk.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "double-sided"
                            chkSDDuplex.Checked = xNullFunctions.bNull(d.Value, 0, True)
                    End Select
                Case Enums.PrintingProviders.HOAMailers
                    Select Case d.Name.ToLower
                        ' HOA Mailers option names carry a "-hm" suffix, and the Cases match the
                        ' full suffixed names.
                        Case "certified-hm"
                            chkHmCertified.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "duplex-hm"
                            chkHmDuplex.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "color-hm"
                            chkHmColor.Checked = xNullFunctions.bNull(d.Value, 0, True)
                        Case "include return envelopes-hm"
                            chkHmIncludeReturEnv.Checked = xNullFunctions.bNull(d.Value, 0, True)
                    End Select
            End Select
        Next

        ' AllowUserEdit is loaded for every provider, including one with no visible panel.
        chkAllowUserEdit.Checked = mAssignment.AllowUserEdit
    End Sub

    ''' <summary>
    ''' Save walks the same option objects that Load filled and overwrites their values in place.
    ''' Checkboxes store their Boolean Checked value. Combos write only when an item is selected.
    ''' Options with unmatched names keep their values. AllowUserEdit is written first, so it is
    ''' saved even when no option matches.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        With mAssignment
            .AllowUserEdit = chkAllowUserEdit.Checked
            For Each d In .ProviderOptions
                Select Case .Provider.PrinterProvider
                    Case Enums.PrintingProviders.LetterStream
                        Select Case d.Name.ToLower
                            Case "mail type"
                                ' Without this guard, an empty combo would throw on
                                ' SelectedItem.ToString(). With it, the previous value is kept.
                                If cboLSMailType.SelectedItem IsNot Nothing Then d.Value = cboLSMailType.SelectedItem.ToString()
                            Case "paper"
                                If cboLSPaper.SelectedItem IsNot Nothing Then d.Value = cboLSPaper.SelectedItem.ToString()
                            Case "cover sheet"
                                d.Value = chkLSCoverSheet.Checked
                            Case "duplex"
                                d.Value = chkLSDuplex.Checked
                            Case "colored ink"
                                d.Value = chkLSColorInk.Checked
                            Case "return envelope"
                                d.Value = chkLSReturnEnvelope.Checked
                            Case "affidavit"
                                d.Value = chkLSAffidavit.Checked
                        End Select
                    Case Enums.PrintingProviders.OptimalOutsource
                        ' The lower-cased name is kept in a local only so it can be matched. It
                        ' has the same effect as the inline ToLower used in the other branches.
                        Dim name = d.Name.ToLower
                        Select Case name
                            Case "mail type"
                                ' The radio pair always produces one of two strings. For example,
                                ' with general mailing checked the value becomes "first-class",
                                ' not "general".
                                d.Value = IIf(rOOCertifiedMailing.Checked, "certified", "first-class")
                            Case "color printing"
                                d.Value = chkOOUseColorInk.Checked
                        End Select
                    Case Enums.PrintingProviders.PagePerPage
                        Select Case d.Name.ToLower
                            Case "postage"
                                If cboPPPPostage.SelectedItem IsNot Nothing Then d.Value = cboPPPPostage.SelectedItem.ToString()
                            Case "paper color"
                                If cboPPPPaperColor.SelectedItem IsNot Nothing Then d.Value = cboPPPPaperColor.SelectedItem.ToString()
                            Case "colored ink"
                                d.Value = chkPPPColorInk.Checked
                            Case "double-sided"
                                d.Value = chkPPPDuplex.Checked
                            Case "rush order"
                                d.Value = chkPPPRush.Checked
                            Case "certified"
                                d.Value = chkPPPCertified.Checked
                            Case "first class"
                                d.Value = chkPPPFirstClass.Checked
                        End Select
                    Case Enums.PrintingProviders.SouthData
                        Select Case d.Name.ToLower
                            Case "postage"
                                If cboSDPostage.SelectedItem IsNot Nothing Then d.Value = cboSDPostage.SelectedItem.ToString()
                            Case "paper color"
                                If cboSDPaperColor.SelectedItem IsNot Nothing Then d.Value = cboSDPaperColor.SelectedItem.ToString()
                            Case "colored ink"
                                d.Value = chkSDColorInk.Checked
                            Case "double-sided"
                                d.Value = chkSDDuplex.Checked
                        End Select
                    Case Enums.PrintingProviders.HOAMailers
                        Select Case d.Name.ToLower
                            Case "certified-hm"
                                d.Value = chkHmCertified.Checked
                            Case "duplex-hm"
                                d.Value = chkHmDuplex.Checked
                            Case "color-hm"
                                d.Value = chkHmColor.Checked
                            Case "include return envelopes-hm"
                                d.Value = chkHmIncludeReturEnv.Checked
                        End Select
                End Select
            Next
        End With
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller, which can then read the edited Assignment.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' The option values are left as Load saw them, although LoadProviderOptions has already
        ' run on the assignment.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmAssignedOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The whole client area is painted with the shared gradient on each paint.
        Globals.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub frmAssignedOptions_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Refreshing after a resize repaints the gradient for the new client size; otherwise old
        ' parts could keep the previous gradient layout.
        Me.Refresh()
    End Sub
End Class
