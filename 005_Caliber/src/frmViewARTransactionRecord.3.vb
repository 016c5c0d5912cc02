' Shows one accounts-receivable transaction (held in mCurTrans) across several grids, each filled
' from a stored procedure, and handles the form's links and double-clicks. Each loader builds an
' EXEC string from an ID of mCurTrans and fills a DataSet through DT.SelectFill. It then clears
' its grid, adds one row per result row with the source DataRow kept in the row's Tag, and
' finishes with SetProperties. dg_CellDoubleClick reads that Tag to find another transaction's ID,
' reloads this form with it and asks the owner form to select the same item. The change-history
' link swaps the lower area between the payment grids and the related-transactions grid, loading
' the latter on demand.
Imports APClasses
Imports Abstracts
Imports Caliber.Base.Interfaces
Imports AlmeVo

Partial Public Class frmViewARTransactionRecord
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub LoadAppliedInterestCharges()
        Dim oDS As New DataSet
        Dim sErrRet As String = ""
        Dim sSQL As String = ""
        Dim row As DataRow
        ' The transaction ID is concatenated into the command text as a number, so the procedure
        ' receives it as a literal argument.
        sSQL = "EXEC LoadAppliedInterestCharges " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
        DT.SelectFill(sSQL, "I", oDS, sErrRet)

        ' The Amount column is shown and the Balance column hidden for this grid, and an empty
        ' string is passed as the fourth cell value.
        dgInterestApplied.ClearDG()
        colIAmount.Visible = True
        colIBalance.Visible = False
        For Each row In oDS.Tables("I").Rows
            Dim drrow As New ControlsLib.DJDataGridViewRow
            ' The DataRow kept in Tag is what dg_CellDoubleClick later reads to find the linked
            ' transaction's ID.
            drrow.Tag = row
            drrow.CreateCells(dgInterestApplied,
                         CDate(row("PostingDate")).ToShortDateString(),
                         xNullFunctions.sNull(row("Description"), 0, True),
                         FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing)),
                         "",
                         FormatCurrency(xNullFunctions.decNull(row("Interest"), 0, True, Nothing)))
        Next
        dgInterestApplied.SetProperties()
    End Sub

    Private Sub LoadRelatedTransactions()
        Dim oDS As New DataSet
        Dim sErrRet As String = ""
        Dim sSQL As String = ""
        Dim row As DataRow
        sSQL = "EXEC LoadRelatedTransactions " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
        DT.SelectFill(sSQL, "P", oDS, sErrRet)

        ' Fills the grid that llChange_LinkClicked shows in place of the payment grids, adding a
        ' Relationship cell to each row.
        dgReverse.ClearDG()
        For Each row In oDS.Tables("P").Rows
            Dim drrow As New ControlsLib.DJDataGridViewRow
            drrow.Tag = row
            drrow.CreateCells(dgReverse,
                         CDate(row("PostingDate")).ToShortDateString(),
                         xNullFunctions.sNull(row("Description"), 0, True),
                         FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing)),
                         xNullFunctions.sNull(row("Relationship"), 0, True))
        Next
        dgReverse.SetProperties()
    End Sub

    Private Sub LoadPayments()
        Dim oDS As New DataSet
        Dim sErrRet As String = ""
        Dim sSQL As String = ""
        Dim row As DataRow
        sSQL = "EXEC LoadPayments " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
        DT.SelectFill(sSQL, "P", oDS, sErrRet)

        dgPayments.ClearDG()
        For Each row In oDS.Tables("P").Rows
            Dim drrow As New ControlsLib.DJDataGridViewRow
            Dim stypeName As String = ""
            ' Only non-negative PaymentType values get a name, and others leave the cell blank.
            ' The number is used as a position in the array from [Enum].GetNames, which is ordered
            ' by underlying value. For example, 2 picks the third name, which
            ' Enums.GetNameFromEnum then turns into display text.
            If xNullFunctions.iNull(row("PaymentType"), 0, True) >= 0 Then
                stypeName = Enums.GetNameFromEnum([Enum].GetNames(GetType(Enums.PaymentTypes))(CInt(xNullFunctions.iNull(row("PaymentType"), 0, True))))
            End If
            drrow.Tag = row
            drrow.CreateCells(dgPayments,
                         CDate(row("PostingDate")).ToShortDateString(),
                         xNullFunctions.sNull(row("Description"), 0, True),
                         stypeName,
                         FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing)),
                         FormatCurrency(xNullFunctions.decNull(row("Applied"), 0, True, Nothing)))
        Next
        dgPayments.SetProperties()
    End Sub

    Private Sub LoadCharges()
        Dim oDS As New DataSet
        Dim sErrRet As String = ""
        Dim sSQL As String = ""
        Dim row As DataRow
        ' Refund transactions use a separate procedure for their charges. Both procedures take the
        ' same transaction ID.
        If mCurTrans.Refund Then
            sSQL = "EXEC LoadRefundCharges " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
        Else
            sSQL = "EXEC LoadCharges " & xNullFunctions.iNull(mCurTrans.ID, 1, True)
        End If
        DT.SelectFill(sSQL, "C", oDS, sErrRet)

        dgApplication.ClearDG()
        For Each row In oDS.Tables("C").Rows
            Dim drrow As New ControlsLib.DJDataGridViewRow
            drrow.Tag = row
            Dim sadate As String = ""
            ' A null AppliedDate gives a blank cell rather than a converted date.
            If Not IsDBNull(row("AppliedDate")) Then
                sadate = CDate(xNullFunctions.dNull(row("AppliedDate"), 0, True)).ToShortDateString
            End If
            Dim scdate As String = ""
            ' Visibility of colCreateDate is set again on every row, so the last row decides it.
            ' It ends visible only if the result has an ApplicationCreated column and the last
            ' row's value is not null. For example, dated rows followed by one null row leave it
            ' hidden, and an empty result leaves it unchanged.
            If row.Table.Columns.Contains("ApplicationCreated") Then
                colCreateDate.Visible = True
                If Not IsDBNull(row("ApplicationCreated")) Then
                    scdate = CDate(xNullFunctions.dNull(row("ApplicationCreated"), 0, True)).ToShortDateString
                Else
                    colCreateDate.Visible = False
                End If
            Else
                colCreateDate.Visible = False
            End If

            drrow.CreateCells(dgApplication,
                         CDate(row("PostingDate")).ToShortDateString(),
                         xNullFunctions.sNull(row("PostingCode"), 0, True),
                         xNullFunctions.sNull(row("Description"), 0, True),
                         FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing)),
                         FormatCurrency(xNullFunctions.decNull(row("Balance"), 0, True, Nothing)),
                         FormatCurrency(xNullFunctions.decNull(row("Applied"), 0, True, Nothing)),
                         sadate,
                         scdate)

            ' Adds each row's Applied amount to the form-level mAmountApplied. This method only
            ' adds to the total and never resets it.
            mAmountApplied += xNullFunctions.decNull(row("Applied"), 0, True, Nothing)

        Next
        dgApplication.SetProperties()
    End Sub

    Private Sub LoadGLEntries()
        Dim oDS As New DataSet
        Dim sErrRet As String = ""
        Dim row As DataRow
        Dim count As Integer = 0
        Dim sSQL As String = ""

        dgGL.ClearDG()
        ' The description column sizes to its content but never narrower than 100 pixels.
        colGLDescription.MinimumWidth = 100
        colGLDescription.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' A refund takes its GL entries from its refund invoice, while other transactions use
        ' their GL transaction ID.
        If mCurTrans.Refund Then
            sSQL = "EXEC LoadGLEntriesForInvoice " & xNullFunctions.iNull(mCurTrans.RefundInvoiceID, 1, True)
        Else
            sSQL = "EXEC LoadGLEntries " & xNullFunctions.iNull(mCurTrans.GLTransactionID, 1, True)
        End If
        DT.SelectFill(sSQL, "GL", oDS, sErrRet)

        For Each row In oDS.Tables("GL").Rows
            Dim drrow As New ControlsLib.DJDataGridViewRow
            Dim sTmp As String = ""
            If sTmp <> "" And xNullFunctions.sNull(row("AccountName"), 0, True) <> "" Then
                sTmp &= " - " & xNullFunctions.sNull(row("AccountName"), 0, True)
            ElseIf sTmp = "" Then
                sTmp = xNullFunctions.sNull(row("AccountName"), 0, True)
            End If

            ' The counter is incremented before the test, so the 2nd, 4th, 6th rows and so on are
            ' shaded.
            count += 1
            If count Mod 2 = 0 Then
                drrow.DefaultCellStyle.BackColor = System.Drawing.Color.AliceBlue
            End If

            drrow.Tag = row
            ' The Debit flag decides which of the last two cells gets the formatted amount, and
            ' the other stays blank. For example, Amount 50 with Debit false gives "" and then 50
            ' formatted as currency in the current culture.
            drrow.CreateCells(dgGL,
                         CDate(xNullFunctions.dNull(row("PostingDate"), 0, True)).ToShortDateString(), xNullFunctions.sNull(row("AccountName"), 0, True), xNullFunctions.sNull(row("CostCenterName"), 0, True),
                         xNullFunctions.sNull(row("Description"), 0, True),
                         IIf(xNullFunctions.bNull(row("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing)), ""),
                         IIf(Not xNullFunctions.bNull(row("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing)), ""))
        Next
        dgGL.SetProperties()
    End Sub

    ''' <summary>
    ''' Puts the fields and links back to their initial state. Any exception is swallowed, so a
    ''' partial reset is silent.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtAmount.Text = ""
            txtBalanceDue.Text = ""
            txtDateCreated.Text = ""
            txtDescription.Text = ""
            txtPaymentType.Text = ""
            txtPostingCode.Text = ""
            txtPostingDate.Text = ""
            txtRefNumber.Text = ""
            ' Restoring this exact text matters because llChange_LinkClicked uses the link's text
            ' as its state.
            llChange.Text = "View Change History"
            llViewInterestSummary.Text = "View Interest Charges"
            dgGL.ClearDG()
            dgInterestApplied.Visible = False

        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmViewARTransactionRecord_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Clears selections so no grid opens with a highlighted row. It then re-applies the
        ' application's active skin to the grids on both split panels.
        If Me.Visible Then
            dgGL.ClearSelection()
            dgApplication.ClearSelection()
            dgPayments.ClearSelection()

            Try
                ' Only grids placed directly in each panel are checked; nested controls are not
                ' visited.
                For Each ctrl As Control In SplitContainer1.Panel1.Controls
                    If TypeOf (ctrl) Is ControlsLib.DJDataGridView Then
                        If CType(ctrl, ControlsLib.DJDataGridView).LookAndFeel.SkinName <> LookAndFeel.ActiveSkinName Then
                            CType(ctrl, ControlsLib.DJDataGridView).LookAndFeel.SkinName = LookAndFeel.ActiveSkinName
                        End If
                    End If
                Next

                For Each ctrl As Control In SplitContainer1.Panel2.Controls
                    If TypeOf (ctrl) Is ControlsLib.DJDataGridView Then
                        If CType(ctrl, ControlsLib.DJDataGridView).LookAndFeel.SkinName <> LookAndFeel.ActiveSkinName Then
                            CType(ctrl, ControlsLib.DJDataGridView).LookAndFeel.SkinName = LookAndFeel.ActiveSkinName
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub llChange_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llChange.LinkClicked
        ' The link text doubles as the toggle state, so this literal must match the text set here
        ' and in ClearForm.
        If llChange.Text = "View Change History" Then
            ' Charges and payments get different labels for the link back.
            If mCurTrans.PostingCode.Type = Enums.PostingCodeTypes.Charge Then
                llChange.Text = "View Applied Payments"
            Else
                llChange.Text = "View Application of Payment"
            End If
            lblPayments.Text = "Related Reversal/Change Transactions"
            dgApplication.Visible = False
            dgPayments.Visible = False
            dgReverse.Visible = True
            ' Related transactions are reloaded each time this view is opened.
            LoadRelatedTransactions()
        Else
            llChange.Text = "View Change History"
            ' Returning shows only the grid that matches the posting code type: payments for a
            ' charge, application otherwise.
            If mCurTrans.PostingCode.Type = Enums.PostingCodeTypes.Charge Then
                lblPayments.Text = "Payments Applied to this Charge:"
                dgPayments.Visible = True
            Else
                lblPayments.Text = "Application of Payment:"
                dgApplication.Visible = True
            End If
            dgReverse.Visible = False
        End If
    End Sub

    Private Sub dg_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgApplication.CellDoubleClick, dgPayments.CellDoubleClick,
        dgReverse.CellDoubleClick, dgInterestApplied.CellDoubleClick
        ' Navigation is skipped entirely while bSuppressLinks is set.
        If bSuppressLinks = False Then
            If TypeOf (sender) Is ControlsLib.DJDataGridView Then
                Dim dg As ControlsLib.DJDataGridView = sender
                If dg.SelectedRows.Count > 0 Then
                    Dim row As DataRow = dg.SelectedRows(0).Tag
                    Dim id As Integer
                    ' A payment-link ID is preferred over a transaction ID. If the row has neither
                    ' column, id stays 0.
                    If row.Table.Columns.Contains("ARTransPaymentID") Then
                        id = CInt(row("ARTransPaymentID"))
                    ElseIf row.Table.Columns.Contains("ARTransactionID") Then
                        id = CInt(row("ARTransactionID"))
                    End If
                    ' The form reloads itself in place with the chosen transaction instead of
                    ' opening a new window. The owner is then told to select the same ID.
                    Dim oTran As Common_Objects.ARTransaction = GetTransFromID(id)
                    LoadForm(oTran)
                    ChangeOwnerForm(id)

                    ' Selections are cleared after the reload so the new view starts without a
                    ' selected row.
                    dg.ClearSelection()
                    dgGL.ClearSelection()
                    dgInterestApplied.ClearSelection()
                End If
            End If
        End If
    End Sub

    Private Sub ChangeOwnerForm(tID As Integer)
        ' Only the two known owner form types are updated; any other owner is left alone.
        If TypeOf (Me.Owner) Is frmTransactionAccount Then
            CType(Me.Owner, frmTransactionAccount).SelectItem(tID)
        ElseIf TypeOf (Me.Owner) Is frmRentalUnitTransactionAccount Then
            CType(Me.Owner, frmRentalUnitTransactionAccount).SelectItem(tID)
        End If
    End Sub

    Private Function GetTransFromID(tID As Integer) As Common_Objects.ARTransaction
        Dim odS As New DataSet
        Dim sErrRet As String = ""
        Dim sSQL As String = ""
        Dim row As DataRow
        ' Returns a transaction built from the first result row, or Nothing when the procedure
        ' returns no rows.
        sSQL = "EXEC LoadARTransactionDetail " & xNullFunctions.iNull(tID, 1, True)
        DT.SelectFill(sSQL, "T", odS, sErrRet)
        For Each row In odS.Tables("T").Rows
            Return New Common_Objects.ARTransaction(row, 1)
        Next row
        Return Nothing
    End Function

    Private Sub llViewInvoice_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewInvoice.LinkClicked
        ' The invoice ID comes from the link's Tag. Either path sets bNeedToReload when the editor
        ' reports a change.
        If Not DT.UseNewAPProcess() Then
            ' The older path opens the invoice editor modally and treats an OK result as a change.
            Dim fInvoice As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, CInt(llViewInvoice.Tag), SharedObjects.Globals.gUsr, False, Nothing)
            If fInvoice.ShowDialog() = DialogResult.OK Then
                bNeedToReload = True
            End If
            fInvoice.Dispose()
        Else
            Dim iResult As Integer
            ' The newer path raises an event that fills iResult by reference, and a value of 1
            ' means the invoice changed.
            EventFactory.Factory.RaiseOpenNewAPInvoiceEntryFormAsDialog(CInt(llViewInvoice.Tag), iResult)

            If iResult = 1 Then
                bNeedToReload = True
            End If
        End If
    End Sub

    Private Sub llViewBatch_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewBatch.LinkClicked
        Dim f As New frmBatchViewer(False)
        ' Without a current transaction the batch viewer still opens, but no batch is loaded into
        ' it.
        If mCurTrans IsNot Nothing Then
            f.LoadBatchFromID(mCurTrans.BatchID, mCurTrans)
        End If

        f.ShowDialog()
        f.Dispose()
    End Sub

End Class
