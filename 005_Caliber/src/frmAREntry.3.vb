' Sets up an accounts-receivable transaction entry form, either for an existing transaction or for
' a new one. LoadForm fills the posting code, cost center and payment type lists, clears the
' controls, and then copies the transaction's values into them. For payment transactions,
' LoadCharges queries the charges the payment can apply to and builds one grid row per charge,
' tagged with its ARTransaction. The marshalling helpers run control updates, grid edits and
' button clicks on the control's own thread when they are called from another thread.
Imports Caliber.Base
Imports Caliber.Base.Extensions
Imports Common_Objects
Imports ControlsLib
Imports DataCore
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.CommonDialogs.Internal
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Image = System.Drawing.Image

Partial Public Class frmAREntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "THREADSAFE"

    ''' <summary>
    ''' Each helper below follows one pattern: if InvokeRequired, it calls itself again through its
    ''' delegate on the control's thread, and Invoke blocks until that finishes; otherwise it sets
    ''' the property directly.
    ''' </summary>
    Private Delegate Sub DEL_SetCheckBoxCheck(chk As TGCheckBox, bChecked As Boolean)
    Private Sub SetCheckBoxCheck_THREADSAFE(chk As TGCheckBox, bChecked As Boolean)
        If chk.InvokeRequired Then
            Dim d As New DEL_SetCheckBoxCheck(AddressOf SetCheckBoxCheck_THREADSAFE)
            chk.Invoke(d, New Object() {chk, bChecked})
        Else
            chk.Checked = bChecked
        End If
    End Sub

    Private Delegate Sub DEL_SetRadioButtonCheck(rdo As RadioButton, bChecked As Boolean)
    Private Sub SetRadioButtonCheck_THREADSAFE(rdo As RadioButton, bChecked As Boolean)
        If rdo.InvokeRequired Then
            Dim d As New DEL_SetRadioButtonCheck(AddressOf SetRadioButtonCheck_THREADSAFE)
            rdo.Invoke(d, New Object() {rdo, bChecked})
        Else
            rdo.Checked = bChecked
        End If
    End Sub

    Private Delegate Sub DEL_SetComboBoxSelectedIndex(cbo As DevExpress.XtraEditors.ComboBoxEdit, iSelectedIndex As Integer)
    Private Sub SetComboBoxSelectedIndex_THREADSAFE(cbo As DevExpress.XtraEditors.ComboBoxEdit, iSelectedIndex As Integer)
        If cbo.InvokeRequired Then
            Dim d As New DEL_SetComboBoxSelectedIndex(AddressOf SetComboBoxSelectedIndex_THREADSAFE)
            cbo.Invoke(d, New Object() {cbo, iSelectedIndex})
        Else
            cbo.SelectedIndex = iSelectedIndex
        End If
    End Sub

    Private Delegate Sub DEL_ClearDGRows(dg As DataGridView)
    Private Sub ClearDGRows_THREADSAFE(dg As DataGridView)
        If dg.InvokeRequired Then
            Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
            dg.Invoke(d, New Object() {dg})
        Else
            dg.Rows.Clear()
        End If
    End Sub

    Private Delegate Sub DEL_CreateDGRow(dg As DataGridView, ByRef dgvr As DataGridViewRow, obj() As Object)
    ''' <summary>
    ''' CreateCells fills the row object it is given, so the caller's row gets its cells even when
    ''' the call goes through Invoke's object array.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(dg As DataGridView, ByRef dgvr As DataGridViewRow, obj() As Object)
        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            dg.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.CreateCells(dg, obj)
        End If
    End Sub

    Private Delegate Function DEL_GetDGRowCount(dg As DataGridView) As Integer
    Private Function GetDGRowCount_THREADSAFE(dg As DataGridView) As Integer

        If dg.InvokeRequired Then
            Dim d As New DEL_GetDGRowCount(AddressOf GetDGRowCount_THREADSAFE)
            ' Invoke returns Object, which is converted implicitly to the Integer result.
            GetDGRowCount_THREADSAFE = dg.Invoke(d, New Object() {dg})
        Else
            GetDGRowCount_THREADSAFE = dg.Rows.Count
        End If
    End Function

    Private Delegate Sub DEL_SetDGRowBackColor(dg As DataGridView, ByRef dgvr As DataGridViewRow, bcol As Color)
    Private Sub SetDGRowBackColor_THREADSAFE(dg As DataGridView, ByRef dgvr As DataGridViewRow, bcol As Color)
        If dg.InvokeRequired Then
            Dim d As New DEL_SetDGRowBackColor(AddressOf SetDGRowBackColor_THREADSAFE)
            dg.Invoke(d, New Object() {dg, dgvr, bcol})
        Else
            dgvr.DefaultCellStyle.BackColor = bcol
        End If
    End Sub

    Private Delegate Sub DEL_AddDGRow(dg As DataGridView, dgvr As DataGridViewRow)
    Private Sub AddDGRow_THREADSAFE(dg As DataGridView, dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            dg.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.Rows.Add(dgvr)
        End If
    End Sub

    Private Delegate Sub DEL_ClickButton(btn As DJButton)
    Private Sub ClickButton_THREADSAFE(btn As DJButton)
        If btn.InvokeRequired Then
            Dim d As New DEL_ClickButton(AddressOf ClickButton_THREADSAFE)
            btn.Invoke(d, New Object() {btn})
        Else
            ' PerformClick raises the button's Click as if the user had clicked it, so the
            ' button's own handler does the work.
            btn.PerformClick()
        End If
    End Sub
#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Passing Nothing starts a new transaction, and any other value loads that transaction for
    ''' editing. bIsLoading stays True until the end so that code checking it can tell the form is
    ''' filling itself.
    ''' </summary>
    Public Sub LoadForm(ByRef art As ARTransaction)

        Dim sql As String = ""

        bIsLoading = True
        Me.Height = shortHeight

        mCurTrans = art

        If mCurTrans IsNot Nothing Then
            Dim val As Object = Nothing
            ' The transaction ID is concatenated into the EXEC text, and dNull converts the scalar
            ' result into LastApplicationReversal before any controls are filled.
            sql = "EXEC [GetLastApplicationReversalDate] " & iNull(mCurTrans.ID)

            DT.SelectScalarObject(sql, val)
            mCurTrans.LastApplicationReversal = dNull(val)
        End If

        LoadPostingCodes()
        LoadPaymentTypes()

        ' ClearForm has to run after the lists are loaded and before the values are set, because
        ' it resets selections to -1 and empties the grid.
        ClearForm()

        If art IsNot Nothing Then
            ' The stored amount is negated, so a stored -250 becomes 250 here;
            ' NewTransactionAmountValue sums these entries.
            mARAmounts.Add(art.Amount * -1)
        End If

        If mCurTrans IsNot Nothing Then
            bIsNew = False
            LoadCurrentTransaction()

            btnSaveNew.Visible = False
            Me.AcceptButton = btnSaveExit
            EnableNotation(True)
        Else
            bIsNew = True
            mCurTrans = New ARTransaction
            dtpPostingDate.Value = Date.Today
            ' The control text is assigned explicitly from the value so that the displayed date
            ' matches today.
            dtpPostingDate.Text = dtpPostingDate.Value
            btnSaveNew.Visible = True
            Me.AcceptButton = btnSaveNew
            EnableNotation(False)
        End If

        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Fills the posting code list from LoadPostingCodes, and then the cost center list from the
    ''' rental or standard procedure, both through the same DataSet under different table names.
    ''' </summary>
    Private Sub LoadPostingCodes()
        Dim ds As New DataSet
        Dim msg As String = ""
        Dim sql As String = ""

        sql = "EXEC LoadPostingCodes " & iNull(mCurUnitAccount.ClientID)
        DT.SelectFill(sql, "PC", ds, msg)

        cboPostingCodes.Properties.Items.Clear()

        Dim arNames As New ArrayList
        For Each dr As DataRow In ds.Tables("PC").Rows
            Dim PC As New CaliberData.PostingCode(dr)
            ' Duplicate posting code names get trailing spaces until each one is distinct, for
            ' example "RENT", "RENT ", "RENT  ".
            While arNames.Contains(PC.PostingCode)
                PC.PostingCode &= " "
            End While
            arNames.Add(PC.PostingCode)

            cboPostingCodes.Properties.Items.Add(PC)
        Next

        If mRentalUnitAccount Then
            sql = "EXEC LoadRentalCostCenters " & iNull(mCurUnitAccount.ClientID) & "," & iNull(mCurUnitAccount.GroupID)
        Else
            sql = "EXEC LoadCostCenters " & iNull(mCurUnitAccount.ClientID)
        End If

        'Load Cost Centers
        If Not DT.SelectFill(sql, "CC", ds, msg) Then
            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        If SharedObjects.Globals.CCSettings.ForceCostCenters(mCurUnitAccount.ClientID) = False Then
            ' A "[NONE]" entry with ID 0 is offered only when the client's settings do not force a
            ' cost center.
            Dim c As New SharedObjects.ComboObj(0, "[NONE]")
            cmbCostCenter.Properties.Items.Add(c)
        End If

        For Each dr As DataRow In ds.Tables("CC").Rows
            Dim c As New SharedObjects.ComboObj(iNull(dr.Item("CostCenterID")), sNull(dr.Item("CostCenterNumber")) & "-" & sNull(dr.Item("CostCenterName")))
            cmbCostCenter.Properties.Items.Add(c)
        Next

        ' With exactly one entry, which is either "[NONE]" alone or a single forced cost center,
        ' there is nothing to choose, so the control is disabled.
        If cmbCostCenter.Properties.Items.Count = 1 Then
            cmbCostCenter.Enabled = 0
        End If


    End Sub

    Private Sub LoadPaymentTypes()

        cboPaymentType.Properties.Items.Clear()

        ' Adds one ListItem per enum value, with the enum value as Value and the name from
        ' GetNameFromEnum as Text; LoadCurrentTransaction matches PaymentType against Value.
        For Each x As Enums.PaymentTypes In [Enum].GetValues(GetType(Enums.PaymentTypes))
            Dim l As New ListItem
            Dim name As String = Enums.GetNameFromEnum(x.ToString)

            l.Text = name
            l.Value = x

            cboPaymentType.Properties.Items.Add(l)

        Next
    End Sub

    Private Sub LoadCurrentTransaction()
        ' Runs the loader on the calling thread; the _THREADSAFE helpers it uses handle any
        ' marshalling.
        LoadCurrentTransaction_THREADED()

    End Sub

    Private Sub LoadCurrentTransaction_THREADED()

        With mCurTrans
            ' mbLoadingCurrentTransaction is True only while controls are being filled from
            ' mCurTrans.
            mbLoadingCurrentTransaction = True

            'Transaction data
            SetPostingDate_THREADSAFE(.PostingDate)
            SetPostingCode_THREADSAFE(.PostingCodeID)
            SetCostCenter_THREADSAFE(.CostCenterID)
            ' The payment type, auto/manual options and details button are enabled only when the
            ' posting code type is 1.
            SetControlEnabled_THREADSAFE(cboPaymentType, .PostingCode.Type = 1)
            SetControlEnabled_THREADSAFE(rAuto, .PostingCode.Type = 1)
            SetControlEnabled_THREADSAFE(rManual, .PostingCode.Type = 1)
            SetControlEnabled_THREADSAFE(btnShowDetails, .PostingCode.Type = 1)
            SetTextBoxText_THREADSAFE(txtRefNumber, .RefNumber)
            SetMLTextBoxText_THREADSAFE(txtDescription, .Description)
            SetMLTextBoxText_THREADSAFE(txtNotation, .SupportingText)
            SetCheckBoxCheck_THREADSAFE(chkACH, .ACH)
            SetCheckBoxCheck_THREADSAFE(chkInDispute, .InDispute)

            If .PostingCode.Type = Enums.PostingCodeTypes.Payments Then
                'Amount
                SetTextBoxText_THREADSAFE(txtAmount, -.Amount) 'multiply amount by -1 to show it as it was entered

                'Payment Type
                If .PaymentType = -1 Then .PaymentType = Enums.PaymentTypes.Check

                ' Looks for the list index whose Value equals PaymentType, after a PaymentType of
                ' -1 has been defaulted to Check. If nothing matches, idx stays -1 and the
                ' selection is cleared.
                Dim idx As Integer = -1
                For Each l As ListItem In cboPaymentType.Properties.Items
                    If CInt(l.Value) = .PaymentType Then
                        idx = cboPaymentType.Properties.Items.IndexOf(l)
                        Exit For
                    End If
                Next
                SetComboBoxSelectedIndex_THREADSAFE(cboPaymentType, idx)
                SetRadioButtonCheck_THREADSAFE(rManual, True)

                ' The grid is cleared and refilled with LoadCharges, and then the details button
                ' is clicked so its handler runs against the loaded rows.
                ClearDGRows_THREADSAFE(dgMain)
                LoadCharges()
                ClickButton_THREADSAFE(btnShowDetails)
            Else
                'Amount
                SetTextBoxText_THREADSAFE(txtAmount, (.Amount.ToString))
            End If
            Dim appliedAmount As Decimal

            ' Cell 5 is the sixth column, which LoadCharges fills with this payment's applied
            ' amount for each charge. This loop reads dgMain directly, not through the helpers.
            For idx As Integer = 0 To dgMain.Rows.Count - 1
                appliedAmount += decNull(dgMain.Rows(idx).Cells(5).Value)
            Next
            ' The balance is the entered amount minus everything applied. For example, 500 with
            ' rows applying 200 and 100 gives 200. For non-payment codes the grid was emptied by
            ' ClearForm, so the balance equals the amount.
            SetLabelText_THREADSAFE(lblBalance, FormatCurrency((decNull(txtAmount.Text) - appliedAmount)))
            mbLoadingCurrentTransaction = False
        End With
    End Sub

    ''' <summary>
    ''' Runs three queries into one DataSet: LOC holds the applied and open charges, APDetail holds
    ''' this payment's applied rows, and AP holds the charge applications. If any query fails, the
    ''' method shows the message and returns before the grid is touched.
    ''' </summary>
    Private Sub LoadCharges()
        Dim ds As New DataSet
        Dim msg As String = ""
        Dim sql As String = ""

        sql = "EXEC LoadAppliedAndOpenCharges " & iNull(mCurTransAccount.TAcctID) & ", " & iNull(mCurUnitAccount.ID) & ", " & iNull(mCurTrans.ID)
        If Not DT.SelectFill(sql, "LOC", ds, msg) Then
            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        sql = "EXEC [LoadAppliedPaymentsByPaymentTransaction] " & iNull(mCurTrans.ID)
        If Not DT.SelectFill(sql, "APDetail", ds, msg) Then
            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        sql = "EXEC [LoadOpenChargeApplications] " & iNull(mCurTransAccount.TAcctID) & ", " & iNull(mCurUnitAccount.ID)
        If Not DT.SelectFill(sql, "AP", ds, msg) Then
            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        dgMain.Rows.Clear()
        mOriginalAppliedPayments = New ArrayList
        Dim apSortingType As Enums.AppliedPaymentSorting = SharedObjects.Globals.CCSettings.AppliedPaymentSortType(mCurUnitAccount.ClientID)
        ' Orders the charges by Precedence and then PostingDate when the client's sort setting is
        ' Precedence, and by PostingDate and then Precedence otherwise.
        For Each dr As DataRow In ds.Tables("LOC").Select("", IIf(apSortingType = Enums.AppliedPaymentSorting.Precedence, "Precedence,PostingDate", "PostingDate,Precedence"))
            Dim arTrans As New ARTransaction(dr)
            Dim dgvr As New DataGridViewRow

            Dim totalAppliedPayments As Decimal = 0

            ' totalAppliedPayments is this payment's share of the charge, while
            ' TotalAppliedPayments starts from TotalAP and is replaced by TotalOtherPaymentAP when
            ' that column exists.
            totalAppliedPayments = decNull(dr.Item("TotalPaymentAP"))
            arTrans.TotalAppliedPayments = decNull(dr.Item("TotalAP"))
            If dr.Table.Columns.Contains("TotalOtherPaymentAP") Then
                arTrans.TotalAppliedPayments = decNull(dr.Item("TotalOtherPaymentAP"))
            End If

            ' Attaches the charge's applications, newest LastReversalDate first.
            For Each apdr As DataRow In ds.Tables("AP").Select("ARTransactionID = " & iNull(arTrans.ID), "LastReversalDate DESC")
                Dim ap As New AppliedPaymentObject(apdr)
                arTrans.AppliedPaymentObjects.Add(ap)
            Next

            dgvr.Tag = arTrans
            ' The cells are date, code, description, amount, remaining and this payment's applied
            ' amount. For example, a 300 charge with 100 from other payments and 50 from this one
            ' shows 300, 200 and 50. A -1 digit count uses the regional default decimals.
            dgvr.CreateCells(dgMain, arTrans.PostingDate.ToShortDateString, arTrans.PostingCode.PostingCode, _
                                   arTrans.Description, FormatCurrency(arTrans.Amount, -1), _
                                   FormatCurrency(arTrans.Amount - arTrans.TotalAppliedPayments, -1), FormatCurrency(totalAppliedPayments, -1))
            dgMain.Rows.Add(dgvr)

            ' mArAppliedAmounts gets one entry per grid row, added in row order.
            mArAppliedAmounts.Add(totalAppliedPayments)

            'Add Original Applied Payments to original applied payment array
            For Each apRow As DataRow In ds.Tables("APDetail").Select("ARTransChargeID = " & iNull(arTrans.ID))
                Dim apDetail As New AppliedPaymentDetail(apRow)

                mOriginalAppliedPayments.Add(apDetail)
            Next
        Next
    End Sub


    ''' <summary>
    ''' Returns the sum of mARAmounts, or 0 when it is empty.
    ''' </summary>
    Public Function NewTransactionAmountValue() As Decimal
        Dim retval As Decimal = 0

        For Each d As Decimal In mARAmounts
            retval += d
        Next

        Return retval
    End Function

    ''' <summary>
    ''' Resets the selections, text fields, grid and dispute flag, and moves focus to the posting
    ''' code list; the cost center, notation and ACH controls are not changed here.
    ''' </summary>
    Private Sub ClearForm()
        cboPaymentType.SelectedIndex = -1
        cboPostingCodes.SelectedIndex = -1
        txtDescription.Text = ""
        txtRefNumber.Text = ""
        txtAmount.Text = ""
        dgMain.Rows.Clear()
        cboPostingCodes.Focus()
        chkInDispute.Checked = False
    End Sub

#End Region

End Class
