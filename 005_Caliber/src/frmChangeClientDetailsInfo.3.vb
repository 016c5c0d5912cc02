' Fills the client-details form from the current client record and related database rows, and
' writes one portal flag back. LoadForm is the entry point: it first settles read-only mode from
' the user's role and raises bIsLoading. It then loads global, client and notification-process
' settings and copies fields of Globals.gCore.CurrentClientFull into the controls. Along the way
' it calls helpers for custom fields, logos, voting rights, mobile, portal and architectural
' settings. Lists and combos are filled before their saved selections are restored against them.
' Most database failures are shown in a message box and end the helper that met them.
Imports System.ComponentModel
Imports APVBObjects
Imports AlmeVo
Imports DevExpress.XtraEditors
Imports QRCoder
Imports Caliber.NotificationStage
Imports SharedObjects.Interfaces
Imports ControlsLib

Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Form "

    Private Sub LoadForm()

        ' Runs before anything is loaded, so bReadOnly is settled by the time the read-only step
        ' near the end of this method acts on it.
        checkPermission()


        ' Set for the whole load and cleared only on the last line, so the flag is True while
        ' every control below is filled.
        bIsLoading = True


        Dim dx As DataSet = New DataSet, sErrMsg As String = ""


        'Load the Global settings for this client
        LoadGlobalSettings()

        'Load the Client Settings
        LoadClientSettings()


        ' The cboNPCompliance match further down searches whatever items exist at that point, so
        ' the combos are loaded first.
        LoadNPCombos()


        With Globals.gCore.CurrentClientFull

            txtLegalName.Text = .LegalName

            ' The radio order does not follow the enum: Billing (same as official) is index 0,
            ' Physical (same as management company) is 1 and Unique is 2. An unrecognised SameAs
            ' value leaves the designer's selection in place.
            Select Case .SameAs
                Case Common_Objects.Client.SameAsTypes.UniqueAddress
                    rdoAddressTypes.SelectedIndex = 2
                Case Common_Objects.Client.SameAsTypes.BillingAddress
                    rdoAddressTypes.SelectedIndex = 0
                Case Common_Objects.Client.SameAsTypes.PhysicalAddress
                    rdoAddressTypes.SelectedIndex = 1
            End Select

            txtOfficialAddress1.Text = .OfficialAddress1
            txtOfficialAddress2.Text = .OfficialAddress2
            txtOfficialCity.Text = .OfficialCity
            txtOfficialState.Text = .OfficialState
            txtOfficialZip.Text = .OfficialZip
            txtCounty.Text = .OfficialCounty
            txtOfficialCountry.Text = .OfficialCountry

            txtOfficialPhone.Text = .OfficialPhone
            txtOfficialFax.Text = .OfficialFax
            txtWebsite.Text = .Website

            chkExtend.Checked = .ExtendAddressToUnits

            ' The billing fields are filled only when index 2 was chosen above, which means SameAs
            ' is UniqueAddress. For every other value they keep their designer contents.
            If rdoAddressTypes.SelectedIndex = 2 Then
                'Billing
                txtBillingAddress1.Text = .BillingAddress1
                txtBillingAddress2.Text = .BillingAddress2
                txtBillingCity.Text = .BillingCity
                txtBillingState.Text = .BillingState
                txtBillingZip.Text = .BillingZip
                txtBillingCountry.Text = .BillingCountry
                txtBillingPhone.Text = .BillingPhone
                txtBillingFax.Text = .BillingFax
            End If

            If Globals.gCaliberExpress Then
                'Express
            Else
                'Professional

            End If

            'Custom Fields
            LoadCustomFields()

            'Logo 
            LoadLogo()

            'Header Logo
            If CheckHeaderLogoSettings() Then
                ' The header-logo tab is shown and filled only when CheckHeaderLogoSettings
                ' returns True; otherwise it keeps its designer visibility.
                Me.tpHeaderLogo.PageVisible = True
                LoadHeaderLogo()
            End If

            ' Linear search for the first item whose ProcessID equals the client's NPComplianceID;
            ' with no match the combo keeps its current selection.
            For i As Integer = 0 To Me.cboNPCompliance.Items.Count - 1
                If DirectCast(Me.cboNPCompliance.Items(i), Common_Objects.NotificationProcess).ProcessID = .NPComplianceID Then
                    cboNPCompliance.SelectedIndex = i
                    Exit For
                End If
            Next

            chkReopenViolation.Checked = .ReopenViolation
            nudReopenViolation.Value = .ReopenViolationDays
            ' ReopenViolationFrom is used directly as the list index, so its numeric value must
            ' follow the order of cboReopenViolation's items; for example, a value of 1 selects
            ' the second entry.
            cboReopenViolation.SelectedIndex = CInt(.ReopenViolationFrom)
            chkEnableGPS.Checked = .EnableGPS
            chkTrackInspectorRoutes.Checked = .TrackInspectorRoutes
            nudAppealDays.Value = .AppealDays
            chkTrackUnitMaintenance.Checked = .TrackUnitMaintenance
            chkAllowAdHoc.Checked = .AllowAdHoc
            nudWOPastDue.Value = .WOPastDueDays

            chkRenter.Checked = .SendToResident
            ' With SendToResident on, an empty label selects the first entry. A label not yet
            ' listed is appended and selected: with three items, a new label becomes index 3. A
            ' listed label is selected by value. With SendToResident off, the first entry is shown
            ' whatever ResidentLabel holds.
            If .SendToResident Then
                If .ResidentLabel = "" Then
                    cboRenter.SelectedIndex = 0
                ElseIf Not cboRenter.Items.Contains(.ResidentLabel) Then
                    cboRenter.Items.Add(.ResidentLabel)
                    cboRenter.SelectedIndex = cboRenter.Items.Count - 1
                Else
                    cboRenter.SelectedItem = .ResidentLabel
                End If
            Else
                cboRenter.SelectedIndex = 0
            End If

            ' Fills the transaction-account and posting-code lists and cboStages before the
            ' checked items and stage selection below are restored against them.
            LoadVotingRightsCombos()
            chkLatePayment.Checked = .VRPaymentIsLate
            ' Days, minimum owed and checked items are restored only when late payment applies;
            ' otherwise those controls keep their prior values and the freshly cleared lists stay
            ' unchecked.
            If chkLatePayment.Checked Then
                nudLateDays.Value = .VRPaymentDaysLate
                txtMinimumOwed.Text = CStr(.VRMinimum)

                'Set checked items
                Dim sTArr() As String = .VRTransAccounts.Split("|")
                ' VRTransAccounts holds IDs joined by '|'; each item whose Value text equals one
                ' piece is checked, so "4|12" checks the items with values 4 and 12. Matching is
                ' on whole pieces, so 1 does not match 12.
                For i As Integer = 0 To Me.clstTransactionAccounts.Items.Count - 1
                    If sTArr.Contains(DirectCast(Me.clstTransactionAccounts.Items(i), Common_Objects.ListItem).Value.ToString) Then
                        Me.clstTransactionAccounts.SetItemChecked(i, True)
                    End If
                Next

                sTArr = Nothing
                ' Posting codes use the same pipe-separated ID format and whole-piece matching as
                ' the accounts above.
                sTArr = .VRPostingCodes.Split("|")
                For i As Integer = 0 To Me.clstPostingCodes.Items.Count - 1
                    If sTArr.Contains(DirectCast(Me.clstPostingCodes.Items(i), Common_Objects.ListItem).Value.ToString) Then
                        Me.clstPostingCodes.SetItemChecked(i, True)
                    End If
                Next


            End If

            'Populate Compliance values
            Me.chkVRCompliance.Checked = .VRComplianceOpen
            ' Compliance details are restored only when VRComplianceOpen is set; otherwise the
            ' radios, cboStages and the day count keep what they had.
            If Me.chkVRCompliance.Checked Then
                'Stage
                Me.rStage.Checked = (.VRComplianceOption = Common_Objects.Client.VRComplianceOptions.StageOverride)

                'Open
                Me.rOpen.Checked = (.VRComplianceOption = Common_Objects.Client.VRComplianceOptions.OpenInDays)

                ' Both radios are set from the same option, so at most one is checked. If
                ' VRComplianceOption is neither value, neither the stage nor the day count is
                ' restored.
                If Me.rStage.Checked Then
                    For i As Integer = 0 To Me.cboStages.Items.Count - 1
                        If DirectCast(Me.cboStages.Items(i), Common_Objects.ListItem).Value = .VRStageID Then
                            Me.cboStages.SelectedIndex = i
                            Exit For
                        End If
                    Next
                ElseIf Me.rOpen.Checked Then
                    Me.nudComplianceDays.Value = .VRComplianceOpenDays
                End If
            End If

            mOverrideTemplateID = .OverrideTemplateID

            ' The panel's visibility follows the management company's EnableSendLetterOnClose
            ' setting. The checkbox and template ID below are loaded whether or not the panel is
            ' shown.
            pnlSendLetterViolationOnClose.Visible = Globals.gMgmtCO.EnableSendLetterOnClose
            mOnViolationCloseTemplateId = .OnViolationCloseTemplateId
            chkSendLetterOnViolationClose.Checked = .SendLetterOnViolationClose
            chkOverrideDefaultWOTemplate.Checked = .OverrideDefaultWOTemplate
            'Mobile
            LoadMobileForm(.ClientID)

            loadPortalSettings()

        End With

        'Set ReadOnly
        btnUseGlobalEmailSettings.Enabled = Not bReadOnly
        ' RecurseReadonlyControlsDX is given the form and btnCancel. Cancel is then relabelled
        ' Close and Save is hidden, so no save can be started from the form in this state.
        If bReadOnly Then
            Functions.RecurseReadonlyControlsDX(Me, btnCancel)
            cmnuPhoto.Enabled = False
            Me.btnCancel.Text = "Close"
            Me.btnSave.Visible = False
        End If

        ' Runs after the read-only step, so the architectural grids are filled after
        ' RecurseReadonlyControlsDX has already walked the form.
        LoadArchitecturalProcesses()
        pnlCFData.ForeColor = Label11.ForeColor

        bIsLoading = False

    End Sub


    ''' <summary>
    ''' Only ever sets bReadOnly to True. A user holding the "Manage Client Info" role property, or
    ''' an exception from the check, leaves the flag as it was.
    ''' </summary>
    Private Sub checkPermission()

        Try

            If Not gUsr.CheckRoleProperty("Manage Client Info") Then
                bReadOnly = True
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub


    Private Sub loadPortalSettings()

        Dim sErMsg As String = ""

        Try
            Dim cbViewablePeriodEnabled As Boolean
            ' Reads the single Portal_HideUnprintedViolations value of the current client's
            ' ClientDetails row; on a failed query the message is shown and the checkbox keeps its
            ' current state.
            Dim sSQL = "SELECT [Portal_HideUnprintedViolations] FROM [ClientDetails] WHERE ClientID = " & gCore.CurrentClient.ClientID

            If Not DT.SelectScalarObject(sSQL, cbViewablePeriodEnabled, "b", sErMsg) Then
                XtraMessageBox.Show(sErMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            cbPortalViolationsViewable.Checked = cbViewablePeriodEnabled
        Catch ex As Exception
            sErMsg = ex.ToString
            XtraMessageBox.Show(sErMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Writes the checkbox back as 1 or 0 to the same column loadPortalSettings reads, keyed by
    ''' ClientID. Failures are shown and end the method, which returns no result to its caller.
    ''' </summary>
    Private Sub savePortalSettings()

        Dim sErMsg As String = ""

        Try
            Dim cbValue = 0
            If cbPortalViolationsViewable.Checked Then
                cbValue = 1
            End If

            Dim sSQL = "UPDATE [ClientDetails] SET [Portal_HideUnprintedViolations] = " & cbValue & " WHERE ClientID = " & gCore.CurrentClient.ClientID

            If Not DT.ExecuteSQL(sSQL, sErMsg, Nothing) Then
                XtraMessageBox.Show(sErMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            sErMsg = ex.ToString
            XtraMessageBox.Show(sErMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Builds three lists for the current client from stored procedures, all sharing one DataSet
    ''' under the table names TA, PC and OV. They are transaction accounts, posting codes and the
    ''' compliance process's stages for cboStages.
    ''' </summary>
    Private Sub LoadVotingRightsCombos()
        Dim sErMsg As String = ""
        Dim ds As DataSet = New DataSet

        Dim COs As New ArrayList
        Dim oProc As New Common_Objects.NotificationProcess
        Dim sSQL As String = ""

        'Load Transaction Accounts
        Me.clstTransactionAccounts.Items.Clear()
        sSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        DT.SelectFill(sSQL, "TA", ds, sErMsg)

        ' Rows whose link is deleted or whose name is empty are skipped. Each kept account shows
        ' its name with TAcctID as Value, the value the VRTransAccounts IDs are matched against in
        ' LoadForm.
        For Each dr As DataRow In ds.Tables("TA").Rows
            'Load the Transaction Accounts
            If Not xNullFunctions.bNull(dr("LinkIsDeleted"), , True) And xNullFunctions.sNull(dr("TAcctName"), , True) <> "" Then
                Me.clstTransactionAccounts.Items.Add(New Common_Objects.ListItem(xNullFunctions.sNull(dr("TAcctName"), , True), xNullFunctions.iNull(dr("TAcctID"), , True)))
            End If
        Next dr

        'Load Posting Codes
        Me.clstPostingCodes.Items.Clear()
        sSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        DT.SelectFill(sSQL, "PC", ds, sErMsg)

        For Each dr As DataRow In ds.Tables("PC").Rows
            'Load the posting codes
            If xNullFunctions.iNull(dr("Type"), , True) = 0 Then
                Me.clstPostingCodes.Items.Add(New Common_Objects.ListItem(xNullFunctions.sNull(dr("PostingCode"), , True), xNullFunctions.iNull(dr("PostingCodeID"), , True)))
            End If
        Next dr

        'Load the stages used for Compliance
        COs.Clear()
        Me.cboStages.Items.Clear()

        ' A failed query shows the message and returns before cboStages is filled, leaving it
        ' empty.
        sSQL = "EXEC LoadClientStageOverrides " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        If Not DT.SelectFill(sSQL, "OV", ds, sErMsg) Then
            MsgBox(sErMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' Each override row becomes a ClientStageOverride for the current client, collected in COs
        ' so each process stage can be compared against it below.
        For Each dr As DataRow In ds.Tables("OV").Rows
            Dim o As New ClientStageOverride
            o.ClientID = gCore.CurrentClientFull.ClientID
            o.StageID = xNullFunctions.iNull(dr("StageID"), , True)
            o.FollowUpDays = xNullFunctions.iNull(dr("FollowUpDays"), , True)
            o.FineAmount = xNullFunctions.sNull(dr("FineAmount"), , True)
            o.AssessFine = xNullFunctions.bNull(dr("AssessFine"), , True)
            COs.Add(o)
        Next

        ' The stage list comes from the client's compliance process, identified by NPComplianceID,
        ' through LoadStages.
        oProc.ProcessID = gCore.CurrentClientFull.NPComplianceID
        oProc.ProcessName = gCore.CurrentClientFull.NPComplianceName
        oProc.LoadStages()
        For Each s As Common_Objects.NotificationStage In oProc.Stages
            Dim row As New DataGridViewRow
            Dim iDays As Integer = s.FollowUpDays
            Dim dFine As Decimal = s.FineAmount
            Dim bAss As Boolean = s.AssessFine
            Dim Fine As Decimal = s.FineAmount

            'Check overides for each stage
            For Each c As ClientStageOverride In COs
                If s.StageID = c.StageID Then
                    iDays = c.FollowUpDays
                    dFine = c.FineAmount
                    bAss = c.AssessFine
                    Exit For
                End If
            Next

            ' Each stage is listed under its TemplateName with StageID as Value, the value the
            ' client's VRStageID is matched to in LoadForm.
            Me.cboStages.Items.Add(New Common_Objects.ListItem(s.TemplateName, s.StageID))

        Next

    End Sub

    ''' <summary>
    ''' Loads the notification processes returned for argument 2 and the client's architectural
    ''' assignments into one DataSet. It then builds a ClientArchitectural for each process row,
    ''' with an ArchitecturalProcess attached, and adds it as a grid row.
    ''' </summary>
    Private Sub LoadArchitecturalProcesses()

        Dim ds As DataSet = New DataSet
        Dim sErMsg As String = ""
        Dim sSQL As String = ""

        'Load the possible processes available
        sSQL = "EXEC LoadNotificationProcesses 2"
        If Not DT.SelectFill(sSQL, "ArchitecturalProcesses", ds, sErMsg) Then
            MsgBox(sErMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        'Load the client's assignments
        sSQL = "EXEC [LoadArchitecturalClientAssignments] " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        If Not DT.SelectFill(sSQL, "ClientAssignments", ds, sErMsg) Then
            MsgBox(sErMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        For Each dr As DataRow In ds.Tables("ArchitecturalProcesses").Rows

            ' The whole DataSet, including the ClientAssignments table filled above, is handed to
            ' each ClientArchitectural along with its process row.
            Dim cArch As New ArcClasses.ClientArchitectural(gCore.CurrentClientFull.ClientID, dr, ds)
            Dim cProc As New ArcClasses.ArchitecturalProcess(dr, 0, gCore.CurrentClient.ClientID)
            cArch.ArcProcess = cProc

            Dim dg As New DJDataGridViewRow
            dg.CreateCells(dgArchProcesses, cArch.GetArchitecturalProcArray)
            ' Each grid row carries its ClientArchitectural object in Tag, so code reading the row
            ' can reach the object behind it.
            dg.Tag = cArch

        Next

        dgArchProcesses.SetProperties()

        ' Fee types load only when both architectural queries succeed, since either failure
        ' returns before this call.
        LoadArcFeeTypes()

    End Sub

    ''' <summary>
    ''' Clears the fee grid, then adds one row per fee type, built from its row, the client ID and
    ''' the client's configuration table. Configured types get normal system colours and True in
    ''' column 1. Unconfigured ones are drawn red (firebrick when selected) with False in column 1.
    ''' </summary>
    Private Sub LoadArcFeeTypes()

        Dim ds As DataSet = New DataSet, sErMsg As String = "", sSQL As String = ""


        'Clear the Fee Type DataGrid
        dgArchFeeTypes.ClearDG()

        'Load the possible fee types
        sSQL = "EXEC LoadArchitecturalFeeTypes"
        If Not DT.SelectFill(sSQL, "ArchitecturalFeeTypes", ds, sErMsg) Then
            MsgBox(sErMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        'Load the client's fee type configurations
        sSQL = "EXEC [LoadArchitecturalClientFeeTypeSettings] " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        If Not DT.SelectFill(sSQL, "ArchitecturalFeeTypeConfig", ds, sErMsg) Then
            MsgBox(sErMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        For Each dr As DataRow In ds.Tables("ArchitecturalFeeTypes").Rows

            'Create the Fee Type 
            Dim t As New ClientArchitecturalFeeType(dr, gCore.CurrentClientFull.ClientID, ds.Tables("ArchitecturalFeeTypeConfig"))
            Dim dg As New DJDataGridViewRow
            dg.CreateCells(dgArchFeeTypes, t.GetDgrArray)
            dg.Tag = t

            If t.IsConfigured Then
                dg.DefaultCellStyle.ForeColor = SystemColors.WindowText
                dg.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
                dgArchFeeTypes.SetCellValue(dg, 1, True)
            Else
                dg.DefaultCellStyle.ForeColor = Color.Red
                dg.DefaultCellStyle.SelectionForeColor = Color.Firebrick
                dgArchFeeTypes.SetCellValue(dg, 1, False)
            End If

        Next

        dgArchFeeTypes.SetProperties()

    End Sub


    ''' <summary>
    ''' Downloads the ClientLogo column of the client's ClientDetails row. With no data, the picture
    ''' box keeps its current image and size; otherwise it is resized to the image's pixel size.
    ''' </summary>
    Private Sub LoadLogo()

        Try
            Dim bData() As Byte = Nothing, sErrMsg As String = ""

            DT.DownloadObject(bData, "ClientDetails", "ClientID", "ClientLogo", gCore.CurrentClientFull.ClientID, sErrMsg)

            'if data found
            If Not bData Is Nothing Then

                'create memory stream
                Dim ms As New System.IO.MemoryStream
                ms.Write(bData, 0, bData.Length)
                ' Rewinds to the start so the Bitmap constructor reads the bytes just written.
                ms.Position = 0
                Dim bm As System.Drawing.Bitmap
                Using src As New System.Drawing.Bitmap(ms)
                    ' Copying into a new Bitmap before the source is disposed leaves an image that
                    ' no longer depends on the stream, which is closed just after.
                    bm = New System.Drawing.Bitmap(src)
                End Using

                ms.Flush()
                ms.Close()
                ms.Dispose()

                'Set background image to the bitmap and resize the pictureBox appropriately
                pbClientLogo.BackgroundImage = bm
                pbClientLogo.Size = New Size(bm.Width, bm.Height)

            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Load Logo")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Calls GetClientHeaderLogo with the client ID and the ClientHeader object type as integer
    ''' parameters and uses only the first row. A HeaderLogo built from that row is stored in
    ''' pbHeader.Tag, its bitmap is shown if present, and ShowOnReports is copied. With no rows, the
    ''' picture and checkbox are unchanged.
    ''' </summary>
    Private Sub LoadHeaderLogo()

        Try
            Dim iClientID As Integer = gCore.CurrentClientFull.ClientID
            Dim iRefType As AlmeVo.Enums.ObjectTypes = Enums.ObjectTypes.ClientHeader
            Dim sErMsg As String = "", sSPName As String = ""

            Dim ds As DataSet = New DataSet
            Dim dr As DataRow = Nothing

            ' The ArrayList is turned into a typed OleDbParameter array, the form ExecuteSPFill
            ' takes.
            Dim params() As OleDb.OleDbParameter = New ArrayList From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID"),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefType, "@RefType")}.ToArray(GetType(OleDb.OleDbParameter))

            'Load headerLogo
            sSPName = "[GetClientHeaderLogo]"

            If Not DT.ExecuteSPFill(sSPName, params, "header", ds, sErMsg) Then
                MsgBox(sErMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            'Only one logo
            For Each dr In ds.Tables("header").Rows

                Dim hlogo = New CommonClasses.HeaderLogo(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dr)

                'Set background image to the bitmap and resize the pictureBox appropriately
                Me.pbHeader.Tag = hlogo
                If hlogo.HasBitmap Then
                    Me.pbHeader.BackgroundImage = hlogo.BMap
                End If

                chkShowOnReports.Checked = hlogo.ShowOnReports

                Exit For

            Next
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Load Header Logo")
            Exit Sub
        End Try

    End Sub

#End Region


    Private Sub LoadStatementLayouts()

        Dim dx As DataSet = New DataSet, sErMsg As String = ""
        Dim defaultEntry As Common_Objects.ListItem = New Common_Objects.ListItem

    End Sub

    ''' <summary>
    ''' Returns True for any input and leaves erMsg unchanged.
    ''' </summary>
    Private Function ValidateForm(ByRef erMsg As String) As Boolean
        Return True
    End Function

End Class
