' Lets a user choose which third-party printing provider handles each print job type, and edit
' each provider's account settings. On load, LoadProviders turns provider rows into typed Provider
' objects, keeps each one's PrinterID in a form field and fills the combo box for each job type.
' LoadAssignments runs second because it matches saved assignments against those combo items by
' PrinterID. Save writes one assignment per job type, then walks every control on the form and
' writes each provider-prefixed text box and radio button as a named field against that provider's
' PrinterID. If either load fails, the Save button is disabled.
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmThirdPartyPrinterSettings
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmThirdPartyPrinterSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Providers must be loaded first: LoadAssignments finds each assignment's provider among
        ' the combo items this call fills, so the reverse order would leave every combo blank.
        LoadProviders()
        LoadAssignments()
    End Sub

    Private Sub LoadProviders()
        Dim ds As New DataSet
        Dim msg As String = ""
        Dim stmt As String = ""
        Dim row As DataRow
        Dim p As Provider

        ' Only these four combos are cleared here; the Miscellaneous, Statements and Coupons
        ' combos are filled below without being cleared.
        cboProviders.Items.Clear()
        cboComplianceProviders.Items.Clear()
        cboMaintenanceProviders.Items.Clear()
        cboDelinquencyProviders.Items.Clear()

        stmt = "EXEC TPP_LoadProviders"
        ' On failure the msg text from SelectFill is shown, and Save is disabled so the form
        ' cannot overwrite settings it never read.
        If Not DT.SelectFill(stmt, "Providers", ds, msg) Then
            MsgBox("The printing providers could not be loaded: " & msg, vbExclamation, "Load Error")
            btnSave.Enabled = False
        Else
            For Each row In ds.Tables("Providers").Rows
                p = Nothing
                ' The branch is chosen by the value iNull returns for the PrinterID column. A row
                ' whose value matches no listed provider leaves p as Nothing and is skipped
                ' entirely.
                Select Case AlmeVo.xNullFunctions.iNull(row("PrinterID"), 0, True)
                    Case AlmeVo.Enums.PrintingProviders.LetterStream 'LS
                        p = (New LetterStream(row))
                        ' Each provider's PrinterID is kept in its own field, which Save later
                        ' uses as the key when writing that provider's settings from controls with
                        ' the matching name prefix.
                        lsPrinterID = p.PrinterID
                    Case AlmeVo.Enums.PrintingProviders.OptimalOutsource 'OO
                        p = (New OptimalOutsource(row))
                        ooPrinterID = p.PrinterID
                    Case AlmeVo.Enums.PrintingProviders.PagePerPage 'PPP
                        p = (New PagePerPage(row))
                        pppPrinterID = p.PrinterID
                    Case AlmeVo.Enums.PrintingProviders.SouthData 'SD
                        p = (New SouthData(row))
                        sdPrinterID = p.PrinterID
                    Case AlmeVo.Enums.PrintingProviders.HoaMailers 'HM
                        p = (New HoaMailers(row))
                        hmPrinterID = p.PrinterID
                    Case AlmeVo.Enums.PrintingProviders.BankACount 'BAC
                        p = New BankACount(row)
                        bacPrinterID = p.PrinterID
                End Select
                ' The same Provider object goes into the general list and into every job-type
                ' combo it allows, so a selection in any combo refers to that shared instance.
                If p IsNot Nothing Then
                    cboProviders.Items.Add(p)
                    If p.IsThisProviderAllowedByJobType(Assignment.PrintJobTypes.Compliance) Then
                        cboComplianceProviders.Items.Add(p)
                    End If
                    If p.IsThisProviderAllowedByJobType(Assignment.PrintJobTypes.Maintenance) Then
                        cboMaintenanceProviders.Items.Add(p)
                    End If
                    If p.IsThisProviderAllowedByJobType(Assignment.PrintJobTypes.Miscellaneous) Then
                        cboMiscellaneousProviders.Items.Add(p)
                    End If
                    If p.IsThisProviderAllowedByJobType(Assignment.PrintJobTypes.Statements) Then
                        cboStatementsProviders.Items.Add(p)
                    End If
                    If p.IsThisProviderAllowedByJobType(Assignment.PrintJobTypes.Coupons) Then
                        cboCouponProviders.Items.Add(p)
                    End If
                    If p.IsThisProviderAllowedByJobType(Assignment.PrintJobTypes.Delinquency) Then
                        cboDelinquencyProviders.Items.Add(p)
                    End If
                End If

            Next
        End If
    End Sub

    Private Sub LoadAssignments()
        Dim ds As New DataSet
        Dim msg As String = ""
        Dim stmt As String = ""
        Dim row As DataRow

        ' listAssigned is cleared first so that a repeated load does not keep assignments from an
        ' earlier call; GetAssignment and Save rely on this list.
        listAssigned.Clear()

        stmt = "EXEC TPP_LoadAssignments"
        If Not DT.SelectFill(stmt, "Assignments", ds, msg) Then
            MsgBox("The provider assignments could not be loaded: " & msg, vbExclamation, "Load Error")
            btnSave.Enabled = False
        Else
            For Each row In ds.Tables("Assignments").Rows
                ' Every row is kept in listAssigned, even if no provider in the combo matches its
                ' PrinterID.
                Dim a As New Assignment(row)
                listAssigned.Add(a)

                Select Case a.PrintJobType
                    Case Assignment.PrintJobTypes.Compliance
                        ' Checking the box raises CheckedChanged, which enables the job type's
                        ' panel. The selection is cleared before the search, so if no combo item
                        ' has this PrinterID the combo stays blank and a.Provider is left
                        ' unchanged.
                        chkCompliance.Checked = True
                        Me.cboComplianceProviders.SelectedItem = Nothing
                        For Each item As Provider In cboComplianceProviders.Items
                            If item.PrinterID = a.PrinterID Then
                                a.Provider = item
                                cboComplianceProviders.SelectedItem = item
                                Exit For
                            End If
                        Next
                    Case Assignment.PrintJobTypes.Maintenance
                        chkMaintenance.Checked = True
                        cboMaintenanceProviders.SelectedItem = Nothing
                        For Each item As Provider In cboMaintenanceProviders.Items
                            If item.PrinterID = a.PrinterID Then
                                a.Provider = item
                                cboMaintenanceProviders.SelectedItem = item
                                Exit For
                            End If
                        Next
                    Case Assignment.PrintJobTypes.Miscellaneous
                        chkMiscellaneous.Checked = True
                        cboMiscellaneousProviders.SelectedItem = Nothing
                        For Each item As Provider In cboMiscellaneousProviders.Items
                            If item.PrinterID = a.PrinterID Then
                                a.Provider = item
                                cboMiscellaneousProviders.SelectedItem = item
                                Exit For
                            End If
                        Next
                    Case Assignment.PrintJobTypes.Statements
                        chkStatements.Checked = True
                        cboStatementsProviders.SelectedItem = Nothing
                        ' With no Exit For, the search runs through every item. If several items
                        ' share the PrinterID, the last one becomes both the selection and
                        ' a.Provider.
                        For Each item As Provider In cboStatementsProviders.Items
                            If item.PrinterID = a.PrinterID Then
                                a.Provider = item
                                cboStatementsProviders.SelectedItem = item
                            End If
                        Next
                    Case Assignment.PrintJobTypes.Coupons

                        chkCoupons.Checked = True
                        cboCouponProviders.SelectedItem = Nothing
                        For Each item As Provider In cboCouponProviders.Items
                            If item.PrinterID = a.PrinterID Then
                                a.Provider = item
                                cboCouponProviders.SelectedItem = item
                            End If
                        Next
                    Case Assignment.PrintJobTypes.Delinquency
                        chkDelinquency.Checked = True
                        cboDelinquencyProviders.SelectedItem = Nothing
                        For Each item As Provider In cboDelinquencyProviders.Items
                            If item.PrinterID = a.PrinterID Then
                                a.Provider = item
                                cboDelinquencyProviders.SelectedItem = item
                                Exit For
                            End If
                        Next
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Searches depth-first through child controls and returns the first control whose Name equals
    ''' name. It returns Nothing when no control matches.
    ''' </summary>
    Private Function FindControlByName(pc As Control, name As String) As Control
        For Each c As System.Windows.Forms.Control In pc.Controls
            If c.Name = name Then Return c
            Dim cc As Control = FindControlByName(c, name)
            If cc IsNot Nothing AndAlso cc.Name = name Then Return cc
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first loaded assignment for the job type, or Nothing if LoadAssignments found
    ''' none. When it returns Nothing, Save creates a new Assignment.
    ''' </summary>
    Private Function GetAssignment(typ As Assignment.PrintJobTypes) As Assignment
        For Each item As Assignment In listAssigned
            If item.PrintJobType = typ Then Return item
        Next

        Return Nothing
    End Function



    Private Sub Save()
        Dim msg As String = ""
        Dim a As Assignment = Nothing
        Dim stmt As String = ""

        ' A job type counts as assigned only when its box is checked and a provider is selected.
        ' Otherwise the Else branch saves a new Assignment with no provider for that type. That
        ' Assignment is built fresh, not taken from listAssigned.
        If chkCompliance.Checked And cboComplianceProviders.SelectedItem IsNot Nothing Then
            a = GetAssignment(Assignment.PrintJobTypes.Compliance)
            If a IsNot Nothing Then
                ' An existing assignment is reused, so its loaded data stays and only the provider
                ' changes before Save.
                a.Provider = cboComplianceProviders.SelectedItem
            Else
                a = New Assignment
                a.Provider = cboComplianceProviders.SelectedItem
                a.PrintJobType = Assignment.PrintJobTypes.Compliance
            End If
            a.Save()
        Else
            a = New Assignment
            a.Provider = Nothing
            a.PrintJobType = Assignment.PrintJobTypes.Compliance
            a.Save()
        End If

        If chkMaintenance.Checked And cboMaintenanceProviders.SelectedItem IsNot Nothing Then
            a = GetAssignment(Assignment.PrintJobTypes.Maintenance)
            If a IsNot Nothing Then
                a.Provider = CType(cboMaintenanceProviders.SelectedItem, Provider)
            Else
                a = New Assignment
                a.Provider = CType(cboMaintenanceProviders.SelectedItem, Provider)
                a.PrintJobType = Assignment.PrintJobTypes.Maintenance
            End If
            a.Save()
        Else
            a = New Assignment
            a.Provider = Nothing
            a.PrintJobType = Assignment.PrintJobTypes.Maintenance
            a.Save()
        End If

        If chkMiscellaneous.Checked And cboMiscellaneousProviders.SelectedItem IsNot Nothing Then
            a = GetAssignment(Assignment.PrintJobTypes.Miscellaneous)
            If a IsNot Nothing Then
                a.Provider = cboMiscellaneousProviders.SelectedItem
            Else
                a = New Assignment
                a.Provider = cboMiscellaneousProviders.SelectedItem
                a.PrintJobType = Assignment.PrintJobTypes.Miscellaneous
            End If
            a.Save()
        Else
            a = New Assignment
            a.Provider = Nothing
            a.PrintJobType = Assignment.PrintJobTypes.Miscellaneous
            a.Save()
        End If

        If chkStatements.Checked And cboStatementsProviders.SelectedItem IsNot Nothing Then
            a = GetAssignment(Assignment.PrintJobTypes.Statements)
            If a IsNot Nothing Then
                a.Provider = cboStatementsProviders.SelectedItem
            Else
                a = New Assignment
                a.Provider = cboStatementsProviders.SelectedItem
                a.PrintJobType = Assignment.PrintJobTypes.Statements
            End If
            a.Save()
        Else
            a = New Assignment
            a.Provider = Nothing
            a.PrintJobType = Assignment.PrintJobTypes.Statements
            a.Save()
        End If

        If chkCoupons.Checked And cboCouponProviders.SelectedItem IsNot Nothing Then
            a = GetAssignment(Assignment.PrintJobTypes.Coupons)
            If a IsNot Nothing Then
                a.Provider = cboCouponProviders.SelectedItem
            Else
                a = New Assignment
                a.Provider = cboCouponProviders.SelectedItem
                a.PrintJobType = Assignment.PrintJobTypes.Coupons
            End If
            a.Save()
        Else
            a = New Assignment
            a.Provider = Nothing
            a.PrintJobType = Assignment.PrintJobTypes.Coupons
            a.Save()
        End If

        If chkDelinquency.Checked And cboDelinquencyProviders.SelectedItem IsNot Nothing Then
            a = GetAssignment(Assignment.PrintJobTypes.Delinquency)
            If a IsNot Nothing Then
                a.Provider = cboDelinquencyProviders.SelectedItem
            Else
                a = New Assignment
                a.Provider = cboDelinquencyProviders.SelectedItem
                a.PrintJobType = Assignment.PrintJobTypes.Delinquency
            End If
            a.Save()
        Else
            a = New Assignment
            a.Provider = Nothing
            a.PrintJobType = Assignment.PrintJobTypes.Delinquency
            a.Save()
        End If

        ' cList is rebuilt here so that it matches the form's current controls before the field
        ' loop below reads it.
        GetAllFormControls(Me)

        For Each c As Control In cList
            Dim pid As Integer = 0
            Dim afield As String = ""
            Dim svalue As String = ""

            ' The name prefix picks the provider. pid stays 0 when the provider's loaded flag is
            ' false or the name has no known prefix, and the pid > 0 check below then skips the
            ' control. For example, txtSDOtherAddressLine1 takes sdPrinterID only when
            ' bSouthDataLoaded is set.
            If c.Name.StartsWith("txtLS") OrElse c.Name.StartsWith("rLS") Then
                If bLetterStreamLoaded Then
                    pid = lsPrinterID
                End If

            ElseIf c.Name.StartsWith("txtOO") OrElse c.Name.StartsWith("rOO") Then
                If bOptimalOutsourceLoaded Then
                    pid = ooPrinterID
                End If
            ElseIf c.Name.StartsWith("txtPP") OrElse c.Name.StartsWith("rPP") Then
                If bPagePerPageLoaded Then
                    pid = pppPrinterID
                End If
            ElseIf c.Name.StartsWith("txtSD") OrElse c.Name.StartsWith("rSD") Then
                If bSouthDataLoaded Then
                    pid = sdPrinterID
                End If
            ElseIf c.Name.StartsWith("txtHM") OrElse c.Name.StartsWith("rHM") Then
                If bHoaMailerLoaded Then
                    pid = hmPrinterID
                End If
            ElseIf c.Name.StartsWith("txtBAC") OrElse c.Name.StartsWith("rBAC") Then
                If bBankACountLoaded Then
                    pid = bacPrinterID
                End If
            End If

            If TypeOf c Is ControlsLib.DJTextBox Then
                Dim ctxt As ControlsLib.DJTextBox

                ' TrimStart removes any leading run of the characters t and x, not the exact text
                ' "txt". For example, txtLSAccount becomes LSAccount, and that is the field name
                ' sent to the stored procedure.
                afield = c.Name.TrimStart("txt".ToCharArray)
                ctxt = c
                ' Any other-address line whose matching radio button is unchecked is blanked on
                ' screen before it is written, so the stored value becomes empty rather than
                ' keeping the old text. BAC address lines follow rBACOtherAddress here.
                If (afield.StartsWith("SDOtherAddressLine") AndAlso Not rSDOtherAddress.Checked) OrElse
                            (afield.StartsWith("LSOther") AndAlso Not rLSOtherAddress.Checked) OrElse
                            (afield.StartsWith("OOOtherAddressLine") AndAlso Not rOOOtherAddress.Checked) OrElse
                            (afield.StartsWith("HMOtherAddressLine") AndAlso Not rHMOtherAddress.Checked) OrElse (afield.StartsWith("BACOtherAddressLine") AndAlso Not rBACOtherAddress.Checked) Then
                    ctxt.Text = ""

                End If
                ' The field is matched without regard to case. Any text box whose field name
                ' contains bacpassword is sent as the output of ENCRYPT64, and every other text
                ' box is sent as typed.
                If Not afield.ToLower.Contains("bacpassword") Then
                    svalue = ctxt.Text
                Else
                    svalue = SharedObjects.Functions.ENCRYPT64(ctxt.Text)
                End If
            ElseIf TypeOf c Is RadioButton Then
                Dim crb As RadioButton

                ' This strips a leading run of r characters, so rLSOtherAddress becomes
                ' LSOtherAddress. The radio's Boolean Checked value is stored as the string True
                ' or False.
                afield = c.Name.TrimStart("r".ToCharArray)
                crb = c
                svalue = crb.Checked
            End If

            ' Controls with no provider (pid 0), and controls that are neither text boxes nor
            ' radio buttons (afield empty), are not written.
            If pid > 0 AndAlso afield <> "" Then
                ' Each field is written as its own call with the PrinterID, field name and value,
                ' after the three values pass through iNull or sNull.
                stmt = "EXEC TPP_UpdateAccountInfo " & AlmeVo.xNullFunctions.iNull(pid, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(afield, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(svalue, 1, True)
                If Not DT.Update(stmt, msg) Then
                    MsgBox("Your settings could not be saved: " & msg, vbExclamation, "Save Error")
                    ' The loop stops at the first failed write. Assignments and fields already
                    ' written stay written, later fields are not attempted, and the success
                    ' message is not shown.
                    Exit Sub
                End If
            End If
        Next

        MsgBox("Your settings have been saved", vbInformation, "Settings Saved")
    End Sub

    ''' <summary>
    ''' Adds every descendant of pc to cList depth-first, with each parent before its children. The
    ''' list is cleared only when the call starts at the form itself, so recursive calls add to the
    ''' same list.
    ''' </summary>
    Private Sub GetAllFormControls(pc As Control)

        If pc.Equals(Me) Then cList.Clear()

        For Each c As Control In pc.Controls
            cList.Add(c)
            GetAllFormControls(c)
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each job type's panel is enabled exactly when its check box is checked, and this also
    ''' happens when LoadAssignments checks a box.
    ''' </summary>
    Private Sub chkCompliance_CheckedChanged(sender As Object, e As EventArgs) Handles chkCompliance.CheckedChanged
        pnlCompliance.Enabled = chkCompliance.Checked
    End Sub

    Private Sub chkMaintenance_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintenance.CheckedChanged
        pnlMaintenance.Enabled = chkMaintenance.Checked
    End Sub

    Private Sub chkMiscellaneous_CheckedChanged(sender As Object, e As EventArgs) Handles chkMiscellaneous.CheckedChanged
        pnlMiscellaneous.Enabled = chkMiscellaneous.Checked
    End Sub

    Private Sub chkStatements_CheckedChanged(sender As Object, e As EventArgs) Handles chkStatements.CheckedChanged
        pnlStatements.Enabled = chkStatements.Checked
    End Sub

    Private Sub chkCoupons_CheckedChanged(sender As Object, e As EventArgs) Handles chkCoupons.CheckedChanged
        pnlCoupons.Enabled = chkCoupons.Checked
    End Sub

    Private Sub chkDelinquency_CheckedChanged(sender As Object, e As EventArgs) Handles chkDelinquency.CheckedChanged
        pnlDelinquency.Enabled = chkDelinquency.Checked
    End Sub

    ''' <summary>
    ''' When no Compliance provider is selected, this shows a warning and returns. With a provider
    ''' selected, it does nothing further.
    ''' </summary>
    Private Sub btnComplianceSettings_Click(sender As Object, e As EventArgs)
        If cboComplianceProviders.SelectedItem Is Nothing Then
            MsgBox("You must first select a third-party printing provider. Please try again", vbExclamation, "Selection Error")
            Exit Sub
        End If
    End Sub


End Class
