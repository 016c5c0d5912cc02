' Dialog for entering accounts-receivable charges and payments against one unit account and
' transaction account. It can show an existing transaction or create new ones. The constructor
' stores the accounts and client/group IDs, and LoadForm must then run before the form is shown:
' it fills the posting-code and cost-center lists from stored procedures, fills the payment-type
' list from the PaymentTypes enum, and either loads the given transaction or starts a blank one.
' For payment posting codes, the grid lists open charges, and SetPaymentApplications either
' spreads the entered amount over them (auto) or leaves them for the user (manual). The balance
' label always shows the amount minus the column-5 total. Saving validates the input, builds a new
' ARTransaction with one AppliedPayment per non-zero grid row, and appends it to the list exposed
' by ARTransactions.
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions

Public Class frmAREntryCOE
    ''' <summary>
    ''' Transaction being shown or the one most recently created. A save replaces it with a fresh
    ''' ARTransaction, so it ends up as the last saved entry.
    ''' </summary>
    Private mCurTrans As ARTransaction
    ''' <summary>
    ''' Stays Nothing until CreateTransaction first runs, so callers of ARTransactions must allow
    ''' for Nothing when nothing was saved.
    ''' </summary>
    Private mAddedTransactions As System.Collections.ArrayList
    Private mCurTransAccount As TransactionAccount
    Private mCurUnitAccount As UnitAccount
    ''' <summary>
    ''' Set by PreviewKeyDown when a plain Tab is pressed in the posting-code combo, and read and
    ''' reset in its LostFocus handler to choose where focus goes next.
    ''' </summary>
    Private TabRegistered As Boolean = False
    Private bIsNew As Boolean
    ''' <summary>
    ''' Grows by one entry per grid row each time LoadCharges runs, holding that charge's
    ''' TotalPaymentAP value.
    ''' </summary>
    Private mArAppliedAmounts As New ArrayList
    ''' <summary>
    ''' Becomes True after any successful save, so Cancel still returns OK when earlier Save &amp;
    ''' New entries exist.
    ''' </summary>
    Private mbTransactionsAdded As Boolean = False
    ''' <summary>
    ''' Signed amounts summed by NewTransactionAmountValue. LoadForm adds the negated amount of a
    ''' loaded transaction, and CreateTransaction adds each new transaction's stored amount.
    ''' </summary>
    Private mARAmounts As New ArrayList
    ''' <summary>
    ''' ACH definitions cached for the unit account. They are loaded on the first ACH check and
    ''' reused on later checks without querying again.
    ''' </summary>
    Private mACHDefinitions As ArrayList = Nothing
    ''' <summary>
    ''' Zero means no ACH definition is chosen. It is set from a loaded transaction, picked in
    ''' chkACH_CheckedChanged, and reset to 0 when ACH is unchecked.
    ''' </summary>
    Private mCurACHDefID As Integer = 0
    Private mClientID As Integer = 0
    Private mGroupID As Integer = 0
    ''' <summary>
    ''' Applied-payment detail rows for the charges, rebuilt on each LoadCharges call from the
    ''' LoadAppliedPaymentsByPaymentTransaction result.
    ''' </summary>
    Private mOriginalAppliedPayments As ArrayList

    Public ReadOnly Property ARTransactions() As System.Collections.ArrayList
        Get
            Return mAddedTransactions
        End Get
    End Property

    ''' <summary>
    ''' For an existing transaction this is the object passed to LoadForm. After a save it is the
    ''' newly built transaction.
    ''' </summary>
    Public ReadOnly Property CurrentARTransaction() As ARTransaction
        Get
            Return mCurTrans
        End Get
    End Property

    ''' <summary>
    ''' The accounts are only stored here. All loading waits for LoadForm, because LoadForm's
    ''' queries need mClientID and the account IDs set below.
    ''' </summary>
    Public Sub New(ByRef ua As UnitAccount, ByRef TAcct As TransactionAccount, ByVal ClientID As Integer, ByVal GroupID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = ClientID
        mGroupID = GroupID
        mCurUnitAccount = ua
        mCurTransAccount = TAcct

    End Sub

    ''' <summary>
    ''' Depends on LoadForm having set mCurTrans and bIsNew first. Without that, mCurTrans is
    ''' Nothing and only the header alignment below runs.
    ''' </summary>
    Private Sub frmAREntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not mCurTrans Is Nothing Then
            mCurACHDefID = mCurTrans.ACHDefinitionID

            If Not mCurTrans.PostingCode Is Nothing Then
                ' Existing payments open with the details panel expanded (height 370, grid
                ' visible). Everything else starts collapsed at 190.
                If Not bIsNew And mCurTrans.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Payment Then
                    btnShowDetails.Text = " Hide Details"
                    lblApplicationOfPayment.Visible = True
                    dgMain.Visible = True
                    Me.Height = 370
                Else
                    btnShowDetails.Text = " Show Details"
                    lblApplicationOfPayment.Visible = False
                    dgMain.Visible = False
                    Me.Height = 190
                End If
            End If
        End If

        ' Columns 3 to 5 hold amount, remaining balance and applied amount as currency text, so
        ' their headers are right-aligned to match.
        dgMain.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMain.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMain.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' The order here matters. The lists must be filled before ClearForm resets their selections
    ''' and before LoadCurrentTransaction searches them for the stored posting code and payment
    ''' type.
    ''' </summary>
    Public Sub LoadForm(ByRef art As ARTransaction)
        Me.Height = 190
        mCurTrans = art
        LoadPostingCodes()
        LoadPaymentTypes()
        ClearForm()

        ' Payments are stored as negative amounts, so a loaded payment of -150 adds +150 to
        ' mARAmounts.
        If Not art Is Nothing Then mARAmounts.Add(art.Amount * -1)

        If Not mCurTrans Is Nothing Then
            bIsNew = False
            LoadCurrentTransaction()
            ' Save & New is hidden for existing transactions. They are only viewed, and
            ' SaveAfterClick does not create anything for them.
            btnSaveNew.Visible = False
            AcceptButton = btnSaveExit
        Else
            bIsNew = True
            ' A blank ARTransaction keeps mCurTrans non-null for new entries. CreateTransaction
            ' still replaces it with a fresh object on every save.
            mCurTrans = New ARTransaction
            AcceptButton = btnSaveExit
        End If
    End Sub

    Private Sub LoadPostingCodes()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim SQL As String = ""

        ' Both procedures fill the same DataSet under different table names ("PC" and "CC"), so
        ' each result is read by its own name.
        SQL = "EXEC LoadPostingCodes " & iNull(mClientID, 1, True)
        cboPostingCodes.Items.Clear()
        If Not DT.SelectFill(SQL, "PC", ds, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
        Else
            For Each dr As DataRow In ds.Tables("PC").Rows
                Dim p As New PostingCode(dr)
                cboPostingCodes.Items.Add(p)
            Next
        End If

        SQL = "EXEC LoadCostCenters " & iNull(mClientID, 1, True)
        If Not DT.SelectFill(SQL, "CC", ds, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)

        Else
            For Each dr As DataRow In ds.Tables("CC").Rows
                ' Each combo entry keeps the cost-center ID and shows "number-name". Later code
                ' matches entries by ID.
                Dim ccid As New SharedObjects.ComboObj(xNullFunctions.iNull(dr("CostCenterID"), 0, True), xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & "-" & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                cmbCostCenter.Items.Add(ccid)
            Next

            ' If the client has no cost centers, the combo stays disabled.
            ' cboPostingCodes_SelectedIndexChanged re-enables it only when items exist.
            If cmbCostCenter.Items.Count = 0 Then
                cmbCostCenter.Enabled = False
            End If
        End If
    End Sub

    Private Sub LoadPaymentTypes()
        cboPaymentType.Items.Clear()
        ' One list entry per PaymentTypes value. Text comes from GetNameFromEnum and Value holds
        ' the enum itself, so the selection can be cast back to PaymentTypes when saving.
        For Each p As PaymentTypes In [Enum].GetValues(GetType(PaymentTypes))
            Dim description As String = GetNameFromEnum(p.ToString)
            Dim pt As New ListItem
            pt.Text = description
            pt.Value = p
            cboPaymentType.Properties.Items.Add(pt)
        Next
    End Sub

    Private Sub LoadCurrentTransaction()
        With mCurTrans
            dtpPostingDate.Value = .PostingDate
            ' Posting codes are matched by ID rather than by object, because the combo holds new
            ' PostingCode instances built in LoadPostingCodes.
            For i As Integer = 0 To cboPostingCodes.Items.Count - 1
                If CType(cboPostingCodes.Items(i), PostingCode).ID = .PostingCode.ID Then
                    cboPostingCodes.SelectedIndex = i
                    Exit For
                End If
            Next

            ' Payment type, auto/manual and the details button only apply to payment posting
            ' codes, so they are enabled only for those.
            cboPaymentType.Enabled = .PostingCode.Type = PostingCodeTypes.Payment
            rAuto.Enabled = .PostingCode.Type = PostingCodeTypes.Payment
            rManual.Enabled = .PostingCode.Type = PostingCodeTypes.Payment
            btnShowDetails.Enabled = .PostingCode.Type = PostingCodeTypes.Payment

            txtRefNumber.Text = .RefNumber
            txtDescription.Text = .Description
            mCurACHDefID = .ACHDefinitionID
            chkACH.Checked = .ACH

            If .PostingCode.Type = PostingCodeTypes.Payment Then
                ' Payments are stored negative but shown positive. A stored -150 displays as 150.
                txtAmount.Text = -.Amount
                Dim index As Integer = -1
                For Each li As ListItem In cboPaymentType.Properties.Items
                    ' Finds the list entry whose enum value equals the stored PaymentType. If none
                    ' matches, index stays -1 and nothing is selected.
                    If CInt(li.Value) = .PaymentType Then
                        index = cboPaymentType.Properties.Items.IndexOf(li)
                        Exit For
                    End If
                Next
                cboPaymentType.SelectedIndex = index
                ' Switching to manual before the charges load matters. Manual mode zeroes column 5
                ' in SetPaymentApplications, so doing it after LoadCharges would wipe out the
                ' applied amounts just read.
                rManual.Checked = True
                dgMain.Rows.Clear()
                LoadCharges()

                btnShowDetails_Click(New Object, New EventArgs)

            Else
                txtAmount.Text = .Amount
            End If
        End With

        ' Recomputes the balance from the loaded applied amounts. For example, a payment of 150
        ' with 100 and 30 applied shows $20.00.
        Dim amount As Decimal = 0
        For i As Integer = 0 To dgMain.Rows.Count - 1
            amount += xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value)
        Next
        lblBalance.Text = FormatCurrency(xNullFunctions.decNull(txtAmount.Text) - amount, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
    End Sub


    Private Sub LoadCharges()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim SQL As String = ""

        ' Loads the charges this payment was applied to together with the still-open ones. The
        ' third argument is the payment's own ID.
        SQL = "EXEC LoadAppliedAndOpenCharges " & iNull(mCurTransAccount.TAcctID, 1, True) & ", " & iNull(mCurUnitAccount.ID, 1, True) & ", " & iNull(mCurTrans.ID, 1, True)
        DT.SelectFill(SQL, "LOC", ds, eMsg)

        SQL = "EXEC [LoadAppliedPaymentsByPaymentTransaction] " & iNull(mCurTrans.ID, 1, True)
        DT.SelectFill(SQL, "APDetail", ds, eMsg)

        dgMain.Rows.Clear()
        mOriginalAppliedPayments = New ArrayList

        For Each dr As DataRow In ds.Tables("LOC").Rows
            ' The grid row's Tag keeps the ARTransaction. CreateTransaction later reads its ID as
            ' the charge ID of each applied payment.
            Dim art As New ARTransaction(dr, 1) 'ARTransaction has an optional parameter is this load function to set the amount left to apply
            Dim dgvr As New DataGridViewRow
            Dim AppliedAmountForThisCharge As Decimal = 0D
            AppliedAmountForThisCharge = xNullFunctions.decNull(dr("TotalPaymentAP"))
            dgvr.Tag = art
            ' Cell order is date, code, description, amount, remaining (amount minus
            ' TotalAppliedPayments) and applied. Other methods read cells 4 and 5 by position.
            dgvr.CreateCells(dgMain, art.PostingDate.ToShortDateString, art.PostingCode.PostingCode, art.Description, _
                             FormatCurrency(art.Amount, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), _
                             FormatCurrency(art.Amount - art.TotalAppliedPayments, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), _
                             FormatCurrency(AppliedAmountForThisCharge, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            dgMain.Rows.Add(dgvr)
            mArAppliedAmounts.Add(AppliedAmountForThisCharge)

            ' Collects this charge's applied-payment detail rows by filtering the APDetail table
            ' on its ID.
            For Each apdr As DataRow In ds.Tables("APDetail").Select("ARTransChargeID = " & iNull(art.ID, 1, True))
                Dim appliedPayment As New AppliedPaymentDetail(apdr)
                mOriginalAppliedPayments.Add(appliedPayment)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Sum of mARAmounts. For example, a loaded payment of -150 contributes +150, and a new charge
    ''' of 40 saved afterwards contributes 40, giving 190.
    ''' </summary>
    Public Function NewTransactionAmountValue() As Decimal
        Dim retval As Decimal = 0D
        For Each d As Decimal In mARAmounts
            retval += d
        Next
        Return retval
    End Function

    ''' <summary>
    ''' Resets the selections and text but leaves the posting date, ACH check box and ACH definition
    ''' as they were, so those carry into the next entry after Save &amp; New.
    ''' </summary>
    Private Sub ClearForm()
        cboPaymentType.SelectedIndex = -1
        cboPostingCodes.SelectedIndex = -1
        txtDescription.Text = ""
        txtRefNumber.Text = ""
        txtAmount.Text = ""
        dgMain.Rows.Clear()
        cmbCostCenter.SelectedIndex = -1
        dtpPostingDate.Focus()
    End Sub

    Private Sub btnShowDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDetails.Click
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' OK is returned if Save & New already added transactions, so they still reach the caller
        ' even though the final action was Cancel.
        If mbTransactionsAdded Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Tab out of the posting-code combo jumps to the payment type when the typed text names a
    ''' payment code, and to the reference number otherwise. The flag is cleared on every focus loss
    ''' so that mouse or Shift+Tab exits keep normal focus order.
    ''' </summary>
    Private Sub cboPostingCodes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPostingCodes.LostFocus
        If TabRegistered Then
            Dim bIsPayments As Boolean = False
            For i As Integer = 0 To cboPostingCodes.Items.Count - 1
                If cboPostingCodes.Text = CType(cboPostingCodes.Items(i), PostingCode).PostingCode And CType(cboPostingCodes.Items(i), PostingCode).Type = PostingCodeTypes.Payment Then
                    cboPaymentType.Focus()
                    bIsPayments = True
                    Exit For
                End If
            Next

            If Not bIsPayments Then
                txtRefNumber.Focus()
            End If

        End If
        TabRegistered = False
    End Sub

    Private Sub cboPostingCodes_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cboPostingCodes.PreviewKeyDown
        ' Only an unmodified Tab counts. Shift+Tab sets the flag to False.
        TabRegistered = e.KeyData = Keys.Tab AndAlso e.Modifiers = Keys.None
    End Sub

    Private Sub cboPostingCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPostingCodes.SelectedIndexChanged
        ' Re-enables the cost center on each change, because an earlier posting code may have
        ' locked it to its group's default.
        If cmbCostCenter.Items.Count > 0 Then
            cmbCostCenter.Enabled = True
        End If

        If Not cboPostingCodes.SelectedItem Is Nothing Then
            Dim bIsPayment As Boolean = CType(cboPostingCodes.SelectedItem, PostingCode).Type = PostingCodeTypes.Payment
            cboPaymentType.Enabled = bIsPayment

            rAuto.Enabled = bIsPayment
            rManual.Enabled = bIsPayment
            btnShowDetails.Enabled = bIsPayment

            ' Switching away from a payment code collapses an expanded details panel back to 190
            ' pixels.
            If Not bIsPayment And btnShowDetails.Text = " Hide Details" Then
                btnShowDetails.Text = " Show Details"
                lblApplicationOfPayment.Visible = False
                dgMain.Visible = False
                Me.Height = 190
            End If

            ' Open charges are fetched only when the grid is empty, so switching between payment
            ' codes keeps any rows already there.
            If bIsPayment And dgMain.Rows.Count = 0 Then
                LoadOpenCharges()
            End If

            ' The description is replaced only when it is empty or equals some code's default text
            ' (its line-item description, or its code when that is blank). Text typed by the user
            ' survives a posting-code change.
            Dim bFound As Boolean = False
            If txtDescription.Text = "" Then
                bFound = True
            Else
                For Each pc As PostingCode In cboPostingCodes.Items
                    If pc.LineItemDescription <> "" And pc.LineItemDescription = txtDescription.Text Then
                        bFound = True
                    ElseIf pc.LineItemDescription = "" And pc.PostingCode = txtDescription.Text Then
                        bFound = True
                    End If
                Next
            End If

            If bFound Then
                txtDescription.Text = IIf(CType(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription <> "", CType(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription, CType(cboPostingCodes.SelectedItem, PostingCode).PostingCode)
            End If

            'cost center/COA
            Dim pcode As PostingCode = CType(cboPostingCodes.SelectedItem, PostingCode)
            cmbCostCenter.SelectedIndex = -1
            ' When the code has a cost center for this group, that entry is selected and the combo
            ' is locked. Otherwise the selection stays cleared for the user.
            If pcode.CostCenterIDByGroup(mGroupID) > 0 And cmbCostCenter.Items.Count > 0 Then
                For Each such As SharedObjects.ComboObj In cmbCostCenter.Items
                    If such.ID = pcode.CostCenterIDByGroup(mGroupID) Then
                        cmbCostCenter.SelectedItem = such
                        cmbCostCenter.Enabled = False
                        Exit For
                    End If
                Next
            End If

        End If
        ' Recomputes the applications and the balance after every change, including the grid
        ' reload above.
        SetPaymentApplications()
    End Sub

    ''' <summary>
    ''' For this sub to be called the posting code has to be of type payment
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadOpenCharges()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        ' Running amount left to distribute, taken from the amount box, which may still be empty
        ' (treated as 0 through decNull).
        Dim appliedAmount As Decimal = CDec(xNullFunctions.decNull(txtAmount.Text))
        Dim totalApplied As Decimal = 0D
        Dim sSQL As String = ""

        dgMain.Rows.Clear()

        sSQL = "EXEC LoadOpenCharges " & iNull(mCurTransAccount.TAcctID, 1, True) & ", " & iNull(mCurUnitAccount.ID, 1, True)
        DT.SelectFill(sSQL, "OC", ds, eMsg)

        For Each dr As DataRow In ds.Tables("OC").Rows
            Dim art As New ARTransaction(dr, 1) 'ARTransaction has an optional parameter is this load function to set the amount left to apply
            Dim dgvr As New DataGridViewRow

            art.TotalAppliedPayments = xNullFunctions.decNull(dr("TotalAP"))
            ' Greedy allocation in grid order. With 150 entered and charges with 100 and 80
            ' remaining, the first gets 100 and the second gets 50.
            Dim thisCharge As Decimal = Math.Min(appliedAmount, art.Amount - art.TotalAppliedPayments)
            appliedAmount -= thisCharge
            totalApplied += art.TotalAppliedPayments

            dgvr.Tag = art
            dgvr.CreateCells(dgMain, art.PostingDate.ToShortDateString, art.PostingCode.PostingCode, art.Description, _
                             FormatCurrency(art.Amount, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), _
                             FormatCurrency(art.Amount - art.TotalAppliedPayments, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), _
                             FormatCurrency(thisCharge, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            dgMain.Rows.Add(dgvr)
        Next

        ' The caller cboPostingCodes_SelectedIndexChanged calls SetPaymentApplications right after
        ' this, which rewrites this label.
        lblBalance.Text = FormatCurrency(xNullFunctions.decNull(txtAmount.Text) - totalApplied, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

    End Sub

    Private Sub rManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rManual.CheckedChanged
        ' The applied column can be edited only in manual mode.
        colApply.ReadOnly = Not rManual.Checked
        If btnShowDetails.Text = " Show Details" Then
            ' Expands the details panel so the user can see the grid being edited. DoEvents lets
            ' that layout change finish first.
            btnShowDetails.PerformClick()
            Application.DoEvents()
        End If
        SetPaymentApplications()
    End Sub

    ''' <summary>
    ''' Fires on every keystroke, so in auto mode the distribution over the charges is redone as the
    ''' amount is typed.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        SetPaymentApplications()
    End Sub

    Private Sub SetPaymentApplications()
        Dim appliedAmount As Decimal = CDec(xNullFunctions.decNull(txtAmount.Text))
        Dim totalApplied As Decimal = 0D

        ' Auto mode fills charges in grid order until the amount is used up. For example, 60 over
        ' charges with 50 and 30 remaining gives 50 and 10. Manual mode resets every applied cell
        ' to $0.00, so the user starts from nothing.
        If rAuto.Checked Then
            For Each dr As DataGridViewRow In dgMain.Rows
                ' Relies on each row's Tag holding the ARTransaction set by LoadOpenCharges or
                ' LoadCharges.
                Dim art As ARTransaction = CType(dr.Tag, ARTransaction)
                Dim thisCharge As Decimal = Math.Min(appliedAmount, art.Amount - art.TotalAppliedPayments)
                appliedAmount -= thisCharge
                totalApplied += thisCharge
                dr.Cells(5).Value = FormatCurrency(thisCharge, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Next
        Else
            For i As Integer = 0 To dgMain.Rows.Count - 1
                dgMain.Rows(i).Cells(5).Value = FormatCurrency(0, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                totalApplied += xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value)
            Next
        End If


        lblBalance.Text = FormatCurrency(xNullFunctions.decNull(txtAmount.Text) - totalApplied, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
    End Sub

    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        Dim cell As DataGridViewCell = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex)
        ' Re-formats the edited value as currency so later decNull reads of column 5 see the same
        ' format as the filled cells.
        cell.Value = FormatCurrency(xNullFunctions.decNull(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

        ' Balance is the amount minus all applied cells. For example, 100 with 40 and 25 applied
        ' shows $35.00.
        Dim amount As Decimal = 0
        For i As Integer = 0 To dgMain.Rows.Count - 1
            amount += xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value)
        Next
        lblBalance.Text = FormatCurrency(xNullFunctions.decNull(txtAmount.Text) - amount, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

    End Sub

    Private Sub rAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rAuto.CheckedChanged
        SetPaymentApplications()
    End Sub

    Private Sub chkACH_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkACH.CheckedChanged
        Dim sSQL As String = ""

        ' Only checking ACH with no definition chosen starts a lookup. A definition loaded with
        ' the transaction or picked earlier is kept as is.
        If chkACH.Checked Then
            If mCurACHDefID <= 0 Then
                If mACHDefinitions Is Nothing Then
                    sSQL = "EXEC [GetUnitAccountACHDefinitions] " & iNull(mCurUnitAccount.ID, 1, True)
                    Dim dtDefinitions As New DataTable
                    Dim eMsg As String = ""
                    ' If the query fails, the message is shown and the cache is set to an empty
                    ' list, which leads to the "no definitions" branch below.
                    If Not DT.SelectFillTable(sSQL, dtDefinitions, eMsg, "") Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                    End If
                    mACHDefinitions = New ArrayList

                    For Each dr As DataRow In dtDefinitions.Rows
                        Dim combo As New SharedObjects.ComboObj(xNullFunctions.iNull(dr("ACHDefinitionID"), 0, True), xNullFunctions.sNull(dr("Name"), 0, True))
                        mACHDefinitions.Add(combo)
                    Next
                End If

                ' Zero definitions: ACH cannot be set and the box is unchecked. One definition: it
                ' is chosen silently. Several: the selector dialog decides, and Cancel unchecks
                ' the box.
                If mACHDefinitions.Count = 0 Then
                    mCurACHDefID = 0
                    MsgBox("No ACH Definitions are available for this unit account, this transaction cannot be marked for ACH processing.", MsgBoxStyle.Information, gBrandName)
                    ' Unchecking here raises this handler again, whose Else branch sets
                    ' mCurACHDefID to 0.
                    chkACH.Checked = False
                ElseIf mACHDefinitions.Count = 1 Then
                    mCurACHDefID = CType(mACHDefinitions.Item(0), SharedObjects.ComboObj).ID
                Else
                    Dim frm As New frmACHSelector(mACHDefinitions, mCurACHDefID)
                    Dim dr As DialogResult = frm.ShowDialog
                    If dr = Windows.Forms.DialogResult.Cancel Then
                        chkACH.Checked = False
                    ElseIf dr = Windows.Forms.DialogResult.OK Then
                        mCurACHDefID = frm.SelectedItem.ID
                    End If
                    frm.Dispose()
                End If
            End If
        Else
            mCurACHDefID = 0
        End If
    End Sub

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click


        Dim eMsg As String = ""
        ' Validation failures return an empty eMsg because ValidateInput shows its own message.
        ' Only creation errors or a declined closed-period override are shown here, and the form
        ' stays open.
        If Not SaveAfterClick(eMsg) Then
            If eMsg <> "" Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        Else
            ' Setting DialogResult closes the modal dialog and reports success to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Function SaveAfterClick(ByRef eMsg As String) As Boolean

        If Not ValidateInput() Then
            Return False
        Else

            ' Only new entries create a transaction. For a loaded one this just marks success
            ' without changing it.
            If bIsNew Then
                If Not CreateTransaction(eMsg) Then Return False
            End If

            mbTransactionsAdded = True
            Return True

        End If
    End Function

    Private Function CreateTransaction(ByRef eMsg As String) As Boolean

        Try
            Dim postingDate As Date = dtpPostingDate.Value
            ' A closed period needs the user's confirmation through ClosedPeriodMsgBox. Declining
            ' cancels the save with the message "Transaction Cancelled".
            If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mClientID, ClosingTypes.Regular, postingDate) Then
                If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                    eMsg = "Transaction Cancelled"
                    Return False
                End If
            End If

            ' Each save builds a new object and appends it, so repeated Save & New calls produce
            ' separate transactions in mAddedTransactions.
            mCurTrans = New ARTransaction
            If mAddedTransactions Is Nothing Then mAddedTransactions = New ArrayList
            If Not mAddedTransactions.Contains(mCurTrans) Then mAddedTransactions.Add(mCurTrans)

            With mCurTrans
                .ARBasis = mCurUnitAccount.ARBasis
                ' Payments are stored negative and other codes positive. Entering 150 for a
                ' payment stores -150.
                .Amount = IIf(CType(cboPostingCodes.SelectedItem, PostingCode).Type = PostingCodeTypes.Payment, _
                              -xNullFunctions.decNull(txtAmount.Text), xNullFunctions.decNull(txtAmount.Text))
                .BatchID = 0
                .ClientID = mClientID
                .PostingCode = CType(cboPostingCodes.SelectedItem, PostingCode)
                .PostingCodeID = CType(cboPostingCodes.SelectedItem, PostingCode).ID
                ' The description falls back first to the code's line-item description and then to
                ' the posting code itself.
                .Description = IIf(txtDescription.Text <> "", txtDescription.Text, _
                                   IIf(CType(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription <> "", _
                                       CType(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription, _
                                       .PostingCode))

                If Not cboPaymentType.SelectedItem Is Nothing Then .PaymentType = CType(CType(cboPaymentType.SelectedItem, ListItem).Value, PaymentTypes)
                If Not cmbCostCenter.SelectedItem Is Nothing Then .CostCenterID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
                ' The round trip through ToShortDateString drops the time of day from the picker
                ' value.
                .PostingDate = CDate(dtpPostingDate.Value.ToShortDateString)
                .RefNumber = txtRefNumber.Text
                .Source = AlmeVo.Enums.TransactionSources.Manual
                .SplitLinkID = 0
                .TAcctID = mCurTransAccount.TAcctID
                .UnitAccountID = mCurUnitAccount.ID
                .AppliedPayments.Clear()
                .ACH = chkACH.Checked
                ' The ACH definition is copied only when ACH is checked, so unchecked entries keep
                ' the new object's default.
                If chkACH.Checked Then .ACHDefinitionID = mCurACHDefID

                mARAmounts.Add(.Amount)

                'Add applied payments
                If .PostingCode.Type = PostingCodeTypes.Payment Then
                    Dim manual As Boolean = False
                    If rManual.Checked Then manual = True
                    ' Each non-zero applied cell becomes one AppliedPayment for the charge in that
                    ' row's Tag. It is marked user-entered in manual mode and auto otherwise.
                    For i As Integer = 0 To dgMain.Rows.Count - 1
                        If xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value) <> 0 Then
                            Dim ap As New AppliedPayment(IIf(manual, AppliedPayment.AppliedPaymentApplicationTypes.user, AppliedPayment.AppliedPaymentApplicationTypes.auto))
                            ap.ARTransChargeID = CType(dgMain.Rows(i).Tag, ARTransaction).ID
                            ap.Amount = xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value)
                            .AppliedPayments.Add(ap)
                        End If
                    Next
                End If

            End With
        Catch ex As Exception
            ' Any failure while building the transaction is returned as a message instead of being
            ' thrown to the button handler.
            eMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function ValidateInput() As Boolean
        ' The checks run in a fixed order: payment type (only when enabled), posting code,
        ' required cost center, positive amount, per-row limits and then the total. The first
        ' failure shows its message and stops.
        If cboPaymentType.Enabled AndAlso cboPaymentType.SelectedItem Is Nothing Then
            MsgBox("You must select a payment type before committing this transaction.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        If cboPostingCodes.SelectedItem Is Nothing Then
            MsgBox("You must select a posting code before committing this transaction.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        Dim ccid As Integer = 0
        If Not cmbCostCenter.SelectedItem Is Nothing Then ccid = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID

        If ccid <= 0 And SharedObjects.Globals.CCSettings.ForceCostCenters(mClientID) Then
            MsgBox("You have not selected a Cost Center, this client requires Cost Centers for all transactions.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        ' Zero, blank and negative amounts are rejected, since the sign is applied later from the
        ' posting-code type.
        If decNull(txtAmount.Text) <= 0F Then
            MsgBox("You have not entered a positive amount, transaction amounts must be greater than 0.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        Dim paymentTotal As Decimal = 0
        Dim balance As Decimal = 0
        Dim appliedAmount As Decimal = 0
        For Each dr As DataGridViewRow In dgMain.Rows
            ' Cell 4 is the charge's remaining balance and cell 5 is the amount applied to it. An
            ' applied amount above the balance is refused.
            balance = decNull(dr.Cells(4).Value)
            appliedAmount = decNull(dr.Cells(5).Value)
            If appliedAmount > balance Then
                MsgBox("You have attempted to apply an amount that is greater than the balance of the charge, this transaction has not been recorded.", MsgBoxStyle.Information, gBrandName)
                Return False
            End If
            paymentTotal += appliedAmount
        Next

        ' The applied total may not exceed the payment. For example, 60 + 50 against 100 is
        ' rejected.
        If paymentTotal > CType(txtAmount.Text, Decimal) Then
            MsgBox("The amount of applied payments specified is greater than the amount of the payment, this transaction has not been recorded.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If


        Return True
    End Function

    Private Sub btnSaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNew.Click
        Dim eMsg As String = ""
        If Not SaveAfterClick(eMsg) Then
            If eMsg <> "" Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        Else
            ' After a successful save the form is cleared for the next entry. bIsNew stays True,
            ' so the next save creates another transaction.
            ClearForm()
        End If
    End Sub

    Private Sub frmAREntryCOE_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Paints the themed gradient over the whole client area on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
