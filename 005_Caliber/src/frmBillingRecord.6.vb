' Backs a billing-record entry form: it fills an asset-type list on demand, validates the entered
' fields and unit grid, then copies them into a BillingRecord and saves it. Both save controls go
' through SaveStuff, which runs ValidateForm and calls SaveBillingRecord only if validation
' passes. The form-level fields mCurBR, mCurClient, mRentalClient, bIsOneTime and the copy flags
' shape both validation and saving. Every handler wraps its work the same way: it logs entry,
' times the body, logs and rethrows any exception, and logs the elapsed time in Finally.
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports AlmeVo

Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cboBilledItemTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBilledItemTypes.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The asset combo is usable only when the second entry of the billed-item-type list is
            ' selected; any other choice disables it and empties it.
            cboAssets.Enabled = (cboBilledItemTypes.SelectedIndex = 1)

            If cboAssets.Enabled Then
                Dim myDS As New DataSet
                Dim sErrorMessage As String = ""
                Dim sSQL As String = ""
                ' Asset types are requested for the real-estate primary type and the current
                ' client, and each row is later wrapped in a PrimaryAssetType for the combo.
                sSQL = "EXEC [LoadAssetTypesForClient] " & xNullFunctions.iNull(Enums.AssetPrimaryTypes.Real_Estate, 1, True) & "," &
                                                         xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)

                ' On a failed query the message is shown and the handler exits before Clear, so
                ' cboAssets keeps whatever items it had before.
                If Not Globals.DT.SelectFill(sSQL, "AssetTypes", myDS, sErrorMessage) Then
                    MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                cboAssets.Items.Clear()

                For Each dr As DataRow In myDS.Tables("AssetTypes").Rows
                    Dim assetType As New PrimaryAssetType(dr)
                    cboAssets.Items.Add(assetType)
                Next
            Else
                cboAssets.Items.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on success and on a rethrown exception alike, so every call gets a timing
            ' entry.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub cboAssets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAssets.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar save and the form's Save button take the same path through SaveStuff.
    ''' </summary>
    Private Sub bbiSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            SaveStuff()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            SaveStuff()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Validation comes first; with bSuppressClose False, a successful save also closes the dialog.
    ''' </summary>
    Private Sub SaveStuff()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If ValidateForm() Then
                SaveBillingRecord(False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure shows its message and returns False. The
    ''' name, posting code, cost center and transaction account are checked before any amount or
    ''' unit check, and True is only set at the very end of the last branch.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim bRet As Boolean

            ' The name is required only while txtName is enabled; a disabled, blank name passes.
            If txtName.Text.Trim = "" And txtName.Enabled Then
                MsgBox("Please enter a name for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtName.Focus()

                bRet = False
            ElseIf cboPostingCodes.SelectedItem Is Nothing Then
                MsgBox("Please select a posting code for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                bRet = False

            ElseIf Not mRentalClient AndAlso (cboCostCenters.SelectedItem Is Nothing And SharedObjects.Globals.CCSettings.ForceCostCenters(mCurClient.ClientID)) Then
                MsgBox("A cost center must be specified for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                bRet = False
            ElseIf cboTransactionAccounts.SelectedItem Is Nothing Then
                MsgBox("Please select a transaction account for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                bRet = False

            Else
                ' The amount is required and must be positive only for non-rental clients whose
                ' calc type is not Fixed_Amounts.
                If Not mRentalClient And CType(cboCalcTypes.SelectedItem, ListItem).Value <> Enums.BillingRecordCalcTypes.Fixed_Amounts Then
                    If txtAmount.Text.Trim = "" Then
                        MsgBox("Please enter an amount for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        txtAmount.Focus()
                        Return False
                    Else
                        Dim d As Decimal = 0
                        Try
                            ' If the text cannot be converted, the exception is swallowed and d
                            ' stays 0, so the positive-amount check below rejects it. For example,
                            ' "abc" and "-5" are both rejected with the same message.
                            d = txtAmount.Text
                        Catch ex As Exception

                        End Try
                        If d <= 0 Then
                            MsgBox("Billing records must have a positive dollar amount.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            txtAmount.Focus()
                            Return False
                        End If
                    End If
                End If

                ' The question is asked only when the grid has no units. Answering Yes stops
                ' validation so units can be picked; answering No lets the remaining checks run
                ' and the record can be saved with no units.
                If dgMain.Rows.Count = 0 AndAlso MsgBox("Billing records should normally have units assigned to them, but you have not selected any units.  If this billing record is ever run, it will have no effect on any units." & vbCrLf & vbCrLf &
                    "Do you want to select units before saving this billing record?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Billing Record - No Units Selected") = MsgBoxResult.Yes Then
                    bRet = False
                ElseIf rFixed.Checked AndAlso CInt(xNullFunctions.iNull(txtFixed.Text, 0, True)) <> dgMain.Rows.Count Then
                    MsgBox("The number of units selected for this billing record does not equal the specified fixed number of records.  This billing record will not be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    bRet = False
                ElseIf Not mRentalClient AndAlso SharedObjects.Globals.CCSettings.ForceCostCenters(mCurClient.ClientID) AndAlso cboCostCenters.SelectedItem Is Nothing Then
                    MsgBox("The current client requires Cost Centers for all transactions, you have not entered a cost center.  This billing record will not be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    bRet = False
                Else
                    Dim dTot As Decimal = 0

                    ' A missing calc type fails here even after all earlier checks passed.
                    If Not cboCalcTypes.SelectedItem Is Nothing Then
                        Const BRCalcTypeUnitCount As Integer = -2  'Added unit count billing feature(s)

                        Dim iCalcType As Integer = CType(cboCalcTypes.SelectedItem, ListItem).Value
                        ' Positive calc type values select a per-unit percent field from each
                        ' row's BillingRecordTag. The constant -2 requires a square footage on
                        ' every unit, and any other value skips per-unit checks.
                        Select Case iCalcType
                            Case Is > 0
                                For Each row As DataGridViewRow In dgMain.Rows
                                    Dim percentField As BRPercentField
                                    'Get the row's percent value field object.
                                    Dim brt As BillingRecordTag = CType(row.Tag, BillingRecordTag)
                                    ' The calc type value itself is the key used to look up the
                                    ' percent field on each row's tag.
                                    percentField = brt.GetPercentField(iCalcType)
                                    If percentField Is Nothing Then
                                        MsgBox("Not all selected units have a percent value, this billing record cannot be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                        dgMain.CurrentCell = row.Cells(0)
                                        dgMain.Focus()
                                        Return False
                                    Else
                                        ' A missing field and a zero value get the same message,
                                        ' and the offending row is made current so the user lands
                                        ' on it.
                                        If Convert.ToSingle(percentField.ParamValue) = 0 Then
                                            MsgBox("Not all selected units have a percent value, this billing record cannot be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                            dgMain.CurrentCell = row.Cells(0)
                                            dgMain.Focus()
                                            Return False
                                        Else
                                            dTot = dTot + percentField.ParamValue
                                        End If
                                    End If
                                Next
                                ' The percentages only produce a warning, and the user can still
                                ' save. For example, units at 40, 35 and 20 total 95, which shows
                                ' "95.000%" and asks to continue. A total of exactly 100 asks
                                ' nothing.
                                Select Case dTot
                                    Case Is < New Decimal(100)
                                        If MsgBox("The total percentage of ownership (" & Format(dTot, "0.000") & "%) is less than 100%.  Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Validation Error") = MsgBoxResult.No Then Return False
                                    Case Is > New Decimal(100)
                                        If MsgBox("The total percentage of ownership (" & Format(dTot, "0.000") & "%) exceeds 100%.  Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Validation Error") = MsgBoxResult.No Then Return False
                                End Select

                            ' The charge depends on how many units are listed, but each listed
                            ' unit must still carry a nonzero SQFT.
                            Case BRCalcTypeUnitCount
                                'In this case, the number of units added to the 
                                'units collection determines how much the charge
                                'will be.
                                For Each row As DataGridViewRow In dgMain.Rows
                                    Dim brt As BillingRecordTag = CType(row.Tag, BillingRecordTag)
                                    If brt.SQFT = 0 Then
                                        MsgBox("Not all selected units have a square footage value, this billing record cannot be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                        dgMain.CurrentCell = row.Cells(0)
                                        dgMain.Focus()
                                        Return False
                                    End If
                                Next

                        End Select

                        ' This check runs for every client, rental ones included. A blank amount
                        ' becomes 0, which passes because only negative charges are refused here.
                        Dim d As Decimal = xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing)

                        ' SelectedItem is already known to be non-null from the posting-code check
                        ' at the start.
                        Dim pc As CaliberData.PostingCode = cboPostingCodes.SelectedItem
                        If pc.Type = Enums.PostingCodeTypes.Charges Then
                            If d >= 0 Then
                            Else
                                MsgBox("You cannot enter a negative charge amount, this billing record will not be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Return False
                            End If
                        End If
                    Else
                        MsgBox("You must select a calculation type before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Return False
                    End If
                    ' Reached only when every check above passed or the user chose to continue
                    ' past a percentage warning.
                    bRet = True

                End If
            End If
            Return bRet
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Function

    ''' <summary>
    ''' Copies the form into mCurBR and saves it. bSuppressClose keeps the dialog open after a
    ''' successful save, and SaveStuff always passes False.
    ''' </summary>
    Private Sub SaveBillingRecord(bSuppressClose As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", {bSuppressClose}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim sErrMsg As String = "", sSQL As String = ""

            ' Editing reuses the existing record, so its BillingRecordID is kept. A new record is
            ' created only when none was supplied.
            If mCurBR Is Nothing Then
                mCurBR = New Common_Objects.BillingRecord
            End If
            With mCurBR
                .ACH = chkACH.Checked
                ' For the Percent x Billing Value calc type (-5) the entered amount is stored as a fraction,
                ' so 5 becomes 0.05. Every other calc type stores it unchanged. A blank entry
                ' becomes 0.
                .Amount = If(CType(cboCalcTypes.SelectedItem, ListItem).Value <> Enums.BillingRecordCalcTypes.Post_Based_On_Percent_Of_Revenue, xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing), xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) / 100)
                .AppendFrequency = chkAppend.Checked
                ' Several fields are stored straight from SelectedIndex, so the order of items in
                ' those combos decides the stored values.
                .BilledItemType = cboBilledItemTypes.SelectedIndex

                If mRentalClient Then
                    If rdoRentalGroups.Checked Then
                        ' For rental clients, the rental-groups option overrides the billed item
                        ' type taken from the combo.
                        mCurBR.BilledItemType = Common_Objects.BillingRecord.BilledItemTypes.RentalSpaceType
                    End If
                End If

                If Not cboCalcTypes.SelectedItem Is Nothing Then
                    .CalcType = xNullFunctions.iNull(CType(cboCalcTypes.SelectedItem, ListItem).Value, 0, True)
                End If
                .Rounding = cboRounding.SelectedIndex
                .ClientID = mCurClient.ClientID
                If cboCostCenters.SelectedIndex >= 0 Then
                    .CostCenterID = CType(cboCostCenters.SelectedItem, ListItem).Value
                End If
                .Description = txtDescription.Text
                .EndDate = dtpEnd.Value
                .Frequency = cboFrequencies.SelectedIndex
                .Name = txtName.Text
                'check not nothing before cast
                'cboPostingCodes SelectedItem is of type CaliberData.PostingCode
                If cboPostingCodes.SelectedItem IsNot Nothing Then
                    .PostingCodeID = (CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode)).ID
                End If
                'cboTransactionAccounts SelectedItem is of type Common_Objects.TransactionAccount
                If cboTransactionAccounts.SelectedItem IsNot Nothing Then
                    .TAcctID = (CType(cboTransactionAccounts.SelectedItem, Common_Objects.TransactionAccount)).TAcctID
                End If
                ' Days are stored 1-based: the first entry in cboPostingDays gives 1. With nothing
                ' selected, the index is -1 and the stored day is 0.
                .PostingDay = CInt(cboPostingDays.SelectedIndex + 1)
                If rFixed.Checked Then
                    ' RecordNumber holds the fixed unit count only when the fixed option is
                    ' checked, and 0 otherwise.
                    .RecordNumber = CInt(txtFixed.Text)
                Else
                    .RecordNumber = 0
                End If
                .StartDate = dtpStart.Value
                ' A regular or special assessment flag is set only when the assessment box is also
                ' checked.
                .RegularAssessment = chkAssessment.Checked And rRegularAssessments.Checked
                .SpecialAssessment = chkAssessment.Checked And rSpecialAssessments.Checked
                If mRentalClient Then
                    ' Rental clients always store -1 here, replacing any cost center picked in the
                    ' combo above.
                    .CostCenterID = -1
                End If
                If mRentalClient Then
                    If rdoRentalGroups.Checked Then
                        mCurBR.RentalBRType = Common_Objects.BillingRecord.RentalBRTypes.Group_Invoicing
                    Else
                        mCurBR.RentalBRType = Common_Objects.BillingRecord.RentalBRTypes.Default_Type
                    End If
                Else
                    mCurBR.RentalBRType = Common_Objects.BillingRecord.RentalBRTypes.Default_Type
                End If

                'Remove all BillingRecordTags from record.
                .Items.Clear()
                'Add all BRTs that are in the list.
                For Each row As DataGridViewRow In dgMain.Rows
                    ' The item list is rebuilt from the grid, so units removed from the grid are
                    ' dropped from the record. Each row's Tag is expected to hold a
                    ' BillingRecordTag.
                    .Items.Add(CType(row.Tag, BillingRecordTag))
                Next


                ' One-time records are not saved here; the dialog closes with OK and mCurBR holds
                ' the form's values.
                If bIsOneTime Then
                    DialogResult = DialogResult.OK
                ElseIf .Save(sErrMsg) Then
                    ' When copying from an existing record, its exceptions are copied to the newly
                    ' saved record's ID. The flags are then reset so a later save does not copy
                    ' again.
                    If mbCopying And mbCopyingID > 0 Then
                        'Keep exceptions
                        sSQL = "EXEC [CopyBRException] " & xNullFunctions.iNull(mbCopyingID, 1, True) & ", " & xNullFunctions.iNull(.BillingRecordID, 1, True)
                        Globals.DT.ExecuteSQL(sSQL, sErrMsg, Nothing)
                        mbCopying = False
                        mbCopyingID = 0
                    End If

                    ' Setting DialogResult on a modal form closes it, so bSuppressClose is what
                    ' keeps the form open after saving.
                    If Not bSuppressClose Then DialogResult = DialogResult.OK

                Else
                    ' On a failed save the form stays open with the error shown, and DialogResult
                    ' is left unchanged.
                    MsgBox(sErrMsg)
                End If
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Setting Cancel closes the modal dialog without validating or saving anything.
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

End Class
