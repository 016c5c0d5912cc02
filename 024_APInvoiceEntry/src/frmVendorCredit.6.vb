' Drives the line-item grid of a vendor credit form: it formats the extended price as currency
' when the cell is left, and it fills each new row with GL expense account and cost center choices
' and a checked 1099 flag. The choice lists come from stored procedures for curClientID and are
' kept in the shared lists arGLExpense, arGLExpenseIDS and arCostCenter. RowsAdded fills these
' lists when they are empty, while LoadAllGLAccounts and ReLoadExpenseGLAccounts replace the GL
' lists and rebuild every row's combo items. bIsLoading is set to True during row setup and then
' restored to its earlier value.
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Form Events "

    ''' <summary>
    ''' Commits the pending edit first so Value holds the typed text, then rewrites numeric input as
    ''' currency; for example, typing 12.5 becomes FormatCurrency("12.5", 2) under the current
    ''' culture. Any exception is swallowed and the cell keeps its value.
    ''' </summary>
    Private Sub dgMain_CellLeave(ByVal sender As Object, _
                     ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                     Handles dgMain.CellLeave

        Try

            If e.ColumnIndex = colExtendedPrice.Index Then
                With dgMain
                    .CommitEdit(DataGridViewDataErrorContexts.Commit)

                    Dim strCellValue As String = .Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    ' A value that is already formatted compares equal here and is left alone; a
                    ' non-numeric value makes FormatCurrency throw, and the empty Catch absorbs
                    ' it.
                    If strCellValue = FormatCurrency(strCellValue, 2) Then Exit Try
                    If IsNumeric(strCellValue) Then
                        .Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatCurrency(strCellValue, 2)
                        .EndEdit()
                    End If
                End With
            End If

        Catch ex As Exception
        End Try


    End Sub

    Private Sub dgMain_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgMain.RowsAdded

        ' The flag's previous value is kept so that nested or loading-time additions don't clear
        ' it when this handler finishes.
        Dim bTempIsLoading As Boolean = bIsLoading
        bIsLoading = True

        Dim GLCell As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(dgMain.Columns.IndexOf(colExpenseGLAccount))
        Dim CostCell As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(dgMain.Columns.IndexOf(colCostCenter))
        Dim i As Integer

        ' Numbers the header of every row except the last; with 4 rows, the first three show 1, 2
        ' and 3.
        For i = 1 To dgMain.Rows.Count - 1
            dgMain.Rows(i - 1).HeaderCell.Value = i.ToString
        Next i

        ' The lists are loaded lazily on the first added row; if curClientID is not positive the
        ' loaders exit, and the cells get no items.
        If arGLExpense.Count = 0 Then LoadExpenseGLAccounts()
        If arCostCenter.Count = 0 Then LoadCostCenters()


        For Each itm As ListItem In arGLExpense
            GLCell.Items.Add(itm.Text)
        Next

        For Each itm As ListItem In arCostCenter
            CostCell.Items.Add(itm.Text)
        Next

        ' New rows default to being 1099-reportable.
        dgMain.Rows(e.RowIndex).Cells(colIs1099.Index).Value = True

        bIsLoading = bTempIsLoading

    End Sub

    ''' <summary>
    ''' Appends to arGLExpense without clearing it, so it expects empty lists. The display text is
    ''' "Number - Name", and the dash appears only when both parts are present: "6000" and "Rent"
    ''' give "6000 - Rent", and a blank number gives just "Rent". Value is AccountID, and Tag is
    ''' True when Budgeted is above zero. arGLExpenseIDS stays index-aligned with arGLExpense.
    ''' </summary>
    Private Sub LoadExpenseGLAccounts()

        If curClientID <= 0 Then
            Exit Sub
        End If

        Dim dstTemp As DataSet = New DataSet
        Dim strAdd As String = ""
        Dim strSql As String = ""
        Dim NewItem As ListItem

        strSql = "EXEC LoadExpenseGLAccounts " & iNull(curClientID, 1, True)
        ' On a failed query the user is told why, and the lists stay as they were.
        If Not DT.SelectFill(strSql, "GL", dstTemp, strAdd) Then
            MsgBox("GL Accounts Failed to Load." & vbNewLine & strAdd, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each drwCurrent As DataRow In dstTemp.Tables("GL").Rows

            NewItem = New ListItem(sNull(drwCurrent("AccountNumber"), 0, True) & IIf(sNull(drwCurrent("AccountNumber"), 0, True) = "" Or sNull(drwCurrent("AccountName"), 0, True) = "", "", " - ") & sNull(drwCurrent("AccountName"), 0, True), iNull(drwCurrent("AccountID"), 0, True))
            NewItem.Tag = bNull(iNull(drwCurrent("Budgeted"), 0, True) > 0, 0, True)

            arGLExpense.Add(NewItem)
            arGLExpenseIDS.Add(iNull(NewItem.Value, 0, True))
        Next


    End Sub

    ''' <summary>
    ''' Like LoadExpenseGLAccounts, but it uses the all-accounts procedure, replaces the lists
    ''' instead of appending, and then rebuilds every grid row's GL items.
    ''' </summary>
    Private Sub LoadAllGLAccounts()

        If curClientID <= 0 Then
            Exit Sub
        End If

        Dim dstTemp As DataSet = New DataSet
        Dim strAdd As String = ""
        Dim strSql As String = ""
        Dim NewItem As ListItem

        strSql = "EXEC LoadAllGLAccounts " & iNull(curClientID, 1, True)
        Dim bLoaded As Boolean = DT.SelectFill(strSql, "GL", dstTemp, strAdd)

        ' Clearing happens before the success check, so a failed load leaves both lists empty.
        arGLExpense.Clear()
        arGLExpenseIDS.Clear()
        If Not bLoaded Then
            MsgBox("GL Accounts Failed to Load." & vbNewLine & strAdd, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each drwCurrent As DataRow In dstTemp.Tables("GL").Rows

            NewItem = New ListItem(sNull(drwCurrent("AccountNumber"), 0, True) & IIf(sNull(drwCurrent("AccountNumber"), 0, True) = "" Or sNull(drwCurrent("AccountName"), 0, True) = "", "", " - ") & sNull(drwCurrent("AccountName"), 0, True), iNull(drwCurrent("AccountID"), 0, True))
            NewItem.Tag = bNull(iNull(drwCurrent("Budgeted"), 0, True) > 0, 0, True)

            arGLExpense.Add(NewItem)
            arGLExpenseIDS.Add(iNull(NewItem.Value, 0, True))
        Next

        For Each drwCurrent As DataGridViewRow In dgMain.Rows
            Dim GLCell As DataGridViewComboBoxCell = drwCurrent.Cells(dgMain.Columns.IndexOf(colExpenseGLAccount))
            ' Each row's current text is saved before its items are cleared and then assigned
            ' back, whether or not the new list still contains it.
            Dim selection As String = GLCell.Value
            GLCell.Items.Clear()

            For Each itm As ListItem In arGLExpense
                GLCell.Items.Add(itm.Text)
            Next

            drwCurrent.Cells(colExpenseGLAccount.Index).Value = selection
        Next

    End Sub

    ''' <summary>
    ''' Reloads only the expense accounts and rebuilds each row's items. A row whose saved text is
    ''' no longer in the new list is blanked; for example, "6000 - Rent" becomes "" if that account
    ''' was dropped.
    ''' </summary>
    Private Sub ReLoadExpenseGLAccounts()

        If curClientID <= 0 Then
            Exit Sub
        End If

        Dim dstTemp As DataSet = New DataSet
        Dim strAdd As String = ""
        Dim strSql As String = ""
        Dim NewItem As ListItem

        strSql = "EXEC LoadExpenseGLAccounts " & iNULL(curClientID, 1, True)
        Dim bLoaded As Boolean = DT.SelectFill(strSql, "GL", dstTemp, strAdd)

        arGLExpense.Clear()
        arGLExpenseIDS.Clear()
        If Not bLoaded Then
            MsgBox("GL Accounts Failed to Load." & vbNewLine & strAdd, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each drwCurrent As DataRow In dstTemp.Tables("GL").Rows

            NewItem = New ListItem(sNULL(drwCurrent("AccountNumber"), 0, True) & IIf(sNULL(drwCurrent("AccountNumber"), 0, True) = "" Or sNULL(drwCurrent("AccountName"), 0, True) = "", "", " - ") & sNULL(drwCurrent("AccountName"), 0, True), iNULL(drwCurrent("AccountID"), 0, True))
            NewItem.Tag = bNULL(iNULL(drwCurrent("Budgeted"), 0, True) > 0, 0, True)

            arGLExpense.Add(NewItem)
            arGLExpenseIDS.Add(iNULL(NewItem.Value, 0, True))
        Next


        For Each drwCurrent As DataGridViewRow In dgMain.Rows
            Dim GLCell As DataGridViewComboBoxCell = drwCurrent.Cells(dgMain.Columns.IndexOf(colExpenseGLAccount))
            Dim selection As String = GLCell.Value
            GLCell.Items.Clear()
            Dim found As Boolean = False

            For Each itm As ListItem In arGLExpense
                GLCell.Items.Add(itm.Text)
                If itm.Text = selection Then found = True
            Next

            If found Then
                drwCurrent.Cells(colExpenseGLAccount.index).Value = selection
            Else
                drwCurrent.Cells(colExpenseGLAccount.index).Value = ""
            End If
        Next


    End Sub

    ''' <summary>
    ''' Replaces arCostCenter with a fresh list on each call, and the display text is built the same
    ''' way as for GL accounts. The SelectFill result is not checked.
    ''' </summary>
    Private Sub LoadCostCenters()

        If curClientID <= 0 Then
            Exit Sub
        End If

        Dim dstTemp As DataSet = New DataSet
        Dim strAdd As String = ""
        Dim strSql As String = ""
        Dim NewItem As ListItem

        strSql = "EXEC LoadCostCenters " & iNULL(curClientID, 1, True)
        Call DT.SelectFill(strSql, "CC", dstTemp, strAdd)

        arCostCenter = New ArrayList

        For Each drwCurrent As DataRow In dstTemp.Tables("CC").Rows

            NewItem = New ListItem(sNULL(drwCurrent("CostCenterNumber"), 0, True) & IIf(sNULL(drwCurrent("CostCenterNumber"), 0, True) = "" Or sNULL(drwCurrent("CostCenterName"), 0, True) = "", "", " - ") & sNULL(drwCurrent("CostCenterName"), 0, True), iNULL(drwCurrent("CostCenterID"), 0, True))

            arCostCenter.Add(NewItem)
        Next

    End Sub

    ''' <summary>
    ''' Having a DataError handler, even an empty one, stops the DataGridView from showing its
    ''' default error dialog, such as when a combo cell's value is not among its items.
    ''' </summary>
    Private Sub dgMain_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgMain.DataError

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub


#End Region

End Class
