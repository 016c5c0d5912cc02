' Responds to clicks in the grid of reports chosen for a group. A Landscape cell toggles a
' report's page orientation, and a Configure cell opens the options dialog that fits the report's
' type. Each grid row carries a wrapper object in its Tag, and the wrapper's own Tag is the
' ChildReportGroup whose ReportParams list holds every stored option for that report. A configure
' branch reads that list into locals, passes them to a dialog, then rebuilds the list from the
' dialog's properties and persists it through SaveReportParams with the form's mClientID. Two
' branches query the database through DT before deciding what to save, and most paths end by
' ticking the row's Configured cell.
Imports CaliberData.DataCore
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.XtraTreeList.Columns
Imports AlmeVo
Imports SharedObjects
Imports ToolTips
Partial Public Class frmManageReportGroups
    Inherits DevExpress.XtraEditors.XtraForm

    'this handles the landscape/portrait and the configuration of the selected reports docked to the right of the grid
    Private Sub dgSelectedReports_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSelectedReports.CellClick
        ' One error buffer is shared by whichever save runs in this click. Each configure branch
        ' shows it right after its own save.
        Dim sError As String = ""
        ' Header clicks arrive with RowIndex -1 and fall through both branches.
        If e.ColumnIndex = Me.colLandscape.Index And e.RowIndex > -1 Then
            ' c is filled from the row Tag just below. Both accepted Tag types keep the
            ' ChildReportGroup one level down, in the wrapper's own Tag property, so the group is
            ' always reached through two casts rather than one.
            Dim c As ChildReportGroup = Nothing
            ' Every row Tag must be one of these two types. Otherwise c stays Nothing and the
            ' toggle below fails.
            If TypeOf Me.dgSelectedReports.Rows(e.RowIndex).Tag Is ComboObj Then
                ' The outer CType unwraps the ComboObj and the inner one reads that wrapper's Tag
                ' as a ChildReportGroup. If the inner Tag holds some other type, the inner CType
                ' throws InvalidCastException. If the inner Tag is Nothing, the result is Nothing,
                ' which the toggle on the next statement cannot use either.
                c = CType(CType(Me.dgSelectedReports.Rows(e.RowIndex).Tag, ComboObj).Tag, ChildReportGroup)
            ElseIf TypeOf Me.dgSelectedReports.Rows(e.RowIndex).Tag Is ReportComboObj Then
                ' This test runs only when the ComboObj test failed. TypeOf also matches derived
                ' types, so a Tag whose class derives from ComboObj is taken by the first branch
                ' and never reaches this one. Both branches end with the same group in c, so the
                ' order does not change the result.
                c = CType(CType(Me.dgSelectedReports.Rows(e.RowIndex).Tag, ReportComboObj).Tag, ChildReportGroup)
            End If
            ' The flag is flipped on the in-memory group before saving, so a second click flips it
            ' back.
            c.Landscape = Not c.Landscape
            ' The landscape path never touches the Configured cell. Only the configure branch sets
            ' it.
            If Not c.SaveReportParams(mClientID, sError) Then
                ' On a failed save the flag is flipped back, so the in-memory group again matches
                ' the stored setting. For example, a group at False becomes True, the save fails,
                ' and it returns to False before the message appears. The next click then tries
                ' True again instead of silently moving to False.
                c.Landscape = Not c.Landscape
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
            End If
        ElseIf e.ColumnIndex = Me.colConfigure.Index And e.RowIndex > -1 Then

            ' The configure path casts the row Tag straight to ReportComboObj. A row tagged with a
            ' plain ComboObj throws InvalidCastException here, while the landscape path above
            ' accepts either type. Any row that can reach the Configure column must carry a
            ' ReportComboObj.
            Dim rco As ReportComboObj = CType(Me.dgSelectedReports.Rows(e.RowIndex).Tag, ReportComboObj)
            ' r is the group reached through the row's wrapper. Every Clear and Add in the
            ' branches below therefore works on the list the grid row keeps. Those edits remain in
            ' that list when SaveReportParams returns False, because no branch restores the
            ' earlier contents after a failed save.
            Dim r As ChildReportGroup = CType(rco.Tag, ChildReportGroup)
            ' Almost every branch has the same shape. It reads the stored params into locals,
            ' which keep their defaults when a param type is absent. It then shows the options
            ' dialog seeded with those locals. Only after OK does it clear ReportParams, rebuild
            ' the full list and save. After the Select the row's Configured cell is set to True.
            ' Branches that Exit Sub or Return never reach that line. Branches that only wrap the
            ' save in If ... = OK, branches with no dialog, and report types with no Case here all
            ' still reach it, so the row is marked configured even when nothing was saved.
            Select Case rco.ReportType
                ' Cases are matched against rco.ReportType, the type carried by the row's wrapper,
                ' not against anything on the ChildReportGroup. A report type not listed in any
                ' Case falls straight through to the Configured assignment after the Select.
                Case Enums.ReportTypes.BankStatementsPDF
                    ' Stays an empty string when the group has no BankStatements param, and that
                    ' is then the stored selection the dialog receives in its fourth argument.
                    Dim sBankAccounts As String = ""
                    ' If several BankStatements params are stored, the last one read wins.
                    For Each param As ReportParam In r.ReportParams
                        If param.ParamType = ReportParam.ParamTypes.BankStatements Then
                            sBankAccounts = AlmeVo.sNull(param.ParamValue)
                        End If
                    Next
                    ' The empty trailing slots leave the dialog's optional parameters at their
                    ' declared defaults.
                    Dim fBAO As New frmBankAccountOptions(Me.mClientID, True, False, sBankAccounts, , , )
                    ' Here the account selection is read back from StatementAccounts. The two
                    ' reconciliation branches pass False and True where this call passes True and
                    ' False, and they read ReconAccounts instead. Keep the flag pair and the
                    ' property that is read back matched when changing either one, or the saved
                    ' value will come from a property the dialog did not fill for this mode.
                    If fBAO.ShowDialog = DialogResult.OK Then
                        ' rp is created before the Clear and added after it. After OK the list
                        ' therefore holds exactly one param, the BankStatements entry carrying the
                        ' dialog's accounts, whatever other params were stored before.
                        Dim rp As New ReportParam
                        ' Clearing only after OK leaves the stored params intact on cancel. The
                        ' list is emptied rather than edited so the save replaces the whole set,
                        ' which means every value this report needs must be re-added below.
                        r.ReportParams.Clear()
                        ' Each ReportParam built in this handler gets the same four fields:
                        ' ClientID from the form, the ParamType naming the option, the value taken
                        ' from the dialog, and the group's ReportID. The ClientID matches the one
                        ' passed to SaveReportParams, and ReportID ties the param to this report.
                        ' A new param that skips either ID field is built differently from every
                        ' other param in this handler.
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.BankStatements
                        rp.ParamValue = fBAO.StatementAccounts
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)

                        ' A failed save shows sError but does not stop the row from being marked
                        ' configured after the Select.
                        If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                    End If
                ' The read, dialog and write here match the BankReconByDate branch below. Both
                ' store ReconReports plus BankReconciliationIncludeAttachments, so changes usually
                ' belong in both.
                Case Enums.ReportTypes.BankReconciliationReport
                    ' Both locals keep their defaults, no accounts and attachments off, when the
                    ' matching param type is missing from the stored list. A report never
                    ' configured therefore opens the dialog with nothing selected and attachments
                    ' off.
                    Dim sBankAccounts As String = ""
                    Dim includeAttachments As Boolean = False

                    ' One pass reads both param types. When a type occurs more than once, each
                    ' later entry overwrites the local, so the last stored value is the one the
                    ' dialog sees. Param types this report does not use are skipped without error.
                    For Each param As ReportParam In r.ReportParams
                        If param.ParamType = ReportParam.ParamTypes.ReconReports Then
                            sBankAccounts = AlmeVo.sNull(param.ParamValue)
                        ElseIf param.ParamType = ReportParam.ParamTypes.BankReconciliationIncludeAttachments Then
                            includeAttachments = AlmeVo.bNull(param.ParamValue)
                        End If
                    Next
                    ' The fourth slot is skipped here and the fifth carries the stored accounts.
                    ' The BankStatementsPDF branch fills the fourth instead.
                    Dim fBAO As New frmBankAccountOptions(Me.mClientID, False, True, , sBankAccounts, True, includeAttachments)
                    ' After OK the saved list holds two params, the account selection followed by
                    ' the attachments flag. The read loop above finds each by type, so it does not
                    ' depend on that order.
                    If fBAO.ShowDialog = DialogResult.OK Then
                        Dim rp As New ReportParam
                        r.ReportParams.Clear()
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.ReconReports
                        rp.ParamValue = fBAO.ReconAccounts
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                        ' rp is pointed at a new object before the second param is filled. Reusing
                        ' the one already added would overwrite that list entry instead of adding
                        ' a second.
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.BankReconciliationIncludeAttachments
                        ' The dialog's IncludeAttachments is stored as returned, and the read loop
                        ' turns it back with bNull. A report saved with attachments on therefore
                        ' reopens with the dialog's seventh argument set from that stored value.
                        rp.ParamValue = fBAO.IncludeAttachments
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)

                        If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                    End If
                Case Enums.ReportTypes.BankReconByDate
                    Dim sBankAccounts As String = ""
                    Dim includeAttachments As Boolean = False
                    For Each param As ReportParam In r.ReportParams
                        If param.ParamType = ReportParam.ParamTypes.ReconReports Then
                            sBankAccounts = AlmeVo.sNull(param.ParamValue)
                        ElseIf param.ParamType = ReportParam.ParamTypes.BankReconciliationIncludeAttachments Then
                            includeAttachments = AlmeVo.bNull(param.ParamValue)
                        End If
                    Next
                    ' The sixth argument is True and the seventh carries the stored attachments
                    ' flag. The BankStatementsPDF call leaves both of those slots empty, so its
                    ' dialog falls back to the declared defaults for them and never receives a
                    ' stored attachments value.
                    Dim fBAO As New frmBankAccountOptions(Me.mClientID, False, True, , sBankAccounts, True, includeAttachments)
                    If fBAO.ShowDialog = DialogResult.OK Then
                        Dim rp As New ReportParam
                        r.ReportParams.Clear()
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.ReconReports
                        rp.ParamValue = fBAO.ReconAccounts
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.BankReconciliationIncludeAttachments
                        rp.ParamValue = fBAO.IncludeAttachments
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)

                        If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                    End If
                ' Both AP unique ID report types share this option and store it under the same
                ' param type.
                Case Enums.ReportTypes.ApUniqueID, Enums.ReportTypes.APUniqueID2
                    ' False is the default, so an AP unique ID report that was never configured
                    ' opens its dialog with the unique client ID format turned off.
                    Dim useUniqueClientIDFormat As Boolean = False
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ApUseUniqueClientIdFormat Then
                            useUniqueClientIDFormat = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' The stored flag goes in through the constructor, not a property. The chosen
                    ' value comes back through UseUniqueClientIdFormat once the dialog closes, and
                    ' that property is what the single saved param takes.
                    Dim frm As New Common_Objects.frmVeltalixOptions(useUniqueClientIDFormat)
                    ' Return here behaves like the Exit Sub used elsewhere: the stored params stay
                    ' as they were and the row is not marked configured.
                    If frm.ShowDialog = DialogResult.Cancel Then Return

                    ' Only a Cancel result returns above. Any other DialogResult value, not just
                    ' OK, reaches this Clear and saves the dialog's current value. A dialog that
                    ' can close with some other result will therefore still overwrite the stored
                    ' setting.
                    r.ReportParams.Clear()
                    Dim apParam As New ReportParam
                    apParam.ClientID = mClientID
                    apParam.ParamType = ReportParam.ParamTypes.ApUseUniqueClientIdFormat
                    apParam.ParamValue = frm.UseUniqueClientIdFormat
                    apParam.ReportID = r.ReportID
                    r.ReportParams.Add(apParam)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)

                Case Enums.ReportTypes.IncomeStatement
                    ' Defaults to False, the value the dialog gets for a report whose list has no
                    ' ByCostCenter param.
                    Dim byCostCenter As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            byCostCenter = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' frmReportOptionsCC with a single True argument is also used by
                    ' CashFlowByCostCenter, BalanceSheetByCostCenter, ViolationsList and
                    ' ViolationsCount. Each of those sets BYCostCenter after construction and
                    ' saves one ByCostCenter param. A change to how this dialog exposes its flag
                    ' therefore touches five branches, not one.
                    Dim fIS As New Common_Objects.frmReportOptionsCC(True)
                    ' The stored flag is assigned after construction, so the dialog opens on the
                    ' saved choice.
                    fIS.BYCostCenter = byCostCenter

                    If fIS.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                    ' The value passes through bNull both here and in the read loop above. The
                    ' same conversion is applied in each direction, so a saved choice reopens as
                    ' the same choice.
                    rp1.ParamValue = AlmeVo.bNull(fIS.BYCostCenter)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)

                ' Only the cost center ID is written for this report.
                ' IncomeStatementSingleCostCenFin writes both ID and name.
                Case Enums.ReportTypes.IncomeStatementSingleCostCenter
                    Dim selectedCostCenterID As Integer = 0
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenterID = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next
                    ' The dialog is built from only the client ID and True. The single param saved
                    ' afterwards is the CostCenterID that the dialog returns through
                    ' SelectedCostCenterID, converted with iNull, so what is stored always comes
                    ' from the dialog's final selection.
                    Dim frm As New Common_Objects.frmReportOptionsCCSingle(Me.mClientID, True)
                    If frm.ShowDialog = DialogResult.Cancel Then Exit Sub

                    r.ReportParams.Clear()
                    Dim rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = AlmeVo.iNull(frm.SelectedCostCenterID)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' The posting code list, the cost center flag and the summary flag all travel
                ' through one ReportParams list under separate param types.
                Case Enums.ReportTypes.AgingByPostingCode
                    ' Defaults for a report never configured: cost center breakdown off, no
                    ' posting codes selected, and the posting code summary off. Each one is
                    ' replaced only when its param type appears in the stored list.
                    Dim byCostCenter As Boolean = False
                    Dim selectedPostingCodes As New ArrayList
                    Dim showPostingCodeSummary As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            byCostCenter = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID Then
                            ' Posting codes are multi-valued: each selected code is its own
                            ' PostingCodeComboObjID param, and reading collects every one. For
                            ' example, stored codes 12 and 40 arrive as two params and become a
                            ' two-item list.
                            selectedPostingCodes.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            showPostingCodeSummary = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' The stored IDs go in as integers, but the dialog hands back ComboObj items
                    ' in SelectedPostingCodes. The ID of each item is what gets stored.
                    Dim fAPC As New Common_Objects.frmAgingbyPCOptions(Me.mClientID, True, selectedPostingCodes, True)
                    ' Both flags are assigned after construction. This replaces the dialog's own
                    ' initial values with the stored ones before it is shown, so the property
                    ' assignments have to stay between the New and the ShowDialog.
                    fAPC.ByCostCenter = byCostCenter
                    fAPC.ShowPostingCodeSummary = showPostingCodeSummary

                    If fAPC.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                    ' The saved order is ByCostCenter, then ShowPCSummary, then one
                    ' PostingCodeComboObjID per code. The read loop tests each param's type on its
                    ' own, so it accepts these in any order, and code that adds params here can
                    ' append them anywhere in the list.
                    rp1.ParamValue = AlmeVo.bNull(fAPC.ByCostCenter)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary
                    ' ShowPostingCodeSummary is stored without bNull, while ByCostCenter above
                    ' passes through it. The read loop applies bNull to both, so each is converted
                    ' the same way when the dialog is seeded again.
                    rp1.ParamValue = fAPC.ShowPostingCodeSummary
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    ' One param per selected code follows the two flags. Choosing three codes
                    ' saves five params in total.
                    For Each postingCode As ComboObj In fAPC.SelectedPostingCodes
                        ' The For Each variable is typed ComboObj, so every item in
                        ' SelectedPostingCodes must be one, or the loop throws when it reaches the
                        ' item. Only the item's ID is stored, and that ID is the value the read
                        ' loop turns back into an integer with iNull.
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID
                        rp1.ParamValue = postingCode.ID
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    Next

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' This branch writes ShowPCSummary, the posting codes, CostCenterID and
                ' CostCenterName. No ByCostCenter param survives a save here, because it is not
                ' rewritten after the Clear.
                Case Enums.ReportTypes.AgingByPostingCodeSingleCostCenter ' 155
                    ' Only the posting code list and the summary flag seed this dialog. The cost
                    ' center written later is taken entirely from the dialog's result.
                    Dim selectedPostingCodes As New ArrayList
                    Dim showPostingCodeSummary As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            Dim tempByCC = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID Then
                            selectedPostingCodes.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            showPostingCodeSummary = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next

                    ' The dialog gets the client ID, True and the stored codes, and the summary
                    ' flag is set afterwards as a property. Unlike frmAgingbyPCOptions in
                    ' AgingByPostingCode, no trailing flag is passed. The cost center ID and name
                    ' saved below both come from SelectedCostCenterID and SelectedCostCenterName.
                    Dim fAPC As New Common_Objects.frmAgingbyPCOptionsSingleCC(Me.mClientID, True, selectedPostingCodes)
                    fAPC.ShowPostingCodeSummary = showPostingCodeSummary

                    If fAPC.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    ' ShowPCSummary is written first, then the posting codes, then CostCenterID
                    ' and CostCenterName. Two selected codes therefore save five params: the flag,
                    ' two codes, the ID and the name. With no codes selected the list still holds
                    ' three params.
                    rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary
                    rp1.ParamValue = fAPC.ShowPostingCodeSummary
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    For Each postingCode As ComboObj In fAPC.SelectedPostingCodes
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID
                        rp1.ParamValue = postingCode.ID
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    Next
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = fAPC.SelectedCostCenterID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterName
                    rp1.ParamValue = fAPC.SelectedCostCenterName
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.ACHPaymentPlan
                    'handle params
                    Dim activePlans As Boolean = True
                    ' When no ACH params are stored, the dialog receives True in its first four
                    ' positions and False in the fifth, because onetimeCreated is the only local
                    ' that starts False.
                    Dim inactivePlans As Boolean = True
                    Dim manualCreated As Boolean = True
                    Dim recurringCreated As Boolean = True
                    Dim onetimeCreated As Boolean = False
                    ' The dialog takes recurring, manual, one-time, active and inactive in that
                    ' order, so each local holds the param that its position in the call needs.
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ACHReportActive Then
                            recurringCreated = AlmeVo.bNull(rp.ParamValue)
                        End If
                        If rp.ParamType = ReportParam.ParamTypes.ACHReportInactive Then
                            onetimeCreated = AlmeVo.bNull(rp.ParamValue)
                        End If
                        If rp.ParamType = ReportParam.ParamTypes.ACHReportManual Then
                            inactivePlans = AlmeVo.bNull(rp.ParamValue)
                        End If
                        If rp.ParamType = ReportParam.ParamTypes.ACHReportOneTime Then
                            manualCreated = AlmeVo.bNull(rp.ParamValue)
                        End If
                        If rp.ParamType = ReportParam.ParamTypes.ACHReportRecurring Then
                            activePlans = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next

                    ' The five locals are passed by position. Reordering them here changes which
                    ' stored param reaches which dialog slot, so this call and the read loop above
                    ' must be changed together.
                    Dim fBAO As New Common_Objects.frmSelectACHPaymentPlanReportOptions(activePlans, inactivePlans, manualCreated, recurringCreated, onetimeCreated)
                    If fBAO.ShowDialog = DialogResult.Cancel Then Exit Sub

                    Dim rp1 As ReportParam
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    ' The dialog's Active, Inactive, Manual, OneTime and Recurring properties are
                    ' written under the param types of the same names, one each, five params in
                    ' all. Every save writes all five, so a later read finds each type present.
                    rp1.ParamType = ReportParam.ParamTypes.ACHReportActive
                    rp1.ParamValue = fBAO.Active
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ACHReportInactive
                    rp1.ParamValue = fBAO.Inactive
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ACHReportManual
                    rp1.ParamValue = fBAO.Manual
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ACHReportOneTime
                    rp1.ParamValue = fBAO.OneTime
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ACHReportRecurring
                    rp1.ParamValue = fBAO.Recurring
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.BalanceSheet
                    Dim rp1 As ReportParam
                    'handle params
                    Dim byCostCenter As Boolean = False
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            byCostCenter = AlmeVo.bNull(rp1.ParamValue)
                        End If
                    Next
                Case Enums.ReportTypes.BalanceSheetSingleCostCenter
                    Dim costCenterString As String
                    'handle params
                    Dim byCostCenter As Boolean = False
                    Dim selectedCostCenterID As Integer = 0
                    Dim rp1 As ReportParam
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            byCostCenter = AlmeVo.bNull(rp1.ParamValue)
                        End If
                        If rp1.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenterID = AlmeVo.iNull(rp1.ParamValue)
                        End If
                        If rp1.ParamType = ReportParam.ParamTypes.CostCenterName Then
                            costCenterString = AlmeVo.sNull(rp1.ParamValue)
                        End If

                    Next
                Case Enums.ReportTypes.CheckRegister
                    Dim rp1 As ReportParam

                    'handle params
                    Dim includeAttachments As Boolean = False
                    ' Defaults for a report never configured: no accounts, the flag kept under
                    ' ShowCount off, and the summary off.
                    Dim includeSummary As Boolean = False

                    Dim selectedTAccts As New ArrayList
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.TAcctID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp1.ParamValue))
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.ShowCount Then
                            ' In this branch the ShowCount param carries the flag passed as the
                            ' dialog's third argument, and it is written back from
                            ' fARAO.ShowCount.
                            includeAttachments = AlmeVo.bNull(rp1.ParamValue)
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            includeSummary = AlmeVo.bNull(rp1.ParamValue)
                        End If
                    Next
                    ' With no stored TAcctID params, the dialog receives Nothing rather than an
                    ' empty list. Most multi-select branches in this handler follow the same
                    ' convention.
                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' After the client ID and the account list come the stored ShowCount flag,
                    ' then True and False. CheckRegisterSingleTransactionCategory passes exactly
                    ' the same five values, so the two reports open the same dialog in the same
                    ' mode.
                    Dim fARAO As New Common_Objects.frmArAgingTAcctOptions(Me.mClientID, selectedTAccts, includeAttachments, True, False)
                    ' ShowPostingCodeSummary is set after construction, so the summary choice is
                    ' restored from the stored ShowPCSummary param.
                    fARAO.ShowPostingCodeSummary = includeSummary
                    If fARAO.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()

                    ' TAcctIDs can come back as Nothing. In that case no TAcctID params are
                    ' written and only the two flags are saved.
                    If fARAO.TAcctIDs IsNot Nothing Then
                        ' id is typed Integer, so each element of TAcctIDs is converted to Integer
                        ' as the loop assigns it. An element that cannot be converted throws at
                        ' that point, after the Clear has already emptied the list.
                        Dim id As Integer
                        For Each id In fARAO.TAcctIDs
                            rp1 = New ReportParam
                            rp1.ClientID = mClientID
                            rp1.ParamType = ReportParam.ParamTypes.TAcctID
                            rp1.ParamValue = id
                            rp1.ReportID = r.ReportID
                            r.ReportParams.Add(rp1)
                        Next
                    End If
                    ' The two flags are appended after the account IDs. Two selected accounts
                    ' therefore save four params: two TAcctID entries, then ShowCount and
                    ' ShowPCSummary. With TAcctIDs Nothing only the two flags remain.
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowCount
                    rp1.ParamValue = fARAO.ShowCount
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary
                    rp1.ParamValue = fARAO.ShowPostingCodeSummary
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' This branch uses the same dialog and flags as CheckRegister. It also writes the
                ' cost center chosen in the dialog, as an ID and a name.
                Case Enums.ReportTypes.CheckRegisterSingleTransactionCategory
                    ' rp1 is used first as the read loop variable and then as the builder for
                    ' every new param below. Each New ReportParam gives it a fresh object before
                    ' it is filled, so no list entry is overwritten.
                    Dim rp1 As ReportParam

                    'handle params
                    Dim includeAttachments As Boolean = False
                    Dim includeSummary As Boolean = False

                    Dim selectedTAccts As New ArrayList
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.TAcctID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp1.ParamValue))
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.ShowCount Then
                            includeAttachments = AlmeVo.bNull(rp1.ParamValue)
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            includeSummary = AlmeVo.bNull(rp1.ParamValue)
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            Dim selectedCostCenterID As Integer = AlmeVo.iNull(rp1.ParamValue)
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.CostCenterName Then
                            Dim sName As String = AlmeVo.sNull(rp1.ParamValue)
                        End If
                    Next
                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' Same constructor arguments and summary property as CheckRegister, so the
                    ' dialog opens the same way for both reports. Only the extra cost center pair
                    ' written at the end distinguishes what this branch saves.
                    Dim fARAO As New Common_Objects.frmArAgingTAcctOptions(Me.mClientID, selectedTAccts, includeAttachments, True, False)
                    fARAO.ShowPostingCodeSummary = includeSummary
                    If fARAO.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()

                    If fARAO.TAcctIDs IsNot Nothing Then
                        Dim id As Integer
                        For Each id In fARAO.TAcctIDs
                            rp1 = New ReportParam
                            rp1.ClientID = mClientID
                            rp1.ParamType = ReportParam.ParamTypes.TAcctID
                            rp1.ParamValue = id
                            rp1.ReportID = r.ReportID
                            r.ReportParams.Add(rp1)
                        Next
                    End If
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowCount
                    rp1.ParamValue = fARAO.ShowCount
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowPCSummary
                    rp1.ParamValue = fARAO.ShowPostingCodeSummary
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    ' The cost center pair is appended after the account IDs and the two flags.
                    ' With one account selected the list holds five params: TAcctID, ShowCount,
                    ' ShowPCSummary, CostCenterID and CostCenterName. Both cost center values are
                    ' read from the dialog at save time.
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = fARAO.SelectedCostCenterID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterName
                    rp1.ParamValue = fARAO.SelectedCostCenterName
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.AgingByStreet
                    Dim selectedPostingCodes As New ArrayList
                    Dim showPostingCodeSummary As Boolean = False
                    ' rp is declared once, outside the loops, so the read loop and the write
                    ' statements below share a single variable. Each write starts with New
                    ' ReportParam, which keeps the added entries separate.
                    Dim rp As ReportParam
                    'handle params
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID Then
                            selectedPostingCodes.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowPCSummary Then
                            showPostingCodeSummary = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' Here an empty posting code selection becomes Nothing before the dialog
                    ' opens. The AgingByPostingCode branch passes the empty list instead.
                    If selectedPostingCodes.Count = 0 Then selectedPostingCodes = Nothing
                    ' The last argument is False here and True in AgingByPostingCode. ByCostCenter
                    ' is neither read nor written for this report.
                    Dim fAPC As New Common_Objects.frmAgingbyPCOptions(Me.mClientID, True, selectedPostingCodes, False)
                    ' The summary flag is assigned after construction, so the stored value
                    ' replaces the dialog's initial one before it is shown.
                    fAPC.ShowPostingCodeSummary = showPostingCodeSummary
                    If fAPC.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' The list is captured from the dialog before the Clear. It must not be
                    ' Nothing, because For Each over Nothing throws, and each entry must be a
                    ' ComboObj to match the typed loop variable below. An empty list is fine and
                    ' saves only the summary flag.
                    Dim listPostingCodes As ArrayList = fAPC.SelectedPostingCodes

                    r.ReportParams.Clear()
                    For Each postingCode As ComboObj In listPostingCodes
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID
                        rp.ParamValue = postingCode.ID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    ' The summary flag is written after the codes, so three selected codes save
                    ' four params and no selection saves one.
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowPCSummary
                    rp.ParamValue = fAPC.ShowPostingCodeSummary
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' The variance type argument is left out, so only the condensed currency flag is
                ' restored and saved for this report. CondensedBudgetCombined below does the same.
                Case Enums.ReportTypes.CondensedBudget
                    ' False is what the dialog gets when no CondensedCurrencyFormat param is
                    ' stored for this report.
                    Dim condensedCurrencyFormat As Boolean = False
                    Dim rp1 As New ReportParam
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat Then
                            condensedCurrencyFormat = AlmeVo.bNull(rp1.ParamValue)
                        End If
                    Next
                    Dim fr As New Common_Objects.frmBCReportOptions(True, , True, condensedCurrencyFormat)
                    If fr.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat
                    rp1.ParamValue = fr.UseCondensedCurrencyFormatting
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.AccountsAndCostCenterSelection
                    'handle params
                    Dim selectedCostCenters As New ArrayList
                    ' With no stored AccountID the dialog receives 0. If several AccountID params
                    ' are stored, the last one read is the one passed to the constructor.
                    Dim selectedAccountID As Integer = 0
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccountID = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next
                    ' The stored cost center list is passed even when it is empty. This branch
                    ' does not swap an empty list for Nothing, so the dialog always receives an
                    ' ArrayList here.
                    Dim fAC As New Common_Objects.frmReportOptionsAccountAndCostCenters(mClientID, selectedAccountID, selectedCostCenters)
                    If fAC.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' The results replace the locals before the Clear, so the rebuilt params come
                    ' from the dialog and not from what was stored.
                    selectedCostCenters = fAC.SelectedCostCenterIDS
                    selectedAccountID = fAC.SelectedAccountID
                    r.ReportParams.Clear()
                    ' One CostCenterID param is written per selected cost center, then a single
                    ' AccountID. Cost centers 3 and 7 with account 15 save three params.
                    For Each costCenterID As Integer In selectedCostCenters
                        ' costCenterID is typed Integer, so every entry of SelectedCostCenterIDS
                        ' must convert to Integer. SelectedCostCenterIDS must also be a list and
                        ' not Nothing, since the loop walks it directly.
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = costCenterID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    ' The single AccountID param is written after every CostCenterID, so the saved
                    ' order puts cost centers first. With no cost centers selected the list holds
                    ' just this one param.
                    Dim rpAcct As New ReportParam
                    rpAcct.ClientID = mClientID
                    rpAcct.ParamType = ReportParam.ParamTypes.AccountID
                    rpAcct.ParamValue = selectedAccountID
                    rpAcct.ReportID = r.ReportID
                    r.ReportParams.Add(rpAcct)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' CashFlow and CashFlowEnhanced use identical code and the same CostCenterID param
                ' type, so a change to one usually belongs in both.
                Case Enums.ReportTypes.CashFlow
                    'handle params
                    Dim selectedCostCenters As New ArrayList
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        End If
                    Next
                    If selectedCostCenters.Count = 0 Then selectedCostCenters = Nothing
                    ' The client ID, True and the stored cost centers, or Nothing when none were
                    ' stored, seed the dialog. CashFlowEnhanced makes the identical call.
                    Dim fIS As New Common_Objects.frmIncomeStatementReportOptions(Me.mClientID, True, selectedCostCenters)
                    If fIS.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' SelectedCostCenters is read after OK and before the Clear. It has to be a
                    ' list, possibly empty, since For Each over Nothing throws, and its entries
                    ' must convert to Integer because the loop variable is typed. Two entries save
                    ' two CostCenterID params and nothing else.
                    Dim listCostCenters As ArrayList = fIS.SelectedCostCenters

                    r.ReportParams.Clear()
                    ' SelectedCostCenters is iterated as Integer IDs here, not as ComboObj items
                    ' as in the GL branches.
                    For Each costCenter As Integer In listCostCenters
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = costCenter
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CashFlowEnhanced
                    'handle params
                    Dim selectedCostCenters As New ArrayList
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        End If
                    Next
                    If selectedCostCenters.Count = 0 Then selectedCostCenters = Nothing
                    Dim fIS As New Common_Objects.frmIncomeStatementReportOptions(Me.mClientID, True, selectedCostCenters)
                    If fIS.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' Read before the Clear under the same conditions as CashFlow: the list must
                    ' not be Nothing and its entries must convert to Integer. The saved list holds
                    ' only CostCenterID params.
                    Dim listCostCenters As ArrayList = fIS.SelectedCostCenters

                    r.ReportParams.Clear()
                    For Each costCenter As Integer In listCostCenters
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = costCenter
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' This uses the same single ByCostCenter option and dialog as IncomeStatement.
                Case Enums.ReportTypes.CashFlowByCostCenter
                    Dim byCostCenter As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            byCostCenter = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    Dim fIS As New Common_Objects.frmReportOptionsCC(True)
                    fIS.BYCostCenter = byCostCenter
                    If fIS.ShowDialog = DialogResult.Cancel Then Exit Sub

                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                    ' As in IncomeStatement, bNull is applied when the flag is read and when it is
                    ' stored, and one ByCostCenter param is all that this report keeps after a
                    ' save.
                    rp1.ParamValue = AlmeVo.bNull(fIS.BYCostCenter)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' This uses the same single ByCostCenter option and dialog as IncomeStatement and
                ' CashFlowByCostCenter.
                Case Enums.ReportTypes.BalanceSheetByCostCenter
                    Dim byCostCenter As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            byCostCenter = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    Dim fIS As New Common_Objects.frmReportOptionsCC(True)
                    fIS.BYCostCenter = byCostCenter
                    If fIS.ShowDialog = DialogResult.Cancel Then Exit Sub

                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                    rp1.ParamValue = AlmeVo.bNull(fIS.BYCostCenter)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.IncomeStatementSingleCostCenFin
                    Dim selectedCostCenterID As Integer = 0
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenterID = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next
                    Dim fr As New Common_Objects.frmReportOptionsCCSingle(Me.mClientID, True)
                    If fr.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = AlmeVo.iNull(fr.SelectedCostCenterID)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    ' The display name is kept beside the ID as its own CostCenterName param.
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterName
                    rp1.ParamValue = fr.SelectedCostCenterName
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.BudgetComparisonCondensedFormat
                    Dim varianceType As BudgetComparisonReport.VarianceTypes = BudgetComparisonReport.VarianceTypes.Amount
                    Dim condensedCurrencyFormat As Boolean = False
                    Dim rp1 As New ReportParam
                    For Each rp1 In r.ReportParams
                        ' A Select Case on the param type replaces the If chains used elsewhere.
                        ' VarianceType and CondensedCurrencyFormat are the only types looked at,
                        ' and any other stored type is ignored.
                        Select Case rp1.ParamType
                            Case ReportParam.ParamTypes.VarianceType
                                ' VarianceType is read back through iNull and CType, so the stored
                                ' value must convert to the enum's integer. With no stored param
                                ' the local stays at Amount.
                                varianceType = CType(AlmeVo.iNull(rp1.ParamValue), BudgetComparisonReport.VarianceTypes)
                            Case ReportParam.ParamTypes.CondensedCurrencyFormat
                                condensedCurrencyFormat = AlmeVo.bNull(rp1.ParamValue)
                        End Select
                    Next
                    ' Both stored values seed this dialog, the variance type in the second slot
                    ' and the currency flag in the fourth. That is what separates this branch from
                    ' CondensedBudget and CondensedBudgetCombined, which leave the second slot
                    ' empty.
                    Dim fr As New Common_Objects.frmBCReportOptions(True, varianceType, True, condensedCurrencyFormat)
                    If fr.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' The dialog's value is cast to VarianceTypes before storing. The param then
                    ' holds the enum value that the read above expects.
                    Dim vt As BudgetComparisonReport.VarianceTypes = CType(fr.VarianceType, BudgetComparisonReport.VarianceTypes)
                    ' Two params are saved in order, VarianceType and then
                    ' CondensedCurrencyFormat. The read loop above finds each by type, so their
                    ' position in the list does not matter when the dialog is seeded again.
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.VarianceType
                    rp1.ParamValue = vt
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat
                    rp1.ParamValue = fr.UseCondensedCurrencyFormatting
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CondensedBudgetCombined
                    Dim condensedCurrencyFormat As Boolean = False
                    Dim rp1 As New ReportParam
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat Then
                            condensedCurrencyFormat = AlmeVo.bNull(rp1.ParamValue)
                        End If
                    Next
                    Dim fr As New Common_Objects.frmBCReportOptions(True, , True, condensedCurrencyFormat)
                    If fr.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat
                    rp1.ParamValue = fr.UseCondensedCurrencyFormatting
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' The reads, the dialog arguments and the two-param write match
                ' BudgetComparisonCondensedFormat. The dialog variable is named frBC here, but the
                ' steps and the stored param types are the same, so a change to one branch usually
                ' belongs in the other.
                Case Enums.ReportTypes.BudgetComparisonByPostingCode
                    Dim varianceType As BudgetComparisonReport.VarianceTypes = BudgetComparisonReport.VarianceTypes.Amount
                    Dim condensedCurrencyFormat As Boolean = False
                    Dim rp1 As New ReportParam
                    For Each rp1 In r.ReportParams
                        Select Case rp1.ParamType
                            Case ReportParam.ParamTypes.VarianceType
                                varianceType = CType(AlmeVo.iNull(rp1.ParamValue), BudgetComparisonReport.VarianceTypes)
                            Case ReportParam.ParamTypes.CondensedCurrencyFormat
                                condensedCurrencyFormat = AlmeVo.bNull(rp1.ParamValue)
                        End Select
                    Next
                    Dim frBC As New Common_Objects.frmBCReportOptions(True, varianceType, True, condensedCurrencyFormat)
                    If frBC.ShowDialog = DialogResult.Cancel Then Exit Sub
                    Dim vt As BudgetComparisonReport.VarianceTypes = CType(frBC.VarianceType, BudgetComparisonReport.VarianceTypes)
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.VarianceType
                    rp1.ParamValue = vt
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat
                    rp1.ParamValue = frBC.UseCondensedCurrencyFormatting
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    ' The save and message follow the same pattern as the other branches.
                    ' gBrandName is reached here through the AlmeVo import instead of by
                    ' qualification.
                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Case Enums.ReportTypes.ByCostCenterBudgetComparisonCondensedFormat
                    Dim rp1 As New ReportParam
                    Dim condensedCurrencyFormat As Boolean = False
                    Dim selectedCostCentersList As New ArrayList
                    For Each rp1 In r.ReportParams
                        Select Case rp1.ParamType
                            Case ReportParam.ParamTypes.CostCenterID
                                ' Duplicate stored cost center IDs are dropped before seeding the
                                ' dialog. For example, stored IDs 5, 5 and 8 give the list {5, 8}.
                                If Not selectedCostCentersList.Contains(AlmeVo.iNull(rp1.ParamValue)) Then
                                    selectedCostCentersList.Add(AlmeVo.iNull(rp1.ParamValue))
                                End If
                            Case ReportParam.ParamTypes.CondensedCurrencyFormat
                                condensedCurrencyFormat = AlmeVo.bNull(rp1.ParamValue)
                        End Select
                    Next
                    ' The deduplicated list goes first, then the client ID, True and the stored
                    ' currency flag. The argument order differs from frmBCReportOptions above,
                    ' which takes the currency flag last after True, an optional variance type and
                    ' True.
                    Dim fr As New Common_Objects.frmBCCCReportOptions(selectedCostCentersList, mClientID, True, condensedCurrencyFormat)
                    If fr.ShowDialog = DialogResult.Cancel Then Return
                    ' When SelectedCCIDs is Nothing, the stored params are left untouched and
                    ' nothing is saved. The row is still marked configured after the Select.
                    If fr.SelectedCCIDs IsNot Nothing Then
                        r.ReportParams.Clear()
                        ' Each SelectedCCIDs entry must convert to Integer for the typed loop
                        ' variable. For IDs 5 and 8 the rebuilt list holds two CostCenterID params
                        ' and then the currency flag, three in all. With an empty but non-Nothing
                        ' SelectedCCIDs, only the currency flag is saved.
                        For Each i As Integer In fr.SelectedCCIDs
                            rp1 = New ReportParam
                            rp1.ClientID = mClientID
                            rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                            ' Cost center IDs are stored as text here through sNull. The read
                            ' above turns them back into integers with iNull before the duplicate
                            ' check, so "5" and 5 compare equal after reading.
                            rp1.ParamValue = AlmeVo.sNull(i)
                            rp1.ReportID = r.ReportID
                            r.ReportParams.Add(rp1)
                        Next
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CondensedCurrencyFormat
                        rp1.ParamValue = fr.UseCondensedCurrencyFormatting
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)

                        If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                    End If
                Case Enums.ReportTypes.AgingByPostingCodeSingleCostCenFin
                    ' The name starts empty and the ID starts at 0 for a report with no stored
                    ' AccountID or AccountName.
                    Dim sName As String = ""
                    Dim selectedCostCenterID As Integer = 0
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        ' In this branch the local selectedCostCenterID holds the AccountID param,
                        ' and sName holds the AccountName param. Both are written back under the
                        ' same two account types.
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedCostCenterID = AlmeVo.iNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.AccountName Then
                            sName = AlmeVo.sNull(rp.ParamValue)
                        End If
                    Next
                    ' The dialog is built from the client ID and False only. The stored account
                    ' reaches it afterwards through SelectedAccountID, which is why that
                    ' assignment sits between the New and the ShowDialog.
                    Dim frm As New Common_Objects.frmReportOptionsWithAccountSelection(Me.mClientID, False)
                    ' Only a positive stored ID is pushed into the dialog. A 0, which is also what
                    ' a report with no stored AccountID yields, leaves the dialog on its own
                    ' default selection.
                    If selectedCostCenterID > 0 Then
                        frm.SelectedAccountID = selectedCostCenterID
                    End If
                    ' Unlike most branches there is no early exit here. A cancel skips the save
                    ' but still falls through to marking the row configured.
                    If frm.ShowDialog = DialogResult.OK Then
                        ' The locals are overwritten with the dialog's account ID and name, and
                        ' these two are the only params saved, AccountID first and AccountName
                        ' second.
                        selectedCostCenterID = frm.SelectedAccountID
                        sName = frm.SelectedAccountName
                        r.ReportParams.Clear()
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = selectedCostCenterID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountName
                        rp.ParamValue = sName
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)

                        If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                    End If
                Case Enums.ReportTypes.GLTransactionsByCostCenter
                    'handle params
                    Dim selectedCostCenters As New ArrayList
                    Dim selectedCostCenterNames As New ArrayList
                    Dim showCostCenters As Boolean = False
                    For Each rp As ReportParam In r.ReportParams
                        ' ID and name params are stored interleaved, one pair per cost center.
                        ' Reading collects IDs and names into separate lists, so they stay aligned
                        ' only by position.
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterName Then
                            selectedCostCenterNames.Add(AlmeVo.sNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            showCostCenters = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' This frmReportOptions constructor takes three True flags and the client ID.
                    ' ACHRegister, CostCenterListing and CostCenterDirectory call other
                    ' constructors of the same form with different arguments, so their property
                    ' sets are not interchangeable with this one.
                    Dim frm As New Common_Objects.frmReportOptions(True, True, True, Me.mClientID)
                    ' The stored IDs and the ByCostCenter flag are set as properties after
                    ' construction and before the dialog is shown.
                    frm.SelectedCostCenters = selectedCostCenters
                    frm.ShowCostCenters = showCostCenters
                    If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' SelectedCostCenterCBOs yields ComboObj items, while SelectedCostCenters was
                    ' given plain integers. Each item supplies the ID, and its Text supplies the
                    ' name saved right after it. The list must not be Nothing, because the loop
                    ' walks it directly.
                    Dim costCenters As ArrayList = frm.SelectedCostCenterCBOs
                    Dim fr As ComboObj
                    ' Two cost centers chosen give four params here, plus the ByCostCenter flag
                    ' after the loop: five in total.
                    For Each fr In costCenters
                        Dim rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp1.ParamValue = fr.ID
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CostCenterName
                        rp1.ParamValue = fr.Text
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)

                    Next
                    ' The ByCostCenter flag is written once, after all the ID and name pairs, so
                    ' with no cost centers chosen the saved list holds only this param.
                    Dim rp2 = New ReportParam
                    rp2.ClientID = mClientID
                    rp2.ParamType = ReportParam.ParamTypes.ByCostCenter
                    rp2.ParamValue = frm.ShowCostCenters
                    rp2.ReportID = r.ReportID
                    r.ReportParams.Add(rp2)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CheckRegisterByAccount
                    Dim rp1 As ReportParam
                    'handle params
                    Dim selectedTAccts As New ArrayList
                    ' All three flags default to False for a report never configured. Each is
                    ' replaced only by a stored param of its own CheckRegister type.
                    Dim includeApprovalHistory As Boolean = False
                    Dim includeApprovalSummary As Boolean = False
                    Dim includeCheckImages As Boolean = False
                    For Each rp1 In r.ReportParams
                        ' Account selections are stored under AccountID here even though the local
                        ' is named selectedTAccts. The attachment, summary and check image flags
                        ' each have their own CheckRegister param type.
                        If rp1.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp1.ParamValue))
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeAttachments Then
                            includeApprovalHistory = AlmeVo.bNull(rp1.ParamValue)
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeSummary Then
                            includeApprovalSummary = AlmeVo.bNull(rp1.ParamValue)
                        ElseIf rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeCheckImages Then
                            includeCheckImages = AlmeVo.bNull(rp1.ParamValue)
                        End If
                    Next
                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' The constructor takes the client ID, True, the stored accounts or Nothing,
                    ' and True. The three flags are set as properties afterwards so that the
                    ' stored values reach the dialog before it opens. The read-back uses
                    ' AccountIDS and AccountNames rather than a single list.
                    Dim fARAO As New Common_Objects.frmAPDistReportOptions(Me.mClientID, True, selectedTAccts, True)
                    fARAO.IncludeSummary = includeApprovalSummary
                    fARAO.IncludeAttachment = includeApprovalHistory
                    fARAO.IncludeCheckImages = includeCheckImages
                    If fARAO.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim i As Integer
                    ' AccountIDS and AccountNames are read with the same index i. AccountNames
                    ' must therefore hold at least as many entries as AccountIDS, and the name at
                    ' index i must belong to the ID at index i. Each ID param is immediately
                    ' followed by its name param.
                    For i = 0 To fARAO.AccountIDS.Count - 1
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.AccountID
                        ' IDs and names are stored as text through CStr. The read above converts
                        ' IDs back with iNull.
                        rp1.ParamValue = CStr(fARAO.AccountIDS(i))
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.AccountName
                        rp1.ParamValue = CStr(fARAO.AccountNames(i))
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    Next
                    ' The three flags follow the account pairs. Two selected accounts save seven
                    ' params: two ID and name pairs, then attachments, summary and check images.
                    ' With no accounts only the three flags are written.
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeAttachments
                    rp1.ParamValue = fARAO.IncludeAttachment
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeSummary
                    rp1.ParamValue = fARAO.IncludeSummary
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeCheckImages
                    rp1.ParamValue = fARAO.IncludeCheckImages
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.APAging
                    Dim rp1 As ReportParam
                    'handle params

                    Dim dateType As AlmeVo.Enums.APAgingDateType = AlmeVo.Enums.APAgingDateType.DueDate

                    For Each rp1 In r.ReportParams
                        ' With no stored APAgingDateType param, the dialog opens on DueDate.
                        If rp1.ParamType = ReportParam.ParamTypes.APAgingDateType Then dateType = CType(AlmeVo.iNull(rp1.ParamValue), AlmeVo.Enums.APAgingDateType)
                    Next

                    ' The constructor receives True, the stored date type and the client ID. Only
                    ' the date type comes from the stored params, so ByCostCenter,
                    ' PageBreakByCostCenter and CostCenters are saved as the dialog holds them
                    ' when it closes.
                    Dim fAP As New Common_Objects.frmAPAgingReportOptions(True, dateType, mClientID)

                    If fAP.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    'date type parameter
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.APAgingDateType
                    ' CStr on an enum gives its underlying integer as text. The read above can
                    ' then turn it back with iNull and CType into APAgingDateType.
                    rp1.ParamValue = CStr(fAP.DateType)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    'cost center breakdown
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                    ' Order of the saved list: date type, ByCostCenter, PageBreakByCostCenter,
                    ' then one ID and name pair per cost center. Every save writes the first three
                    ' even when no cost centers are chosen.
                    rp1.ParamValue = fAP.ByCostCenter
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    ' cost center page breaks
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.PageBreakByCostCenter
                    rp1.ParamValue = fAP.PageBreakByCostCenter
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    Dim i As Integer
                    'add selected cost centers for filtering 
                    For i = 0 To fAP.CostCenters.Count - 1
                        ' CostCenters is walked by index from 0 to Count - 1, and each item is
                        ' cast to ComboObj. Two cost centers add four params, giving seven in
                        ' total with the date type and the two flags. With none selected the loop
                        ' body never runs and three params are saved.
                        Dim oCombo As ComboObj = CType(fAP.CostCenters(i), ComboObj)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                        ' The ID is stored as text through CStr, and the name comes from the
                        ' item's Text on the following param.
                        rp1.ParamValue = CStr(oCombo.ID)
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CostCenterName
                        rp1.ParamValue = oCombo.Text
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    Next

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.HomeownerActivityReport
                    Dim rp1 As ReportParam
                    'handle params
                    Dim selectedTAccts As New ArrayList
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.TAcctID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp1.ParamValue))
                        End If
                    Next
                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' Three arguments: the client ID, the stored T-account list or Nothing, and
                    ' True. HomeownerActivityRepByCCAndCSC builds the dialog the same way and
                    ' saves the same kind of list.
                    Dim fHA As New Common_Objects.frmHomeownerActivityReportOpts(Me.mClientID, selectedTAccts, True)
                    If fHA.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' The dialog's SelectedTAccts replaces the local list, and the rebuild below
                    ' walks it. The saved list holds only TAcctID entries, one per item, so three
                    ' accounts save three params. The list must not be Nothing.
                    selectedTAccts = fHA.SelectedTAccts
                    r.ReportParams.Clear()

                    ' SelectedTAccts replaces the loaded list, and every entry must be an Integer
                    ' for this loop.
                    For Each id As Integer In selectedTAccts
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.TAcctID
                        rp1.ParamValue = id
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    Next
                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.HomeownerActivityReportEnhanced
                    'handle params
                    Dim selectedTAccts As New ArrayList
                    ' This local is declared without a value, so it is 0 when no CostCenterID
                    ' param is stored.
                    Dim selectedCostCenterID As Int32
                    ' Both types are tested in separate If blocks in one pass. That pass fills the
                    ' T-account list and keeps the last CostCenterID seen.
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.TAcctID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp.ParamValue))
                        End If
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenterID = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next

                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' The extra True argument is what separates this from HomeownerActivityReport.
                    ' This version also stores one CostCenterID taken from SelectedCostCenter.
                    Dim fHA As New Common_Objects.frmHomeownerActivityReportOpts(Me.mClientID, selectedTAccts, True, True)
                    If fHA.ShowDialog = DialogResult.Cancel Then Exit Sub
                    selectedTAccts = fHA.SelectedTAccts
                    ' SelectedCostCenter is written after the T-account IDs with no condition, so
                    ' every save of this report includes exactly one CostCenterID param. Two
                    ' accounts therefore save three params.
                    selectedCostCenterID = fHA.SelectedCostCenter
                    r.ReportParams.Clear()

                    For Each id As Integer In selectedTAccts
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.TAcctID
                        rp.ParamValue = id
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = selectedCostCenterID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.HomeownerActivityRepByCCAndCSC
                    Dim rp1 As ReportParam
                    'handle params
                    Dim selectedTAccts As New ArrayList
                    Dim selectedCostCenters As New ArrayList
                    For Each rp1 In r.ReportParams
                        If rp1.ParamType = ReportParam.ParamTypes.TAcctID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp1.ParamValue))
                        End If
                    Next
                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' Same three-argument dialog as HomeownerActivityReport. The save below
                    ' likewise writes only TAcctID params, one per selected account.
                    Dim fHA As New Common_Objects.frmHomeownerActivityReportOpts(Me.mClientID, selectedTAccts, True)
                    If fHA.ShowDialog = DialogResult.Cancel Then Exit Sub

                    selectedTAccts = fHA.SelectedTAccts
                    r.ReportParams.Clear()

                    For Each id As Integer In selectedTAccts
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.TAcctID
                        rp1.ParamValue = id
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    Next

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.HomeownerActivityRepByCCAndCSCEnh
                    'handle params
                    Dim selectedTAccts As New ArrayList
                    Dim selectedCostCenterID As Int32
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.TAcctID Then
                            selectedTAccts.Add(AlmeVo.iNull(rp.ParamValue))
                        End If
                        If rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenterID = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next
                    If selectedTAccts.Count = 0 Then selectedTAccts = Nothing
                    ' This uses the same four-argument dialog and single CostCenterID as
                    ' HomeownerActivityReportEnhanced.
                    Dim fHA As New Common_Objects.frmHomeownerActivityReportOpts(Me.mClientID, selectedTAccts, True, True)
                    If fHA.ShowDialog = DialogResult.Cancel Then Exit Sub
                    selectedTAccts = fHA.SelectedTAccts
                    ' The cost center comes from the dialog's SelectedCostCenter and is stored
                    ' once after all T-account IDs. That is the same layout as
                    ' HomeownerActivityReportEnhanced, so both reports hold their params in the
                    ' same shape.
                    selectedCostCenterID = fHA.SelectedCostCenter
                    r.ReportParams.Clear()

                    For Each id As Integer In selectedTAccts
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.TAcctID
                        rp.ParamValue = id
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = selectedCostCenterID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)

                Case Enums.ReportTypes.ARAging
                    Dim selectedAccounts As New ArrayList
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        ' Every stored AccountID is collected, and no other param type is read for
                        ' this report.
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                    Next
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' This report passes False and 0. The AccountsReceivableStatement branch
                    ' passes True and the stored cost center ID to the same dialog.
                    Dim fAR As New Common_Objects.frmResStatementOptions(mClientID, True, selectedAccounts, False, 0)
                    If fAR.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' ARAccounts replaces the local list. It must be a list after OK, not Nothing,
                    ' and its entries must convert to Integer for the typed loop. The saved list
                    ' holds one AccountID per entry and nothing else.
                    selectedAccounts = fAR.ARAccounts
                    r.ReportParams.Clear()
                    For Each acctID As Integer In selectedAccounts
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.AccountsReceivableStatement
                    'handle params
                    Dim selectedAccounts As ArrayList = New ArrayList
                    Dim selectedCostCenterID As Integer = 0
                    Dim selectedCostCenterName As String = ""
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenterID = AlmeVo.iNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterName Then
                            selectedCostCenterName = AlmeVo.sNull(rp.ParamValue)
                        End If
                    Next
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' The stored cost center ID seeds the dialog. The ID and name written back
                    ' both come from the dialog's result.
                    Dim fAR As New Common_Objects.frmResStatementOptions(mClientID, True, selectedAccounts, True, selectedCostCenterID)
                    If fAR.ShowDialog = DialogResult.Cancel Then Exit Sub
                    selectedAccounts = fAR.ARAccounts
                    ' Both the cost center ID and the name are taken from the dialog after OK, so
                    ' the saved pair reflects the dialog's final choice and not the values that
                    ' were read from storage.
                    selectedCostCenterID = fAR.CostCenterID
                    selectedCostCenterName = fAR.CostCenterName
                    r.ReportParams.Clear()
                    ' One AccountID param per selected account, followed by one CostCenterID and
                    ' one CostCenterName.
                    For Each fundID As Integer In selectedAccounts
                        Dim rp As New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = fundID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    ' Saved order: one AccountID per account, then CostCenterID, then
                    ' CostCenterName. Three accounts give five params, and no accounts give two.
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterID
                    rp1.ParamValue = selectedCostCenterID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CostCenterName
                    rp1.ParamValue = selectedCostCenterName
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CheckRegistersByDate
                    ' Both include flags start False. They are replaced only by stored
                    ' CheckRegisterIncludeAttachments and CheckRegisterIncludeSummary params.
                    Dim includeApprovalHistory As Boolean = False
                    Dim includeApprovalSummary As Boolean = False
                    ' When never stored, void display defaults to True and the two include flags
                    ' default to False.
                    Dim showVoids As Boolean = True

                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeAttachments Then
                            includeApprovalHistory = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeSummary Then
                            includeApprovalSummary = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CheckRegisterShowVoids Then
                            showVoids = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' The single True argument here and the seven-argument call in
                    ' CheckRegOneAccountWithBalancing select two different constructors of the
                    ' same SharedObjects form. The three options are pushed in as properties in
                    ' this branch instead.
                    Dim fCR As New SharedObjects.frmCRReportOptions(True)
                    fCR.ShowVoids = showVoids
                    fCR.IncludeAttachments = includeApprovalHistory
                    fCR.IncludeSummary = includeApprovalSummary
                    ' The save below sits outside this If, so it also runs after a cancel. In that
                    ' case it writes back the params exactly as they were loaded, and the row is
                    ' still marked configured.
                    If fCR.ShowDialog() = DialogResult.OK Then
                        ' After OK three params are written, attachments, summary and void
                        ' display, each from the dialog property of the matching name, so every
                        ' save stores all three.
                        r.ReportParams.Clear()
                        Dim rp1 As New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeAttachments
                        rp1.ParamValue = fCR.IncludeAttachments
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CheckRegisterIncludeSummary
                        rp1.ParamValue = fCR.IncludeSummary
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.CheckRegisterShowVoids
                        rp1.ParamValue = fCR.ShowVoids
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                    End If

                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.LastOptOut
                    ' optOut starts at 0 and is passed to the scalar query below. excludeOptOut
                    ' starts False and becomes True only through the Yes answer further down. It
                    ' is the single value this branch saves.
                    Dim optOut As Integer = 0
                    Dim excludeOptOut As Boolean = False
                    ' This branch has no options dialog. The opt-out count decides whether the
                    ' user is asked at all.
                    If Not DT.SelectScalarInteger("EXEC [GetOptOutCount] " & AlmeVo.xNullFunctions.iNull(mClientID, 1), optOut, sError) Then
                        ' A failed query shows its message and returns before the list is touched.
                        ' The stored ExcludeOptOut param stays as it was, and the row is not
                        ' marked configured.
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Return
                    End If
                    ' The prompt appears only when the count is above zero. With a count of 0 the
                    ' question is skipped and False is saved, so the report never excludes
                    ' contacts when none are opted out.
                    If optOut > 0 Then
                        ' Only Yes sets the flag. Answering No leaves it False, which is the same
                        ' value saved when the count is 0.
                        If MsgBox("Do you wish to exclude contacts marked as 'Opt Out'?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, gBrandName) = MsgBoxResult.Yes Then
                            excludeOptOut = True
                        End If
                    End If
                    ' Clear runs without any condition because there is no dialog to cancel. Every
                    ' click on Configure rewrites the single ExcludeOptOut param.
                    r.ReportParams.Clear()
                    Dim rp As ReportParam = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ExcludeOptOut
                    rp.ParamValue = excludeOptOut
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)

                Case Enums.ReportTypes.ViolationsList
                    ' The ViolationsList options exist only in the DeedRestrictions module. In any
                    ' other module nothing is read, shown or saved, but the row is still marked
                    ' configured after the Select.
                    If mMainModule = Enums.CaliberMainModules.DeedRestrictions Then
                        Dim byCostCenter As Boolean = False
                        'handle params
                        For Each rp As ReportParam In r.ReportParams
                            If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                                byCostCenter = AlmeVo.bNull(rp.ParamValue)
                            End If
                        Next
                        ' Inside DeedRestrictions this follows the IncomeStatement pattern
                        ' exactly: one ByCostCenter flag is read, shown in frmReportOptionsCC and
                        ' saved.
                        Dim fVL As New Common_Objects.frmReportOptionsCC(True)
                        fVL.BYCostCenter = byCostCenter
                        If fVL.ShowDialog = DialogResult.Cancel Then Exit Sub

                        r.ReportParams.Clear()
                        Dim rp1 As New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                        rp1.ParamValue = AlmeVo.bNull(fVL.BYCostCenter)
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)

                    End If
                Case Enums.ReportTypes.ViolationsCount
                    Dim byCostCenter As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            byCostCenter = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' ViolationsCount runs the same ByCostCenter dialog in every module. It has no
                    ' module check like ViolationsList, so Cancel here always exits before the row
                    ' is marked.
                    Dim fVC As New Common_Objects.frmReportOptionsCC(True)
                    fVC.BYCostCenter = byCostCenter
                    If fVC.ShowDialog = DialogResult.Cancel Then Exit Sub

                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                    rp1.ParamValue = AlmeVo.bNull(fVC.BYCostCenter)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    If Not r.SaveReportParams(Me.mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.AnnualBudget
                    Dim includeCurrentYear As Boolean = True
                    ' These defaults apply when the report has never been configured: include the
                    ' current year, one prior year, and not by cost center.
                    Dim numberOfPriorYears As Integer = 1
                    Dim byCostCenter As Boolean = False
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.ByCostCenter Then
                            byCostCenter = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeCurrentYear Then
                            includeCurrentYear = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.NumberOfPriorYears Then
                            numberOfPriorYears = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next
                    ' The three values are passed by position: the current-year flag, the
                    ' prior-year count and the cost center flag. The names read back afterwards
                    ' differ, with NumberOfYears and SortByCostCenter standing in for the second
                    ' and third.
                    Dim fAB As New Common_Objects.frmAnnualBudgetOptions(includeCurrentYear, numberOfPriorYears, byCostCenter)
                    ' A cancel skips the save and still falls through to marking the row
                    ' configured.
                    If fAB.ShowDialog = DialogResult.OK Then
                        r.ReportParams.Clear()
                        Dim rp1 As New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.IncludeCurrentYear
                        rp1.ParamValue = AlmeVo.bNull(fAB.IncludeCurrentYear)
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.NumberOfPriorYears
                        ' NumberOfYears passes through iNull and is stored under
                        ' NumberOfPriorYears. The read loop applies iNull to that param again
                        ' before passing it back as the constructor's second argument on the next
                        ' open.
                        rp1.ParamValue = AlmeVo.iNull(fAB.NumberOfYears)
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)
                        rp1 = New ReportParam
                        rp1.ClientID = mClientID
                        rp1.ParamType = ReportParam.ParamTypes.ByCostCenter
                        ' The ByCostCenter param carries the dialog's SortByCostCenter choice.
                        rp1.ParamValue = AlmeVo.bNull(fAB.SortByCostCenter)
                        rp1.ReportID = r.ReportID
                        r.ReportParams.Add(rp1)

                        If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                    End If
                Case Enums.ReportTypes.ARTransactionsByPostingCode
                    Dim rp As ReportParam
                    ' Gathers every stored posting code ID. The list is passed to the dialog even
                    ' when empty, and no empty list is turned into Nothing in this branch.
                    Dim selectedPostingCodes As New ArrayList
                    'handle params
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID Then
                            selectedPostingCodes.Add(AlmeVo.iNull(rp.ParamValue))
                        End If
                    Next
                    Dim fART As New Common_Objects.frmReportOptionsARTransaction(mClientID, selectedPostingCodes)
                    If fART.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' The params are rebuilt from selectedPostingCodes itself. That is the same
                    ' ArrayList object passed into the dialog, not a list the dialog returns. What
                    ' gets saved is whatever that list holds once the dialog closes.
                    For Each postingCodeID As Integer In selectedPostingCodes
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.PostingCodeComboObjID
                        ' Codes are stored as text through ToString, and the read above converts
                        ' them back with iNull.
                        rp.ParamValue = postingCodeID.ToString()
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.TAcctReport
                    Dim selectedTAcctID As Integer = 0
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.TAcctID Then
                            ' When several TAcctID params exist, the last one read is the one that
                            ' seeds the dialog.
                            selectedTAcctID = AlmeVo.iNull(rp.ParamValue)
                        End If
                    Next
                    ' The single stored T-account ID seeds the dialog directly.
                    Dim fTA As New Common_Objects.frmReportOptionsTAcct(mClientID, selectedTAcctID)
                    If fTA.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.TAcctID
                    ' One TAcctID param is saved: the dialog's SelectedTAcctID passed through
                    ' iNull. Any earlier TAcctID entries are dropped by the Clear.
                    rp1.ParamValue = AlmeVo.iNull(fTA.SelectedTAcctID)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.MaintenanceReportGroup
                    ' The dialog is created with no arguments. Every stored value reaches it
                    ' through a property assignment below.
                    Dim maintenanceOptions As New Common_Objects.frmMaintenanceReportOptionsRG
                    ' Keep LoadDropDowns ahead of the property assignments below. The vendor,
                    ' inspector, category and item IDs are then assigned after the dialog's
                    ' drop-downs are populated.
                    maintenanceOptions.LoadDropDowns()
                    ' Each value comes back as an Object and is converted with CBool or CInt. A
                    ' stored value that cannot convert makes these conversions throw
                    ' InvalidCastException before the dialog opens.
                    maintenanceOptions.StatusAll = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusAll, True))
                    ' The five individual status flags are only restored when StatusAll is False.
                    ' With StatusAll on, they keep the dialog's own values, yet all of them are
                    ' written back after OK. A later open with StatusAll off therefore sees
                    ' whatever was last shown.
                    If Not maintenanceOptions.StatusAll Then
                        ' These five reads pass False as the fallback argument, while StatusAll
                        ' passes True. A report never configured therefore opens with StatusAll
                        ' on, the If above is skipped, and the five individual flags are left as
                        ' the dialog set them.
                        maintenanceOptions.StatusOpen = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusOpenIssues, False))
                        maintenanceOptions.StatusPastDue = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusPastDueIssues, False))
                        maintenanceOptions.StatusMonitored = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusMonitoredItems, False))
                        maintenanceOptions.StatusServiceRequests = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusServiceRequests, False))
                        maintenanceOptions.StatusClosed = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusClosedIssues, False))
                    End If
                    ' DateFromOption and SortOrder use the enum members CreatedDate and Desc as
                    ' fallback arguments and are converted with CInt, so these properties receive
                    ' integers, not enum values.
                    maintenanceOptions.DateFromOption = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.DateFromOption, Common_Objects.ViewerSettings.DateFromOptions.CreatedDate))
                    maintenanceOptions.StatusAwaitingPrinting = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusAwaitingPrinting, False))
                    maintenanceOptions.StatusBypassed = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.StatusBypassed, False))
                    maintenanceOptions.ShowNonBoardOK = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.ShowNonBoardOK, False))
                    maintenanceOptions.IncludePictures = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.IncludePictures, False))
                    maintenanceOptions.ShowOnlyLatestAction = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.ShowOnlyLatestAction, False))
                    maintenanceOptions.ShowRequiredAction = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.ShowRequiredAction, False))
                    ' VendorID and InspectorID are given -1 as the fallback argument. Category,
                    ' item, assigned-to and invoiced are given 0, so the two groups use different
                    ' "nothing selected" values.
                    maintenanceOptions.VendorID = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.VendorID, -1))
                    maintenanceOptions.InspectorID = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.InspectorID, -1))
                    maintenanceOptions.CategoryID = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.CategoryID, 0))
                    maintenanceOptions.ItemID = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.ItemID, 0))
                    maintenanceOptions.AssignedToValue = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.AssignedToValue, 0))
                    maintenanceOptions.InvoicedValue = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.InvoicedValue, 0))
                    maintenanceOptions.IgnoreReportGroupDateRange = CBool(FindReportParam(r.ReportParams, ReportParam.ParamTypes.AllDates, False))
                    maintenanceOptions.SortOrder = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.SortOrder, Common_Objects.ViewerSettings.DateSortOption.Desc))
                    ' Cancel exits before the Clear, so the stored maintenance params survive. Any
                    ' other result rewrites every one of them.
                    If maintenanceOptions.ShowDialog = DialogResult.Cancel Then Exit Sub

                    ' Every option is written on each save, whatever StatusAll holds, so the next
                    ' open can restore them all. Adding a new option means adding it both to the
                    ' reads above and to this list.
                    r.ReportParams.Clear()
                    Dim rp1 As ReportParam
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusBypassed
                    ' The write order differs from the read order above. That is harmless, because
                    ' each read passes its own param type to FindReportParam. Twenty-one params
                    ' are written, matching the twenty-one reads, and every save stores all of
                    ' them.
                    rp1.ParamValue = maintenanceOptions.StatusBypassed
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusAll
                    rp1.ParamValue = maintenanceOptions.StatusAll
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusOpenIssues
                    rp1.ParamValue = maintenanceOptions.StatusOpen
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusPastDueIssues
                    rp1.ParamValue = maintenanceOptions.StatusPastDue
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusMonitoredItems
                    rp1.ParamValue = maintenanceOptions.StatusMonitored
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusServiceRequests
                    rp1.ParamValue = maintenanceOptions.StatusServiceRequests
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusClosedIssues
                    rp1.ParamValue = maintenanceOptions.StatusClosed
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.StatusAwaitingPrinting
                    rp1.ParamValue = maintenanceOptions.StatusAwaitingPrinting
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowRequiredAction
                    rp1.ParamValue = maintenanceOptions.ShowRequiredAction
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.IncludePictures
                    rp1.ParamValue = maintenanceOptions.IncludePictures
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowOnlyLatestAction
                    rp1.ParamValue = maintenanceOptions.ShowOnlyLatestAction
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ShowNonBoardOK
                    rp1.ParamValue = maintenanceOptions.ShowNonBoardOK
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.InvoicedValue
                    rp1.ParamValue = maintenanceOptions.InvoicedValue
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.AssignedToValue
                    rp1.ParamValue = maintenanceOptions.AssignedToValue
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.CategoryID
                    rp1.ParamValue = maintenanceOptions.CategoryID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.ItemID
                    rp1.ParamValue = maintenanceOptions.ItemID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.InspectorID
                    rp1.ParamValue = maintenanceOptions.InspectorID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.VendorID
                    rp1.ParamValue = maintenanceOptions.VendorID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.DateFromOption
                    ' DateFromOption is stored as an integer, matching the CInt used when it is
                    ' read back above.
                    rp1.ParamValue = CInt(maintenanceOptions.DateFromOption)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.AllDates
                    rp1.ParamValue = maintenanceOptions.IgnoreReportGroupDateRange
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.SortOrder
                    rp1.ParamValue = maintenanceOptions.SortOrder
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)

                Case Enums.ReportTypes.ViolationsReportGroup
                    Dim options As New Common_Objects.frmViolationsReportOptionsRG()
                    options.LoadDropDowns()
                    ' The stored params are pushed into the dialog after LoadDropDowns, in the
                    ' same order as the maintenance branch.
                    RetrieveViolatonReportParams(r, options)
                    ' ShowDialog(Me) makes this form the owner of the options window. Cancel exits
                    ' before the Clear, so the stored violation params stay as they were.
                    If options.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam()
                    ' CreateReportParam receives the same four values (client, type, value,
                    ' report) that the other branches assign by hand. Each call's result must
                    ' still be added to ReportParams.
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPStatusAll, options.StatusAll, r.ReportID)
                    ' Twenty params are built for this report, from VPStatusAll through SortOrder,
                    ' one per CreateReportParam call, and each result is added right after it is
                    ' created.
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPOpenViolations, options.OpenViolations, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPPastDueViolations, options.PastDueViolations, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPMonitoredItems, options.MonitoredItems, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPCloseViolations, options.ClosedViolations, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPDateSelectionParameters, options.DateSelectionParameters, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPAwaitingPrinting, options.AwaitingPrinting, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPShowOnlyVIolationEtc, options.ShowOnlyViolationEtc, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPCategoryID, options.CategoryID, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPItemID, options.ItemID, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPShowNonBoardOK, options.ShowNonBoardOK, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPIncludePictures, options.IncludePictures, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPShowLatestAction, options.ShowLatestAction, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPShowLastStatusChange, options.ShowLastStatusChange, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPShowActionPerson, options.ShowActionPerson, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPShowRequiredAction, options.ShowRequiredAction, r.ReportID)
                    r.ReportParams.Add(rp1)
                    ' ShowNonBoardOK is saved twice: under VPShowNonBoardOK above and under the
                    ' plain ShowNonBoardOK type here. Both come from options.ShowNonBoardOK.
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ShowNonBoardOK, options.ShowNonBoardOK, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.VPInspectorID, options.InspectorID, r.ReportID)
                    r.ReportParams.Add(rp1)
                    ' AllDates and SortOrder reuse the same param types as the maintenance and
                    ' architectural branches. Each report keeps its own copies because every param
                    ' carries r.ReportID.
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.AllDates, options.IgnoreReportGroupDateRange, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.SortOrder, options.SortOrder, r.ReportID)
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.ArchitecturalReportGroup
                    Dim options As New Common_Objects.frmArchitecturalReportOptionsRG()
                    ' Keep LoadData ahead of the retrieve call so the stored values are applied
                    ' after the dialog's data is loaded.
                    options.LoadData()
                    ' LoadData runs before the stored params are retrieved into the dialog.
                    RetrieveArchitecturalReportParams(r, options)
                    If options.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam()
                    ' Eleven params are written for this report: five single-value options, three
                    ' flattened lists, then DateFromOption, AllDates and SortOrder.
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPShowCalUserEntries, options.ShowCalUserEntries, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPShowHomeOwnerEntries, options.ShowHomeOwnerEntries, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPShowNonBoardMemberOkNotes, options.ShowNonBoardMemberOkNotes, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPArchitecturalProcessID, options.ArchitecturalProcessID, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPFilterByRequestType, options.FilterByRequestType, r.ReportID)
                    r.ReportParams.Add(rp1)
                    ' List options are flattened into one param each through IntListToString, not
                    ' one param per item as in the cost center branches.
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPPrimarySatuses, Common_Objects.CommonFunctions.IntListToString(options.PrimarySatuses), r.ReportID)
                    r.ReportParams.Add(rp1)
                    ' A selection of three request types becomes one RequestTypes param holding
                    ' the single value IntListToString returns, so the param count does not grow
                    ' with the selection.
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPRequestTypes, Common_Objects.CommonFunctions.IntListToString(options.RequestTypes), r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.ARPStages, Common_Objects.CommonFunctions.IntListToString(options.Stages), r.ReportID)
                    r.ReportParams.Add(rp1)

                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.DateFromOption, options.DateFromOption, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.AllDates, options.IgnoreReportGroupDateRange, r.ReportID)
                    r.ReportParams.Add(rp1)
                    rp1 = CreateReportParam(mClientID, ReportParam.ParamTypes.SortOrder, options.SortOrder, r.ReportID)
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.BoardPacketReport
                    ' False is the only constructor argument. The three date-from options are
                    ' pushed in afterwards as properties, each with CreatedDate as its fallback.
                    Dim options As New Common_Objects.frmBoardPacketReportOptions(False)
                    ' All three date-from options are given CreatedDate as the
                    ' fallback value.
                    options.MaintenanceDateFromOption = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.BoardPacketMaintenanceDateFromOption, Common_Objects.ViewerSettings.DateFromOptions.CreatedDate))
                    options.ViolationsDateFromOption = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.BoardPacketViolationDateFromOption, Common_Objects.ViewerSettings.DateFromOptions.CreatedDate))
                    options.ArchitecturalDateFromOption = CInt(FindReportParam(r.ReportParams, ReportParam.ParamTypes.BoardPacketArchitecturalDateFromOption, Common_Objects.ViewerSettings.DateFromOptions.CreatedDate))
                    ' The dialog is shown with this form as owner.
                    If options.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' The CreateReportParam results are added inline, three params in all, one for
                    ' each date-from option. This is the whole saved list for this report.
                    r.ReportParams.Add(CreateReportParam(mClientID, ReportParam.ParamTypes.BoardPacketMaintenanceDateFromOption, options.MaintenanceDateFromOption, r.ReportID))
                    r.ReportParams.Add(CreateReportParam(mClientID, ReportParam.ParamTypes.BoardPacketViolationDateFromOption, options.ViolationsDateFromOption, r.ReportID))
                    r.ReportParams.Add(CreateReportParam(mClientID, ReportParam.ParamTypes.BoardPacketArchitecturalDateFromOption, options.ArchitecturalDateFromOption, r.ReportID))
                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.GeneralLedgerSumByFundAndTAcct
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    ' Defaults for a report never configured: both lists empty and all four flags
                    ' False. Each is replaced only by a stored param of its own type.
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim selectedSources As New ArrayList
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    Dim removeVoids As Boolean = False
                    ' One pass collects account IDs and source IDs into their lists and keeps the
                    ' last value of each flag.
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.GLSources Then
                            selectedSources.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.RemoveVoids Then
                            removeVoids = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' Only the account list is turned into Nothing when empty. selectedSources is
                    ' passed as an empty list.
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' frmGLReportOptions takes eighteen positional arguments, and each GL branch
                    ' sets them differently. Compare with another branch before changing one. Here
                    ' the cost center slot is Nothing, so no CostCenterID params are written.
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, False, True, selectedAccounts, showZeroBalanceAccounts, Nothing, False, removeVoids, True, False, selectedSources, True, False, False, includeAllGLAccounts, True, True, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' ARAccounts must be a list after OK, not Nothing, and its entries must
                    ' convert to Integer. The same holds for SelectedSources in the next loop.
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    For Each sourceID As Integer In fGL.SelectedSources
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.GLSources
                        rp.ParamValue = sourceID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    ' Four flags follow the accounts and sources. Two accounts and one source save
                    ' seven params: two AccountID, one GLSources, then ZeroBalances,
                    ' IncludeAllGLAccounts, ShowHideInactiveGLAccounts and RemoveVoids.
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fGL.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fGL.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.RemoveVoids
                    rp.ParamValue = fGL.RemoveVoids
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' This branch matches GeneralLedgerSumByFundAndTAcct except that it also writes
                ' ShowGLIDs from the dialog.
                Case Enums.ReportTypes.GeneralLedgerReportU
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim selectedSources As New ArrayList
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    Dim removeVoids As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.GLSources Then
                            selectedSources.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.RemoveVoids Then
                            removeVoids = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' The eighteen constructor arguments are identical to those of
                    ' GeneralLedgerSumByFundAndTAcct, so the dialog opens in the same mode for
                    ' both reports.
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, False, True, selectedAccounts, showZeroBalanceAccounts, Nothing, False, removeVoids, True, False, selectedSources, True, False, False, includeAllGLAccounts, True, True, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    For Each sourceID As Integer In fGL.SelectedSources
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.GLSources
                        rp.ParamValue = sourceID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    ' With two accounts and one source this branch saves eight params, one more
                    ' than GeneralLedgerSumByFundAndTAcct because of ShowGLIDs.
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fGL.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fGL.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowGLIDs
                    rp.ParamValue = fGL.ShowGLIDs
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.RemoveVoids
                    rp.ParamValue = fGL.RemoveVoids
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.LettersBulk
                    Dim rp1 As ReportParam

                    'handle params
                    Dim arc As Boolean = False
                    Dim del As Boolean = False
                    Dim maint As Boolean = False
                    Dim misc As Boolean = False
                    Dim violations As Boolean = False
                    Dim statements As Boolean = False
                    Dim includeLotNumbers As Boolean = False
                    Dim includeUnitNumbers As Boolean = False
                    Dim includeAddr2Numbers As Boolean = False

                    ' Each letter option has its own param type. A missing one leaves its local
                    ' False.
                    For Each rp1 In r.ReportParams
                        Select Case rp1.ParamType
                            Case ReportParam.ParamTypes.LetterArc
                                arc = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.Letterdel
                                del = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterMaint
                                maint = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterMisc
                                misc = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterShowAddr2
                                includeAddr2Numbers = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterShowLotNum
                                includeLotNumbers = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterShowUnitNum
                                includeUnitNumbers = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterViolation
                                violations = AlmeVo.bNull(rp1.ParamValue)
                            Case ReportParam.ParamTypes.LetterStatements
                                statements = AlmeVo.bNull(rp1.ParamValue)
                        End Select
                    Next
                    ' The dialog takes no constructor arguments, and all nine flags are pushed in
                    ' as properties just below.
                    Dim fARAO As New Common_Objects.frmLettersReportOptions
                    fARAO.IncludeAddr2Numbers = includeAddr2Numbers
                    fARAO.IncludeLotNumbers = includeLotNumbers
                    fARAO.IncludeUnitNumbers = includeUnitNumbers
                    fARAO.Violations = violations
                    fARAO.Maint = maint
                    fARAO.Arc = arc
                    fARAO.Del = del
                    fARAO.Misc = misc
                    fARAO.Statements = statements
                    If fARAO.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' Clearing before the locals are refreshed is harmless, because the locals
                    ' feed the params below, not the list.
                    r.ReportParams.Clear()
                    includeAddr2Numbers = fARAO.IncludeAddr2Numbers
                    includeLotNumbers = fARAO.IncludeLotNumbers
                    includeUnitNumbers = fARAO.IncludeUnitNumbers
                    violations = fARAO.Violations
                    maint = fARAO.Maint
                    arc = fARAO.Arc
                    del = fARAO.Del
                    misc = fARAO.Misc
                    statements = fARAO.Statements

                    ' Nine params are written, one per flag. The write order differs from the read
                    ' order, which the Select Case loop above does not depend on.
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterArc
                    rp1.ParamValue = arc
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.Letterdel
                    rp1.ParamValue = del
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterMaint
                    rp1.ParamValue = maint
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterMisc
                    rp1.ParamValue = misc
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterShowAddr2
                    rp1.ParamValue = includeAddr2Numbers
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterShowLotNum
                    rp1.ParamValue = includeLotNumbers
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterShowUnitNum
                    rp1.ParamValue = includeUnitNumbers
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterViolation
                    rp1.ParamValue = violations
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.LetterStatements
                    rp1.ParamValue = statements
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.GeneralLedgerReportRG
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim selectedCostCenters As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim removeVoids As Boolean = False
                    Dim selectedSources As New ArrayList
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.RemoveVoids Then
                            removeVoids = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.GLSources Then
                            selectedSources.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' Both empty lists become Nothing before the constructor, while
                    ' selectedSources stays a list even when it is empty.
                    If selectedCostCenters.Count = 0 Then selectedCostCenters = Nothing
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' Here the second argument is True and the stored cost centers are passed.
                    ' That differs from the SumByFund and U variants, which pass Nothing.
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, True, True, selectedAccounts, showZeroBalanceAccounts, selectedCostCenters, False, removeVoids, True, False, selectedSources, True, False, False, includeAllGLAccounts, True, True, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    For Each sourceID As Integer In fGL.SelectedSources
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.GLSources
                        rp.ParamValue = sourceID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fGL.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    ' Only cost center IDs are saved here, with no name params, unlike
                    ' BudgetComparison. Two accounts, one source and two cost centers save ten
                    ' params: two accounts, one source, ZeroBalances, two cost centers,
                    ' RemoveVoids, IncludeAllGLAccounts, ShowGLIDs and ShowHideInactiveGLAccounts.
                    For Each oCombo As ComboObj In fGL.CostCenters
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = oCombo.ID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.RemoveVoids
                    rp.ParamValue = fGL.RemoveVoids
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fGL.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowGLIDs
                    rp.ParamValue = fGL.ShowGLIDs
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.RevenuesAndExpenses
                    Dim sName As String = ""
                    Dim selectedAccountID As Integer = 0
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccountID = AlmeVo.iNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.AccountName Then
                            sName = AlmeVo.sNull(rp.ParamValue)
                        End If
                    Next
                    ' The dialog receives the client ID and the stored account ID. The stored name
                    ' is not passed in.
                    Dim frm As New Common_Objects.frmReportGLAccountAndDates(mClientID, selectedAccountID)
                    If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.AccountID
                    ' AccountID and AccountName both come from the dialog, so two params are saved
                    ' and the pair always comes from one selection.
                    rp1.ParamValue = frm.AccountID
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.AccountName
                    rp1.ParamValue = frm.AccountName
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' BudgetDetail and BudgetComparison share one branch. The differences are driven
                ' only by the rco.ReportType checks on the constructor line and before the cost
                ' center loop.
                Case Enums.ReportTypes.BudgetDetail, Enums.ReportTypes.BudgetComparison
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim selectedSources As New ArrayList
                    Dim includeAllGLAccounts As Boolean = False
                    ' Stored cost centers are passed as a list even when it is empty. Only the
                    ' account list is swapped for Nothing.
                    Dim selectedCostCenters As New ArrayList
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.GLSources Then
                            selectedSources.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' The second argument is True only for BudgetComparison. CBool(IIf(...)) gives
                    ' the same Boolean as the comparison alone.
                    Dim fAR As New Common_Objects.frmGLReportOptions(mClientID, CBool(IIf(rco.ReportType = Enums.ReportTypes.BudgetComparison, True, False)), False, selectedAccounts, showZeroBalanceAccounts, selectedCostCenters, False, False, True, True, selectedSources, False, False, False, includeAllGLAccounts, True, False, showInactiveGLAccounts)
                    If fAR.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' Saved order: account IDs, ZeroBalances, IncludeAllGLAccounts, then the cost
                    ' center pairs for BudgetComparison only, then the inactive flag.
                    For Each acctID As Integer In fAR.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fAR.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fAR.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    ' Cost center ID and name pairs are written only when the report is
                    ' BudgetComparison.
                    If rco.ReportType = Enums.ReportTypes.BudgetComparison Then
                        For Each oCombo As ComboObj In fAR.CostCenters
                            rp = New ReportParam
                            rp.ClientID = mClientID
                            rp.ParamType = ReportParam.ParamTypes.CostCenterID
                            rp.ParamValue = oCombo.ID
                            rp.ReportID = r.ReportID
                            r.ReportParams.Add(rp)
                            rp = New ReportParam
                            rp.ClientID = mClientID
                            rp.ParamType = ReportParam.ParamTypes.CostCenterName
                            rp.ParamValue = oCombo.Text
                            rp.ReportID = r.ReportID
                            r.ReportParams.Add(rp)
                        Next
                    End If
                    ' The inactive flag is written last. A BudgetDetail report with two accounts
                    ' saves five params. The same selection under BudgetComparison with two cost
                    ' centers saves nine.
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fAR.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                ' Inside this Case, rco.ReportType is GLTransactionsByAccount, so the IIf in the
                ' second argument always yields False.
                Case Enums.ReportTypes.GLTransactionsByAccount
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim selectedAccountNames As New ArrayList
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.AccountName Then
                            selectedAccountNames.Add(AlmeVo.sNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' Apart from the client ID, the stored accounts and the inactive flag, every
                    ' argument is False or Nothing.
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, CBool(IIf(rco.ReportType = Enums.ReportTypes.BudgetComparison, True, False)), False, selectedAccounts, False, Nothing, False, False, True, True, Nothing, False, False, False, False, False, False, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' All account IDs are written first and all names after them, not in pairs. An
                    ' ID and its name match only by their position within the two runs.
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    ' acctName is typed String, so every entry of ARAccountNames must convert to
                    ' String, and the list must not be Nothing.
                    For Each acctName As String In fGL.ARAccountNames
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountName
                        rp.ParamValue = acctName
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.AccountsReceivableDetail
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim selectedSources As New ArrayList
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.GLSources Then
                            selectedSources.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' No cost centers are passed, so only accounts, the zero-balance flag, the
                    ' all-accounts flag and the inactive flag are saved.
                    Dim fAR As New Common_Objects.frmGLReportOptions(mClientID, False, False, selectedAccounts, showZeroBalanceAccounts, Nothing, False, False, True, True, selectedSources, False, False, False, includeAllGLAccounts, True, False, showInactiveGLAccounts)
                    If fAR.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' Saved order: account IDs, then ZeroBalances, IncludeAllGLAccounts and
                    ' ShowHideInactiveGLAccounts. Two accounts save five params.
                    For Each acctID As Integer In fAR.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fAR.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fAR.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fAR.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.PaymentRegister
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim selectedCostCenters As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim removeVoids As Boolean = False
                    Dim selectedSources As New ArrayList
                    Dim pageBreakByCostCenter As Boolean = False
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.RemoveVoids Then
                            removeVoids = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.GLSources Then
                            selectedSources.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.PageBreakByCostCenter Then
                            pageBreakByCostCenter = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    If selectedCostCenters.Count = 0 Then selectedCostCenters = Nothing
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' Among the frmGLReportOptions branches, only PaymentRegister passes the
                    ' stored page-break flag into the dialog and writes PageBreakByCostCenter
                    ' back.
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, True, True, selectedAccounts, showZeroBalanceAccounts, selectedCostCenters, pageBreakByCostCenter, removeVoids, True, False, selectedSources, True, True, False, includeAllGLAccounts, True, True, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' Eleven params are saved for two accounts, one source and two cost centers:
                    ' the account and source IDs, ZeroBalances, the two cost center IDs, then
                    ' RemoveVoids, PageBreakByCostCenter, IncludeAllGLAccounts, ShowGLIDs and
                    ' ShowHideInactiveGLAccounts.
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    For Each sourceID As Integer In fGL.SelectedSources
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.GLSources
                        rp.ParamValue = sourceID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fGL.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    For Each oCombo As ComboObj In fGL.CostCenters
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = oCombo.ID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.RemoveVoids
                    rp.ParamValue = fGL.RemoveVoids
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.PageBreakByCostCenter
                    rp.ParamValue = fGL.PageBreakByCostCenter
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fGL.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowGLIDs
                    rp.ParamValue = fGL.ShowGLIDs
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CondensedBalanceSheet
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    ' This report passes Nothing for both the cost center and source slots, so
                    ' only accounts and the three flags are saved.
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, False, False, selectedAccounts, showZeroBalanceAccounts, Nothing, False, False, True, False, Nothing, False, False, False, includeAllGLAccounts, True, False, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' Saved order: account IDs, then ZeroBalances, IncludeAllGLAccounts and
                    ' ShowHideInactiveGLAccounts. One account gives four params.
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fGL.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fGL.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.FundBalanceReport
                    Dim rp As ReportParam
                    Dim selectedAccounts As New ArrayList
                    Dim selectedCostCenters As New ArrayList
                    Dim showZeroBalanceAccounts As Boolean = False
                    Dim includeAllGLAccounts As Boolean = False
                    Dim showInactiveGLAccounts As Boolean = False
                    For Each rp In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.AccountID Then
                            selectedAccounts.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ZeroBalances Then
                            showZeroBalanceAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.CostCenterID Then
                            selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        ElseIf rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts Then
                            includeAllGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        ElseIf rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts Then
                            showInactiveGLAccounts = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    ' Empty cost center and account selections are both passed as Nothing.
                    If selectedCostCenters.Count = 0 Then selectedCostCenters = Nothing
                    If selectedAccounts.Count = 0 Then selectedAccounts = Nothing
                    Dim fGL As New Common_Objects.frmGLReportOptions(mClientID, True, False, selectedAccounts, showZeroBalanceAccounts, selectedCostCenters, False, False, True, False, Nothing, False, False, False, includeAllGLAccounts, True, False, showInactiveGLAccounts)
                    If fGL.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    For Each acctID As Integer In fGL.ARAccounts
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.AccountID
                        rp.ParamValue = acctID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ZeroBalances
                    rp.ParamValue = fGL.ZeroBalances
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    ' Cost center IDs come from the dialog's CostCenters as ComboObj items and are
                    ' written after the ZeroBalances param.
                    For Each oCombo As ComboObj In fGL.CostCenters
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = oCombo.ID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.RemoveVoids
                    rp.ParamValue = fGL.RemoveVoids
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.IncludeAllGLAccounts
                    rp.ParamValue = fGL.IncludeAllGLAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)
                    rp = New ReportParam
                    rp.ClientID = mClientID
                    rp.ParamType = ReportParam.ParamTypes.ShowHideInactiveGLAccounts
                    rp.ParamValue = fGL.ShowInactiveGlAccounts
                    rp.ReportID = r.ReportID
                    r.ReportParams.Add(rp)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.ACHRegister
                    ' The dialog is created before the params are read, so the stored
                    ' UseProcessDateInstead value goes straight onto its property.
                    Dim frm As New Common_Objects.frmReportOptions(Enums.ReportTypes.ACHRegister, True, False)
                    ' useProcessDate is declared without a value and is only filled from the
                    ' dialog after OK.
                    Dim useProcessDate As Boolean
                    ' Each UseProcessDateInstead param sets the dialog property directly. With
                    ' none stored, the property keeps the dialog's own initial value.
                    For Each rp As ReportParam In r.ReportParams
                        If rp.ParamType = ReportParam.ParamTypes.UseProcessDateInstead Then
                            frm.UseProcessDateInstead = AlmeVo.bNull(rp.ParamValue)
                        End If
                    Next
                    If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    useProcessDate = frm.UseProcessDateInstead
                    Dim rp1 As New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.UseProcessDateInstead
                    rp1.ParamValue = useProcessDate
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CostCenterListing
                    Dim rp As ReportParam
                    Dim selectedCostCenters As New ArrayList
                    For Each rp In r.ReportParams
                        Select Case rp.ParamType
                            Case ReportParam.ParamTypes.CostCenterID
                                selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        End Select
                    Next
                    ' This frmReportOptions constructor takes True, the client ID and the stored
                    ' IDs. CostCenterDirectory calls it with the same arguments.
                    Dim frm As New Common_Objects.frmReportOptions(True, mClientID, selectedCostCenters)
                    If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    ' For each cost center the name param is added before the ID param.
                    ' CostCenterDirectory below uses the same order.
                    For Each costCenter As ComboObj In frm.SelectedCostCenterCBOs
                        ' Two cost centers save four params, a name and then an ID for each.
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterName
                        ' The stored name is taken from ComboObj.ToString, while the ID comes from
                        ' the ID property.
                        rp.ParamValue = costCenter.ToString()
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = costCenter.ID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CostCenterDirectory
                    Dim rp As ReportParam
                    Dim selectedCostCenters As New ArrayList
                    For Each rp In r.ReportParams
                        Select Case rp.ParamType
                            Case ReportParam.ParamTypes.CostCenterID
                                selectedCostCenters.Add(AlmeVo.iNull(rp.ParamValue))
                        End Select
                    Next
                    ' Same constructor, read loop and name-then-ID write as CostCenterListing.
                    Dim frm As New Common_Objects.frmReportOptions(True, mClientID, selectedCostCenters)
                    If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
                    r.ReportParams.Clear()
                    For Each costCenter As ComboObj In frm.SelectedCostCenterCBOs
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterName
                        rp.ParamValue = costCenter.ToString()
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                        rp = New ReportParam
                        rp.ClientID = mClientID
                        rp.ParamType = ReportParam.ParamTypes.CostCenterID
                        rp.ParamValue = costCenter.ID
                        rp.ReportID = r.ReportID
                        r.ReportParams.Add(rp)
                    Next

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.KBDetailed
                    Dim rp1 As ReportParam
                    ' This dialog is not seeded from stored params, so it always opens on its own
                    ' defaults.
                    Dim fKB As New Common_Objects.frmKBDetailedOptions(True)
                    ' Any result other than OK leaves here, including closing the window, not only
                    ' Cancel.
                    If fKB.ShowDialog <> DialogResult.OK Then Exit Sub
                    ' Four params are saved: violations, the work-orders flag, inactive and
                    ' all-time.
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.KBIncludeViolations
                    rp1.ParamValue = fKB.IncludeViolations
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.KBIncludeWorkOrders
                    ' The KBIncludeWorkOrders param takes the dialog's IncludeProblems value.
                    rp1.ParamValue = fKB.IncludeProblems
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.KBIncludeInactive
                    rp1.ParamValue = fKB.IncludeInactive
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.KBShowAllTime
                    rp1.ParamValue = fKB.AllTime
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                Case Enums.ReportTypes.CheckRegOneAccountWithBalancing
                    Dim rp1 As ReportParam
                    Dim selectedAccountID As Integer = 0
                    Dim includeAttachments As Boolean = False
                    Dim includeSummary As Boolean = False
                    Dim showVoids As Boolean = False
                    ' The bank account list is built from the query below, one ComboObj per row,
                    ' and is handed to the dialog as its choices.
                    Dim bankAccounts As New List(Of ComboObj)
                    Dim ds As New DataSet
                    ' The client ID is converted with xNullFunctions.iNull and joined into the
                    ' EXEC text. LastOptOut builds its query the same way.
                    Dim sSQL = "EXEC [LoadBankAccountsForClientID] " & AlmeVo.xNullFunctions.iNull(mClientID, 1)
                    ' Bank accounts are loaded before the params are read or the dialog is built.
                    ' If the query fails, the message is shown and the handler returns, so nothing
                    ' is saved and the row stays unconfigured.
                    If Not DT.SelectFill(sSQL, "GL", ds, sError) Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                        Return
                    End If
                    ' A missing GL table or an empty one leaves bankAccounts empty. The dialog
                    ' still opens with an empty account list, and the check after it then stops
                    ' the save.
                    If ds.Tables("GL") IsNot Nothing AndAlso ds.Tables("GL").Rows.Count > 0 Then
                        For Each row As DataRow In ds.Tables("GL").Rows
                            ' The display text joins the account number and name with " - ". For
                            ' example, number 1001 with name Operating shows as "1001 -
                            ' Operating", while the ComboObj ID holds the AccountID.
                            Dim bankAccount As New ComboObj(AlmeVo.iNull(row("AccountID")), AlmeVo.sNull(row("AccountNumber")) & " - " & AlmeVo.sNull(row("AccountName")))
                            bankAccounts.Add(bankAccount)
                        Next
                    End If
                    'handle params
                    For Each rp As ReportParam In r.ReportParams
                        ' A Select Case on the param type reads the account and the three flags.
                        ' Any other stored type is ignored.
                        Select Case rp.ParamType
                            Case ReportParam.ParamTypes.AccountID
                                selectedAccountID = AlmeVo.iNull(rp.ParamValue)
                            Case ReportParam.ParamTypes.FullCheckRegisterSingleAccountIncludeAttachments
                                includeAttachments = AlmeVo.bNull(rp.ParamValue)
                            Case ReportParam.ParamTypes.FullCheckregisterSingleAccountIncludeSummary
                                includeSummary = AlmeVo.bNull(rp.ParamValue)
                            Case ReportParam.ParamTypes.FullCheckRegisterSingleAccountShowVoids
                                showVoids = AlmeVo.bNull(rp.ParamValue)
                        End Select
                    Next
                    ' Seven arguments: False, True, the loaded accounts, then the stored account
                    ' ID and the three flags, in that order.
                    Dim fCR As New SharedObjects.frmCRReportOptions(False, True, bankAccounts, selectedAccountID, includeAttachments, includeSummary, showVoids)
                    If fCR.ShowDialog = DialogResult.Cancel Then Exit Sub
                    ' A selected ID of 0 or less means no account was picked. The handler returns
                    ' before the Clear, so the stored params stay as they were and the row is not
                    ' marked configured.
                    If fCR.SelectedAccountID <= 0 Then
                        MsgBox("This report cannot be run without selecting an account.", MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
                        Return
                    End If
                    ' Four params are saved: the account ID, then the attachments, summary and
                    ' void flags, each converted with iNull or bNull.
                    r.ReportParams.Clear()
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.AccountID
                    rp1.ParamValue = AlmeVo.iNull(fCR.SelectedAccountID)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.FullCheckRegisterSingleAccountIncludeAttachments
                    rp1.ParamValue = AlmeVo.bNull(fCR.IncludeAttachments)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.FullCheckregisterSingleAccountIncludeSummary
                    rp1.ParamValue = AlmeVo.bNull(fCR.IncludeSummary)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)
                    rp1 = New ReportParam
                    rp1.ClientID = mClientID
                    rp1.ParamType = ReportParam.ParamTypes.FullCheckRegisterSingleAccountShowVoids
                    rp1.ParamValue = AlmeVo.bNull(fCR.ShowVoids)
                    rp1.ReportID = r.ReportID
                    r.ReportParams.Add(rp1)

                    If Not r.SaveReportParams(mClientID, sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.gBrandName)
            End Select
            'set configured to true
            dgSelectedReports.Rows(e.RowIndex).Cells(Me.colConfigured.Index).Value = True
        End If
    End Sub

End Class
