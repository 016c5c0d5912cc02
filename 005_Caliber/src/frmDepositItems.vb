' Shows the items of one deposit in a grid and lets the user add back previously deleted items,
' remove, permanently delete or move items, close or reopen the deposit, and print a deposit slip.
' The constructor stores the deposit, and Load fills the header labels and calls LoadItems.
' LoadItems rebuilds the grid from the deposit's item list and puts each DepositItem in its row's
' Tag, where the toolbar handlers read it back. Handlers that change items or deposit state set
' the public NeedToReload flag. Closing checks the chosen date against General Ledger posting
' dates, saves, and can lead into CreateDepositSlip, which checks the dates again and then calls
' PrintDepositSlip.
Imports Common_Objects
Imports DevExpress.XtraBars
Imports AlmeVo
Imports SharedObjects

Public Class frmDepositItems
    ''' <summary>
    ''' Deposit being shown, set once in the constructor and read by every handler; only Load checks
    ''' it for Nothing.
    ''' </summary>
    Dim curDeposit As Common_Objects.Deposit
    ''' <summary>
    ''' True until the first Activated event, so the selection clear and column autosize run once
    ''' rather than on every refocus.
    ''' </summary>
    Dim bIsFirst As Boolean = True
    ''' <summary>
    ''' Set to True after any change to items or deposit state, so the code that opened this form
    ''' can tell it should refresh; nothing here resets it.
    ''' </summary>
    Public NeedToReload As Boolean = False

    Sub New(ByVal d As Common_Objects.Deposit)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curDeposit = d
    End Sub

    Private Sub frmDepositItems_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub


    Private Sub frmDepositItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no deposit the labels keep their designer text and the grid stays empty.
        If curDeposit Is Nothing Then Exit Sub
        lblClient.Text = curDeposit.ClientName
        lblAccount.Text = curDeposit.AccountName
        lblStatus.Text = IIf(curDeposit.IsOpen, "Open", "Closed")
        lblOpenDate.Text = curDeposit.OpenDate.ToShortDateString()
        ' Deposit dates before the cutoff are treated as unset and shown blank.
        lblDepositDate.Text = IIf(curDeposit.DepositDate < #2/2/2000#, "", curDeposit.DepositDate.ToShortDateString())

        ' Reopen is offered only for a closed deposit.
        bbiReopen.Enabled = Not curDeposit.IsOpen
        LoadItems()
    End Sub

    Private Sub LoadItems()
        Dim total As Decimal = 0

        ' The deposit's item list is refreshed before the grid is rebuilt, so the grid reflects
        ' changes made by the stored procedures called elsewhere on this form.
        curDeposit.LoadItems()
        dgMain.ClearDG()

        For Each depItem As DepositItem In curDeposit.DepositItems
            Dim r As New ControlsLib.DJDataGridViewRow With {
                    .Tag = depItem
                }
            ' Cells are payer, check number and amount as a currency string; the remove and delete
            ' handlers later read this amount cell back to recompute the total.
            r.CreateCells(dgMain, New Object() {depItem.Payer, depItem.CheckNumber, FormatCurrency(depItem.Amount)})
            ' The total sums the raw decimals, not the formatted text; for example, items of
            ' 100.00 and 25.50 give 125.50.
            total += depItem.Amount
        Next

        lblTotal.Text = FormatCurrency(total)

        dgMain.ClearSelection()
        dgMain.SetProperties()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        bbiRemove.Enabled = dgMain.SelectedRows.Count > 0
        bbiMove.Enabled = dgMain.SelectedRows.Count > 0
        ' Delete follows Remove, so all three item actions need at least one selected row.
        bbiDelete.Enabled = bbiRemove.Enabled
    End Sub

    Private Sub ShowDepositSlip()

    End Sub

    Private Sub CreateDepositSlip(Optional ByVal depositDate As Date = #1/1/1900#)
        ' Without an argument, the 1/1/1900 default means no date was given, so the user is asked
        ' for one; cancelling that prompt ends the method without printing.
        If depositDate = "1/1/1900" Then
            Dim sd As New frmSelectDate("Please select the Deposit Date")

            If sd.ShowDialog() = DialogResult.OK Then
                depositDate = sd.SelectedDate.ToShortDateString()
            Else
                Exit Sub
            End If
        End If

        Dim ErrString As String = ""

        ' Each grid item's General Ledger transaction is looked up, and a failure of any query
        ' stops the whole slip.
        For Each row As DataGridViewRow In dgMain.AllRows
            Dim d As Common_Objects.DepositItem = row.Tag
            Dim Stmt As String = "SELECT TOP 1 [PostingDate] FROM [GeneralLedger] WHERE [TransactionID] = " + xNullFunctions.iNull(d.GLTransactionID).ToString()
            Dim pdate As Date
            If Not Globals.DT.SelectScalarObject(Stmt, pdate, "d", ErrString) Then
                MsgBox(ErrString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            'If the transaction if a journal entry and the transaction uses the End Date for the RefID, posting date will be a null date
            If pdate > xNullFunctions.dNull() Then
                ' A posting date later than the deposit date blocks the slip; for example, an item
                ' posted on the 15th cannot go on a slip dated the 10th.
                If pdate > depositDate Then
                    MsgBox("The selected date must be after the posting dates for the deposit items.")
                    Exit Sub
                End If
            Else
                ' When the posting date comes back as the null date, the transaction's GLID is
                ' fetched instead, and only a failure of that query stops the slip.
                Stmt = "SELECT TOP 1 [GLID] FROM [GeneralLedger] WHERE [TransactionID] = " + xNullFunctions.iNull(d.GLTransactionID).ToString()
                Dim GLID As Integer = 0
                If Not Globals.DT.SelectScalarObject(Stmt, GLID, "i", ErrString) Then
                    MsgBox(ErrString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

            End If
        Next

        ' Reached only when every item has passed the date check.
        PrintDepositSlip(depositDate)
    End Sub

    ''' <summary>
    ''' Prints the slip in pages of at most 32 items once the user confirms the print dialog; every
    ''' page carries the grand amount and count over all items.
    ''' </summary>
    Private Function PrintDepositSlip(ByVal pd As Date) As Boolean
        Try
            Dim SQLStmt As String = ""

            Dim GrandTotalAmount As Decimal = 0
            Dim GrandTotalCount As Integer = 0
            For Each t As DepositItem In curDeposit.DepositItems
                GrandTotalAmount += t.Amount
                GrandTotalCount = curDeposit.DepositItems.Count
            Next

            ' Cancelling the print dialog prints nothing.
            If pd1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


                Dim bNeedNewPage As Boolean = True
                Dim StartRow As Integer = 0
                While bNeedNewPage
                    Dim pdep As New DepositSlipPrinting(imgL)
                    Dim DA As New DataSet

                    Dim ErrString As String = ""
                    pdep.SetPrinter(pd1.PrinterSettings, True)

                    ' Each page gets a new printer object and re-reads the account number, routing
                    ' number and client name from LoadDepositSlipInfo; if several rows come back,
                    ' the last one's values are used.
                    SQLStmt = "EXEC LoadDepositSlipInfo " + xNullFunctions.iNull(curDeposit.BankAccountID).ToString()
                    If Not Globals.DT.SelectFill(SQLStmt, "DSI", DA, ErrString) Then
                        MsgBox(ErrString, vbExclamation, AlmeVo.Globals.gBrandName)
                        Return False
                    End If

                    For Each r As DataRow In DA.Tables("DSI").Rows
                        pdep.DepositAccountNumber = xNullFunctions.sNull(r.Item("BankAccountNumber"))
                        pdep.DepositRoutingNumber = xNullFunctions.sNull(r.Item("DepositRoutingNumber"))
                        pdep.ClientLegalName = xNullFunctions.sNull(r.Item("ClientName"))
                    Next

                    pdep.BatchNumber = curDeposit.DepositID
                    pdep.DepositDate = pd
                    pdep.GrandTotalAmount = GrandTotalAmount
                    pdep.GrandTotalCount = GrandTotalCount

                    Dim i As Integer = 0
                    bNeedNewPage = False
                    For j As Integer = StartRow To curDeposit.DepositItems.Count - 1
                        Dim t As DepositItem = curDeposit.DepositItems(j)
                        ' i counts items on the current page and StartRow carries over between
                        ' pages, so i > 31 caps a page at 32 items; with 70 items the pages hold
                        ' rows 0–31, 32–63 and 64–69.
                        If i > 31 Then
                            bNeedNewPage = True
                            Exit For
                        Else
                            Dim dsi As New DepositSlipItem(t.Payer, t.CheckNumber, t.Amount)
                            pdep.DepositSlipItems.Add(dsi)
                            i += 1
                            StartRow += 1
                        End If
                    Next

                    ' Only the page that takes the last item is marked final; with exactly 64
                    ' items the second page ends the loop and no empty third page is printed.
                    If StartRow < curDeposit.DepositItems.Count Then
                        pdep.FinalPage = False
                    Else
                        pdep.FinalPage = True
                    End If

                    pdep.PrintDoc()
                    ' Lets the UI process pending messages between pages.
                    System.Windows.Forms.Application.DoEvents()

                    pdep = Nothing
                End While
            End If
        Catch ex As Exception
            ' Any exception, including one raised while printing, is shown in a message box and
            ' the function returns.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Function

    Private Sub frmDepositItems_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub bbiAdd_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiAdd.ItemClick
        Dim ds As New DataSet
        Dim errmsg As String = ""
        Dim stmt As String = ""

        ' Lists deleted items for this deposit's client and bank account; the user picks some, and
        ' each one is reattached to this deposit through ReopenDepositItem under the current user.
        stmt = "EXEC GetDeletedDepositItems " + xNullFunctions.iNull(curDeposit.ClientID).ToString() + ", " + xNullFunctions.iNull(curDeposit.BankAccountID).ToString()
        ' If the query fails, nothing is shown to the user.
        If Globals.DT.SelectFill(stmt, "DI", ds, errmsg) Then
            If ds.Tables("DI") IsNot Nothing Then
                If ds.Tables("DI").Rows.Count > 0 Then
                    Dim availItems As New ArrayList
                    For Each dr As DataRow In ds.Tables("DI").Rows
                        availItems.Add(New DepositItem(dr))
                    Next

                    Dim f As New frmSelectFromDatagrid(availItems)
                    If f.ShowDialog() = DialogResult.OK Then
                        For Each r As DataGridViewRow In f.dgMain.SelectedRows
                            Dim d As DepositItem = r.Tag
                            d.DepositID = curDeposit.DepositID

                            stmt = "EXEC ReopenDepositItem " + xNullFunctions.iNull(curDeposit.DepositID).ToString() + ", " + xNullFunctions.iNull(d.DepositItemID).ToString() + ", " + xNullFunctions.iNull(gUsr.RefID).ToString()
                            Globals.DT.ExecuteSQL(stmt, errmsg, Nothing)
                        Next
                        ' The grid is rebuilt once, after all picked items have been processed.
                        LoadItems()
                        NeedToReload = True
                    End If
                Else
                    MsgBox("There are no available deposit items that can be added.", vbInformation, "No Deposit Items Available")
                End If
            End If
        End If

    End Sub


    Private Sub bbiRemove_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiRemove.ItemClick
        Dim total As Decimal
        If dgMain.SelectedRows.Count > 0 AndAlso MsgBox("Are you sure you want to remove " + IIf(dgMain.SelectedRows.Count = 1, "this deposit item", "these deposit items") + "?", _
                                                        MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Removal") = MsgBoxResult.Yes Then

            ' Detaches each selected item through DepositItem.Delete, unlike bbiDelete, which
            ' issues DELETE statements; rows are taken out of the grid directly instead of being
            ' rebuilt by LoadItems.
            For Each r As DataGridViewRow In dgMain.SelectedRows
                dgMain.RemoveRow(r)
                CType(r.Tag, Common_Objects.DepositItem).Delete()
                curDeposit.LoadItems()
            Next

            total = 0
            ' The total is recomputed from the amount cells of the rows left in the grid.
            For Each r As DataGridViewRow In dgMain.AllRows
                total += xNullFunctions.decNull(dgMain.GetCellValue(r, colAmount.Index))
            Next

            lblTotal.Text = FormatCurrency(total)
            dgMain.ClearSelection()
            dgMain.SetProperties()

            NeedToReload = True
        End If
    End Sub

    Private Sub bbiDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiDelete.ItemClick
        Dim errmsg As String = ""
        If dgMain.SelectedRows.Count > 0 AndAlso MsgBox("Are you sure you want to permanently delete " + IIf(dgMain.SelectedRows.Count = 1, "this deposit item", "these deposit items") + "?" + IIf(dgMain.SelectedRows.Count = 1, "  This item ", "  These items ") + "will no longer be available to add to other deposit slips, the underlying transaction will not be affected.",
                                                        MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Removal") = MsgBoxResult.Yes Then

            Dim statements As New ArrayList

            ' One DELETE statement per selected item is collected, and the grid rows are removed
            ' before the batch runs.
            For Each r As DataGridViewRow In dgMain.SelectedRows
                dgMain.RemoveRow(r)
                Dim d As DepositItem = r.Tag
                errmsg = "DELETE FROM DepositItems WHERE DepositItemID = " + xNullFunctions.iNull(d.DepositItemID).ToString()
                statements.Add(errmsg)
            Next
            If statements.Count > 0 Then
                ' All statements run together through ExecuteMultiple; the deposit's item list is
                ' reloaded only when the batch succeeds.
                If Not Globals.DT.ExecuteMultiple(statements, errmsg) Then
                    MsgBox(errmsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    curDeposit.LoadItems()
                End If
            End If

            Dim total As Decimal = 0
            For Each r As DataGridViewRow In dgMain.AllRows
                total += xNullFunctions.decNull(dgMain.GetCellValue(r, colAmount.Index))
            Next

            lblTotal.Text = FormatCurrency(total)
            dgMain.ClearSelection()
            dgMain.SetProperties()
            NeedToReload = True
        End If
    End Sub

    Private Sub bbiClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiDeposit.ItemClick
        ' Closes the deposit. The chosen date must not be earlier than any item's posting date,
        ' and items whose posting date is the null date are not checked. The deposit is then saved
        ' as closed and the dialog ends with OK.
        Dim sd As New SharedObjects.frmSelectDate("Please select the Deposit Date")
        Dim errmsg As String = ""
        If sd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            For Each row As DataGridViewRow In dgMain.AllRows
                Dim d As Common_Objects.DepositItem = row.Tag
                Dim Stmt As String = "SELECT TOP 1 [PostingDate] FROM [GeneralLedger] WHERE [TransactionID] = " + xNullFunctions.iNull(d.GLTransactionID).ToString()
                Dim pdate As Date
                If Not Globals.DT.SelectScalarObject(Stmt, pdate, "d", errmsg) Then
                    MsgBox(errmsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                'If the transaction if a journal entry and the transaction uses the End Date for the RefID, posting date will be a null date
                If pdate > xNullFunctions.dNull() Then
                    If pdate > sd.SelectedDate Then
                        MsgBox("The selected date must be after the posting dates for the deposit items.")
                        Exit Sub
                    End If
                End If
            Next
            ' The in-memory deposit, labels and flag change before Save; if the save fails, the
            ' method exits with the form still showing Closed and the dialog still open.
            curDeposit.IsOpen = False
            curDeposit.DepositDate = sd.SelectedDate.ToShortDateString()
            lblDepositDate.Text = curDeposit.DepositDate.ToShortDateString()
            lblStatus.Text = "Closed"
            NeedToReload = True
            If Not curDeposit.Save(errmsg) Then
                MsgBox(errmsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If MsgBox("Would you like to create a deposit slip now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Create Deposit Slip") = MsgBoxResult.Yes Then
                ' Passing the date means CreateDepositSlip does not ask for one again.
                CreateDepositSlip(curDeposit.DepositDate)
            End If
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub bbiView_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiView.ItemClick
        ' Offers to create a slip when none exists; ShowDepositSlip runs only if a slip is present
        ' afterwards.
        If curDeposit.Slip Is Nothing Then
            If MsgBox("A deposit slip has not been created for this deposit yet." + vbCrLf + vbCrLf + "Do you want to create a deposit slip now", _
                      MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Create Deposit Slip") = MsgBoxResult.Yes Then
                CreateDepositSlip()
            Else
                Exit Sub
            End If
        End If

        If curDeposit.Slip IsNot Nothing Then
            ShowDepositSlip()
        End If
    End Sub

    Private Sub bbiReopen_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiReopen.ItemClick
        Dim bResult As Boolean = False
        Dim errmsg As String = ""
        Dim stmt As String = ""

        ' CheckAllowDepositReopen decides from the deposit, the AllowMultiple setting and the user
        ' whether reopening is allowed; if the query fails, nothing is shown.
        stmt = "EXEC CheckAllowDepositReopen " + xNullFunctions.iNull(curDeposit.DepositID).ToString() + ", " + xNullFunctions.bNull(gDepositSettings.AllowMultiple).ToString() + ", " + xNullFunctions.iNull(gUsr.RefID).ToString()
        If Globals.DT.SelectScalarObject(stmt, bResult, "b", errmsg) Then
            If bResult Then
                curDeposit.IsOpen = True
                lblDepositDate.Text = ""
                lblStatus.Text = "Open"

                ' On approval the deposit is marked open and its deposit date is cleared in the
                ' database as well as on screen.
                stmt = "UPDATE Deposits SET IsOpen = 1, DepositDate = NULL, LastModified = GETDATE(), ModifiedBy = " + xNullFunctions.iNull(gUsr.RefID).ToString() + " WHERE DepositID = " + xNullFunctions.iNull(curDeposit.DepositID).ToString()
                Globals.DT.Update(stmt, errmsg)
                NeedToReload = True
            Else
                ' The two messages differ because, with AllowMultiple, the blocking deposit is one
                ' that is open under the same user.
                If gDepositSettings.AllowMultiple Then
                    MsgBox("This deposit cannot be reopened because another deposit for the same Client and Bank Account is open and associated with your user id.  Please close this other deposit register, and then try again.", MsgBoxStyle.Exclamation, "Another Deposit Already Open")
                Else
                    MsgBox("This deposit cannot be reopened because another deposit for the same Client and Bank Account is already open.  Please close this other deposit register, and then try again.", MsgBoxStyle.Exclamation, "Another Deposit Already Open")
                End If
            End If
        End If
    End Sub

    Private Sub bbiMove_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiMove.ItemClick
        ' Works only when deposit slips are in use, and moves only the first selected row.
        If dgMain.SelectedRows.Count > 0 AndAlso gDepositSettings.UseDepositSlips Then
            Dim d As DepositItem = dgMain.SelectedRows(0).Tag
            Dim DepositID As Integer = 0
            Dim errmsg As String = ""
            Dim stmt As String = ""
            stmt = "EXEC GetOpenDepositID " + xNullFunctions.iNull(curDeposit.ClientID()).ToString() + ", " + xNullFunctions.iNull(curDeposit.BankAccountID()).ToString() + ", " + xNullFunctions.iNull(gUsr.RefID).ToString() + ", " + xNullFunctions.bNull(gDepositSettings.AllowMultiple).ToString()
            If Globals.DT.SelectScalarInteger(stmt, DepositID, errmsg) Then
                ' The register picker opens only when GetOpenDepositID returns 0; any other value
                ' shows the message that there is no other open deposit.
                If DepositID = 0 Then
                    Dim f As New frmSelectOpenDepositRegister(curDeposit.ClientID, curDeposit.BankAccountID, curDeposit.DepositID)
                    If f.ShowDialog() = DialogResult.OK Then
                        DepositID = f.DepositID
                        ' MigrateDepositItem moves the item to the picked deposit, and this grid
                        ' is rebuilt after it succeeds.
                        stmt = "EXEC MigrateDepositItem " + xNullFunctions.iNull(d.DepositItemID()).ToString() + ", " + xNullFunctions.iNull(DepositID).ToString() + ", " + xNullFunctions.iNull(gUsr.RefID).ToString()
                        If Not Globals.DT.ExecuteSQL(stmt, errmsg, Nothing) Then
                            MsgBox(errmsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        Else
                            LoadItems()
                            NeedToReload = True
                        End If
                    End If
                Else
                    MsgBox("There are no other open deposit slips to move this item to.", vbExclamation, AlmeVo.Globals.gBrandName)
                End If
            End If
        End If
    End Sub

    Private Sub bbiDepositSlip_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiDepositSlip.ItemClick
        ' Asks for a deposit date, checks it against the posting dates and prints the slip.
        CreateDepositSlip()
    End Sub
End Class
