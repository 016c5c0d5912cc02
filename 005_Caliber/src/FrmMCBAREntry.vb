' Records one accounts-receivable transaction for a client and can also raise a matching AP
' invoice, with a generated PDF, in the ledger of a second client. The constructor stores the two
' client IDs and the transaction account. LoadForm fills the posting code, cost center and payment
' type lists, then either shows an existing transaction or prepares a blank one. The save buttons
' run SaveAfterClick on background workers while a modal status form is shown. SaveAfterClick
' validates the input and then either posts a new transaction through CreateTransaction or updates
' an existing one. The _THREADSAFE helpers route control access through Control.Invoke when they
' are called off the UI thread.
Imports ControlsLib
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraPrinting
Imports Caliber.Exceptions
Imports Caliber.Exceptions.CorporateAccountingExceptions
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' Modal entry form. A caller constructs it, calls LoadForm with an existing transaction or
''' Nothing, and then reads DialogResult.
''' </summary>
Public Class frmMCBAREntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

    ''' <summary>
    ''' Client that owns the AR transaction. It drives the posting code and cost center lists, the
    ''' closed-period checks and the invoice payee name.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Client whose AP ledger receives the optional invoice. It also filters the billing item
    ''' picker.
    ''' </summary>
    Private mMcbClientId As Integer = 0
    ''' <summary>
    ''' Negated copy of mMcbClientId, stored as UnitAccountID on new AR transactions; for example,
    ''' 42 becomes -42.
    ''' </summary>
    Private mNegClientID As Integer = 0

    ''' <summary>
    ''' Copied into ARBasis on each transaction that CreateTransaction builds.
    ''' </summary>
    Private mARBasis As Enums.AccountingBasis = Enums.AccountingBasis.Cash

    ''' <summary>
    ''' Transaction being shown or built. LoadForm creates a blank one for new entries, and a
    ''' successful Save &amp; New replaces it with another blank one.
    ''' </summary>
    Private mCurTrans As Common_Objects.ARTransaction

    Private mCurTransAccount As Common_Objects.TransactionAccount

    ''' <summary>
    ''' Set by PreviewKeyDown when a plain Tab leaves the posting code combo. Read and reset by its
    ''' LostFocus handler.
    ''' </summary>
    Private TabRegistered As Boolean = False
    ''' <summary>
    ''' Chooses between the create and update paths in SaveAfterClick. It also locks the date,
    ''' posting code and amount in Load and gates cost center enabling.
    ''' </summary>
    Private bIsNew As Boolean

    ''' <summary>
    ''' Holds AR amounts that are not yet committed.
    ''' </summary>
    Private mArAppliedAmounts As New ArrayList

    Private mbTransactionsAdded As Boolean = False
    ''' <summary>
    ''' Signed amounts of the transactions seen in this session. It is seeded in LoadForm, extended
    ''' after each successful post and summed by NewTransactionAmountValue.
    ''' </summary>
    Private mARAmounts As New ArrayList

    Private mACHDefinitions As ArrayList = Nothing
    ''' <summary>
    ''' ACH definition taken from the loaded transaction in Load and passed back unchanged to
    ''' UpdateARTransaction.
    ''' </summary>
    Private mCurACHDefID As Integer = 0

    ''' <summary>
    ''' Applied payments that the mass reversal walks, one reversal command per entry.
    ''' </summary>
    Private mOriginalAppliedPayments As ArrayList

    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Status dialog shared by the save and load workers. Each RunWorkerCompleted handler closes
    ''' whichever instance was last assigned.
    ''' </summary>
    Private fSTatus As Common_Objects.frmStatus
    Private mOpenChargesLoaded As Boolean = False
    ''' <summary>
    ''' When True, any posting code change forces the first cost center and disables the cost center
    ''' combo.
    ''' </summary>
    Private mRentalUnitAccount As Boolean = False
    ''' <summary>
    ''' Set by the mass reversal before its commands run and exposed through ApplicationsChanged.
    ''' </summary>
    Private mApplicationsChanged As Boolean = False

    ''' <summary>
    ''' True while LoadCurrentTransaction_THREADED is pushing stored values into the controls.
    ''' </summary>
    Private mbLoadingCurrentTransaction As Boolean = False

#End Region

#Region "Delegates"

    ''' <summary>
    ''' Each delegate matches the signature of one _THREADSAFE helper, so the helper can re-enter
    ''' itself through Control.Invoke.
    ''' </summary>
    Private Delegate Sub DEL_SetLabelText(lbl As System.Windows.Forms.Label, sText As String)
    Private Delegate Sub DEL_SetPostingCodeIndex(index As Integer)
    Private Delegate Sub DEL_SetPostingCode(iPostingCodeID As Integer)
    Private Delegate Sub DEL_SetPostingDate(dPostingDate As Date)
    Private Delegate Sub DEL_SetCostCenter(iCostCenterID As Integer)
    Private Delegate Sub DEL_SetControlEnabled(ctl As System.Windows.Forms.Control, Enabled As Boolean)
    Private Delegate Sub DEL_SetTextBoxText(txt As DevExpress.XtraEditors.TextEdit, sText As String)
    Private Delegate Sub DEL_SetMLTextBoxText(txt As BMMultiLineTextBox, sText As String)
    Private Delegate Function DEL_GetTextBoxText(txt As DJTextBox) As String
    Private Delegate Function DEL_GetTextEditText(txt As DevExpress.XtraEditors.TextEdit) As String
    Private Delegate Function DEL_GetComboBoxSelectedItem(cbo As DevExpress.XtraEditors.ComboBoxEdit) As Object
    Private Delegate Sub DEL_SetCheckBoxCheck(chk As TGCheckBox, bChecked As Boolean)
    Private Delegate Sub DEL_SetRadioButtonCheck(rdo As System.Windows.Forms.RadioButton, bChecked As Boolean)
    Private Delegate Sub DEL_SetComboBoxSelectedIndex(cbo As DevExpress.XtraEditors.ComboBoxEdit, iSelectedIndex As Integer)
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As System.Windows.Forms.DataGridView)
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As System.Windows.Forms.DataGridView, ByRef dgvr As System.Windows.Forms.DataGridViewRow, ByVal obj() As Object)
    Private Delegate Function DEL_GetDGRowCount(ByVal dg As System.Windows.Forms.DataGridView) As Integer
    Private Delegate Sub DEL_SetDGRowBackColor(ByVal dg As System.Windows.Forms.DataGridView, ByRef dgvr As System.Windows.Forms.DataGridViewRow, ByVal bcol As System.Drawing.Color)
    Private Delegate Sub DEL_AddDGRow(ByVal dg As System.Windows.Forms.DataGridView, ByVal dgvr As System.Windows.Forms.DataGridViewRow)
    Private Delegate Sub DEL_ClickButton(ByVal btn As DJButton)

#End Region

#Region "Invoke Functions"

    Public ReadOnly Property ApplicationsChanged() As Boolean
        Get
            Return mApplicationsChanged
        End Get
    End Property

    ''' <summary>
    ''' Each _THREADSAFE helper follows the same pattern. Off the UI thread, it re-invokes itself on
    ''' the control's thread and blocks until that call finishes; on the UI thread, the Else branch
    ''' does the work. Here the text is set after the value so the display matches the short-date
    ''' form that the Paint handler compares against.
    ''' </summary>
    Private Sub SetPostingDate_THREADSAFE(dPostingDate As Date)

        If dtpPostingDate.InvokeRequired() Then
            Dim d As New DEL_SetPostingDate(AddressOf SetPostingDate_THREADSAFE)
            dtpPostingDate.Invoke(d, New Object() {dPostingDate})
        Else
            dtpPostingDate.Value = dPostingDate
            dtpPostingDate.Text = dPostingDate.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Searches the list in order for the first item whose ID matches. If no item matches, the
    ''' current selection is left unchanged.
    ''' </summary>
    Private Sub SetPostingCode_THREADSAFE(iPostingCodeID As Integer)

        If cboPostingCodes.InvokeRequired() Then
            Dim d As New DEL_SetPostingCode(AddressOf SetPostingCode_THREADSAFE)
            cboPostingCodes.Invoke(d, New Object() {iPostingCodeID})
        Else
            Dim i As Integer
            For i = 0 To cboPostingCodes.Properties.Items.Count - 1 Step 1
                If CType(cboPostingCodes.Properties.Items(i), CaliberData.PostingCode).ID = iPostingCodeID Then
                    SetPostingCodeIndex_THREADSAFE(i)
                    Exit For
                End If
            Next
        End If

    End Sub

    Private Sub SetPostingCodeIndex_THREADSAFE(index As Integer)

        If cboPostingCodes.InvokeRequired() Then
            Dim d As New DEL_SetPostingCodeIndex(AddressOf SetPostingCodeIndex_THREADSAFE)
            cboPostingCodes.Invoke(d, New Object() {index})
        Else
            cboPostingCodes.SelectedIndex = index
        End If

    End Sub

    ''' <summary>
    ''' Matches on ComboObj.ID. ID 0 is the "[NONE]" entry when the client does not force cost
    ''' centers. If nothing matches, the selection stays as it was.
    ''' </summary>
    Private Sub SetCostCenter_THREADSAFE(iCostCenterID As Integer)

        If cmbCostCenter.InvokeRequired() Then
            Dim d As New DEL_SetCostCenter(AddressOf SetCostCenter_THREADSAFE)
            cmbCostCenter.Invoke(d, New Object() {iCostCenterID})
        Else
            For Each obj As ComboObj In cmbCostCenter.Properties.Items
                If obj.ID = iCostCenterID Then
                    cmbCostCenter.SelectedItem = obj
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub SetControlEnabled_THREADSAFE(ctl As System.Windows.Forms.Control, Enabled As Boolean)

        If ctl.InvokeRequired() Then
            Dim d As New DEL_SetControlEnabled(AddressOf SetControlEnabled_THREADSAFE)
            ctl.Invoke(d, New Object() {ctl, Enabled})
        Else
            ctl.Enabled = Enabled
        End If

    End Sub

    Private Sub SetTextBoxText_THREADSAFE(txt As DevExpress.XtraEditors.TextEdit, sText As String)

        If txt.InvokeRequired() Then
            Dim d As New DEL_SetTextBoxText(AddressOf SetTextBoxText_THREADSAFE)
            txt.Invoke(d, New Object() {txt, sText})
        Else
            txt.Text = sText
        End If

    End Sub

    Private Sub SetMLTextBoxText_THREADSAFE(txt As BMMultiLineTextBox, sText As String)

        If txt.InvokeRequired() Then
            Dim d As New DEL_SetMLTextBoxText(AddressOf SetMLTextBoxText_THREADSAFE)
            txt.Invoke(d, New Object() {txt, sText})
        Else
            txt.Text = sText
        End If
    End Sub

    ''' <summary>
    ''' The value returned by Invoke comes back as Object and is returned as the caller's String.
    ''' </summary>
    Private Function GetTextBoxText_THREADSAFE(txt As DJTextBox) As String

        If txt.InvokeRequired() Then
            Dim d As New DEL_GetTextBoxText(AddressOf GetTextBoxText_THREADSAFE)
            Return txt.Invoke(d, New Object() {txt})
        Else
            Return txt.Text
        End If

    End Function

    Private Function GetTextEditText_THREADSAFE(txt As DevExpress.XtraEditors.TextEdit) As String

        If txt.InvokeRequired() Then
            Dim d As New DEL_GetTextEditText(AddressOf GetTextEditText_THREADSAFE)
            Return txt.Invoke(d, New Object() {txt})
        Else
            Return txt.Text
        End If

    End Function

    Private Function GetComboBoxSelectedItem_THREADSAFE(cbo As DevExpress.XtraEditors.ComboBoxEdit) As Object

        If cbo.InvokeRequired() Then
            Dim d As New DEL_GetComboBoxSelectedItem(AddressOf GetComboBoxSelectedItem_THREADSAFE)
            Return cbo.Invoke(d, New Object() {cbo})
        Else
            Return cbo.SelectedItem
        End If

    End Function

    Private Sub SetLabelText_THREADSAFE(lbl As System.Windows.Forms.Label, sText As String)

        If lbl.InvokeRequired() Then
            Dim d As New DEL_SetLabelText(AddressOf SetLabelText_THREADSAFE)
            lbl.Invoke(d, New Object() {lbl, sText})
        Else
            lbl.Text = sText
        End If

    End Sub

    Private Sub SetCheckBoxCheck_THREADSAFE(chk As TGCheckBox, bChecked As Boolean)

        If chk.InvokeRequired() Then
            Dim d As New DEL_SetCheckBoxCheck(AddressOf SetCheckBoxCheck_THREADSAFE)
            chk.Invoke(d, New Object() {chk, bChecked})
        Else
            chk.Checked = bChecked
        End If

    End Sub
    Private Sub SetRadioButtonCheck_THREADSAFE(rdo As System.Windows.Forms.RadioButton, bChecked As Boolean)

        If rdo.InvokeRequired() Then
            Dim d As New DEL_SetRadioButtonCheck(AddressOf SetRadioButtonCheck_THREADSAFE)
            rdo.Invoke(d, New Object() {rdo, bChecked})
        Else
            rdo.Checked = bChecked
        End If

    End Sub

    Private Sub SetComboBoxSelectedIndex_THREADSAFE(cbo As DevExpress.XtraEditors.ComboBoxEdit, iSelectedIndex As Integer)
        If cbo.InvokeRequired() Then
            Dim d As New DEL_SetComboBoxSelectedIndex(AddressOf SetComboBoxSelectedIndex_THREADSAFE)
            cbo.Invoke(d, New Object() {cbo, iSelectedIndex})
        Else
            cbo.SelectedIndex = iSelectedIndex
        End If
    End Sub

    Private Sub ClearDGRows_THREADSAFE(ByVal dg As System.Windows.Forms.DataGridView)

        If dg.InvokeRequired Then
            Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
            dg.Invoke(d, New Object() {dg})
        Else
            dg.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The row is passed ByRef, but CreateCells fills the row object itself. The caller's row
    ''' therefore gets its cells even when the call goes through Invoke.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As System.Windows.Forms.DataGridView, ByRef dgvr As System.Windows.Forms.DataGridViewRow, ByVal obj() As Object)

        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            dg.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.CreateCells(dg, obj)
        End If
    End Sub

    Private Function GetDGRowCount_THREADSAFE(ByVal dg As System.Windows.Forms.DataGridView) As Integer

        If dg.InvokeRequired Then
            Dim d As New DEL_GetDGRowCount(AddressOf GetDGRowCount_THREADSAFE)
            Return dg.Invoke(d, New Object() {dg})
        Else
            Return dg.Rows.Count
        End If

    End Function

    Private Sub SetDGRowBackColor_THREADSAFE(ByVal dg As System.Windows.Forms.DataGridView, ByRef dgvr As System.Windows.Forms.DataGridViewRow, bcol As System.Drawing.Color)

        If dg.InvokeRequired Then
            Dim d As New DEL_SetDGRowBackColor(AddressOf SetDGRowBackColor_THREADSAFE)
            dg.Invoke(d, New Object() {dg, dgvr, bcol})
        Else
            dgvr.DefaultCellStyle.BackColor = bcol
        End If

    End Sub

    Private Sub AddDGRow_THREADSAFE(ByVal dg As System.Windows.Forms.DataGridView, ByVal dgvr As System.Windows.Forms.DataGridViewRow)

        If dg.InvokeRequired Then
            Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            dg.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.Rows.Add(dgvr)
        End If

    End Sub

    Private Sub ClickButton_THREADSAFE(ByVal btn As DJButton)

        If btn.InvokeRequired Then
            Dim d As New DEL_ClickButton(AddressOf ClickButton_THREADSAFE)
            btn.Invoke(d, New Object() {btn})
        Else
            btn.PerformClick()
        End If

    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Only stores state; the form has no data until LoadForm is called. The account passed in
    ''' supplies TAcctID for every transaction this form creates.
    ''' </summary>
    Public Sub New(iclient As Integer, mcbclientid As Integer, arbasis As Enums.AccountingBasis, ByRef TAcct As Common_Objects.TransactionAccount)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = iclient
        mMcbClientId = mcbclientid
        mNegClientID = mcbclientid * -1
        mARBasis = arbasis
        mCurTransAccount = TAcct

    End Sub

#End Region

#Region "load/unload"

    ''' <summary>
    ''' Sets the form up for one transaction, or for a new one when art is Nothing. The lists are
    ''' loaded before ClearForm so that its -1 selections apply to the filled combos. A Save &amp;
    ''' New session can keep adding transactions afterwards.
    ''' </summary>
    Public Sub LoadForm(ByRef art As Common_Objects.ARTransaction)

        Dim sql As String = ""
        bIsLoading = True

        Me.Height = 220

        mCurTrans = art

        ' Loads the last application reversal date before the controls are filled, using the
        ' transaction ID as the stored procedure argument.
        If mCurTrans IsNot Nothing Then
            Dim obj As Object = Nothing

            sql = "EXEC [GetLastApplicationReversalDate] " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
            DT.SelectScalarObject(sql, obj, "d", "")
            mCurTrans.LastApplicationReversal = xNullFunctions.dNull(obj, 0, True)
        End If

        LoadPostingCodes()
        LoadPaymentTypes()

        ClearForm()

        If art IsNot Nothing Then
            ' Seeds the running total with the existing amount negated. A stored credit of -150
            ' adds 150, so NewTransactionAmountValue starts at 150.
            mARAmounts.Add(art.Amount * -1)
        End If

        If mCurTrans IsNot Nothing Then

            bIsNew = False

            LoadCurrentTransaction()

            btnSaveNew.Visible = False
            ' Existing transactions can only be saved and closed, so Enter maps to Save & Exit.
            ' New entries map Enter to Save & New.
            Me.AcceptButton = btnSaveExit

            EnableNotation(True)

        Else
            bIsNew = True
            mCurTrans = New Common_Objects.ARTransaction

            dtpPostingDate.Value = Date.Today
            dtpPostingDate.Text = dtpPostingDate.Value

            btnSaveNew.Visible = True
            Me.AcceptButton = btnSaveNew

            EnableNotation(False)

        End If

        bIsLoading = False

    End Sub

    ''' <summary>
    ''' Fills the posting code combo from the client's codes, then the cost center combo. Duplicate
    ''' code names get trailing spaces so their text differs: a second "RENT" becomes "RENT " and a
    ''' third "RENT  ". The cost center load reuses the same DataSet under a second table name.
    ''' </summary>
    Private Sub LoadPostingCodes()

        Dim rDS As New DataSet

        Dim sql As String = ""
        Dim eMsg As String = ""

        sql = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mClientID, 1, True)

        DT.SelectFill(sql, "PC", rDS, eMsg)

        Me.cboPostingCodes.Properties.Items.Clear()

        Dim codes As New ArrayList

        For Each r As DataRow In rDS.Tables("PC").Rows
            Dim newPostingCode As New CaliberData.PostingCode(r)

            While codes.Contains(newPostingCode.PostingCode)
                newPostingCode.PostingCode &= " "
            End While

            codes.Add(newPostingCode.PostingCode)
            Me.cboPostingCodes.Properties.Items.Add(newPostingCode)
        Next

        'Load Cost Centers
        sql = "EXEC LoadCostCenters " & xNullFunctions.iNull(mClientID, 1, True)

        ' If the cost center query fails, the message is shown and the method returns with the
        ' cost center combo unfilled.
        If Not DT.SelectFill(sql, "CC", rDS, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' The "[NONE]" entry with ID 0 is offered only when the client does not force cost
        ' centers. ValidateInput rejects an ID of 0 when forcing is on.
        If Not SharedObjects.Globals.CCSettings.ForceCostCenters(Me.mClientID) Then
            Dim CostCenter As New ComboObj(0, "[NONE]")
            Me.cmbCostCenter.Properties.Items.Add(CostCenter)
        End If

        For Each r As DataRow In rDS.Tables("CC").Rows
            Dim CostCenter As New ComboObj(CInt(xNullFunctions.iNull(r("CostCenterID"), 0, True)), xNullFunctions.sNull(r("CostCenterNumber"), 0, True) & "-" & xNullFunctions.sNull(r("CostCenterName"), 0, True))
            Me.cmbCostCenter.Properties.Items.Add(CostCenter)
        Next

        ' A single entry leaves nothing to choose, so the combo is disabled. For example, a client
        ' without forcing and with no cost centers has only "[NONE]".
        If Me.cmbCostCenter.Properties.Items.Count = 1 Then Me.cmbCostCenter.Enabled = False

    End Sub

    ''' <summary>
    ''' Adds one list item per PaymentTypes value, in the order Enum.GetValues returns them. Value
    ''' holds the enum value, which the save and load code read back with CInt.
    ''' </summary>
    Private Sub LoadPaymentTypes()

        Me.cboPaymentType.Properties.Items.Clear()
        For Each iPayType As Enums.PaymentTypes In System.Enum.GetValues(GetType(Enums.PaymentTypes))
            Dim sType As String = Enums.GetNameFromEnum(iPayType.ToString())
            Dim li As New Common_Objects.ListItem
            li.Text = sType
            li.Value = iPayType

            Me.cboPaymentType.Properties.Items.Add(li)

        Next

    End Sub

    ''' <summary>
    ''' Runs the loader on the calling thread. When that is the UI thread, every _THREADSAFE call
    ''' goes straight to its Else branch.
    ''' </summary>
    Private Sub LoadCurrentTransaction()

        LoadCurrentTransaction_THREADED()


    End Sub

    ''' <summary>
    ''' Unlike the delegate-based helpers, these wrap the work in an Action lambda for Invoke.
    ''' </summary>
    Private Sub SetCursorThreadSafe(ByVal newCursor As Cursor)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Sub() Me.Cursor = newCursor))
        Else
            Me.Cursor = newCursor

        End If
    End Sub

    Public Sub SetSelectedIndexThreadSafe(ByVal control As DevExpress.XtraEditors.ComboBoxEdit, ByVal selectedIndex As Integer)
        If control.InvokeRequired Then
            control.Invoke(New Action(Sub() control.SelectedIndex = selectedIndex))
        Else
            control.SelectedIndex = selectedIndex
        End If
    End Sub

    Public Sub SetFocusThreadSafe(ByVal control As System.Windows.Forms.Control)
        If control.InvokeRequired Then
            control.Invoke(New Action(Sub() control.Focus()))
        Else
            control.Focus()
        End If
    End Sub

    Public Sub SetControlTextThreadSafe(ByVal control As DevExpress.XtraEditors.TextEdit, ByVal text As String)
        If control.InvokeRequired Then
            control.Invoke(New Action(Sub() control.Text = text))
        Else
            control.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Copies the stored transaction into the controls. Credit amounts are shown as positive
    ''' numbers, and payment type is enabled only for credit codes.
    ''' </summary>
    Private Sub LoadCurrentTransaction_THREADED()

        Dim art As Common_Objects.ARTransaction = mCurTrans
        mbLoadingCurrentTransaction = True

        SetPostingDate_THREADSAFE(art.PostingDate)
        SetPostingCode_THREADSAFE(art.PostingCodeID)
        ' Must run after the posting code is set. The SelectedIndexChanged handler fired by that
        ' selection clears the cost center selection for non-rental accounts.
        SetCostCenter_THREADSAFE(art.CostCenterID)
        SetControlEnabled_THREADSAFE(cboPaymentType, art.PostingCode.Type = Enums.PostingCodeTypes.Credit)
        SetTextBoxText_THREADSAFE(txtRefNumber, art.RefNumber)

        SetMLTextBoxText_THREADSAFE(txtDescription, art.Description)
        SetMLTextBoxText_THREADSAFE(txtNotation, art.SupportingText)

        If art.PostingCode.Type = Enums.PostingCodeTypes.Credit Then
            ' Credits are stored negative, so a stored -250 is shown as 250.
            SetTextBoxText_THREADSAFE(txtAmount, -art.Amount)

            ' art refers to the same object as mCurTrans, so the Check default is written back
            ' onto the transaction itself.
            If art.PaymentType = -1 Then art.PaymentType = Enums.PaymentTypes.Check
            Dim i As Integer = -1
            For Each li As Common_Objects.ListItem In cboPaymentType.Properties.Items
                If CInt(li.Value) = art.PaymentType Then
                    i = cboPaymentType.Properties.Items.IndexOf(li)
                    Exit For
                End If
            Next

            ' If no list item matches the payment type, i stays -1 and the combo is cleared.
            SetComboBoxSelectedIndex_THREADSAFE(cboPaymentType, i)

        Else
            SetTextBoxText_THREADSAFE(txtAmount, art.Amount.ToString)
        End If

        art = Nothing
        mbLoadingCurrentTransaction = False
        Exit Sub

    End Sub

    ''' <summary>
    ''' Sums mARAmounts and returns 0 when the list is empty.
    ''' </summary>
    Public Function NewTransactionAmountValue() As Decimal

        NewTransactionAmountValue = 0

        For Each iAmount As Decimal In mARAmounts
            NewTransactionAmountValue += iAmount
        Next

    End Function

    ''' <summary>
    ''' Resets only the payment type, posting code, description, reference and amount, then puts
    ''' focus back on the posting code for the next entry. The date, cost center and notation keep
    ''' their values.
    ''' </summary>
    Private Sub ClearForm()

        SetSelectedIndexThreadSafe(cboPaymentType, -1)
        SetSelectedIndexThreadSafe(cboPostingCodes, -1)
        SetControlTextThreadSafe(txtDescription, "")
        SetControlTextThreadSafe(txtRefNumber, "")
        SetControlTextThreadSafe(txtAmount, "")
        SetFocusThreadSafe(cboPostingCodes)

    End Sub

    ''' <summary>
    ''' Posts a new AR transaction from the controls. It first runs the period check, then
    ''' optionally saves an AP invoice and a link row between the two. It returns False with eMsg
    ''' set when the user cancels the closed-period prompt, when a setup check fails or when an
    ''' exception is thrown. Other failures show their own message and return False.
    ''' </summary>
    Private Function CreateTransaction(ByRef eMsg As String) As Boolean

        Dim newAPInvoice As APClasses.Invoice = Nothing

        Try

            Dim iPCAPInvoiceID As Integer = 0

            Dim apd As Date = dtpPostingDate.Value

            ' Checks the posting date against the AR closing. ClosedPeriodMsgBox lets the user
            ' post anyway; declining returns the cancellation text for the caller to show.
            If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(Me.mClientID, Enums.ClosingTypes.AR, apd) Then
                If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                    eMsg = "Transaction Cancelled"
                    Return False
                End If
            End If

            ' The AP prompt appears only when the posting code allows AP transactions. Yes builds
            ' the invoice, No goes straight to the AR post, and Cancel or closing the box returns
            ' False with eMsg empty.
            If Not CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).AvoidApTransactions Then
                Dim MsgResult As MsgBoxResult = MsgBox("Do you want to post this transaction to the client AP?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Confirm")

                Dim bPostToAP As Boolean = MsgResult = MsgBoxResult.Yes
                If MsgResult <> MsgBoxResult.Yes AndAlso MsgResult <> MsgBoxResult.No Then
                    Return False
                End If

                If bPostToAP Then
                    If CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).AvoidApTransactions Then
                        MsgBox("The selected posting code does not allow posting transaction to the client ledger.", MsgBoxStyle.Exclamation, "Unable to Proceed")
                        Return False
                    End If

                    ' Both setup checks run before the billing item dialog opens. A missing
                    ' billing item or a missing corporate payee ID of 0 throws, and the Catch
                    ' below turns the exception into eMsg.
                    Dim OCI As New frmMCBBilllingItemByPostingCode(Me.mMcbClientId, CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).ID)
                    If Not OCI.ValidateEmptyBillingItems() Then
                        Throw New McbMissingApBillingItemException
                    End If

                    Dim CorpAcctAPPayeeID As Integer = (New APClasses.Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)).GetCorporateAccountingPayeeId()
                    If CorpAcctAPPayeeID = 0 Then
                        Throw New McbMissingApCorpAccPayeeException
                    End If

                    Dim FDS As MCBClasses.MCBBillingItem

                    If OCI.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        FDS = OCI.SelectedBillingItem
                    Else
                        Return False
                    End If

                    ' The corporate client supplies only the payee name. The other client supplies
                    ' the AP basis, the AP and payment accounts and the workflow definition used
                    ' for the approval step after saving.
                    Dim corporateAccount As Common_Objects.Client = Globals.gCore.Clients.GetClientFromID(Me.mClientID)
                    Dim mcbClient As Common_Objects.Client = Globals.gCore.Clients.GetClientFromID(Me.mMcbClientId)
                    If Not mcbClient.FullyLoaded Then mcbClient.LoadFull("")

                    mcbClient.LoadPaymentWorkflowDefinition(0)

                    ' Single line item for the typed amount, all of it still outstanding. The cost
                    ' center and expense account come from the chosen billing item, and the
                    ' posting date is replaced by the invoice's in the loop below.
                    Dim nLI As New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    nLI.Amount = xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing)
                    nLI.AmountApplied = 0
                    nLI.CostCenterID = FDS.CostCenterID
                    nLI.Description = txtDescription.Text
                    nLI.LongDescription = txtDescription.Text
                    nLI.ExpenseGLAccountID = FDS.GLAccountID
                    nLI.InvoiceID = 0
                    nLI.Is1099Item = True
                    nLI.IsBudgetedItem = False
                    nLI.LineItemID = 0
                    nLI.PaymentAmount = 0
                    nLI.PostingDate = xNullFunctions.dNull(Nothing, 0, True)
                    nLI.RemainingBalance = xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing)
                    nLI.State = Enums.ObjectStates.Added

                    ' New invoice header paid to the corporate payee. Each approval, hold and
                    ' rejection flag is off, and the invoice number is the reference the user
                    ' typed.
                    newAPInvoice = New APClasses.Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    With newAPInvoice
                        .LineItems.Add(nLI)
                        .ClientID = mcbClient.ClientID
                        .APBasis = mcbClient.APBasis
                        .APAccountID = mcbClient.APGLAccountID
                        .PayeeType = Enums.ObjectTypes.Vendor
                        .PayeeID = CorpAcctAPPayeeID
                        .PayeeName = corporateAccount.Name

                        'Payment Fields
                        .PaymentGLAccountID1 = mcbClient.DefaultApAccountId

                        ' With no payment type selected, as for a debit code where the combo is
                        ' disabled, the invoice falls back to Check.
                        If cboPaymentType.SelectedItem IsNot Nothing Then
                            .PaymentTypeID = CInt(CType(cboPaymentType.SelectedItem, Common_Objects.ListItem).Value)
                        Else
                            .PaymentTypeID = Enums.PaymentTypes.Check
                        End If

                        .Amount = txtAmount.Text
                        .InvoiceDate = Date.Today
                        .OnHold = False

                        .APApproved = False
                        .APApprovedDate = New Date(2000, 1, 1)

                        .MgrApproved = False
                        .MgrApprovedDate = New Date(2000, 1, 1)

                        .BoardApproved = False
                        .BoardApprovedDate = New Date(2000, 1, 1)

                        .ReadyToPay = False
                        .ReadyToPayDate = New Date(2000, 1, 1)

                        .Rejected = False
                        .RejectedDate = New Date(2000, 1, 1)

                        .InvoiceNumber = txtRefNumber.Text

                        ' Marking the invoice as posted gives it the form's posting date and
                        ' queues a Posted workflow action to be saved with it.
                        .APPosted = True
                        If .APPosted Then
                            .PostingDate = dtpPostingDate.Value
                            newAPInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Posted)
                        Else
                            .PostingDate = New Date(2000, 1, 1)
                        End If

                        .Recurring = False
                        .UsePrevAmounts = False
                        .RecInvCategoryID = 0
                        .SchFrequency = 0
                        .SchStartDate = xNullFunctions.dNull(Nothing, 0, True)
                        .SchEndType = 0
                        .SchEndDate = xNullFunctions.dNull(Nothing, 0, True)

                        ' Copies the header posting date onto every line item so lines and header
                        ' agree.
                        For Each li As APClasses.InvoiceLineItem In .LineItems
                            li.PostingDate = .PostingDate
                        Next

                        ' PaymentCCID is set only when the cost center combo is enabled and has a
                        ' selection. Otherwise the invoice keeps whatever value it was created
                        ' with.
                        If cmbCostCenter.Enabled Then
                            If cmbCostCenter.SelectedItem IsNot Nothing Then
                                .PaymentCCID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
                            End If
                        End If
                    End With

                    ' The PDF is generated and added to the invoice's Documents before Save is
                    ' called.
                    Me.CreateInvoicePDF(newAPInvoice)

                    ' If the AP save fails, the method stops before the AR post, so no AR
                    ' transaction is written.
                    If Not newAPInvoice.Save(eMsg) Then
                        MsgBox("An error occurred while posting the transaction to the Client AP: " & eMsg, MsgBoxStyle.Exclamation, "Save Error")
                        Return False
                    End If

                    ' For cash-basis invoices whose workflow needs AP approval from more than one
                    ' approver, the new invoice's approval rows with ApproverType 0 are marked
                    ' deleted and stamped with the current user.
                    If newAPInvoice.APBasis = Enums.AccountingBasis.Cash Then

                        If mcbClient.PaymentWorkflowDef.APApproved AndAlso mcbClient.PaymentWorkflowDef.APApprovedNum > 1 Then
                            Dim sSql As Object = "UPDATE APApprovals SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE ApproverType = 0 AND InvoiceID = " & xNullFunctions.iNull(newAPInvoice.InvoiceID, 1, True)
                            DT.Update(sSql, eMsg)
                        End If

                    End If

                    ' Stays 0 unless an AP invoice was saved. That value decides both
                    ' RefundInvoiceID and whether the link row is written.
                    iPCAPInvoiceID = newAPInvoice.InvoiceID

                End If

            End If

            If mCurTrans Is Nothing Then mCurTrans = New Common_Objects.ARTransaction()
            With mCurTrans
                .ARBasis = Me.mARBasis
                ' Credit codes store the amount negated and other codes store it as typed.
                ' Entering 100 on a credit code stores -100.
                .Amount = IIf(CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).Type = Enums.PostingCodeTypes.Credit, -xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing), xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing))
                .BatchID = 0
                .ClientID = Me.mClientID

                .PostingCode = CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode)
                .PostingCodeID = CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).ID

                ' Enabled with a selection uses its ID; enabled without one stores 0; disabled
                ' with a selection still uses its ID. Disabled without a selection leaves both
                ' values as they were. PostingCode here is the combo's own item, so its
                ' CostCenterID change stays on that item for later saves.
                If cmbCostCenter.Enabled And cmbCostCenter.SelectedItem IsNot Nothing Then
                    .PostingCode.CostCenterID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
                    .CostCenterID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
                ElseIf cmbCostCenter.Enabled And cmbCostCenter.SelectedItem Is Nothing Then
                    .PostingCode.CostCenterID = 0
                    .CostCenterID = 0
                ElseIf Not cmbCostCenter.Enabled And cmbCostCenter.SelectedItem IsNot Nothing Then
                    .PostingCode.CostCenterID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
                    .CostCenterID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
                End If

                ' Uses the typed description first, then the posting code's line item description,
                ' then the posting code's text.
                .Description = IIf(txtDescription.Text <> "", txtDescription.Text, IIf(CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).LineItemDescription <> "", CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).LineItemDescription, .PostingCode.ToString))

                If cboPaymentType.SelectedItem IsNot Nothing Then .PaymentType = CInt(CType(cboPaymentType.SelectedItem, Common_Objects.ListItem).Value)

                .PostingDate = dtpPostingDate.Value.ToShortDateString
                .RefNumber = txtRefNumber.Text

                .Source = Enums.TransactionSources.NewArEntryForm
                .SplitLinkID = 0
                ' UnitAccountID carries the negated client ID. RefundInvoiceID ties the AR
                ' transaction to the AP invoice, or holds 0 when none was created.
                .TAcctID = Me.mCurTransAccount.TAcctID
                .UnitAccountID = Me.mNegClientID
                .AppliedPayments.Clear()
                .RefundInvoiceID = iPCAPInvoiceID
            End With

            ' The process gets the amount as typed, unsigned, while the AR transaction inside it
            ' carries the signed amount. PostAR does the actual posting, and its failure message
            ' is shown here.
            Dim tProc As New Common_Objects.TransactionProcess(mCurTrans.CostCenterID)
            tProc.Amount = txtAmount.Text
            tProc.ARTransactions.Add(mCurTrans)
            tProc.Description = mCurTrans.Description
            tProc.PostingCode = CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode)
            tProc.PostingDate = dtpPostingDate.Value.ToShortDateString
            tProc.Source = CaliberData.GeneralLedgerEntry.GLSources.Accounting

            If Not tProc.PostAR(DT, 0, eMsg, False) Then
                MsgBox("Post Failed: " & eMsg)
                Return False
            End If

            ' Only successfully posted amounts join the running total, signed as stored.
            mARAmounts.Add(mCurTrans.Amount)

            ' Links the posted AR transaction, whose ID is read back from the process after
            ' posting, to the invoice's first line item and to the invoice. A link failure still
            ' returns True because both records are already saved.
            If iPCAPInvoiceID <> 0 Then
                'save ar transaction line item link
                Dim sSql As String = "EXEC [MCB_SaveARTLineItemLink] " & CType(tProc.ARTransactions(0), Common_Objects.ARTransaction).ID & "," & CType(newAPInvoice.LineItems(0), APClasses.InvoiceLineItem).LineItemID & "," & newAPInvoice.InvoiceID & "," & 0
                If Not DT.ExecuteSQL(sSql, eMsg, Nothing) Then
                    MsgBox("The transaction was posted, but linking it to the Client AP invoice failed: " & eMsg, MsgBoxStyle.Exclamation, "Save Error")
                    Return True
                End If
            End If

            System.Windows.Forms.MessageBox.Show("Transaction Recorded", "Correct", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Fills the RTF invoice template by plain text replacement of each code name, writes the
    ''' result to a temporary RTF file and converts it to PDF. The PDF is then attached to the
    ''' invoice as a new document.
    ''' </summary>
    Private Sub CreateInvoicePDF(ByVal invoice As APClasses.Invoice)

        Dim fileContent As String = My.Resources.ResourceManager.GetObject("CorporateInvoiceTemplate").ToString()
        Dim corporate As Common_Objects.Client = Globals.gCore.GetCorporateAccountingClient()
        Dim client As Common_Objects.Client = Globals.gCore.Clients.GetClientFromID(invoice.ClientID)
        Dim pe As New CaliberPrinting.PrintEngine
        Dim customFieldCodes As New List(Of Common_Objects.CustomFieldCode)

        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "CorporateName", .CurrentValue = corporate.Name})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "CorporateStreetAddress", .CurrentValue = corporate.BillingAddress1})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "CorporateCitySTZIP", .CurrentValue = corporate.BillingCity & ", " & corporate.BillingState & ", " & corporate.BillingZip})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "CorporatePhone", .CurrentValue = corporate.BillingPhone})

        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ClientName", .CurrentValue = client.Name})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ClientStreetAddress", .CurrentValue = client.BillingAddress1})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ClientCitySTZIP", .CurrentValue = client.BillingCity & ", " & client.BillingState & ", " & client.BillingZip})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ClientPhone", .CurrentValue = client.BillingPhone})

        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "InvoiceNumber", .CurrentValue = invoice.InvoiceNumber})
        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "InvoiceDate", .CurrentValue = invoice.InvoiceDate.ToString("yyyy-MM-dd")})

        Dim totalDue As Decimal = 0

        ' The template has eight item slots. Items beyond the eighth are left out of both the
        ' slots and TotalDue. One line of 125.5 fills slot 1 with "125.50", blanks slots 2 to 8
        ' and makes TotalDue "125.50".
        For i As Integer = 0 To 7
            Dim itemIndex As String = (i + 1).ToString()

            If i < invoice.LineItems.Count Then
                Dim lineItem = DirectCast(invoice.LineItems(i), APClasses.InvoiceLineItem)

                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemDesc" & itemIndex, .CurrentValue = lineItem.Description})
                ' Quantity uses F2, which has no group separators. Price and total use N2, which
                ' does: 1234.5 becomes "1,234.50" under a culture that groups with commas.
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemQ" & itemIndex, .CurrentValue = lineItem.Quantity.ToString("F2")})
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemP" & itemIndex, .CurrentValue = lineItem.UnitPrice.ToString("N2")})
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemT" & itemIndex, .CurrentValue = lineItem.Amount.ToString("N2")})

                totalDue += lineItem.Amount
            Else
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemDesc" & itemIndex, .CurrentValue = String.Empty})
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemQ" & itemIndex, .CurrentValue = String.Empty})
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemP" & itemIndex, .CurrentValue = String.Empty})
                customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "ItemT" & itemIndex, .CurrentValue = String.Empty})
            End If
        Next

        customFieldCodes.Add(New Common_Objects.CustomFieldCode() With {.Code = "TotalDue", .CurrentValue = totalDue.ToString("N2")})

        ' Replacements run in the order the codes were added, and each one replaces every
        ' occurrence of its code in the template text.
        For Each cfc In customFieldCodes
            fileContent = fileContent.Replace(cfc.Code, cfc.CurrentValue)
        Next

        ' Both temporary files get fresh GUID names under the user settings temp folder, so
        ' repeated invoices do not overwrite each other.
        Dim rtfPath As String = Common_Objects.Globals.gmUserSettingsPath & "/temp/" & Guid.NewGuid().ToString() & ".rtf"
        IO.File.WriteAllText(rtfPath, fileContent)

        Dim pdfPath As String = Common_Objects.Globals.gmUserSettingsPath & "/temp/" & Guid.NewGuid().ToString() & ".pdf"
        ConvertRTFToPDF(rtfPath, pdfPath)

        Dim sDocTitle = "CorporateInvoice.pdf"
        Dim eMsg = ""

        If Not String.IsNullOrEmpty(sDocTitle) Then
            ' The document takes its extension from the text after the last dot in the PDF path,
            ' which gives "pdf", and is tied to the invoice's current InvoiceID.
            Dim doc = New CommonClasses.Document With {
                .CreatedBy = SharedObjects.Globals.gUsr.RefID,
                .AddedBy = SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName,
                .DocTitle = sDocTitle,
                .DocPath = pdfPath,
                .Extension = pdfPath.Substring(pdfPath.LastIndexOf("."c) + 1),
                .ItemID = invoice.InvoiceID,
                .ItemType = Enums.ObjectTypes.Document,
                .State = Enums.ObjectStates.Added
            }
            doc.LoadBin(pdfPath, eMsg)
            invoice.Documents.Add(doc)
        End If

    End Sub

    ''' <summary>
    ''' Loads the RTF into a DevExpress RichEditDocumentServer and exports it to PDF through a
    ''' PrintableComponentLink on a new PrintingSystem. It returns the PDF path, or an empty string
    ''' if any step throws. The Using block disposes the server either way.
    ''' </summary>
    Public Function ConvertRTFToPDF(rtfPath As String, ByRef pdfPath As String) As String
        Try

            Using server As New RichEditDocumentServer()
                ' Load the RTF document.
                server.LoadDocument(rtfPath, DocumentFormat.Rtf)

                ' Create a PrintableComponentLink with a new PrintingSystem instance.
                Dim link As New PrintableComponentLink(New PrintingSystem()) With {
                    .Component = server
                }

                ' Export the RTF document to PDF.
                link.ExportToPdf(pdfPath)
            End Using

            Return pdfPath
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Shared save path for both buttons, run on their background workers. It returns False with
    ''' erMsg empty after a validation failure, so the workers show only the validation message. The
    ''' Finally block restores the default cursor on every exit.
    ''' </summary>
    Private Function SaveAfterClick(ByRef erMsg As String) As Boolean

        Try

            Dim sSql As String = ""
            Dim bIsChanged As Boolean
            Dim dtPosting As DateTime

            Me.SetCursorThreadSafe(Cursors.WaitCursor)
            Application.DoEvents()

            'test for valid input
            If Not ValidateInput() Then
                Me.SetCursorThreadSafe(Cursors.Default)
                Application.DoEvents()

                Return False
            End If

            If bIsNew Then
                If CreateTransaction(erMsg) = False Then
                    Me.SetCursorThreadSafe(Cursors.Default)
                    Application.DoEvents()

                    Return False
                End If
            Else
                Dim nLevel As Integer = 0

                bIsChanged = False
                ' Collects changes to the fields that stay editable on an existing transaction:
                ' payment type, reference, description and notation.
                bIsChanged = (cboPaymentType.SelectedItem IsNot Nothing AndAlso CInt(CType(cboPaymentType.SelectedItem, Common_Objects.ListItem).Value) <> mCurTrans.PaymentType) Or txtRefNumber.Text <> mCurTrans.RefNumber Or txtDescription.Text <> mCurTrans.Description Or txtNotation.Text <> mCurTrans.SupportingText

                ' Compares the amount with the absolute stored value, so a stored -250 and an
                ' entered 250 count as equal.
                If CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).ID <> mCurTrans.PostingCode.ID Or dtpPostingDate.Value <> mCurTrans.PostingDate Or xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) <> System.Math.Abs(mCurTrans.Amount) Then
                    bIsChanged = True
                End If

                dtPosting = dtpPostingDate.Value

                If nLevel <> 0 Then
                    Dim dLastAppPayDate As DateTime = Date.MinValue
                    Dim dToDate As DateTime = Today
                    Dim bSelectDate As Boolean = True

                    While bSelectDate
                        Me.SetCursorThreadSafe(Cursors.Default)
                        Application.DoEvents()

                        Dim fSD As New SharedObjects.frmSelectDate("Select Posting Date for Applied Payment Changes.")
                        fSD.SelectedDate = dtPosting


                        If fSD.ShowDialog = Windows.Forms.DialogResult.OK Then
                            dtPosting = fSD.SelectedDate
                        Else
                            Return False
                        End If

                        If dtPosting < dLastAppPayDate Then
                            MsgBox("You cannot use this posting date because it is prior to the charges to which payments are being applied, please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Return False
                        End If

                        If dtPosting > dToDate Then
                            MsgBox("You cannot post applied payments to a future date, please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Return False
                        End If

                        If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(Me.mClientID, 0, dtPosting) Then
                            If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, True, "post an applied payment into") Then
                                erMsg = "Transaction Canceled"
                                Return False
                            Else
                                bSelectDate = False
                            End If
                        Else
                            bSelectDate = False
                        End If
                    End While
                End If

                Me.SetCursorThreadSafe(Cursors.WaitCursor)
                Application.DoEvents()

                ' The update runs only when the posting code, date and amount are unchanged. The
                ' date is compared against midnight of the stored posting date, so a stored time
                ' does not count as a change. Load disables these controls for existing
                ' transactions, so they normally match.
                If Not CBool(CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).ID <> mCurTrans.PostingCode.ID Or dtpPostingDate.Value <> New Date(mCurTrans.PostingDate.Year, mCurTrans.PostingDate.Month, mCurTrans.PostingDate.Day, 0, 0, 0) Or xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) <> System.Math.Abs(mCurTrans.Amount)) Then

                    If bIsChanged Then
                        ' The payment type falls back to the stored one when nothing is selected.
                        ' The stored refund invoice, ACH definition and dispute flag are passed
                        ' back unchanged with the user's ID.
                        sSql = "EXEC [UpdateARTransaction] " & xNullFunctions.iNull(mCurTrans.ID, 1, True) & ", " & xNullFunctions.iNull(If(cboPaymentType.SelectedItem IsNot Nothing, CInt(CType(cboPaymentType.SelectedItem, Common_Objects.ListItem).Value), CInt(mCurTrans.PaymentType)), 1, True) & ", " & xNullFunctions.sNull(txtRefNumber.Text, 1, True) & ", " & xNullFunctions.sNull(txtDescription.Text, 1, True) & ", " & xNullFunctions.iNull(mCurTrans.RefundInvoiceID, 1, True) & ", " & xNullFunctions.bNull(False, 1, True) & ", " & xNullFunctions.iNull(mCurACHDefID, 1, True) & "," & xNullFunctions.bNull(mCurTrans.InDispute, 1, True) & ", " & xNullFunctions.sNull(txtNotation.Text, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                        If Not DT.ExecuteSQL(sSql, erMsg, Nothing) Then
                            Me.SetCursorThreadSafe(Cursors.Default)
                            Application.DoEvents()

                            Return False
                        End If

                        ' When the transaction is linked to an AP invoice, the new reference and
                        ' description are copied onto that invoice and its first line item. If
                        ' saving the invoice fails, only a warning is shown and the AR update
                        ' stands.
                        If mCurTrans.RefundInvoiceID > 0 Then
                            Dim AP As APClasses.Invoice = Me.GetClientApInvoice(mCurTrans.RefundInvoiceID)
                            AP.InvoiceNumber = txtRefNumber.Text
                            CType(AP.LineItems(0), APClasses.InvoiceLineItem).Description = txtDescription.Text
                            CType(AP.LineItems(0), APClasses.InvoiceLineItem).State = Enums.ObjectStates.Updated
                            If Not AP.Save(erMsg) Then
                                MsgBox("An error occurred while trying to update the AP Invoice: " & erMsg, MsgBoxStyle.OkOnly, Nothing)
                            End If
                        End If
                    End If


                    'COMMIT THE APPLIED AMOUNTS
                    Dim arlAppliedPayments As ArrayList = mCurTrans.AppliedPayments
                    mCurTrans.AppliedPayments.Clear()

                    Me.SetCursorThreadSafe(Cursors.Default)
                    Application.DoEvents()

                    MsgBox("Transaction Saved", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                End If
            End If

            ' Makes Cancel report OK later, so the caller knows something was saved.
            mbTransactionsAdded = True


            Me.SetCursorThreadSafe(Cursors.Default)
            Application.DoEvents()

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally

            Me.SetCursorThreadSafe(Cursors.Default)
            Application.DoEvents()

        End Try

    End Function

    ''' <summary>
    ''' Checks run in this order, and the first failure shows its message and returns False. Payment
    ''' type is required only while its combo is enabled, which is for credit codes.
    ''' </summary>
    Private Function ValidateInput() As Boolean


        If cboPaymentType.Enabled = True AndAlso cboPaymentType.SelectedItem Is Nothing Then
            MsgBox("You must select a payment type before committing this transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        If Me.cboPostingCodes.SelectedItem Is Nothing Then
            MsgBox("You must select a posting code before committing this transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        Dim iCCID As Integer = 0

        If cmbCostCenter.SelectedItem IsNot Nothing Then iCCID = CType(cmbCostCenter.SelectedItem, ComboObj).ID

        ' An ID of 0 or less covers both no selection and "[NONE]". It is rejected only for
        ' clients that force cost centers.
        If iCCID <= 0 And SharedObjects.Globals.CCSettings.ForceCostCenters(Me.mClientID) Then
            MsgBox("You have not selected a Cost Center, this client requires Cost Centers for all transactions.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        ' Amounts must be positive; "0" or "-5" are rejected. Credits get their sign later, when
        ' the transaction is built.
        If xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) <= 0.0F Then
            MsgBox("You have not entered a positive amount, transaction amounts must be greater than 0.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Fills the GL details for applying this transaction to a charge, through the ByRef arguments.
    ''' When chargeTrans is Nothing, every output keeps its incoming value.
    ''' </summary>
    Private Sub GetGLDetails(chargeTrans As Common_Objects.ARTransaction, ByRef dAcctID As Integer, ByRef cAcctID As Integer, ByRef ccID As Integer, ByRef pD As DateTime)

        Dim curTrans As Common_Objects.ARTransaction = chargeTrans
        Dim dsTemp As New DataSet

        If curTrans IsNot Nothing Then
            ccID = curTrans.CostCenterID

            ' Takes the later of the two posting dates: this transaction on day 10 against a
            ' charge on day 1 gives day 10.
            If mCurTrans.PostingDate > curTrans.PostingDate Then
                pD = mCurTrans.PostingDate
            Else
                pD = curTrans.PostingDate
            End If

            ' On a cash basis, the debit comes from this transaction's credit account and the
            ' credit from the charge's debit account. Otherwise both come from the charge's
            ' posting code.
            If mCurTrans.ARBasis = Enums.AccountingBasis.Cash Then
                dAcctID = mCurTrans.PostingCode.CreditGLAcctID
                cAcctID = curTrans.PostingCode.DebitGLAcctID
            Else
                dAcctID = curTrans.PostingCode.DebitGLAcctID
                cAcctID = curTrans.PostingCode.CreditGLAcctID
            End If
        End If
    End Sub

#End Region

#Region "Thread Launchers"

    ''' <summary>
    ''' Starts a fresh worker only when none exists or the previous one has finished.
    ''' </summary>
    Private Sub RunLoadOpenChargesThread()
        If bwLoadOpenCharges Is Nothing OrElse bwLoadOpenCharges.IsBusy = False Then
            bwLoadOpenCharges = New BackgroundWorker
            bwLoadOpenCharges.RunWorkerAsync()
        End If
    End Sub
#End Region

#Region "Printing"

    Private mDocBMP As System.Drawing.Bitmap
    Private mCurPageNumber As Integer = 0
    Private mRowHeight As Integer = 20

    ''' <summary>
    ''' Draws the prepared page bitmap at the page origin. The zero margins set in QueryPageSettings
    ''' let that origin sit at the paper edge.
    ''' </summary>
    Private Sub doc_PrintPage(sender As Object, e As PrintPageEventArgs)
        'Print the image of the page
        mCurPageNumber = 1
        e.Graphics.DrawImage(mDocBMP, 0, 0)

    End Sub

    Private Sub doc_QueryPageSettings(sender As Object, e As QueryPageSettingsEventArgs)
        e.PageSettings.Margins = New Margins(0, 0, 0, 0)
    End Sub

#End Region

#Region "Form Control Visibility"

    ''' <summary>
    ''' LoadForm shows the notation only for existing transactions.
    ''' </summary>
    Private Sub EnableNotation(bVisible As Boolean)
        lblNotation.Visible = bVisible
        txtNotation.Visible = bVisible
    End Sub

#End Region

#Region "Retrieve AP Invoice for Commit Function"

    ''' <summary>
    ''' Loads the AP invoice header and its line items through two stored procedures, throwing
    ''' DataException when either query fails. Only the first header row is used, and line items
    ''' keep their row order, which the update path relies on when it edits LineItems(0).
    ''' </summary>
    Private Function GetClientApInvoice(invoiceId As Integer) As APClasses.Invoice
        Dim dsInvoice As New DataSet
        Dim sql As String = ""
        Dim eMsg As String = ""

        sql = "EXEC LoadInvoiceFromID " & xNullFunctions.iNull(invoiceId, 1, True)
        If Not DT.SelectFill(sql, "Inv", dsInvoice, eMsg) Then
            Throw New DataException("An error occurred while loading the AP Invoice.")
        End If

        Dim invoice As APClasses.Invoice = Nothing
        For Each dr As DataRow In dsInvoice.Tables("Inv").Rows
            invoice = New APClasses.Invoice(dr, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
            Exit For
        Next

        sql = "EXEC LoadInvoiceLineItems " & xNullFunctions.iNull(invoiceId, 1, True)
        If Not DT.SelectFill(sql, "ILI", dsInvoice, eMsg) Then
            Throw New DataException("An error occurred while loading the AP Invoice Line Items.")
        End If

        For Each dr As DataRow In dsInvoice.Tables("ILI").Rows
            invoice.LineItems.Add(New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, dr))
        Next

        Return invoice
    End Function

#End Region

#Region "Background Workers"
    Private Sub bwLoadOpenCharges_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadOpenCharges.DoWork

    End Sub

    ''' <summary>
    ''' Runs the loader on the worker thread, where the _THREADSAFE helpers marshal each control
    ''' update to the UI thread.
    ''' </summary>
    Private Sub bwLoadTransactions_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadTransactions.DoWork
        LoadCurrentTransaction_THREADED()
    End Sub

    Private Sub bwLoadTransactions_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadTransactions.RunWorkerCompleted
        fSTatus.Close()
    End Sub

    ''' <summary>
    ''' On success the form is cleared and a blank transaction replaces the saved one. bIsNew stays
    ''' True, so the next save creates another transaction. A failure shows eMsg only when it is not
    ''' empty.
    ''' </summary>
    Private Sub bwSaveNew_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwSaveNew.DoWork
        Dim eMsg As String = ""


        If SaveAfterClick(eMsg) Then
            ClearForm()
            mCurTrans = New Common_Objects.ARTransaction
            mbTransactionsAdded = True
        Else
            If eMsg <> "" Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        End If

    End Sub

    Private Sub bwSaveNew_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSaveNew.RunWorkerCompleted
        fSTatus.Close()
    End Sub

    ''' <summary>
    ''' On success the form's DialogResult is set to OK. On failure the form stays open with any
    ''' message shown.
    ''' </summary>
    Private Sub bwSaveExit_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwSaveExit.DoWork
        Dim eMsg As String = ""

        If SaveAfterClick(eMsg) = False Then
            If eMsg <> "" Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub bwSaveExit_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSaveExit.RunWorkerCompleted
        fSTatus.Close()
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Existing transactions get their date, posting code and amount locked here. That leaves only
    ''' payment type, reference, description and notation for SaveAfterClick to update.
    ''' </summary>
    Private Sub frmAREntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If mCurTrans IsNot Nothing Then
            mCurACHDefID = mCurTrans.ACHDefinitionID
            If mCurTrans.PostingCode IsNot Nothing Then
                If (Not bIsNew And mCurTrans.PostingCode.Type = Enums.PostingCodeTypes.Credit) Then
                End If
            End If
        End If

        If Not bIsNew Then
            dtpPostingDate.Enabled = False
            cboPostingCodes.Enabled = False
            txtAmount.ReadOnly = True
        End If

    End Sub

    Private Sub btnSaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNew.Click
        SaveNew_THREAD()
    End Sub

    ''' <summary>
    ''' bwSaveNew is reassigned through its WithEvents field, so the Handles clauses attach to the
    ''' new worker. The worker starts before ShowDialog because ShowDialog blocks until the
    ''' completed handler closes the status form.
    ''' </summary>
    Private Sub SaveNew_THREAD()

        bwSaveNew = New BackgroundWorker
        bwSaveNew.RunWorkerAsync()

        fSTatus = New Common_Objects.frmStatus("Saving Transaction.", True, False, False)
        fSTatus.ShowDialog()

    End Sub

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        SaveExit_THREAD()
    End Sub

    Private Sub SaveExit_THREAD()

        bwSaveExit = New BackgroundWorker
        bwSaveExit.RunWorkerAsync()

        fSTatus = New Common_Objects.frmStatus("Saving Transaction.", True, False, False)
        fSTatus.ShowDialog()

    End Sub

    ''' <summary>
    ''' Returns OK when at least one save succeeded during this session, even though the user chose
    ''' Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If mbTransactionsAdded Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' When the combo was left with a plain Tab, the typed text is matched against credit codes. A
    ''' match defaults the payment type to the item whose value is 1 and picks the first cost
    ''' center, each only if still empty, and focus moves to the reference either way. The later
    ''' block applies the same defaults from the selected item whatever key was used. The space
    ''' padding added in LoadPostingCodes keeps duplicate names distinct in the text match.
    ''' </summary>
    Private Sub cboPostingCodes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPostingCodes.LostFocus

        If Me.TabRegistered Then
            Dim bMatchFound As Boolean = False

            For i As Integer = 0 To Me.cboPostingCodes.Properties.Items.Count - 1
                If Me.cboPostingCodes.Text = CType(cboPostingCodes.Properties.Items(i), CaliberData.PostingCode).PostingCode And CType(cboPostingCodes.Properties.Items(i), CaliberData.PostingCode).Type = Enums.PostingCodeTypes.Credit Then

                    bMatchFound = True
                    If Me.cboPaymentType.SelectedItem Is Nothing Then
                        For Each li As Common_Objects.ListItem In Me.cboPaymentType.Properties.Items
                            If CInt(li.Value) = 1 Then
                                Me.cboPaymentType.SelectedItem = li
                                Exit For
                            End If
                        Next
                    End If
                    If Me.cmbCostCenter.Enabled = True AndAlso Me.cmbCostCenter.SelectedItem Is Nothing Then
                        If Me.cmbCostCenter.Properties.Items.Count > 0 Then
                            Me.cmbCostCenter.SelectedIndex = 0
                        End If
                    End If

                    Me.txtRefNumber.Focus()
                    Exit For
                End If
            Next

            If bMatchFound = False Then
                Me.txtRefNumber.Focus()
            End If
        End If

        If Me.cboPostingCodes.SelectedItem IsNot Nothing Then
            If TypeOf (Me.cboPostingCodes.SelectedItem) Is CaliberData.PostingCode Then
                If CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).Type = Enums.PostingCodeTypes.Credit Then
                    If Me.cboPaymentType.SelectedItem Is Nothing Then
                        For Each li As Common_Objects.ListItem In Me.cboPaymentType.Properties.Items
                            If CInt(li.Value) = 1 Then
                                Me.cboPaymentType.SelectedItem = li
                                Exit For
                            End If
                        Next
                    End If
                    If Me.cmbCostCenter.Enabled = True AndAlso Me.cmbCostCenter.SelectedItem Is Nothing Then
                        If Me.cmbCostCenter.Properties.Items.Count > 0 Then
                            Me.cmbCostCenter.SelectedIndex = 0
                        End If
                    End If
                End If
            End If
        End If

        Me.TabRegistered = False

    End Sub

    Private Sub cboPostingCodes_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cboPostingCodes.PreviewKeyDown

        ' Only an unmodified Tab counts; Shift+Tab leaves the flag False.
        Me.TabRegistered = e.KeyData = Keys.Tab AndAlso e.Modifiers = Keys.None

    End Sub

    ''' <summary>
    ''' Re-runs whenever the posting code changes. It handles cost center enabling, payment type
    ''' enabling, the default description and clearing the cost center choice. Any exception is
    ''' swallowed, so a failure here never blocks the selection.
    ''' </summary>
    Private Sub cboPostingCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPostingCodes.SelectedIndexChanged

        Try

            If Me.cmbCostCenter.Properties.Items.Count > 0 Then
                ' Rental unit accounts always use the first cost center. Other accounts can change
                ' it only while the transaction is new.
                If Me.mRentalUnitAccount Then
                    Me.cmbCostCenter.SelectedIndex = 0
                    Me.cmbCostCenter.Enabled = False
                Else
                    Me.cmbCostCenter.Enabled = Me.bIsNew
                End If
            End If

            If Me.cboPostingCodes.SelectedItem IsNot Nothing Then

                Dim bIsCredit As Boolean = CType(Me.cboPostingCodes.SelectedItem, CaliberData.PostingCode).Type = Enums.PostingCodeTypes.Credit
                Me.cboPaymentType.Enabled = bIsCredit

                ' The description is replaced only when it is empty or equals some code's default
                ' text: its line item description, or its code name when that is empty. Text the
                ' user typed survives a change of posting code, while a default such as an earlier
                ' code's line item description is swapped for the new code's.
                Dim bNeedToUpdateDescription As Boolean = False
                If Me.txtDescription.Text = "" Then
                    bNeedToUpdateDescription = True
                Else
                    For Each itm As CaliberData.PostingCode In Me.cboPostingCodes.Properties.Items
                        If itm.LineItemDescription <> "" And itm.LineItemDescription = Me.txtDescription.Text Then
                            bNeedToUpdateDescription = True
                        ElseIf itm.LineItemDescription = "" And itm.PostingCode = Me.txtDescription.Text Then
                            bNeedToUpdateDescription = True
                        End If
                    Next
                End If

                If bNeedToUpdateDescription Then
                    Dim pc As CaliberData.PostingCode = GetComboBoxSelectedItem_THREADSAFE(cboPostingCodes)
                    If pc IsNot Nothing Then
                        SetTextBoxText_THREADSAFE(txtDescription, IIf(pc.LineItemDescription <> "", pc.LineItemDescription, pc.PostingCode))
                    End If
                End If

                ' Non-rental accounts must pick a cost center again after each posting code
                ' change.
                If Not Me.mRentalUnitAccount Then
                    Dim pc As CaliberData.PostingCode = Me.cboPostingCodes.SelectedItem
                    Me.cmbCostCenter.SelectedIndex = -1
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmAREntry_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        CaliberPrinting.Functions.PaintGradient(Me.ClientRectangle, e)
        ' When the displayed text no longer matches the short date of the value, the value is
        ' moved to today and back to make the control redraw its text.
        If dtpPostingDate.Value.ToShortDateString <> dtpPostingDate.Text Then
            Dim d As DateTime = dtpPostingDate.Value
            dtpPostingDate.Value = Date.Today
            dtpPostingDate.Value = d
        End If
    End Sub

    Private Sub cboPostingCodes_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPostingCodes.SelectedValueChanged
    End Sub
    ''' <summary>
    ''' Reverses every original applied payment in one batch with a single command per payment. The
    ''' posting date of each reversal follows the option chosen in the dialog. Setting DialogResult
    ''' to None keeps this form open while the dialog runs.
    ''' </summary>
    Private Sub btnUnapplyAll_Click(sender As System.Object, e As System.EventArgs)
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.None

            Dim fSel As New SharedObjects.frmApplicationReversalOptions(mCurTrans.ClientID)
            If fSel.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim selectedOpt As Enums.MassApplicationReversalOptions = fSel.OptionSelected
                Dim selectedDate As Date
                If selectedOpt = Enums.MassApplicationReversalOptions.SpecificPostingDate Then
                    selectedDate = fSel.SelectedDate
                End If

                Me.SetCursorThreadSafe(Cursors.WaitCursor)
                Application.DoEvents()

                Dim arlCommands As New ArrayList

                Dim dLastClosing As Date = SharedObjects.Globals.CCSettings.GetLastClosingDate(Me.mCurTrans.ClientID, 0)

                For Each aPay As AppliedPaymentDetail In mOriginalAppliedPayments
                    Select Case selectedOpt
                        Case Enums.MassApplicationReversalOptions.OriginalPostingDates
                            arlCommands.Add("EXEC [ClearAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(aPay.AppliedPaymentID, 1, True) & "," & xNullFunctions.dNull(aPay.PostingDate, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True))
                        ' Dates before the last closing move to the day after it. A payment on day
                        ' 5 with a closing on day 20 is reversed on day 21.
                        Case Enums.MassApplicationReversalOptions.LastClosingDate
                            Dim datePosted As Date = aPay.PostingDate
                            If datePosted < dLastClosing Then datePosted = dLastClosing.AddDays(1)
                            arlCommands.Add("EXEC [ClearAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(aPay.AppliedPaymentID, 1, True) & "," & xNullFunctions.dNull(datePosted, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True))
                        ' Uses the later of the chosen date and the payment's own date. A chosen
                        ' day 10 against a payment on day 15 keeps day 15.
                        Case Enums.MassApplicationReversalOptions.SpecificPostingDate
                            Dim datePosted As Date = aPay.PostingDate
                            If selectedDate > datePosted Then
                                datePosted = selectedDate
                            End If
                            arlCommands.Add("EXEC [ClearAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(aPay.AppliedPaymentID, 1, True) & "," & xNullFunctions.dNull(datePosted, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True))
                    End Select
                Next

                Dim eMsg As String = ""
                ' The flag is set before the commands run, so ApplicationsChanged reports True
                ' even when the batch fails.
                If arlCommands.Count > 0 Then
                    mApplicationsChanged = True
                    If Not DT.ExecuteMultiple(arlCommands, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If

                Me.SetCursorThreadSafe(Cursors.Default)
                Application.DoEvents()
            End If
        Catch ex As Exception
            Me.SetCursorThreadSafe(Cursors.Default)
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try

        Me.SetCursorThreadSafe(Cursors.Default)
        Application.DoEvents()
    End Sub

#End Region

End Class
