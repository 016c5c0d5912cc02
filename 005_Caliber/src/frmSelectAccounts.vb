' Shows a client's chart of accounts in a grid with a check-box column, where the user ticks
' accounts and then confirms or cancels. One stored procedure supplies the rows. Top-level
' accounts are listed in account-number order, each followed by its direct sub-accounts. Every
' row's Tag carries its Account object for the caller to read after an OK result. Clicking a row
' or the first column header toggles check boxes.
Imports AlmeVo

Public Class frmSelectAccounts

    Private SelectedClientID As Integer
    ''' <summary>
    ''' bIsFirst limits the reset in Activated to the first activation, and bSelect is the value the
    ''' next header click writes into every row, starting with checked.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private bSelect As Boolean = True

    Public Sub New(ByVal selClientID As Integer)

        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        SelectedClientID = selClientID

    End Sub

    Private Sub frmSelectAccounts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The grid can select a row once the form is shown, after Load has cleared it, so the
        ' reset is repeated on the first activation only and later reactivations keep the user's
        ' selection.
        If bIsFirst Then
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
            bIsFirst = False
        End If
    End Sub

    Private Sub frmSelectAccounts_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The header is drawn in the Wingdings 2 symbol font, so its text shows as a glyph and the
        ' tooltip carries the readable meaning.
        dgMain.Columns(0).HeaderCell.Style.Font() = New System.Drawing.Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "R"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"

        LoadAccounts()

    End Sub

    Private Sub LoadAccounts()
        dgMain.Rows.Clear()
        colBalance.Visible = False

        Dim ds As New DataSet
        Dim strError As String = ""
        Dim sql As String = ""

        sql = "EXEC LoadChartOfAccounts " & xNullFunctions.iNull(SelectedClientID)
        DT.SelectFill(sql, "Accounts", ds, strError)
        If strError <> "" Then
            MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Only rows with ParentID 0 or null become top-level rows, and only their direct children
        ' are listed below them, so deeper levels never appear.
        For Each parentRow As DataRow In ds.Tables("Accounts").Select("ParentID = 0 OR ParentID IS NULL", "AccountNumber")
            Dim r As New DataGridViewRow
            Dim bank As Common_Objects.Account = New Common_Objects.Account(parentRow, DT.ConnectionString, DT.URL, DT.ConnectionType)
            If xNullFunctions.iNull(parentRow("BankID")) > 0 AndAlso bank.IsBankLink Then bank.LoadBank(xNullFunctions.iNull(parentRow("BankID")))
            r.Tag = bank

            If colBalance.Visible Then
                ' The parent balance is negated unless DebitPositive is set, so a stored 250 with
                ' DebitPositive false displays as -250.
                r.CreateCells(dgMain, False, bank.AccountNumber, bank.AccountName, bank.CategoryName, bank.AccountTypeName, Functions.FormatCurrency(IIf(xNullFunctions.bNull(parentRow("DebitPositive")), xNullFunctions.decNull(parentRow("Balance")), -xNullFunctions.decNull(parentRow("Balance")))))
            Else
                r.CreateCells(dgMain, False, bank.AccountNumber, bank.AccountName, bank.CategoryName, bank.AccountTypeName)
            End If

            If Not bank.Active Then
                r.DefaultCellStyle.ForeColor = Color.DarkRed
                r.DefaultCellStyle.SelectionBackColor = Color.DarkRed
                r.DefaultCellStyle.SelectionForeColor = Color.WhiteSmoke
            End If

            dgMain.Rows.Add(r)

            ' Children are matched on the parent's AccountID and added in table order right below
            ' it, with the parent name as a prefix.
            For Each dr As DataRow In ds.Tables("Accounts").Select("ParentID = " & xNullFunctions.iNull(bank.AccountID))

                bank.HasSubAccounts = True
                Dim rSub As New DataGridViewRow
                Dim child As Common_Objects.Account = New Common_Objects.Account(dr, DT.ConnectionString, DT.URL, DT.ConnectionType)
                If xNullFunctions.iNull(dr("BankID")) > 0 AndAlso child.IsBankLink Then child.LoadBank(xNullFunctions.iNull(dr("BankID")))
                rSub.Tag = child

                If colBalance.Visible Then
                    rSub.CreateCells(dgMain, False, child.AccountNumber, bank.AccountName & ":  " & child.AccountName, child.CategoryName, child.AccountTypeName, Functions.FormatCurrency(xNullFunctions.decNull(dr("Balance"))))
                Else
                    rSub.CreateCells(dgMain, False, child.AccountNumber, bank.AccountName & ":  " & child.AccountName, child.CategoryName, child.AccountTypeName)
                End If

                dgMain.Rows.Add(rSub)

            Next

            ' Repainting while the parent row is on screen lets rows appear as loading continues.
            If r.Displayed = True Then
                dgMain.Refresh()
            End If

        Next

        dgMain.ClearSelection()
        dgMain.AutoResizeColumns()

    End Sub

    Private Sub dgMain_Click(sender As System.Object, e As System.EventArgs) Handles dgMain.Click
        If dgMain.SelectedRows.Count > 0 Then
            ' Any click in the grid flips column 0 of the first selected row, and rows start at
            ' False from CreateCells.
            dgMain.SelectedRows(0).Cells(0).Value = Not dgMain.SelectedRows(0).Cells(0).Value
        End If
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' EndEdit commits a check box still being edited so it cannot override the value
            ' written below.
            dgMain.EndEdit()
            For Each dr As DataGridViewRow In dgMain.Rows
                dr.Cells(0).Value = bSelect
            Next
            ' The flag flips after every header click regardless of individual row toggles made in
            ' between.
            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = "£"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
        End If
    End Sub

    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
