' Shows one MCB AR transaction in a read-only form and lets the user open the records linked to
' it. LoadForm receives the transaction, clears the form and fills the header fields through the
' thread-safe setters. It then fills the corporate GL, client GL and line item grids from stored
' procedures. Link labels open the related invoice, payment or batch. The invoice and payment
' links start a background worker and show a modal status form, which the worker or the shared
' completion handler closes; both set NeedToReload afterwards. mCurTrans is set only by LoadForm
' and read by every loader and link handler, so LoadForm must run before the links are used.
Imports APClasses.ApInvoiceAdapter
Imports APClasses.ApInvoiceApplicationAdapter
Imports APClasses.ApInvoiceLineItemAdapter
Imports APClasses.ApPaymentAdapter
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.CommonFunctions
Imports Common_Objects.Arcclasses
Imports Common_Objects.OrganizationAdapter
Imports CommonClasses
Imports DevExpress.UserSkins
Imports DevExpress.XtraBars
Imports EmailLibrary
Imports EventConstants
Imports AlmeVo
Imports MCBClasses
Imports MCBClasses.MCBTypes
Imports System.ComponentModel
Imports System.Drawing.Printing

Public Class frmViewMCBARTransactionRecord
    ''' <summary>
    ''' The transaction on display. LoadForm is the only place that assigns it; the loaders, the
    ''' link handlers and the payment worker all read it.
    ''' </summary>
    Dim mCurTrans As MCBTransactions.IMcbTransaction
    ''' <summary>
    ''' Copied from the transaction's Refund flag each time LoadCurrentTransaction runs.
    ''' </summary>
    Dim bIsRefund As Boolean = False
    ''' <summary>
    ''' Set only by the three-argument constructor. When it is True, LoadForm disables the batch and
    ''' invoice links after a successful load, and leaves the payment link as LoadCurrentTransaction
    ''' set it.
    ''' </summary>
    Dim bSuppressLinks As Boolean = False

    ''' <summary>
    ''' Subtracted from FormattedAmount when the open amount is recomputed for payments and
    ''' finance-charge non-billables. It starts at 0, so in that case the open amount equals the
    ''' full amount.
    ''' </summary>
    Dim mAmountApplied As Decimal = 0

    ''' <summary>
    ''' Set to True at the start of LoadForm and back to False just before LoadForm returns True.
    ''' </summary>
    Dim bIsLoading As Boolean = True

    ''' <summary>
    ''' Set to True by the invoice and payment workers after their dialog is shown, and exposed
    ''' through NeedToReload so the caller can refresh its own data.
    ''' </summary>
    Dim bNeedToReload As Boolean = False

    ''' <summary>
    ''' Keeps the caller's width and location in mWid and mLoc. Links stay enabled because
    ''' bSuppressLinks keeps its default of False.
    ''' </summary>
    Public Sub New(ByVal wid As Integer, ByVal loc As Point)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        mWid = wid
        mLoc = loc
    End Sub

    ''' <summary>
    ''' Same as the other constructor, except that bNoLinks decides whether LoadForm disables the
    ''' batch and invoice links.
    ''' </summary>
    Public Sub New(ByVal bNoLinks As Boolean, ByVal wid As Integer, ByVal loc As Point)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        mWid = wid
        mLoc = loc
        bSuppressLinks = bNoLinks
    End Sub

    ''' <summary>
    ''' Each check-image worker expects e.Argument to be an ARTransaction, and its completion goes
    ''' to bwViewCheck_RunWorkerCompleted.
    ''' </summary>
    Private WithEvents bwViewCheckQUAVENO As BackgroundWorker
    Private WithEvents bwViewCheckELMENIA As BackgroundWorker
    Private WithEvents bwViewCheckIntegratedBank As BackgroundWorker
    ''' <summary>
    ''' A new invoice or payment worker is created on each link click. The DoWork handler opens the
    ''' related dialog, and the shared completion handler closes fStatus.
    ''' </summary>
    Private WithEvents bwloadInvoiceBackgroundWorker As BackgroundWorker
    Private WithEvents bwloadPaymentBackgroundWorker As BackgroundWorker
    ''' <summary>
    ''' Modal status form shown while the invoice or payment worker runs. The DoWork code closes it
    ''' before or after its dialog, and RunWorkerCompleted closes it again if it is still set.
    ''' </summary>
    Private WithEvents fStatus As Common_Objects.frmStatus
    ''' <summary>
    ''' Created inside the QUAVENO check worker. Its CancelWaitThread event is handled by
    ''' CancelWaitThread below.
    ''' </summary>
    Private WithEvents talbero As QUAVENO.Integration
    ''' <summary>
    ''' Passed to the QUAVENO ViewCheck call; nothing in this form sets it to True.
    ''' </summary>
    Dim bDemoMode As Boolean = False

    Dim mWid As Integer = 0
    Dim mLoc As Point = Point.Empty

    ''' <summary>
    ''' Returned by SelectedARTransactionID; it starts at 0.
    ''' </summary>
    Dim mSelectedARTransactionID As Integer = 0


    ''' <summary>
    ''' Adds the client GL and line item tabs. Both tabs are added together, so checking only
    ''' tabLineItems stops the pair from being added twice when LoadForm runs again on the same
    ''' form.
    ''' </summary>
    Private Sub ShowClientTransactionsTab()
        If Not tabControlTransactionItems.TabPages.Contains(tabLineItems) Then
            tabControlTransactionItems.TabPages.Add(tabClientGeneralEntries)
            tabControlTransactionItems.TabPages.Add(tabLineItems)
        End If

        Me.Width += 1   ' DevExpress 14.1 fix for code bug related to skins not applying correctly.
    End Sub

    Public Function LoadForm(ByRef art As MCBTransactions.IMcbTransaction) As Boolean

        ' art must not be Nothing, because its TransactionType is read here. Non-billable (fee and
        ' interest) transactions keep only the corporate GL tab, and all other types also get the
        ' client GL and line item tabs.
        If art.TransactionType <> Enums.MCBTransactionType.NonBillable Then
            ' LoadForm may be called from a worker thread, so the tab change is marshalled to the
            ' UI thread.
            If Me.InvokeRequired Then
                Me.Invoke(Sub() ShowClientTransactionsTab())
            Else
                ShowClientTransactionsTab()
            End If
        End If

        ' ClearForm runs before the new transaction is loaded, so nothing from a previously shown
        ' transaction stays on screen.
        bIsLoading = True
        mCurTrans = art
        ClearForm()
        ' The batch link is re-enabled on every load and disabled again below only when
        ' bSuppressLinks is set.
        Me.llViewBatch.Enabled = True

        If Not mCurTrans Is Nothing Then
            If LoadCurrentTransaction() Then
                If bSuppressLinks Then
                    llViewBatch.Enabled = False
                    llViewInvoice.Enabled = False
                End If
            Else
                Return False
            End If
        End If

        bIsLoading = False
        Return True
    End Function

    ''' <summary>
    ''' Fills the header fields in separate Try blocks, so an exception in one group does not stop
    ''' the later groups. It returns True on every path.
    ''' </summary>
    Private Function LoadCurrentTransaction() As Boolean
        Try
            ' FormattedAmount goes through CDbl and is written back as currency with two decimals,
            ' using the current culture; for example, "1234.5" becomes "$1,234.50" under en-US.
            SetTextBoxText_THREADSAFE(txtAmount, CDbl(mCurTrans.FormattedAmount()).ToString("C2"))
            SetTextBoxText_THREADSAFE(txtOpenAmount, CDbl(mCurTrans.OpenAmount).ToString("C2"))
            SetTextBoxText_THREADSAFE(txtDateCreated, mCurTrans.DateCreated.ToShortDateString)
            SetMemoEditText_THREADSAFE(txtDescription, mCurTrans.DescriptionDetails)
            SetTextBoxText_THREADSAFE(txtTransactionType, mCurTrans.TransactionType.ToString)
            SetTextBoxText_THREADSAFE(txtPostingDate, mCurTrans.PostingDate.ToShortDateString)
            SetTextBoxText_THREADSAFE(txtRefNumber, mCurTrans.RefNumber)

            SetTextBoxText_THREADSAFE(txtPaymentType, mCurTrans.PaymentType.ToString())
            bIsRefund = mCurTrans.Refund

            ' The invoice link appears only when RefundInvoiceID is non-zero. Its Tag keeps that
            ' id for the invoice worker.
            SetLinkLabelVisible_THREADSAFE(llViewInvoice, IIf(mCurTrans.RefundInvoiceID <> 0, True, False))
            ' AndAlso short-circuits, so the DirectCast to a payment transaction runs only after
            ' the type has been checked as Payment. The link also needs a non-zero PaymentId.
            SetLinkLabelVisible_THREADSAFE(llViewPayment, IIf(mCurTrans.TransactionType = Enums.MCBTransactionType.Payment AndAlso
                                                              DirectCast(mCurTrans, MCBTransactions.McbArPaymentTransaction).PaymentId <> 0, True, False))

            SetLinkLabelTag_THREADSAFE(llViewInvoice, mCurTrans.RefundInvoiceID)

            ' For payments, the open-amount field is labelled as the unapplied amount.
            If mCurTrans.TransactionType = Enums.MCBTransactionType.Payment Then
                SetLabelText_THREADSAFE(lblBalanceDue, "Unapplied:")
            End If
        Catch ex As Exception

        End Try

        ' Runs on every load: the N/A label is hidden and the payment type box is shown.
        Try
            SetLabelVisible_THREADSAFE(lblNA, False)
            SetTextBoxVisible_THREADSAFE(txtPaymentType, True)
        Catch ex As Exception

        End Try

        Try
            ' A voided transaction shows its void message with a simple border. Otherwise the
            ' message and border are cleared, so the marking of an earlier voided transaction does
            ' not carry over.
            If mCurTrans.IsTransactionVoided Then
                SetLabelText_THREADSAFE(lblMessage, mCurTrans.VoidMessage)
                SetLabelBorder_THREADSAFE(lblMessage, True)
            Else
                SetLabelText_THREADSAFE(lblMessage, "")
                SetLabelBorder_THREADSAFE(lblMessage, False)
            End If
        Catch ex As Exception

        End Try

        Try
            ' Overwrites the OpenAmount set above for non-reversed payments and for non-billables
            ' with the finance-charge posting code type. For example, a FormattedAmount of 250
            ' with mAmountApplied 0 shows $250.00. The DirectCast to a non-billable is reached
            ' only for NonBillable types.
            If Not mCurTrans.IsReversed Then
                If mCurTrans.TransactionType = Enums.MCBTransactionType.Payment OrElse
                (mCurTrans.TransactionType = Enums.MCBTransactionType.NonBillable AndAlso DirectCast(mCurTrans, MCBTransactions.McbArNonBillableTransaction).PostingCodeType = Globals.iFinanceChargePostingCodeType) Then
                    SetTextBoxText_THREADSAFE(txtOpenAmount, (CDbl(mCurTrans.FormattedAmount) - mAmountApplied).ToString("C2"))
                End If
            End If
        Catch ex As Exception

        End Try

        ' All three grids share one Try block, so an exception in the corporate GL load also skips
        ' the client GL and line item loads.
        Try
            LoadCorporateGLEntries()
            LoadClientGLEntries()
            LoadLineItems()
        Catch ex As Exception

        End Try

        Return True
    End Function

#Region "Thread-Safe Functions"
    ''' <summary>
    ''' Each helper below checks InvokeRequired on its control. If the call comes from another
    ''' thread, the helper calls itself again through the form's Invoke with a delegate of the same
    ''' signature, and that second call runs on the UI thread and takes the Else branch.
    ''' </summary>
    Private Delegate Sub DEL_SetTextBoxText(ByVal txt As ControlsLib.DJTextBox, ByVal str As String)
    Private Sub SetTextBoxText_THREADSAFE(ByVal txt As ControlsLib.DJTextBox, ByVal str As String)
        If txt.InvokeRequired Then
            Dim del As New DEL_SetTextBoxText(AddressOf SetTextBoxText_THREADSAFE)
            Invoke(del, New Object() {txt, str})
        Else
            txt.Text = str
        End If
    End Sub

    Private Delegate Sub DEL_SetMemoEditText(ByVal txt As DevExpress.XtraEditors.MemoEdit, ByVal str As String)
    Private Sub SetMemoEditText_THREADSAFE(ByVal txt As DevExpress.XtraEditors.MemoEdit, ByVal str As String)
        If txt.InvokeRequired Then
            Dim del As New DEL_SetMemoEditText(AddressOf SetMemoEditText_THREADSAFE)
            Invoke(del, New Object() {txt, str})
        Else
            txt.Text = str
        End If
    End Sub

    Private Delegate Sub DEL_SetLinkLabelVisible(ByVal ll As ControlsLib.DJLinkLabel, ByVal bVis As Boolean)
    Private Sub SetLinkLabelVisible_THREADSAFE(ByVal ll As ControlsLib.DJLinkLabel, ByVal bVis As Boolean)
        If ll.InvokeRequired Then
            Dim del As New DEL_SetLinkLabelVisible(AddressOf SetLinkLabelVisible_THREADSAFE)
            Invoke(del, New Object() {ll, bVis})
        Else
            ll.Visible = bVis
        End If
    End Sub

    Private Delegate Sub DEL_SetLabelVisible(ByVal ll As ControlsLib.DJLabel, ByVal bVis As Boolean)
    Private Sub SetLabelVisible_THREADSAFE(ByVal ll As ControlsLib.DJLabel, ByVal bVis As Boolean)
        If ll.InvokeRequired Then
            Dim del As New DEL_SetLabelVisible(AddressOf SetLabelVisible_THREADSAFE)
            Invoke(del, New Object() {ll, bVis})
        Else
            ll.Visible = bVis
        End If
    End Sub

    Private Delegate Sub DEL_SetTextBoxVisible(ByVal txt As ControlsLib.DJTextBox, ByVal bVis As Boolean)
    Private Sub SetTextBoxVisible_THREADSAFE(ByVal txt As ControlsLib.DJTextBox, ByVal bVis As Boolean)
        If txt.InvokeRequired Then
            Dim del As New DEL_SetTextBoxVisible(AddressOf SetTextBoxVisible_THREADSAFE)
            Invoke(del, New Object() {txt, bVis})
        Else
            txt.Visible = bVis
        End If
    End Sub

    Private Delegate Sub DEL_SetLinkLabelTag(ByVal ll As ControlsLib.DJLinkLabel, ByVal tag As Object)
    Private Sub SetLinkLabelTag_THREADSAFE(ByVal ll As ControlsLib.DJLinkLabel, ByVal tag As Object)
        If ll.InvokeRequired Then
            Dim del As New DEL_SetLinkLabelTag(AddressOf SetLinkLabelTag_THREADSAFE)
            Invoke(del, New Object() {ll, tag})
        Else
            ll.Tag = tag
        End If
    End Sub

    Private Delegate Sub DEL_SetLinkLabelText(ByVal ll As ControlsLib.DJLinkLabel, ByVal txt As String)
    Private Sub SetLinkLabelText_THREADSAFE(ByVal ll As ControlsLib.DJLinkLabel, ByVal txt As String)
        If ll.InvokeRequired Then
            Dim del As New DEL_SetLinkLabelText(AddressOf SetLinkLabelText_THREADSAFE)
            Invoke(del, New Object() {ll, txt})
        Else
            ll.Text = txt
        End If
    End Sub

    Private Delegate Sub DEL_SetLabelText(ByVal ll As ControlsLib.DJLabel, ByVal txt As String)
    Private Sub SetLabelText_THREADSAFE(ByVal ll As ControlsLib.DJLabel, ByVal txt As String)
        If ll.InvokeRequired Then
            Dim del As New DEL_SetLabelText(AddressOf SetLabelText_THREADSAFE)
            Invoke(del, New Object() {ll, txt})
        Else
            ll.Text = txt
        End If
    End Sub

    Private Delegate Sub DEL_SetLabelBorder(ByVal ll As ControlsLib.DJLabel, ByVal bShowBorder As Boolean)
    ''' <summary>
    ''' True gives the label a simple border and False removes it; this is used to mark a void
    ''' message.
    ''' </summary>
    Private Sub SetLabelBorder_THREADSAFE(ByVal ll As ControlsLib.DJLabel, ByVal bShowBorder As Boolean)
        If ll.InvokeRequired Then
            Dim del As New DEL_SetLabelBorder(AddressOf SetLabelBorder_THREADSAFE)
            Invoke(del, New Object() {ll, bShowBorder})
        Else
            If bShowBorder Then
                ll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
            Else
                ll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            End If
        End If
    End Sub

    Private Delegate Sub DEL_SetCheckBoxChecked(ByVal chk As ControlsLib.TGCheckBox, ByVal bChecked As Boolean)
    Private Sub SetCheckBoxChecked_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox, ByVal bChecked As Boolean)
        If chk.InvokeRequired Then
            Dim del As New DEL_SetCheckBoxChecked(AddressOf SetCheckBoxChecked_THREADSAFE)
            Invoke(del, New Object() {chk, bChecked})
        Else
            chk.Checked = bChecked
        End If
    End Sub

    Private Delegate Sub DEL_SetCheckBoxVisible(ByVal chk As ControlsLib.TGCheckBox, ByVal bvis As Boolean)
    Private Sub SetCheckBoxVisible_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox, ByVal bvis As Boolean)
        If chk.InvokeRequired Then
            Dim del As New DEL_SetCheckBoxVisible(AddressOf SetCheckBoxVisible_THREADSAFE)
            Invoke(del, New Object() {chk, bvis})
        Else
            chk.Visible = bvis
        End If
    End Sub

    Private Delegate Sub DEL_SetDGVisible(ByVal dg As ControlsLib.DJDataGridView, ByVal bvis As Boolean)
    Private Sub SetDGVisible_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal bvis As Boolean)
        If dg.InvokeRequired Then
            Dim del As New DEL_SetDGVisible(AddressOf SetDGVisible_THREADSAFE)
            Invoke(del, New Object() {dg, bvis})
        Else
            dg.Visible = bvis
        End If
    End Sub

    Private Delegate Sub DEL_SetPBImage(ByVal pb As PictureBox, ByVal img As Image)
    Private Sub SetPBImage_THREADSAFE(ByVal pb As PictureBox, ByVal img As Image)
        If pb.InvokeRequired Then
            Dim del As New DEL_SetPBImage(AddressOf SetPBImage_THREADSAFE)
            Invoke(del, New Object() {pb, img})
        Else
            pb.Image = img
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs only for types other than NonBillable, matching the tabs that LoadForm adds. It fills
    ''' the client GL grid from LoadGLEntriesForInvoice, keyed by RefundInvoiceID.
    ''' </summary>
    Private Sub LoadClientGLEntries()

        If mCurTrans.TransactionType <> Enums.MCBTransactionType.NonBillable Then
            dgClientGeneralLedgerEntries.ClearDG()

            Dim rst As DataSet = New DataSet
            Dim str As String = ""
            Dim sTran As String
            Dim row As ControlsLib.DJDataGridViewRow
            Dim lineCount As Integer = 0
            sTran = ""

            colGLDescriptioncl.MinimumWidth = 100
            colGLDescriptioncl.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            sTran = "EXEC LoadGLEntriesForInvoice " & xNullFunctions.iNull(mCurTrans.RefundInvoiceID, , True)


            Globals.DT.SelectFill(sTran, "GL", rst, str)

            For Each dr As DataRow In rst.Tables("GL").Rows
                row = New ControlsLib.DJDataGridViewRow
                Dim sNameAndLastName As String = ""
                If sNameAndLastName <> "" AndAlso xNullFunctions.sNull(dr("AccountName")) <> "" Then
                    sNameAndLastName = sNameAndLastName & " - " & xNullFunctions.sNull(dr("AccountName"))
                ElseIf sNameAndLastName = "" Then
                    sNameAndLastName = xNullFunctions.sNull(dr("AccountName"))
                End If

                ' lineCount starts at 1, so the 2nd, 4th and later even rows are shaded AliceBlue.
                lineCount += 1
                If lineCount Mod 2 = 0 Then
                    row.DefaultCellStyle.BackColor = Color.AliceBlue
                End If

                ' Each grid row keeps its source DataRow in Tag.
                row.Tag = dr
                ' The cells are posting date, account, cost center and description, then debit and
                ' credit. The Debit flag picks the column: Amount 50 with Debit True fills only
                ' the debit cell, and with Debit False fills only the credit cell.
                row.CreateCells(dgClientGeneralLedgerEntries, CDate(xNullFunctions.dNull(dr("PostingDate"))).ToShortDateString, xNullFunctions.sNull(dr("AccountName")), xNullFunctions.sNull(dr("CostCenterName")), xNullFunctions.sNull(dr("Description")), IIf(CBool(xNullFunctions.bNull(dr.Item("Debit"))), Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"))), ""), IIf(Not CBool(xNullFunctions.bNull(dr.Item("Debit"))), Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"))), ""))
            Next
            dgClientGeneralLedgerEntries.SetProperties()
        End If
    End Sub

    ''' <summary>
    ''' Fills the corporate GL grid for every type. Billable types load by RefundInvoiceID through
    ''' MCB_LoadGLEntriesByInvoice, and non-billables load by a GL transaction id.
    ''' </summary>
    Private Sub LoadCorporateGLEntries()
        Dim sTranDesc As String = ""
        Dim tCount As Integer = 0
        dgCorporateGeneralLedgerEntries.ClearDG()
        colGLDescription.MinimumWidth = 100
        colGLDescription.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        Dim str As String
        Dim dataSet As DataSet = New DataSet

        If mCurTrans.TransactionType <> Enums.MCBTransactionType.NonBillable Then
            str = "EXEC [MCB_LoadGLEntriesByInvoice] " & xNullFunctions.iNull(mCurTrans.RefundInvoiceID, , True)
        Else
            ' Non-billable transactions load entries from the GL transaction of the first
            ' ARTransaction, so that list must not be empty. The exception from an empty list is
            ' caught by the caller, and the grid stays empty.
            str = "EXEC [LoadGLEntries] " & xNullFunctions.iNull(mCurTrans.ARTransactions.FirstOrDefault().GLTransactionID, , True)
        End If

        Globals.DT.SelectFill(str, "GL", dataSet, sTranDesc)

        For Each dr As DataRow In dataSet.Tables("GL").Rows
            Dim row As New ControlsLib.DJDataGridViewRow
            Dim sNameAndLastName As String = ""
            If sNameAndLastName <> "" AndAlso xNullFunctions.sNull(dr("AccountName")) <> "" Then
                sNameAndLastName = sNameAndLastName & " - " & xNullFunctions.sNull(dr("AccountName"))
            ElseIf sNameAndLastName = "" Then
                sNameAndLastName = xNullFunctions.sNull(dr("AccountName"))
            End If

            ' tCount makes every second row AliceBlue, the same way as in the client GL grid.
            tCount += 1
            If tCount Mod 2 = 0 Then
                row.DefaultCellStyle.BackColor = Color.AliceBlue
            End If

            row.Tag = dr
            ' Uses the same cell layout and debit/credit split as the client GL grid.
            row.CreateCells(dgCorporateGeneralLedgerEntries, CDate(xNullFunctions.dNull(dr("PostingDate"))).ToShortDateString, xNullFunctions.sNull(dr("AccountName")), xNullFunctions.sNull(dr("CostCenterName")), xNullFunctions.sNull(dr("Description")), IIf(CBool(xNullFunctions.bNull(dr.Item("Debit"))), Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"))), ""), IIf(Not CBool(xNullFunctions.bNull(dr.Item("Debit"))), Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"))), ""))
        Next
        dgCorporateGeneralLedgerEntries.SetProperties()
    End Sub

    ''' <summary>
    ''' Runs only for types other than NonBillable. Unlike the GL loaders, it checks the SelectFill
    ''' result; on failure it shows the returned message and leaves the grid empty.
    ''' </summary>
    Private Sub LoadLineItems()
        If mCurTrans.TransactionType <> Enums.MCBTransactionType.NonBillable Then

            Dim rst As DataSet = New DataSet
            Dim str As String = ""
            Dim sLineItemQuery As Object
            dgLineItems.ClearDG()
            sLineItemQuery = "EXEC LoadInvoiceLineItems " & xNullFunctions.iNull(mCurTrans.RefundInvoiceID, , True)

            If Not Globals.DT.SelectFill(sLineItemQuery, "ILI", rst, str) Then
                MsgBox(str, , "Error when loading Line Items")
                Exit Sub
            End If

            For Each dr As DataRow In rst.Tables("ILI").Rows
                Dim row = New ControlsLib.DJDataGridViewRow

                row.Tag = dr
                ' Thirteen values in the grid's column order. Money values are formatted as
                ' currency, Quantity stays a decimal and the flags stay booleans.
                row.CreateCells(dgLineItems, xNullFunctions.sNull(dr.Item("Description")),
                                xNullFunctions.sNull(dr.Item("LongDescription")),
                                xNullFunctions.sNull(dr.Item("ExpenseAccount")),
                                Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("Amount"))),
                                xNullFunctions.sNull(dr.Item("CostCenterName")),
                                xNullFunctions.decNull(dr.Item("Quantity")),
                                xNullFunctions.sNull(dr.Item("UnitOfMeasure")),
                                Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("UnitPrice"))),
                                xNullFunctions.bNull(dr.Item("Is1099Item")),
                                Functions.FormatCurrency(xNullFunctions.decNull(dr.Item("Adjustment"))),
                                CDate(xNullFunctions.dNull(dr.Item("PostingDate"))).ToShortDateString,
                                xNullFunctions.bNull(dr.Item("VendorCredit")),
                                xNullFunctions.bNull(dr.Item("ManualVendorCredit")))
            Next
            dgLineItems.SetProperties()
        End If
    End Sub

    ''' <summary>
    ''' Blanks every header text box and empties all three grids. It sets the controls directly
    ''' rather than through the thread-safe helpers, and it ignores any exception.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtAmount.Text = ""
            txtOpenAmount.Text = ""
            txtDateCreated.Text = ""
            txtDescription.Text = ""
            txtPaymentType.Text = ""
            txtTransactionType.Text = ""
            txtPostingDate.Text = ""
            txtRefNumber.Text = ""
            dgCorporateGeneralLedgerEntries.ClearDG()
            dgClientGeneralLedgerEntries.ClearDG()
            dgLineItems.ClearDG()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Each time the visible form is activated, selection is cleared in the three grids. Every
    ''' DJDataGridView directly inside either split panel is then switched to the form's active skin
    ''' if it differs, so the grids follow a skin change made while the form was open.
    ''' </summary>
    Private Sub frmViewARTransactionRecord_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.Visible Then
            Me.dgCorporateGeneralLedgerEntries.ClearSelection()
            Me.dgClientGeneralLedgerEntries.ClearSelection()
            Me.dgLineItems.ClearSelection()
            Try
                For Each c As Control In SplitContainer1.Panel1.Controls
                    If TypeOf c Is ControlsLib.DJDataGridView Then
                        If DirectCast(c, ControlsLib.DJDataGridView).LookAndFeel.SkinName <> LookAndFeel.ActiveSkinName Then
                            DirectCast(c, ControlsLib.DJDataGridView).LookAndFeel.SkinName = LookAndFeel.ActiveSkinName
                        End If
                    End If
                Next
                For Each c As Control In SplitContainer1.Panel2.Controls
                    If TypeOf c Is ControlsLib.DJDataGridView Then
                        If DirectCast(c, ControlsLib.DJDataGridView).LookAndFeel.SkinName <> LookAndFeel.ActiveSkinName Then
                            DirectCast(c, ControlsLib.DJDataGridView).LookAndFeel.SkinName = LookAndFeel.ActiveSkinName
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub llViewInvoice_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewInvoice.LinkClicked
        ' RunWorkerAsync must come before ShowDialog, because ShowDialog blocks here until the
        ' worker or its completion handler closes the status form.
        bwloadInvoiceBackgroundWorker = New BackgroundWorker
        bwloadInvoiceBackgroundWorker.WorkerSupportsCancellation = True
        bwloadInvoiceBackgroundWorker.RunWorkerAsync(mCurTrans)
        fStatus = New Common_Objects.frmStatus("Loading Invoice...", True, False, False)
        fStatus.ShowDialog()
    End Sub

    Private Sub llViewPayment_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewPayment.LinkClicked
        ' Uses the same pattern as the invoice link: start the worker, then block on the modal
        ' status form until it is closed.
        bwloadPaymentBackgroundWorker = New BackgroundWorker
        bwloadPaymentBackgroundWorker.WorkerSupportsCancellation = True
        bwloadPaymentBackgroundWorker.RunWorkerAsync(mCurTrans)
        fStatus = New Common_Objects.frmStatus("Loading Payment...", True, False, False)
        fStatus.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the batch viewer for the BatchID of the first ARTransaction. If there is no
    ''' transaction or the list is Nothing or empty, the viewer is still shown but no batch is
    ''' loaded.
    ''' </summary>
    Private Sub llViewBatch_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewBatch.LinkClicked
        Dim fBatch As New frmBatchViewer(False)
        If mCurTrans IsNot Nothing Then
            Dim arTrans As Common_Objects.ARTransaction = mCurTrans.ARTransactions?.FirstOrDefault()
            If arTrans IsNot Nothing Then
                fBatch.LoadBatchFromID(arTrans.BatchID, arTrans)
            End If
        End If
        fBatch.ShowDialog()
    End Sub

    Public ReadOnly Property NeedToReload() As Boolean
        Get
            ' True once the invoice or payment dialog has been opened from this form.
            Return bNeedToReload
        End Get
    End Property


    Private Sub frmViewARTransactionRecord_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paints the gradient background over the whole client area.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub bwLoadInvoiceBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwloadInvoiceBackgroundWorker.DoWork
        ' Both branches run on the UI thread through Invoke. UseNewAPProcess decides between the
        ' older invoice entry form and raising the new AP invoice entry event. The status form is
        ' closed before the invoice opens, so it does not stay above it.
        If Not Globals.DT.UseNewAPProcess() Then
            Invoke(Sub()
                       Dim iif As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, CInt(llViewInvoice.Tag), SharedObjects.Globals.gUsr, False, Nothing)
                       If fStatus IsNot Nothing Then fStatus.Close()
                       iif.ShowDialog()
                   End Sub)
        Else
            Invoke(Sub()
                       ' The Tag was set from RefundInvoiceID by LoadCurrentTransaction.
                       Dim iID As Integer = llViewInvoice.Tag
                       If fStatus IsNot Nothing Then fStatus.Close()
                       Dim i As Integer
                       EventFactory.Factory.RaiseOpenNewAPInvoiceEntryFormAsDialog(iID, i)
                   End Sub)
        End If
        ' Set after the Invoke call returns, which happens once the invoice dialog has closed.
        bNeedToReload = True
    End Sub

    Private Sub bwloadPaymentBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwloadPaymentBackgroundWorker.DoWork
        ' The DirectCast needs a payment transaction; the payment link is only visible for
        ' payments with a non-zero PaymentId. The status form is closed through Invoke after the
        ' payment dialog returns.
        Dim v As New Global.AP.frmViewPayment(Globals.DT)
        DevExpress.UserSkins.BonusSkins.Register()
        v.LoadPayment(DirectCast(mCurTrans, MCBClasses.MCBTransactions.McbArPaymentTransaction).PaymentId)
        v.ShowDialog()
        If fStatus IsNot Nothing Then Invoke(Sub() fStatus.Close())
        bNeedToReload = True
    End Sub

    Private Sub bwViewCheckIntegratedBank_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckIntegratedBank.DoWork
        ' A missing argument gives Nothing and is reported as an InvalidCastException.
        ' BackgroundWorker passes that exception to RunWorkerCompleted in e.Error.
        Dim Ar As Common_Objects.ARTransaction = CType(e.Argument, Common_Objects.ARTransaction)

        If Ar Is Nothing Then
            Throw New InvalidCastException("Error casting DoWorkEventArgs.Argument to ARTransaction.")
        End If

        ' Only transactions with a lockbox record have a check image. The bank partner comes from
        ' the bank id of the transaction's debit AR account, and the factory returns the
        ' integration that matches that partner.
        If Ar.LockboxRecordID > 0 Then
            Dim lbr As Common_Objects.LockboxRecord = GetLockboxRecord(CInt(Ar.LockboxRecordID))
            Dim bip As Integrations.Banking.BankIntegrationPartner = GetBankIntegrationPartner(GetBankIdForDebitArAccount(Ar.ID))
            Dim ci As Integrations.Banking.CheckImage
            Dim ib As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bip)

            Try
                ' If the download fails, the user sees the check number and the worker ends
                ' without showing an image.
                ci = ib.GetArCheckImage(bip.CustomerId, lbr.LockboxCode, lbr.BankAccountNumber.ToString(), Ar.PostingDate, lbr.GetExternalId())
            Catch
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error getting check image for check number {0}.", lbr.RefNumber), "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            If ci IsNot Nothing Then
                ' frmCheck receives the downloaded image as a one-element array.
                Dim f As New frmCheck({ci})
                f.ShowDialog()
            End If
        End If
    End Sub

    Private Sub bwViewCheck_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckQUAVENO.DoWork
        Dim Ar As Common_Objects.ARTransaction = CType(e.Argument, Common_Objects.ARTransaction)
        Dim lngDocumentID As Integer = 0

        Dim Face As String = ""
        Dim Schema As String = ""
        Dim MemberID As String = ""

        ' Looks up the non-deleted check document linked to this AR transaction.
        Dim sQuery As String = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & xNullFunctions.iNull(Ar.ID, , True) & " AND DocType = " & Enums.LockboxDocumentTypes.Check & " AND IsDeleted = 0"

        Globals.DT.SelectScalarInteger(sQuery, lngDocumentID, Nothing)

        ' A document id of 0 or less means there is no linked check, and nothing is shown. The
        ' viewer is opened only when both Schema and MemberID come back non-empty.
        If lngDocumentID > 0 Then
            Common_Objects.CommonFunctions.GetPPBIAPIInfo(0, Ar.ID, Face, Schema, MemberID)

            If Schema <> "" And MemberID <> "" Then
                talbero = New QUAVENO.Integration(Face, Schema, MemberID)
                talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.Check, lngDocumentID, bDemoMode, Nothing)
            End If
        End If
    End Sub

    Private Sub bwViewCheckELMENIA_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckELMENIA.DoWork
        Dim Ar As Common_Objects.ARTransaction = CType(e.Argument, Common_Objects.ARTransaction)
        Dim lngDocumentID As Integer
        Dim MgmtCoID As String = ""
        Dim AssociationID As String = ""
        Dim MemberID As String = ""
        Dim APIKey As String = ""
        Dim ds As DataSet = New DataSet
        Dim sTranDesc As String = ""

        Dim sQuery As String = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & xNullFunctions.iNull(Ar.ID, , True)
        If Globals.DT.SelectFill(sQuery, "ELMENIA", ds, sTranDesc) Then
            ' If the procedure returns several rows, the loop overwrites the ids each time, so the
            ' values of the last row are used.
            For Each dr As DataRow In ds.Tables("ELMENIA").Rows
                MgmtCoID = xNullFunctions.sNull(dr.Item("MgmtCoID"))
                AssociationID = xNullFunctions.sNull(dr.Item("AssociationID"))
                MemberID = xNullFunctions.sNull(dr.Item("MemberID"))
            Next

            sQuery = "EXEC GetELMENIADocument " & xNullFunctions.iNull(Ar.ID, , True) & ", " & xNullFunctions.iNull(Enums.LockboxDocumentTypes.Check, , True)

            ' Continues only when the document lookup succeeds and returns a positive id, and then
            ' only when an API key is found for the company.
            If Globals.DT.SelectScalarInteger(sQuery, lngDocumentID, sTranDesc) Then
                If lngDocumentID > 0 Then
                    'Get APIKey here, based on the payment account code and company..
                    GetAABAPIInfo(0, Ar.ID, MgmtCoID, APIKey)

                    If APIKey <> "" Then
                        Dim api As ZalnoTia.AllianceAPI
                        api = New ZalnoTia.AllianceAPI(MgmtCoID, APIKey, SharedObjects.Globals.gUsr.RefID)
                        api.GetLockboxDocument(lngDocumentID, MgmtCoID, AssociationID, MemberID, Nothing, Nothing, sTranDesc, True, "Check")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by all five workers: each completion closes the status form if one was created.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheckQUAVENO.RunWorkerCompleted, bwViewCheckELMENIA.RunWorkerCompleted, bwViewCheckIntegratedBank.RunWorkerCompleted, bwloadInvoiceBackgroundWorker.RunWorkerCompleted, bwloadPaymentBackgroundWorker.RunWorkerCompleted
        If fStatus IsNot Nothing Then fStatus.Close()
    End Sub

    Private Delegate Sub DEL_Close()
    ''' <summary>
    ''' Closes the status form on its own thread, re-invoking itself when called from a worker. It
    ''' does nothing when no status form exists.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        If fStatus IsNot Nothing Then
            If fStatus.InvokeRequired Then
                Dim del As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                fStatus.Invoke(del)
            Else
                fStatus.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is raised by the QUAVENO integration. It cancels the QUAVENO check worker only while that
    ''' worker is busy, and then closes the status form.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        If Not bwViewCheckQUAVENO Is Nothing Then
            If bwViewCheckQUAVENO.IsBusy Then
                bwViewCheckQUAVENO.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Declared without a type, so it returns mSelectedARTransactionID as Object.
    ''' </summary>
    Public ReadOnly Property SelectedARTransactionID()
        Get
            Return mSelectedARTransactionID
        End Get
    End Property

End Class
