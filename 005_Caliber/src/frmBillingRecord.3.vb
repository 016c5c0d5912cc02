' Fills the billing record editor from a client and an optional billing record. LoadForm is the
' entry point: it stores the client and record, flags rental clients and sets the read-only flag,
' then loads the calculation types and the other lookup combos before copying the record's fields
' into the controls. LoadCalcTypes builds different calculation choices for rental and non-rental
' clients, and for non-rental clients it also adds hidden grid columns, one per unit billing
' parameter. LoadPermissions and SetAsReadOnly lock the form when the user lacks the manage role,
' and RecurseReadonlyControls walks nested containers to do so. Every method wraps its work in
' Enter, Fault and Log timing calls and rethrows any exception.
Imports Common_Objects
Imports AlmeVo
Imports System.ComponentModel
Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Form Function"
    ''' <summary>
    ''' Rebuilds the calculation type list from mRentalClient and the rental radio buttons, so
    ''' LoadForm must set both before calling it. A rental client with neither radio checked gets
    ''' only Fixed.
    ''' </summary>
    Private Sub LoadCalcTypes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry")
        Dim Timer As Stopwatch = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim spName As String = ""

            Dim strSQL As String = ""
            ' Only the combo items are cleared here, so calling this again does not duplicate the
            ' list entries.
            cboCalcTypes.Items.Clear()

            If mRentalClient Then

                'check if unit/group is selected, add relevant calc type
                If rdoRentalUnits.Checked Then
                    cboCalcTypes.Items.Add(New ListItem("Rental Amount", Enums.BillingRecordCalcTypes.RentalAmount))
                End If
                If rdoRentalGroups.Checked Then

                    'get from db
                    If Not Globals.DT.SelectFill("EXEC [LoadSystemRentalFeeTypes]", "RFT", ds, spName) Then
                        MsgBox(spName, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Return
                    End If
                    'caption, value are needed, calc type is unit rental, rft id is negated for form
                    For Each dr As DataRow In ds.Tables("RFT").Rows
                        ' Each value is -100 times the fee type ID, so ID 3 gives -300. LoadForm
                        ' reselects a stored record by comparing its CalcType with these values,
                        ' so a group record must carry the same encoded number.
                        cboCalcTypes.Items.Add(New ListItem(xNullFunctions.sNull(dr("RentalFeeType")), (100 * xNullFunctions.iNull(dr("RentalFeeTypeID")) * -1)))
                    Next

                End If
            End If

            ' Fixed is offered to both kinds of client and comes after any rental entries.
            cboCalcTypes.Items.Add(New ListItem("Fixed", Enums.BillingRecordCalcTypes.Fixed))
            If Not mRentalClient Then
                cboCalcTypes.Items.Add(New ListItem("Even Distribution", Enums.BillingRecordCalcTypes.EvenDistribution))
                cboCalcTypes.Items.Add(New ListItem("SQFT", Enums.BillingRecordCalcTypes.SQFT))
                cboCalcTypes.Items.Add(New ListItem("Amount x Billing Value", Enums.BillingRecordCalcTypes.AmountXValue))
                cboCalcTypes.Items.Add(New ListItem("Percent x Billing Value", Enums.BillingRecordCalcTypes.PercentOfTotalBillingRecords))

                strSQL = "EXEC LoadUnitBillingParameters"
                ' If this load fails, no message is shown and the list simply lacks the parameter
                ' entries and their grid columns.
                If Globals.DT.SelectFill(strSQL, "Params", ds, spName) Then
                    For Each dr As DataRow In ds.Tables("Params").Rows
                        cboCalcTypes.Items.Add(New ListItem(xNullFunctions.sNull(dr("Parameter")), xNullFunctions.iNull(dr("ParameterID"))))
                    Next

                    ' Selecting with an empty filter returns every row sorted by ParameterID.
                    ' Inserting at Count - 2 places each new column after the previously added one
                    ' but still ahead of the last two columns: with [A,B,X,Y] the first goes at
                    ' index 2, and the next at index 3.
                    For Each dr As DataRow In ds.Tables("Params").Select("", "ParameterID")
                        Dim col As New Windows.Forms.DataGridViewColumn
                        col.AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
                        ' The cell template is borrowed from colSQFT. Each column starts hidden,
                        ' its Tag keeps the parameter ID, and arAddedCols tracks the added
                        ' columns.
                        col.CellTemplate = colSQFT.CellTemplate
                        col.Visible = False
                        col.HeaderText = xNullFunctions.sNull(dr("Parameter"))
                        col.Tag = xNullFunctions.iNull(dr("ParameterID"))
                        dgMain.Columns.Insert(dgMain.Columns.Count - 2, col)
                        Me.arAddedCols.Add(col)
                    Next
                End If
            End If

            ' The first entry becomes the default: Rental Amount for rental units, the first fee
            ' type for rental groups, and Fixed otherwise.
            If cboCalcTypes.Items.Count > 0 Then
                cboCalcTypes.SelectedIndex = 0
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, Timer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Without the manage role, the whole form is locked and only Select All may stay enabled,
    ''' through a separate role. With the role, Copy and Save are enabled only if LoadForm did not
    ''' open the form read-only.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry")
        Dim Timer As Stopwatch = Stopwatch.StartNew
        Try
            'read permissions
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Records", True) Then
                SetAsReadOnly()
                bbiCopy.Enabled = False
                bbiSave.Enabled = False
                bbiSelectAll.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments")
                bbiClearAll.Enabled = False
                bbiEditSelections.Caption = "View Selections"
            Else
                If Not mbIsReadOnly Then
                    bbiCopy.Enabled = True
                    bbiSave.Enabled = True
                End If
                bbiSelectAll.Enabled = True
                bbiClearAll.Enabled = True
                bbiEditSelections.Caption = "Edit Selections"
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, Timer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Locks the input controls and hides btnSave. The toolbar Save item is handled separately by
    ''' LoadPermissions.
    ''' </summary>
    Public Sub SetAsReadOnly()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry")
        Dim Timer As Stopwatch = Stopwatch.StartNew
        Try
            RecurseReadonlyControls(Me)
            btnSave.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, Timer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Text boxes become ReadOnly and the other listed input types are disabled. Matched controls
    ''' are not searched further, and only unmatched controls that have children are recursed into.
    ''' </summary>
    Private Sub RecurseReadonlyControls(ByVal topCTL As Windows.Forms.Control)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", topCTL)
        Dim Timer As Stopwatch = Stopwatch.StartNew
        Try
            For Each C As Windows.Forms.Control In topCTL.Controls

                If TypeOf (C) Is Windows.Forms.TextBox Then
                    DirectCast(C, Windows.Forms.TextBox).ReadOnly = True
                ElseIf TypeOf (C) Is Windows.Forms.CheckBox Then
                    DirectCast(C, Windows.Forms.CheckBox).Enabled = False
                ElseIf TypeOf (C) Is Windows.Forms.RadioButton Then
                    DirectCast(C, Windows.Forms.RadioButton).Enabled = False
                ElseIf TypeOf (C) Is Windows.Forms.DateTimePicker Then
                    DirectCast(C, Windows.Forms.DateTimePicker).Enabled = False
                ElseIf TypeOf (C) Is Windows.Forms.CheckedListBox Then
                    DirectCast(C, Windows.Forms.CheckedListBox).Enabled = False
                ElseIf TypeOf (C) Is Windows.Forms.ListBox Then
                    C.Enabled = False
                ElseIf TypeOf (C) Is Windows.Forms.DataGridView Then
                ElseIf TypeOf (C) Is Windows.Forms.ComboBox Then
                    C.Enabled = False
                ElseIf C.Controls.Count > 0 Then
                    RecurseReadonlyControls(C)
                Else
                    'just don't
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, Timer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    ''' <summary>
    ''' The steps run in this order: set the client and rental flag, then the record and read-only
    ''' flag, then the group radio, then the lookups, and finally the fields. When br is Nothing,
    ''' the form gets default dates and no record data.
    ''' </summary>
    Public Sub LoadForm(ByRef clnt As Client, ByRef br As BillingRecord, Optional ByVal bEditable As Boolean = True)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", clnt, br, bEditable)
        Dim Timer As Stopwatch = Stopwatch.StartNew
        Try
            Dim eMainModule As Enums.CaliberMainModules
            mCurClient = clnt
            eMainModule = mCurClient.MainModule
            ' mRentalClient is only ever set to True here and is never reset.
            If eMainModule = Enums.CaliberMainModules.Rental Then
                mRentalClient = True
                colRentalAmount.Visible = True
                pnlRental.Visible = True
            End If
            mCurBR = br
            mbIsReadOnly = Not bEditable

            ' The groups radio must be checked before LoadCalcTypes runs so that the rental fee
            ' types get loaded.
            If mRentalClient AndAlso (mCurBR IsNot Nothing) Then
                If mCurBR.RentalBRType = BillingRecord.RentalBRTypes.GroupSelection Then
                    rdoRentalGroups.Checked = True
                End If
            End If
            ' The lookup lists are loaded only when a client is present.
            If mCurClient IsNot Nothing Then
                Call LoadCalcTypes()
                Call LoadPostingCodes()
                Call LoadTransactionAccounts()
                Call LoadCostCenters()
            End If

            ' Gives a new record a default rounding choice, which an existing record overwrites
            ' below.
            cboRounding.SelectedIndex = 0
            If mCurBR IsNot Nothing Then
                With mCurBR
                    txtName.Text = .Name

                    ' If no posting code matches, the combo keeps its current selection.
                    For i As Integer = 0 To cboPostingCodes.Items.Count - 1
                        If .PostingCodeID = DirectCast(cboPostingCodes.Items(i), CaliberData.PostingCode).ID Then
                            cboPostingCodes.SelectedIndex = i
                            Exit For
                        End If
                    Next

                    For i As Integer = 0 To Me.cboTransactionAccounts.Items.Count - 1
                        If .TAcctID = DirectCast(cboTransactionAccounts.Items(i), TransactionAccount).TAcctID Then
                            cboTransactionAccounts.SelectedIndex = i
                            Exit For
                        End If
                    Next

                    ' For CalcType -5, the stored amount is shown multiplied by 100, so 0.075 is
                    ' displayed as 7.50.
                    txtAmount.Text = If(.CalcType = -5, Format((100 * .Amount), "0.00"), Format(.Amount, "0.00"))
                    txtDescription.Text = .Description
                    dtpStart.Value = .StartDate
                    dtpEnd.Value = .EndDate

                    ' Clearing the selection first means the combo shows nothing, instead of the
                    ' first default entry, when no calculation type matches.
                    cboCalcTypes.SelectedIndex = -1
                    For Each li As ListItem In cboCalcTypes.Items
                        If xNullFunctions.iNull(li.Value) = .CalcType Then
                            cboCalcTypes.SelectedItem = li
                            Exit For
                        End If
                    Next
                    ' These stored values are used directly as combo indexes. PostingDay is
                    ' one-based, so day 1 selects index 0. An index out of range throws, and the
                    ' exception is logged and rethrown.
                    cboRounding.SelectedIndex = .Rounding
                    cboFrequencies.SelectedIndex = .Frequency
                    cboPostingDays.SelectedIndex = .PostingDay - 1

                    'loop through cbo - as long as we populate with idcaption access
                    For i As Integer = 0 To Me.cboCostCenters.Items.Count - 1
                        If .CostCenterID = DirectCast(cboCostCenters.Items(i), ListItem).Value Then
                            cboCostCenters.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    ' Retired maps to the first entry, and every other billed item type uses its
                    ' enum number as the index.
                    If .BilledItemType = BillingRecord.BilledItemTypes.Retired Then
                        cboBilledItemTypes.SelectedIndex = 0
                    Else
                        cboBilledItemTypes.SelectedIndex = CInt(.BilledItemType)
                    End If
                    ' A RecordNumber of zero or less means automatic numbering.
                    If .RecordNumber <= 0 Then
                        rAuto.Checked = True
                        txtFixed.Text = ""
                    Else
                        rFixed.Checked = True
                        txtFixed.Text = .RecordNumber
                    End If
                    chkAppend.Checked = .AppendFrequency

                    ' The checkbox is ticked if either assessment flag is set. When both are set,
                    ' the Special radio wins.
                    chkAssessment.Checked = (.RegularAssessment Or .SpecialAssessment)
                    If .SpecialAssessment Then
                        rSpecialAssessments.Checked = True
                    Else
                        rRegularAssessments.Checked = True
                    End If

                    ' The grid is disabled and its scroll bars removed while
                    ' LoadBillingRecordItems fills the rows. Both are restored afterwards, and the
                    ' row count is refreshed.
                    dgMain.Enabled = False

                    If mRentalClient Then
                        If .RentalBRType = BillingRecord.RentalBRTypes.GroupSelection Then
                            rdoRentalGroups.Checked = True
                        End If
                    End If

                    dgMain.ScrollBars = Windows.Forms.ScrollBars.None
                    LoadBillingRecordItems()
                    dgMain.Enabled = True
                    Me.UpdateRowCount()

                    ' An existing record's billed item type cannot be changed.
                    cboBilledItemTypes.Enabled = False

                    dgMain.ScrollBars = Windows.Forms.ScrollBars.Both

                End With
                lblNextPostingDate.Text = GetNextPostingDateString()
            Else

                dtpStart.Value = Today
                ' A new record runs from today to the day before the same date next year.
                dtpEnd.Value = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Year, 1, Today))
                lblNextPostingDate.Text = DateTime.Today.ToShortDateString
            End If

            If mbIsReadOnly Then
                btnSave.Visible = False
                bbiSave.Enabled = False
                ' btnSave is also detached from its parent. Any failure here, such as a missing
                ' parent, is ignored.
                Try
                    btnSave.Parent.Controls.Remove(btnSave)
                Catch ex As Exception
                End Try
            End If

            ' The state is set to Existing whether or not a record was passed in.
            Me.State = Enums.ObjectStates.Existing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            Timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, Timer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
#End Region

End Class
