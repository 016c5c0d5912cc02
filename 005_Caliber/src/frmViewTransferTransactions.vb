''' <summary>
''' Shows a list of pending transfer transactions in a grid, one row per transaction, and lets the
''' user remove entries before closing. The constructor keeps the caller's list and an account
''' lookup list. On load, each transaction is turned into a type label, a description of the action
''' and an account name. Remove deletes the selected row's transaction from the shared list and
''' records it in RemovedItems for the caller to read.
''' </summary>
Public Class frmViewTransferTransactions
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
    Private arTT As New ArrayList
    ''' <summary>
    ''' Receives each removed transaction, in removal order, and is exposed through RemovedItems.
    ''' </summary>
    Private arRemoved As New ArrayList
    Private mDSTAccts As DataSet = Nothing
    Private mARTAcctArray As ArrayList
#End Region

#Region "Properties"

    Public ReadOnly Property RemovedItems() As ArrayList
        Get
            Return arRemoved
        End Get
    End Property

#End Region

    Public Sub New(ByRef ar As ArrayList, ByVal arTAccts As ArrayList)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Assigning an ArrayList shares the same object, so removals here also change the caller's
        ' list.
        arTT = ar
        mARTAcctArray = arTAccts

    End Sub

    Private Sub frmViewTransferTransactions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadPendingTransactions()
    End Sub

    Private Sub LoadPendingTransactions()
        ' Clearing first keeps a reload from duplicating rows.
        dgMain.Rows.Clear()
        For Each trans As TransferTransaction In arTT

            Dim Row As New DataGridViewRow
            Dim TransferType As String = ""
            Dim TransactionAction As String = ""

            Row.Tag = trans

            Select Case trans.Type
                Case TransferTransaction.TransferTypes.Prorated
                    TransferType = "Transfer"
                    ' A negative ARTransaction.Amount means a payment, otherwise a charge; for
                    ' example, an amount of -50 produces " payment (".
                    TransactionAction = "Transfer " & FormatCurrency(trans.Amount, , , , , "$") & IIf(trans.ARTransaction.Amount < 0, " payment (", " charge (") & trans.ARTransaction.Description & ") to new owner account."

                Case TransferTransaction.TransferTypes.Reversal
                    TransferType = "Reversal"
                    TransactionAction = "Reverse " & FormatCurrency(trans.Amount, , , , , "$") & IIf(trans.ARTransaction.Amount < 0, " payment (", " charge (") & trans.ARTransaction.Description & ") from old owner account."

                Case TransferTransaction.TransferTypes.Refund
                    TransferType = "Refund"
                    TransactionAction = "Refund " & FormatCurrency(trans.Amount, , , , , "$") & " to old owner account."

                ' Both new-transaction types produce the same text; Math.Abs shows only the
                ' magnitude, since the sign already chooses payment or charge.
                Case TransferTransaction.TransferTypes.NewTransactionOld
                    TransferType = "New Transaction"
                    TransactionAction = FormatCurrency(Math.Abs(trans.Amount), , , , , "$") & IIf(trans.ARTransaction.Amount < 0, " payment:  ", " charge:  ") & trans.ARTransaction.Description

                Case TransferTransaction.TransferTypes.NewTransactionNew
                    TransferType = "New Transaction"
                    TransactionAction = FormatCurrency(Math.Abs(trans.Amount), , , , , "$") & IIf(trans.ARTransaction.Amount < 0, " payment:  ", " charge:  ") & trans.ARTransaction.Description

            End Select

            ' A type outside these cases leaves the first two cells empty.
            Row.CreateCells(dgMain, TransferType, TransactionAction, GetTAcctName(trans.ARTransaction.TAcctID))
            dgMain.Rows.Add(Row)

        Next
    End Sub

    ''' <summary>
    ''' Linear search that returns the first matching entry's text, or an empty string when no ID
    ''' matches.
    ''' </summary>
    Private Function GetTAcctName(ByVal TAcctID As Integer) As String

        For Each obj As SharedObjects.ComboObj In mARTAcctArray
            If obj.ID = TAcctID Then
                Return obj.ToString
            End If
        Next
        Return ""
    End Function

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' Closes with OK whether or not anything was removed; the caller reads RemovedItems for
        ' the changes.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        If dgMain.SelectedRows.Count > 0 Then
            ' Only the first selected row is handled, and its Tag holds the transaction object
            ' that is removed.
            arTT.Remove(dgMain.SelectedRows.Item(0).Tag)
            arRemoved.Add(dgMain.SelectedRows.Item(0).Tag)
            dgMain.Rows.Remove(dgMain.SelectedRows.Item(0))
        End If
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgMain.SelectionChanged
        ' Keeps Remove disabled while no row is selected, so the click handler's check is a second
        ' guard.
        btnRemove.Enabled = (dgMain.SelectedRows.Count > 0)
    End Sub

    Private Sub frmViewTransferTransactions_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        PaintGradient(ClientRectangle, e)
    End Sub
End Class
