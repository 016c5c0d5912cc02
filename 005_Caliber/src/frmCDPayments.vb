' A dialog lists pending central-disbursing payments from a DataSet, lets the user tick the ones
' to pay and pick a payment date, and turns the ticked ones into check payment collections. The
' constructor builds one grid row per pending payment, keeps the payment object in the row's Tag,
' and attaches its detail rows as child items. Grid events keep each payment's Selected flag in
' step with its checkbox cell. Callers read PaymentDate and SelectedPayments after the dialog
' closes, and SelectedPayments relies on every row carrying a CDPayment in its Tag.
Imports CaliberPrinting
Imports AlmeVo

Public Class frmCDPayments
    Private mTransferDate As Date
    Private mARPendingPayments As ArrayList
    ''' <summary>
    ''' Expects the DataSet to contain tables named PendingPayments and PendingPaymentDetails.
    ''' </summary>
    Sub New(ds As DataSet)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call. 
        mARPendingPayments = New ArrayList
        Dim pp As APVBCentralDispersing.CDPayment
        For Each dr As DataRow In ds.Tables("PendingPayments").Rows()
            Dim ppd As DataRow()
            pp = New APVBCentralDispersing.CDPayment(dr)
            Dim r As New DataGridViewRow()
            ' Cell values are filled in the order LoadPaymentDGR returns them, so that order must
            ' match the grid's column layout.
            r.CreateCells(dgPayments, LoadPaymentDGR(pp))
            ' The Tag lets the grid event handlers and SelectedPayments get back from a row to its
            ' payment object.
            r.Tag = pp
            dgPayments.Rows.Add(r)
            ' Details are matched to the payment by a filter expression on CDInvoiceID, built from
            ' the payment ID passed through xNullFunctions.iNull.
            ppd = ds.Tables("PendingPaymentDetails").Select("CDInvoiceID = " & xNullFunctions.iNull(pp.ID, 1, True))
            For Each drd As DataRow In ppd
                Dim pd As New APVBCentralDispersing.CDPaymentItem(drd)
                pp.ChildItems.Add(pd)
            Next
        Next
        ' The picker starts on today's date, with the time part set to midnight.
        dtpPaymentDate.Value = Date.Today
    End Sub
    ''' <summary>
    ''' Returns the selected flag, payee name and display amount in that order, so column 0 is the
    ''' checkbox column that the event handlers check.
    ''' </summary>
    Private Function LoadPaymentDGR(cdp As APVBCentralDispersing.CDPayment) As Object()
        Dim alItems As New ArrayList
        With alItems
            .Add(cdp.Selected)
            .Add(cdp.CheckPayeeName)
            .Add(cdp.AmountDisplay)
        End With
        Return alItems.ToArray(GetType(System.Object))
    End Function

    Public ReadOnly Property PaymentDate As Object
        Get
            ' Rebuilds the date from its year, month and day only, so a value picked at 3:45 PM
            ' comes back as midnight of that same day.
            Return New Date(dtpPaymentDate.Value.Year, dtpPaymentDate.Value.Month, dtpPaymentDate.Value.Day, 0, 0, 0)
        End Get
    End Property
    ''' <summary>
    ''' Builds new objects on every read. Each selected payment becomes one cash-basis check
    ''' ClientAccountCollection with ClientID -1.
    ''' </summary>
    Public ReadOnly Property SelectedPayments() As ArrayList
        Get
            Dim alPayments As New ArrayList
            For Each r As DataGridViewRow In dgPayments.Rows
                Dim cdp As APVBCentralDispersing.CDPayment = DirectCast(r.Tag, APVBCentralDispersing.CDPayment)
                If cdp.Selected Then
                    Dim cc As New APClasses.ClientAccountCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr.RefID)
                    cc.CDInvoiceID = cdp.ID
                    cc.APBasis = AlmeVo.Enums.AccountingBasis.Cash
                    cc.ClientID = -1
                    cc.PaymentTypeID = AlmeVo.Enums.PaymentTypes.Check
                    Dim cl As New Common_Objects.Client(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr.RefID)
                    cl.ClientID = -1
                    ' A check layout ID is set on the client only when the settings turn the
                    ' default layout off.
                    If Not CentralDisbursingSettings.UseDefaultCheckLayout = True Then
                        cl.CheckSettingID = CentralDisbursingSettings.CheckLayoutID
                    End If
                    ' The billing and official address fields are filled from the same central
                    ' disbursing settings.
                    cl.BillingPhone = CentralDisbursingSettings.PhoneNumber
                    cl.BillingAddress1 = CentralDisbursingSettings.Address1
                    cl.BillingAddress2 = CentralDisbursingSettings.Address2
                    cl.BillingCity = CentralDisbursingSettings.City
                    cl.BillingState = CentralDisbursingSettings.State
                    cl.BillingZip = CentralDisbursingSettings.Zip
                    cl.BillingCountry = CentralDisbursingSettings.Country
                    cl.LegalName = CentralDisbursingSettings.CheckName
                    cl.CheckNameOther = CentralDisbursingSettings.CheckName
                    cl.Name = CentralDisbursingSettings.CheckName
                    cl.OfficialPhone = CentralDisbursingSettings.PhoneNumber
                    cl.OfficialAddress1 = CentralDisbursingSettings.Address1
                    cl.OfficialAddress2 = CentralDisbursingSettings.Address2
                    cl.OfficialCity = CentralDisbursingSettings.City
                    cl.OfficialState = CentralDisbursingSettings.State
                    cl.OfficialZip = CentralDisbursingSettings.Zip
                    cl.OfficialCountry = CentralDisbursingSettings.Country
                    cc.Client = cl
                    Dim pi As New APClasses.PaymentItem(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr.RefID)
                    pi.Payee = cdp.CheckPayeeName
                    pi.PayeeID = cdp.PayeeID
                    pi.PayeeType = cdp.PayeeType
                    ' Each detail item becomes an invoice record whose remaining balance is the
                    ' detail amount and whose InvoiceID comes from the detail's PaymentID.
                    For Each ipd As APVBCentralDispersing.CDPaymentItem In cdp.ChildItems
                        Dim iv As New Common_Objects.InvoiceViewerRecord
                        iv.RemainingBalance = ipd.Amount
                        iv.ClientID = ipd.ClientID
                        iv.ClientName = ipd.ClientName
                        iv.ClientCode = ipd.ClientCode
                        iv.InvoiceNumber = ipd.InvoiceNumber
                        iv.ExpenseGLAccountID = ipd.ExpenseGLAccountID
                        iv.InvoiceID = ipd.PaymentID
                        pi.AddToInvoiceArray(iv)
                    Next

                    ' Each collection gets one account payment, which holds the single payment
                    ' item built above.
                    Dim ap As New APClasses.AccountPaymentCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr.RefID)
                    ap.AccountID1 = cdp.AccountID
                    cc.Accounts.Add(ap)
                    ap.PaymentItems.Add(pi)
                    ap.PaymentCCID = 0
                    ap.ClientID = -1
                    alPayments.Add(cc)
                End If

            Next
            Return alPayments
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub dgPayments_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
      Handles dgPayments.CellValueChanged

        ' Reacts only to the checkbox column and skips the header row, whose index is -1.
        If e.RowIndex > -1 And e.ColumnIndex = 0 Then
            DirectCast(dgPayments.Rows(e.RowIndex).Tag, APVBCentralDispersing.CDPayment).Selected = xNullFunctions.bNull(dgPayments.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, 0, True)
            ' Commits or ends the edit so the grid keeps the new checkbox value.
            If dgPayments.IsCurrentCellDirty Then
                dgPayments.CommitEdit(DataGridViewDataErrorContexts.Commit)
            ElseIf dgPayments.IsCurrentCellInEditMode Then
                dgPayments.EndEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts as True, so the first header click unticks every row, and the next click ticks them
    ''' all again.
    ''' </summary>
    Private bPaymentsChecked As Boolean = True

    Private Sub dgPayments_ColumnHeaderMouseClick(ByVal sender As Object,
        ByVal e As DataGridViewCellMouseEventArgs) _
        Handles dgPayments.ColumnHeaderMouseClick

        If e.ColumnIndex = colSelected.Index Then

            For Each r As DataGridViewRow In dgPayments.Rows
                ' Setting the cell value raises CellValueChanged, which copies the new state into
                ' each row's payment.
                r.Cells(colSelected.Index).Value = Not bPaymentsChecked
            Next
            bPaymentsChecked = Not bPaymentsChecked
        End If
    End Sub
    Private Sub dgTransfers_CurrentCellDirtyStateChanged(
        ByVal sender As Object, e As EventArgs) _
        Handles dgPayments.CurrentCellDirtyStateChanged


        ' Clicking a checkbox only marks the cell dirty. Committing here raises CellValueChanged
        ' at once, instead of waiting for the cell to lose focus.
        If dgPayments.IsCurrentCellDirty Then
            dgPayments.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub frmCDPayments_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient background over the whole client area on each paint.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
