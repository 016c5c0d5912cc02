' Shows recurring invoice line items in a grid and lets the user change the next amount of one
' item through a context menu. The menu opens only when the selected cell is in the extended price
' column. The new amount is written to the database first, and only then to the grid cell and to
' the InvoiceLineItem stored in the row's Tag. AmountChanged records that an update succeeded.
Imports APClasses

Public Class frmShowRecurringInvoiceLineItems
    Private bIsFirst As Boolean = True      'whether or not this is the first time the grid pops
    ''' <summary>
    ''' Public so the code that opened the form can read it after the form closes.
    ''' </summary>
    Public AmountChanged As Boolean = False
    ''' <summary>
    ''' Handling the event keeps the grid from showing its default error dialog for bad cell values.
    ''' </summary>
    Private Sub dgMain_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgMain.DataError
        ''nothing
    End Sub

    Private Sub frmShowRecurringInvoiceLineItems_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires every time the form regains focus, so this setup runs only the first
        ' time.
        If bIsFirst Then
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
            bIsFirst = False
        End If
    End Sub

    Private Sub ChangeAmountToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeAmountToolStripMenuItem.Click
        ' Relies on a selected cell existing, which the Opening handler ensures before the menu
        ' item can be clicked.
        Dim sOldAmount As String = dgMain.SelectedCells(0).Value
        Dim iRow As Integer = dgMain.SelectedCells(0).RowIndex
        Dim sNewAmount As String = InputBox("Please enter the new amount.", "Enter New Amount", sOldAmount)
        Dim sSQL As String = ""

        ' An empty string means the InputBox was cancelled. The values are compared as text, so
        ' changing "12.5" to "12.50" still updates.
        If sNewAmount <> "" And Not sNewAmount = sOldAmount And IsNumeric(sNewAmount) Then
            'update db as well as datagrid
            Dim I As InvoiceLineItem = dgMain.Rows(iRow).Tag
            Dim sErrors As String = ""

            sSQL = "UPDATE InvoiceLineItems SET RecNextAmount = " & AlmeVo.xNullFunctions.decNull(sNewAmount, 1, True) & " WHERE LineItemID = " & AlmeVo.xNullFunctions.iNull(I.LineItemID, 1, True)

            ' The grid and the object are changed only after the database update succeeds, so all
            ' three stay in step.
            If Globals.DT.Update(sSQL, sErrors) Then
                dgMain.Rows(iRow).Cells(Me.colExtendedPrice.Index).Value = Functions.FormatCurrency(sNewAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

                'update the in memory object
                I.RecNextAmount = sNewAmount
                dgMain.Refresh()
                AmountChanged = True
            Else
                MessageBox.Show("The amount could not be changed." & vbCrLf & sErrors, "Enter New Amount", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        'only want this option if they clicked on a recurring transaction line item
        If dgMain.SelectedCells.Count <= 0 OrElse Not dgMain.SelectedCells(0).ColumnIndex = colExtendedPrice.Index Then
            e.Cancel = True
        End If

    End Sub

    Private Sub frmShowRecurringInvoiceLineItems_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
