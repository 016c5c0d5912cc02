' Handles resizing, a quick-search panel over the accounts table, and two actions on the focused
' account in the main grid. Search builds a LIKE filter for gvSearch from the field list in
' txtSearch.Tag. gvSearch_KeyPress then passes the chosen AccountID to SelectAccount, which
' focuses that row in gvMain and hides the results panel. bSuspendSearch is the shared state that
' lets ClearFilters reset the box without filtering. The balance action picks one of three bank
' integrations for the account and reports the result in a message box.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports Common_Objects
Imports System.Text

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Imports SharedObjects
Imports CommonObjects.Enumerations
Imports CaliberData

Imports AlmeVo
Imports APClasses
Imports System.Drawing

Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmChartofAccounts_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            ' The results panel is capped at 122 pixels and is never taller than the main grid.
            ' Outside master mode it is pinned to the grid's bottom edge. Layout errors here are
            ' ignored, so resizing never throws.
            pnlSearchResults.Height = Math.Min(122, gcMain.Height)
            If Not bIsMaster Then
                pnlSearchResults.Top = gcMain.Bottom - pnlSearchResults.Height
            End If
        Catch

        End Try
    End Sub

    Private Sub frmChartofAccounts_ResizeEnd(sender As Object, e As System.EventArgs) Handles MyBase.ResizeEnd
        ' The progress label is sized to cover the main grid only while it is showing, and only
        ' once dragging ends.
        If lblProgress.Visible Then lblProgress.Size = gcMain.Size
    End Sub

    Private Sub BankTransferToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles BankTransferToolStripMenuItem.Click
        ' A negative handle means no data row is focused, and the If then skips building the
        ' dialog. Accounts reload only when the transfer is confirmed with OK.
        If gvMain.FocusedRowHandle >= 0 Then
            ' The focused row is cast to Account and passed with the current client ID. Using
            ' disposes the dialog whether or not it was confirmed.
            Using frm As New frmBankTransfer(mCurrentClient.ClientID, CType(gvMain.GetRow(gvMain.FocusedRowHandle), Account))
                If frm.ShowDialog() = DialogResult.OK Then
                    LoadAccounts()
                End If
            End Using
        End If
    End Sub

    Public Sub LoadSearchDataGrid()
        Try
            ' Without dsA or its Accounts table nothing is bound, but the search box still gets
            ' focus below.
            If dsA IsNot Nothing AndAlso dsA.Tables("Accounts") IsNot Nothing Then
                gcSearch.DataSource = dsA.Tables("Accounts")

                'Configure columns for "fast search".
                Dim vAvailable As String() = {"AccountNumber", "AccountName"}

                For Each Column As GridColumn In gvSearch.Columns
                    ' IndexOf gives 0 and 1 for the two listed fields, so they appear in that
                    ' order. Every other column gets -1, which together with Visible = False hides
                    ' it.
                    Column.VisibleIndex = vAvailable.ToList.IndexOf(Column.FieldName)
                    Column.Visible = vAvailable.Contains(Column.FieldName)
                Next
                gvSearch.BestFitColumns()
            End If

            'Focus on the textbox of the search control.
            txtSearch.Links(0).Focus()
            ' The flag is set after the focus call, so it is set even when no table was bound.
            bSearchTextboxIsFocused = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub SearchTextbox_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles SearchTextbox.EditValueChanging
        Search(e.NewValue)
    End Sub

    Private Sub SearchTextbox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SearchTextbox.KeyDown
        Try
            ' Enter always moves into the results. Up does so only when the form is not in master
            ' mode.
            If e.KeyCode = Keys.Return Or (e.KeyCode = Keys.Up And Not bIsMaster) Then
                If gvSearch.RowCount > 0 Then
                    'Clear possible existing "select" of data grid and text of search box.
                    CType(GetType(BarManager).GetProperty("SelectionInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(BarManager1, Nothing), DevExpress.XtraBars.ViewInfo.BarSelectionInfo).Clear()

                    'Focus the search data grid.
                    gcSearch.Focus()
                    ' Row handle 0 is the first filtered result. ShowEditor opens an editor in the
                    ' focused cell so keyboard input lands in the grid.
                    gvSearch.FocusedRowHandle = 0
                    gvSearch.ShowEditor()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Search(ByVal txt As String)
        Try
            ' ClearFilters sets this flag while resetting the text, so the reset leaves the filter
            ' and panel unchanged.
            If Not bSuspendSearch Then

                'Allow data grid visible.
                Try
                    ' The panel is moved over the top of the main grid and raised, covering it
                    ' while results show. Layout failures are ignored.
                    pnlSearchResults.Top = gcMain.Top
                    pnlSearchResults.Visible = True
                    pnlSearchResults.BringToFront()
                Catch ex As Exception

                End Try

                Dim sb As New StringBuilder
                'Build the search expression.
                If txtSearch.Tag IsNot Nothing AndAlso txt <> "" Then
                    Dim sSearch As String = txt
                    If sSearch.Contains("'") Then
                        ' Single quotes are doubled so the text stays inside the quoted LIKE
                        ' pattern, for example O'Hara becomes O''Hara.
                        sSearch = sSearch.Replace("'", "''")
                    End If
                    ' The Tag lists searchable fields separated by |. With Tag
                    ' AccountNumber|AccountName and text 10, the loop builds (AccountNumber LIKE
                    ' '%10%' OR AccountName LIKE '%10%'). A single field gets no parentheses.
                    Dim vFields As String() = txtSearch.Tag.ToString.Split("|"c)
                    Dim sbFields As New StringBuilder
                    For I As Integer = 0 To vFields.Length - 1
                        If sbFields.Length = 0 Then
                            If vFields.Length > 1 Then
                                sbFields.Append("(")
                            End If
                            sbFields.Append(vFields(I) & " LIKE '%" & sSearch & "%'")
                        Else
                            sbFields.Append(" OR " & vFields(I) & " LIKE '%" & sSearch & "%'")
                        End If
                    Next
                    If sbFields.Length > 0 Then
                        If vFields.Length > 1 Then
                            sbFields.Append(")")
                        End If
                        ' sb is still empty at this point, so the field group becomes the whole
                        ' expression.
                        If sb.Length = 0 Then
                            sb.Append(sbFields.ToString)
                        Else
                            sb.Append(" AND " & sbFields.ToString)
                        End If
                    End If
                End If

                'Assign the search expression to the data view.
                Try
                    ' Empty text or a missing Tag leaves sb empty, and an empty filter string
                    ' shows every row. A malformed expression is reported in a message instead of
                    ' being thrown.
                    gvSearch.ActiveFilterString = sb.ToString
                    gvSearch.BestFitColumns()
                Catch ex As Exception
                    MsgBox("Search expression failed.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End Try
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub gvSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles gvSearch.KeyPress
        Try
            ' Enter on a focused result row reads AccountID from the bound DataRowView, since the
            ' search grid is bound to a DataTable.
            If gvSearch.FocusedRowHandle >= 0 And e.KeyChar = ChrW(Keys.Enter) Then
                Dim kDataRow As DataRowView = CType(gvSearch.GetRow(gvSearch.FocusedRowHandle), DataRowView)
                SelectAccount(CInt(kDataRow.Row("AccountID")))
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ClearFilters()
        Try
            ' The flag is raised only around the assignment, so clearing the box does not start a
            ' new search.
            bSuspendSearch = True
            txtSearch.EditValue = ""
            bSuspendSearch = False
        Catch
            Throw
        End Try
    End Sub

    Private Sub SelectAccount(ByVal AccountID As Integer)
        Try
            Try
                ' Rows are scanned by index in gvMain, and the first Account whose ID matches is
                ' focused. If none matches, only the selection is cleared.
                gvMain.ClearSelection()
                For I As Integer = 0 To gvMain.RowCount - 1
                    If CType(gvMain.GetRow(I), Account).AccountID = AccountID Then
                        gvMain.FocusedRowHandle = I
                        'Focus main data grid
                        gcMain.Focus()
                        gvMain.Focus()
                        Exit For
                    End If
                Next
                ' The panel is hidden whether or not a match was found, and errors in the scan are
                ' swallowed.
                pnlSearchResults.Visible = False
            Catch ex As Exception

            End Try
        Catch
            Throw
        End Try
    End Sub

    Private Sub ViewActualBankBalanceToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ViewActualBankBalanceToolStripMenuItem.Click
        If gvMain.FocusedRowHandle >= 0 Then
            Dim acct As Account = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Account)
            ' Holding Ctrl skips every integration. The message is then built locally from
            ' acct.Balance plus a fixed amount and dated one day before today. Accounts that are
            ' not bank-linked get no message at all.
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                If acct.IsBankLink Then
                    ' Integration code 3 is checked before QUAVENO and ELMENIA, so an account that
                    ' matches more than one uses the first branch.
                    If CommonFunctions.BankIsAdvancedIntegration(acct.AccountID) = 3 Then
                        Dim sApiUrl As String
                        Dim sError As String = ""
                        Dim req As New LanbeDex.Models.GetBalanceAllRequest
                        req.BankAccountNumber = acct.BankAccountNumber
                        Dim sApiKey As String = ""
                        Dim sApiSecret As String = ""
                        ' Connection details are looked up from the account's bank. A non-empty
                        ' sError stops the action before any request is sent.
                        CommonFunctions.GetMOOInfo(acct.Bank.BankID, sApiUrl, sApiKey, sApiSecret, req.PmcCouponId, sError)
                        If sError <> "" Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                            Exit Sub
                        End If
                        Dim resp As LanbeDex.Models.BankAccount = New LanbeDex.MutualPay(sApiUrl, sApiKey, sApiSecret).GetBalance(req)
                        ' A failed response with an empty Message shows nothing.
                        If resp.Success Then
                            MsgBox("As of right now, the balance for this account (" & acct.BankAccountNumber & ") at DalviTec Bank is:" & vbCrLf & vbCrLf & Functions.FormatCurrency(resp.RealtimeBalance), MsgBoxStyle.Information, "Current Balance")
                        ElseIf resp.Message <> "" Then
                            MsgBox(resp.Message, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                        End If
                    ElseIf CommonFunctions.BankIsQUAVENO(acct.AccountID, False) Then
                        ' talbero is created once and reused for later clicks on this form. It uses
                        ' the credentials found for the first account it was built for.
                        If talbero Is Nothing Then
                            Dim sUrl As String = ""
                            Dim sKey As String = ""
                            Dim sSecret As String = ""
                            CommonFunctions.GetPPBIAPIInfo(1, acct.AccountID, sUrl, sKey, sSecret)
                            If sKey <> "" And sSecret <> "" Then
                                talbero = New QUAVENO.Integration(sUrl, sKey, sSecret)
                            End If
                        End If
                        If talbero Is Nothing Then
                            MsgBox("Bank integration credentials are not configured for this account.", MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                            Exit Sub
                        End If
                        Dim sError As String = ""
                        Dim dBalance As Decimal = 0
                        Dim dtAsOf As Date = Today
                        ' The live balance is tried first. If that fails, the stored balance is
                        ' read with its as-of date, which starts as Today. If both fail with no
                        ' error text, nothing is shown.
                        If talbero.GetLiveAccountBalance(acct.BankAccountNumber, dBalance, sError) Then
                            MsgBox("As of right now, the balance for this account (" & acct.BankAccountNumber & ") at Columbia Bank is:" & vbCrLf & vbCrLf & Functions.FormatCurrency(dBalance), MsgBoxStyle.Information, "Current Balance")
                        ElseIf talbero.GetAccountBalance(acct.BankAccountNumber, dBalance, dtAsOf, sError) Then
                            MsgBox("As of " & dtAsOf.ToShortDateString & ", the balance for this account (" & acct.BankAccountNumber & ") at Columbia Bank is:" & vbCrLf & vbCrLf & Functions.FormatCurrency(dBalance), MsgBoxStyle.Information, "Current Balance")
                        ElseIf sError <> "" Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                        End If
                    ElseIf CommonFunctions.BankIsELMENIA(acct.AccountID) Then
                        Dim sAuthKey As String = ""
                        Dim sApiUrl As String = ""
                        ' The client is built when absent, rebuilt when its
                        ' ManagementCompanyAuthKey is empty, and otherwise reused as is. An empty
                        ' key from the lookup leaves the existing client unchanged.
                        If elmenia Is Nothing Then
                            CommonFunctions.GetAABAPIInfo(1, acct.AccountID, sApiUrl, sAuthKey)
                            If sAuthKey <> "" Then
                                elmenia = New ZalnoTia.AllianceAPI(sApiUrl, sAuthKey, SharedObjects.Globals.gUsr.RefID)
                            End If
                        ElseIf elmenia.ManagementCompanyAuthKey = "" Then
                            CommonFunctions.GetAABAPIInfo(1, acct.AccountID, sApiUrl, sAuthKey)
                            If sAuthKey <> "" Then
                                elmenia = New ZalnoTia.AllianceAPI(sApiUrl, sAuthKey, SharedObjects.Globals.gUsr.RefID)
                            End If
                        End If
                        Dim sError As String = ""
                        Dim dBalance As Decimal
                        If elmenia Is Nothing Then
                            MsgBox("Bank integration credentials are not configured for this account.", MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                            Exit Sub
                        End If
                        ' CLng requires the bank account number to parse as a Long, and the
                        ' request always asks for a checking account.
                        If elmenia.GetCurrentBalance(CLng(acct.BankAccountNumber), ZalnoTia.AccountTypes.Checking, dBalance, sError) Then
                            MsgBox("As of right now, the balance for this account (" & acct.BankAccountNumber & ") at Western Alliance Bank (WAB) is:" & vbCrLf & vbCrLf & Functions.FormatCurrency(dBalance), MsgBoxStyle.Information, "Current Balance")
                        Else
                            MsgBox(sError, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                        End If
                    Else
                        ' This is reached only for bank-linked accounts that match none of the
                        ' three integrations.
                        MsgBox("This is not an account that is linked to bank integration.", MsgBoxStyle.Exclamation, "No Integration Available")
                    End If
                End If
            Else
                MsgBox("As of " & DateAdd(DateInterval.Day, -1, Today).ToShortDateString & ", the balance for this account (0123456789) at Columbia Bank is:" & vbCrLf & vbCrLf & Functions.FormatCurrency(CDbl(acct.Balance) + 1234.56), MsgBoxStyle.Information, "Current Balance")
            End If
        End If
    End Sub

End Class
