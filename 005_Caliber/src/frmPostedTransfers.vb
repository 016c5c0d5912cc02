' Shows the pending payments from a DataSet as a checklist and returns the ones the user ticks.
' Each payment becomes one grid row whose Tag holds the payment object, and the detail rows with a
' matching CDInvoiceID are added as its child items. Checkbox edits are committed at once and
' copied into the payment's Selected flag, and the caller reads SelectedPayments once the dialog
' closes. The DataSet must contain tables named PendingPayments and PendingPaymentDetails.
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports ThemeTools
Public Class frmPostedTransfers
    Dim mTransferDate As Date
    Dim mARPendingPayments As ArrayList

    Public Sub New(ByVal ds As DataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        ' set up the pending payments list
        mARPendingPayments = New ArrayList
        For Each dr As DataRow In ds.Tables("PendingPayments").Rows
            ' create the required payment
            Dim pmt As New APVBCentralDispersing.CDPayment(dr)
            ' and create a row with cells to add to the datagridview
            Dim dgr As New DataGridViewRow
            ' The cell values must follow the grid's column order: checkbox, payee, amount. The
            ' change handler treats column 0 as the checkbox.
            dgr.CreateCells(dgPayments, LoadPaymentDGR(pmt))
            ' SelectedPayments and the change handler both read the payment back from Tag, so
            ' every row must carry one.
            dgr.Tag = pmt
            dgPayments.Rows.Add(dgr)
            ' now for the items
            Dim drs() As DataRow = ds.Tables("PendingPaymentDetails").Select("CDInvoiceID = " & iNull(pmt.ID, 1, True))
            For Each dri As DataRow In drs
                Dim pmti As New APVBCentralDispersing.CDPaymentItem(dri)
                pmt.ChildItems.Add(pmti)
            Next dri
        Next dr
    End Sub
    Private Function LoadPaymentDGR(ByVal cdp As APVBCentralDispersing.CDPayment) As Object()
        Dim MyArray As ArrayList = New ArrayList From {cdp.Selected, cdp.CheckPayeeName, cdp.AmountDisplay}
        Return MyArray.ToArray(GetType(Object))
    End Function
    Public ReadOnly Property SelectedPayments() As ArrayList
        Get
            Dim arPayments As New ArrayList
            For Each dgr As DataGridViewRow In dgPayments.Rows
                ' get the payment from the tag
                Dim pmt As APVBCentralDispersing.CDPayment = dgr.Tag
                ' This reads the payment's own flag, not the cell, so it depends on
                ' CellValueChanged having copied each tick.
                If pmt.Selected Then arPayments.Add(pmt)
            Next dgr
            Return arPayments
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' This holds the last state the header click applied. It starts True, so the first click
    ''' unchecks every row and the next one checks them all.
    ''' </summary>
    Dim bPaymentsChecked As Boolean = True
    Private Sub dgPayments_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgPayments.CellValueChanged
        If e.RowIndex > -1 And e.ColumnIndex = 0 Then
            ' if the checkbox column was changed, then set the payment's selected flag
            Dim DGP As APVBCentralDispersing.CDPayment = dgPayments.Rows(e.RowIndex).Tag
            DGP.Selected = bNull(dgPayments.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, 0, True)

            If dgPayments.IsCurrentCellDirty Then
                dgPayments.CommitEdit(DataGridViewDataErrorContexts.Commit)
            ElseIf dgPayments.IsCurrentCellInEditMode Then
                dgPayments.EndEdit()
            End If
        End If
    End Sub
    Private Sub dgPayments_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgPayments.ColumnHeaderMouseClick
        If e.ColumnIndex = colSelected.Index Then
            For Each dgr As DataGridViewRow In dgPayments.Rows
                ' Each assignment raises CellValueChanged, which updates that row's payment flag.
                dgr.Cells(colSelected.Index).Value = Not bPaymentsChecked
            Next dgr
            bPaymentsChecked = Not bPaymentsChecked
        End If
    End Sub

    ''' <summary>
    ''' Committing as soon as the cell goes dirty makes a checkbox click raise CellValueChanged
    ''' right away, not only when the cell loses focus.
    ''' </summary>
    Private Sub dgTransfers_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgPayments.CurrentCellDirtyStateChanged
        If dgPayments.IsCurrentCellDirty Then
            dgPayments.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub frmPostedTransfers_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)

    End Sub

End Class
