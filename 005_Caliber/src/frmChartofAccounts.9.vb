' Fills the chart of accounts form's "View Bank Statement" submenu for the selected bank-linked
' account and handles clicks on the QUAVENO statement items. The dropdown handler works out which
' integration owns the account and builds one menu item per available statement. Each item's Tag
' holds what the matching click handler needs to fetch that statement. The QUAVENO and ELMENIA
' clients are kept in form fields, so they are reused by later openings and by the QUAVENO click
' handler. Each handler logs entry, faults and elapsed time through the same timing logger.
Imports ZalnoTia
Imports Caliber.BankingIntegration
Imports Caliber.BankingIntegration.Enums
Imports Caliber.Base.Models
Imports Common_Objects
Imports Common_Objects.SharedModels
Imports CommonClasses.Enums
Imports CommonObjects.Commands
Imports DevExpress.XtraLayout
Imports Microsoft.Web.WebView2.WinForms
Imports QUAVENO
Imports System.Text.RegularExpressions

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Rebuilds the statement submenu every time it opens. The integrations are checked in a fixed
    ''' order: QUAVENO, ELMENIA, Union, integration partner, then stored statements. The first match
    ''' supplies the items, so an account that matches several checks only ever shows the first
    ''' one's list.
    ''' </summary>
    Private Sub ViewBankStatementToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ViewBankStatementToolStripMenuItem.DropDownOpening
        ' Logs entry with the sender and event args. The matching elapsed-time entry is written in
        ' the Finally block, which also runs after each Exit Try below.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim stpw As New System.Diagnostics.Stopwatch
        stpw.Start()
        Try
            Dim strSQL As String = ""

            ' Clearing first means any exit below leaves the submenu empty, not showing another
            ' account's statements.
            ViewBankStatementToolStripMenuItem.DropDownItems.Clear()

            If gvCOA.SelectedRowsCount = 0 Then
                Exit Try
            End If

            ' Only the first selected row is used. Its "Tag" column carries the Account object
            ' bound to that grid row.
            Dim BA As Account = CType(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Account)

            ' Accounts without a bank link get an empty submenu and no message.
            If BA.IsBankLink = False Then
                Exit Try
            End If

            ' The wait cursor stays up while the bank calls below run on the UI thread. It is
            ' reset at the end, before the fallback message box, and in the outer Catch.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Cursor.Show()

            If BankIsQUAVENO(BA.AccountID, False) Then

                ' The QUAVENO client is kept in a field and reused on later openings. It is only
                ' created when both the key and the code came back non-empty.
                If talbero Is Nothing Then
                    Dim host As String = ""
                    Dim key As String = ""
                    Dim code As String = ""
                    ' The host, key and code are ByRef outputs. If either the key or the code
                    ' comes back empty, no client is built, statementList stays Nothing and no
                    ' items are added.
                    Call GetPPBIAPIInfo(1, BA.AccountID, host, key, code)

                    If key <> "" And code <> "" Then
                        talbero = New QUAVENO.Integration(host, key, code)
                    End If
                End If


                Dim username As String = ""
                ' The username is passed in empty. Only the returned list is used here.
                Dim statementList As List(Of QUAVENOStatementInfo) = If(talbero Is Nothing, Nothing, talbero.GetAvailableStatementList(BA.BankAccountNumber, username))

                For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                    RemoveHandler mnu.Click, AddressOf GetQUAVENOStatement
                Next

                ViewBankStatementToolStripMenuItem.DropDownItems.Clear()
                If Not statementList Is Nothing Then
                    For Each statement In statementList
                        ' For example, a statement whose type contains "CDARS" in any letter case
                        ' is shown as its short date followed by " - CDARS". "ics" is checked
                        ' first, so a type containing both gets " - ICS".
                        Dim dte As Date = statement.StatementDate
                        Dim StatementDisplayText = dte.ToShortDateString & If(statement.StatementType.ToLower.Contains("ics"), " - ICS",
                                            If(statement.StatementType.ToLower.Contains("cdars"), " - CDARS", ""))
                        Dim itm As New ToolStripMenuItem(StatementDisplayText)
                        ' The second Tag element is the bare date, not the display text, which
                        ' may include the suffix.
                        itm.Tag = {BA.BankAccountNumber, dte}
                        AddHandler itm.Click, AddressOf GetQUAVENOStatement
                        ViewBankStatementToolStripMenuItem.DropDownItems.Add(itm)
                    Next
                End If

            ElseIf BankIsELMENIA(BA.AccountID) Then

                Dim Host As String = ""
                Dim AuthKey As String = ""

                ' The ELMENIA client is reused across openings. It is rebuilt when it has no
                ' management company auth key yet.
                If elmenia Is Nothing Then
                    ' The host and auth key come back through ByRef arguments. The current user's
                    ' RefID is passed to the client on construction.
                    Call GetAABAPIInfo(1, BA.AccountID, Host, AuthKey)
                    If AuthKey <> "" Then
                        elmenia = New ZalnoTia.AllianceAPI(Host, AuthKey, SharedObjects.Globals.gUsr.RefID)
                    End If
                ElseIf elmenia.ManagementCompanyAuthKey = "" Then
                    Call GetAABAPIInfo(1, BA.AccountID, Host, AuthKey)
                    If AuthKey <> "" Then
                        elmenia = New ZalnoTia.AllianceAPI(Host, AuthKey, SharedObjects.Globals.gUsr.RefID)
                    End If
                End If

                Dim errMsg As String = ""
                Dim statementList As New List(Of String)
                ' GetStatementDates reports success as its return value and fills statementList by
                ' reference. On failure the submenu stays empty and errMsg is not shown.
                If elmenia IsNot Nothing AndAlso elmenia.GetStatementDates(AccountTypes.BankAccount, BA.BankAccountNumber, statementList, errMsg) Then

                    For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                        RemoveHandler mnu.Click, AddressOf GetELMENIAStatement
                    Next

                    ViewBankStatementToolStripMenuItem.DropDownItems.Clear()
                    If Not statementList Is Nothing Then
                        Dim StmtDtSrtr As New StatementDateSorter
                        ' The list is ordered by StatementDateSorter before the items are built,
                        ' so the menu follows that order.
                        statementList.Sort(StmtDtSrtr)

                        For Each statement In statementList
                            ' Entries that do not parse as dates are skipped, not shown as items.
                            If IsDate(statement) Then
                                Dim statementDate As Date = CType(statement, Date)
                                Dim itm As New ToolStripMenuItem(statementDate.ToShortDateString)
                                itm.Tag = {BA.BankAccountNumber, statementDate}
                                AddHandler itm.Click, AddressOf GetELMENIAStatement
                                ViewBankStatementToolStripMenuItem.DropDownItems.Add(itm)
                            End If
                        Next
                    End If
                End If

            ElseIf BankIsUnion(BA.AccountID) Then

                Dim Statements As New ArrayList
                Dim StatementStrings As New List(Of String)
                Dim cdt As Date
                ' The first of the current month minus one day is the last day of the previous
                ' month. That is the first item shown.
                cdt = DateSerial(Date.Today.Year, Date.Today.Month, 1)
                cdt = cdt.AddDays(-1)

                For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                    RemoveHandler mnu.Click, AddressOf GetUBStatement
                Next

                ' Adds three month-end items, newest first. Opened in March, the items are the
                ' ends of February, January and December. Going back a month, taking day 1, then
                ' adding a month and subtracting a day gives the true month end. Calling
                ' AddMonths(-1) alone would carry February's 28 into January instead of 31.
                For i As Integer = 0 To 2
                    Dim mnuItm As New ToolStripMenuItem(cdt.ToShortDateString)
                    mnuItm.Tag = {BA.BankAccountNumber, cdt}
                    AddHandler mnuItm.Click, AddressOf GetUBStatement
                    ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)

                    cdt = cdt.AddMonths(-1)
                    cdt = DateSerial(cdt.Year, cdt.Month, 1)
                    cdt = cdt.AddMonths(1)
                    cdt = cdt.AddDays(-1)
                Next

                Dim oMnu As New ToolStripMenuItem("Other")
                ' "Other" carries Nothing in place of a date, so the click handler can tell it
                ' apart from the fixed month-end items.
                oMnu.Tag = {BA.BankAccountNumber, Nothing}
                AddHandler oMnu.Click, AddressOf GetUBStatement
                ViewBankStatementToolStripMenuItem.DropDownItems.Add(oMnu)
            ElseIf IsBankIntegrationPartner(BA.AccountID) Then
                Dim StatementDates As New List(Of DateTime)
                ' The account is reloaded here to get its Bank, ClientID and bank account number.
                ' Without a Bank record no items are added.
                Dim acct = GetAccount(BA.AccountID, DT)
                If acct IsNot Nothing AndAlso Not acct.Bank Is Nothing Then
                    Dim Lockbox As String = GetLockbox(acct.ClientID, acct.Bank.BankID)
                    Dim partner = GetBankIntegrationPartner(acct.Bank.BankID)
                    If acct.Bank.IsBankIntegrationV1() Then
                        Try
                            ' V1 banks get their client from the factory using the integration
                            ' partner record.
                            Dim bank As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(partner)

                            For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                                RemoveHandler mnu.Click, AddressOf GetIntegratedBankStatement
                            Next

                            ViewBankStatementToolStripMenuItem.DropDownItems.Clear()

                            ' Asks for statement dates over the year ending today. They are listed
                            ' newest first whatever order the bank returns them in.
                            StatementDates = bank.GetBankStatementDates(partner.CustomerId, Lockbox, acct.BankAccountNumber, Date.Today.AddYears(-1), Date.Today)

                            For Each d In StatementDates.OrderByDescending(Function(sd) sd)
                                Dim mnuItm As New ToolStripMenuItem(d.ToShortDateString)
                                mnuItm.Tag = {acct.BankAccountNumber, d}
                                AddHandler mnuItm.Click, AddressOf GetIntegratedBankStatement
                                ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                            Next
                        Catch ax As ArgumentNullException
                            Dim mnuItm As New ToolStripMenuItem("None Available")
                            ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                        Catch ax As ArgumentException
                            Dim mnuItm As New ToolStripMenuItem("None Available")
                            ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                        Catch ex As Exception
                            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Getting Bank Statements", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    ElseIf acct.Bank.IsBankIntegrationV2() Then
                        Try
                            For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                                RemoveHandler mnu.Click, AddressOf GetIntegratedBankStatementV2
                            Next
                            ViewBankStatementToolStripMenuItem.DropDownItems.Clear()

                            ' The V2 items are chosen by the bank's integration partner ID. 9 gets
                            ' one fixed item, 13 gets month-end dates like the Union branch, and
                            ' every other partner gets a list of statements.
                            If BA.Bank.IntegrationPartnerID = 9 Then
                                Dim displayText As String = "Previous month"
                                Dim mnuItm As New ToolStripMenuItem(displayText)
                                ' The Tag's second element is the text "Previous month", not a
                                ' date, and the V2 click handler receives it that way.
                                mnuItm.Tag = {acct.BankAccountNumber, displayText.Trim()} 'tags on the sub menu item
                                AddHandler mnuItm.Click, AddressOf GetIntegratedBankStatementV2
                                ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                            ElseIf BA.Bank.IntegrationPartnerID = 13 Then
                                Dim cdt As Date
                                cdt = DateSerial(Date.Today.Year, Date.Today.Month, 1)
                                cdt = cdt.AddDays(-1)

                                For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                                    RemoveHandler mnu.Click, AddressOf GetUBStatement
                                Next

                                ' Same month-end walk as the Union branch: three month ends,
                                ' newest first, followed by an "Other" item whose date is Nothing.
                                ' These items are wired to the V2 handler.
                                For i As Integer = 0 To 2
                                    Dim mnuItm As New ToolStripMenuItem(cdt.ToShortDateString)
                                    mnuItm.Tag = {BA.BankAccountNumber, cdt}
                                    AddHandler mnuItm.Click, AddressOf GetIntegratedBankStatementV2
                                    ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)

                                    cdt = cdt.AddMonths(-1)
                                    cdt = DateSerial(cdt.Year, cdt.Month, 1)
                                    cdt = cdt.AddMonths(1)
                                    cdt = cdt.AddDays(-1)
                                Next

                                Dim oMnu As New ToolStripMenuItem("Other")
                                oMnu.Tag = {BA.BankAccountNumber, Nothing}
                                AddHandler oMnu.Click, AddressOf GetIntegratedBankStatementV2
                                ViewBankStatementToolStripMenuItem.DropDownItems.Add(oMnu)
                            Else
                                ' Prefetched statements are used when there are any. The provider
                                ' is only called when that lookup returns Nothing or an empty
                                ' list.
                                Dim statements = GetPrefetchedStatement(BA.AccountID)
                                Dim customerName = GetClientNameFromClientID(acct.ClientID, DT)
                                Dim mc = GetMgmtCoSetting(DT)
                                If statements Is Nothing OrElse statements.Count = 0 Then
                                    If partner.IntegrationPartnerID <> 13 Then
                                        Dim Provider = GetBankAccountProvider(acct.Bank.BankID, DT, False)
                                        Dim BankStatementRequest As New Caliber.BankingIntegration.Models.BankStatementRequest With {
                                            .BankAccountNumber = acct.BankAccountNumber,
                                            .ManagementCode = acct.Bank.MgmtCoID,
                                            .RoutingNumber = acct.Bank.CheckRoutingNumber,
                                            .ClientId = partner.ClientId,
                                            .ClientSecret = partner.ClientSecret,
                                            .ManagementCompanyName = mc.Name,
                                            .CustomerId = acct.ClientID,
                                            .CustomerName = customerName
                                        }
                                        ' Task.Run puts the provider call on the thread pool and
                                        ' .Result blocks the UI until it finishes. A failure there
                                        ' arrives wrapped in an AggregateException, so it reaches
                                        ' the generic catch and its message box, not "None
                                        ' Available".
                                        statements = Threading.Tasks.Task.Run(Function() Provider.GetBankStatements(BankStatementRequest)).Result
                                    End If
                                End If

                                For Each statement In statements
                                    ' Statements without a date are labelled by file name.
                                    Dim statementDisplayText As String = If(statement.StatementDate Is Nothing, statement.FileName, statement.StatementDate.Value.ToShortDateString())
                                    If partner.IntegrationPartnerID = 16 AndAlso Not String.IsNullOrEmpty(statement.Type) AndAlso Not statement.StatementDate Is Nothing Then
                                        ' For partner 16, a dated statement with a type gets the
                                        ' type appended. The regex puts a space at each
                                        ' lower-to-upper case boundary, so a type such as
                                        ' "MonthlyStatement" is shown as "Monthly Statement".
                                        statementDisplayText = $"{statement.StatementDate.Value.ToShortDateString()} - {Regex.Replace(statement.Type, "([a-z])([A-Z])", "$1 $2")}"
                                    End If
                                    Dim mnuItm As New ToolStripMenuItem(statementDisplayText)
                                    ' This Tag has three elements: the account number, the
                                    ' statement ID and the type. The other V2 items carry only
                                    ' two.
                                    mnuItm.Tag = {acct.BankAccountNumber, statement.BankStatementId, statement.Type}
                                    AddHandler mnuItm.Click, AddressOf GetIntegratedBankStatementV2
                                    ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                                Next
                            End If
                        Catch ax As ArgumentNullException
                            Dim mnuItm As New ToolStripMenuItem("None Available")
                            ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                        Catch ax As ArgumentException
                            Dim mnuItm As New ToolStripMenuItem("None Available")
                            ViewBankStatementToolStripMenuItem.DropDownItems.Add(mnuItm)
                        Catch ex As Exception
                            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Getting Bank Statements", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            ElseIf HasBankStatements(BA.AccountID) Then
                'anti-pattern because the idea for the string and the data set
                ' were interconnected in a function
                Dim strFunction As String = ""
                Dim ds As New DataSet

                For Each mnu As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                    RemoveHandler mnu.Click, AddressOf GetBankStatement
                Next

                ViewBankStatementToolStripMenuItem.DropDownItems.Clear()

                ' The newest statements come first because of the ORDER BY.
                strSQL = "SELECT ID, StatementDate FROM BankStatements WHERE AccountID = " _
                   & AlmeVo.xNullFunctions.iNull(BA.AccountID, 1, True) & " ORDER BY StatementDate DESC"

                ' SelectFill reports success as its return value. On failure no items are added
                ' and no message is shown.
                If DT.SelectFill(strSQL, "BS", ds, strFunction) Then
                    For Each dr As DataRow In ds.Tables("BS").Rows
                        Dim dte As Date = CDate(AlmeVo.xNullFunctions.dNull(dr("StatementDate"), 0, True))
                        Dim itm As New ToolStripMenuItem(dte.ToShortDateString)
                        ' The whole DataRow is the Tag here, so GetBankStatement reads the ID and
                        ' date from it, not from an array.
                        itm.Tag = dr
                        AddHandler itm.Click, AddressOf GetBankStatement
                        ViewBankStatementToolStripMenuItem.DropDownItems.Add(itm)
                    Next
                End If
            Else
                ' The cursor is reset before the message box so the wait cursor is not shown while
                ' the message is modal.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                System.Windows.Forms.Cursor.Show()
                MsgBox("This is not an account that is linked to Columbia Bank's DataVault integration.", MsgBoxStyle.Exclamation, "No Integration Available")
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default
            System.Windows.Forms.Cursor.Show()
        Catch ex As Exception
            ' Restores the cursor, then logs the fault and rethrows. The exception still reaches
            ' the caller, and the Finally block still logs the timing.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for QUAVENO items. With Ctrl held it opens a local demo PDF instead of calling
    ''' the bank.
    ''' </summary>
    Private Sub GetQUAVENOStatement(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim stpw As New System.Diagnostics.Stopwatch
        stpw.Start()
        Try
            ' The Tag is cast to an Object array below, so only menu items are accepted as the
            ' sender.
            If Not TypeOf sender Is ToolStripMenuItem Then Exit Try
            If gvCOA.SelectedRowsCount = 0 Then Exit Try

            Dim BA As Account = CType(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Account)

            ' Without Ctrl, the bank-link and QUAVENO checks are repeated against the row selected at
            ' click time, which may differ from the row used to build the menu.
            If My.Computer.Keyboard.CtrlKeyDown = False Then

                If BA.IsBankLink = False Then Exit Try

                If BankIsQUAVENO(BA.AccountID, False) Then
                    ' Element 0 is the account number and element 1 the bare statement date,
                    ' matching the Tag set when the QUAVENO items were built.
                    Dim BankAccountNumber As String = CStr(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())(0))
                    Dim StatementDate As Date = CDate(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())(1))

                    ' Builds the client lazily if the dropdown never created one, using the same
                    ' host, key and code lookup as the dropdown handler.
                    If talbero Is Nothing Then
                        Dim host As String = ""
                        Dim key As String = ""
                        Dim code As String = ""
                        Call GetPPBIAPIInfo(1, BA.AccountID, host, key, code)

                        If key <> "" And code <> "" Then
                            talbero = New QUAVENO.Integration(host, key, code)
                        End If
                    End If
                    Dim errMessage As String = ""
                    ' GetStatement reports failure through its return value and a ByRef message.
                    ' That message is shown, and Exit Sub leaves the handler; the Finally logging
                    ' still runs.
                    If Not talbero.GetStatement(BankAccountNumber, StatementDate, errMessage) Then
                        MsgBox(errMessage, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                        Exit Sub
                    End If

                Else

                    MsgBox("This is not an account that is linked to Columbia Bank's DataVault integration.", MsgBoxStyle.Exclamation, "No Integration Available")
                    Exit Try

                End If

            Else
                ' The Ctrl path reads the same Tag layout but makes no bank call and repeats no
                ' bank-link check.
                Dim intBank As String = CStr(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())(0))
                Dim dte As Date = CDate(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())(1))

                ' The file name uses the month, day and year with no padding or separators. For
                ' example, the 5th of March gives "Statement_35" followed by the year, then
                ' ".pdf", under the Demo folder beside the executable.
                Dim Statement As String = Application.StartupPath & "\Demo\Statement_" & dte.Month & dte.Day & dte.Year & ".pdf"
                ' If no demo file matches, the click does nothing and shows no message.
                If System.IO.File.Exists(Statement) Then
                    System.Diagnostics.Process.Start(Statement)
                End If
            End If
        Catch ex As Exception
            ' Faults are logged and rethrown. The Finally block records the elapsed time either
            ' way.
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
End Class
