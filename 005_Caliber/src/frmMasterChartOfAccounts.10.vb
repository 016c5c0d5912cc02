' Lists and opens bank statements, and starts bank data loads, for the account focused in gvMain.
' When the View Bank Statement submenu opens, its items are rebuilt from one of three sources, and
' each item's Tag carries what its Click handler needs: GetQUAVENOStatement, GetELMENIAStatement
' or GetBankStatement reads the Tag back and fetches the statement. The form-level clients talbero
' and elmenia are created on first use from stored API info, and later calls reuse them. Every
' method wraps its body in MethodTimeLogger Enter, Fault and Log calls timed by a Stopwatch, and
' rethrows any exception after logging it.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTab.ViewInfo
Imports Common_Objects
Imports Common_Objects.CommonFunctions
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports CaliberData.CaliberTransactionTypes
Imports CaliberData.CaliberTransactionMethods
Imports CaliberData.CaliberTransactionCategories
Imports CaliberData.CaliberMandatoryDueFromTo
Imports CaliberData.CaliberReconcileStatus
Imports CaliberData.CaliberReconcileType
Imports ZalnoTia
Imports Newtonsoft.Json
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts
Imports CaliberPrinting
Imports System.Runtime.CompilerServices
Imports DevExpress.Utils.Menu

Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' The submenu is rebuilt every time it opens, from the account focused at that moment. Sources
	''' are checked in order: QUAVENO, then ELMENIA, then statements stored in BankStatements. Only the
	''' first match is listed.
	''' </summary>
	Private Sub ViewBankStatementToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewBankStatementToolStripMenuItem.DropDownOpening
        ' Enter records the call with its sender and event args. The Log call in Finally records
        ' the elapsed milliseconds on every exit path, including Exit Sub and a rethrown
        ' exception.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
            Dim strSQL As String = ""

            ' Clearing first means an unfocused or non-bank account leaves an empty submenu rather
            ' than the dates of the previously focused account.
            ViewBankStatementToolStripMenuItem.DropDownItems.Clear()
            ' A negative handle, such as no focused row or a DevExpress group row, skips all
            ' lookups and leaves the submenu empty.
            If Me.gvMain.FocusedRowHandle >= 0 Then
                ' The focused row's AccountID decides which integration applies and where its
                ' credentials come from. Its BankAccountNumber is what the statement list is
                ' requested for.
                Dim Act As Account = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)
                If Act.IsBankLink = True Then
                    ' The order of these checks matters: an account that matches QUAVENO is never
                    ' tested for ELMENIA or for stored BankStatements rows.
                    If BankIsQUAVENO(Act.AccountID, False) = True Then
                        Me.Cursor = Cursors.WaitCursor
                        Cursor.Show() 'shows the hourglass cursor

                        ' talbero is built only once per form. The client created with the
                        ' credentials of the first QUAVENO account opened is reused for every
                        ' later account, whichever account is focused then.
                        If talbero Is Nothing Then
                            Dim pk As String = "", wc As String = "", username As String = ""
                            GetPPBIAPIInfo(1, Act.AccountID, wc, username, pk)
                            ' Both username and pk must be non-empty. Otherwise talbero stays
                            ' Nothing, sL below becomes Nothing and the submenu ends up with no
                            ' items.
                            If username <> "" And pk <> "" Then
                                talbero = New QUAVENO.Integration(wc, username, pk)
                            End If
                        End If

                        Dim strError As String = ""
                        ' The If operator avoids calling the list method on a missing client.
                        ' strError then stays empty and no message is shown.
                        Dim sL As List(Of Common_Objects.QUAVENOStatementInfo) = If(talbero Is Nothing, Nothing, talbero.GetAvailableStatementList(Act.BankAccountNumber, strError))
                        For Each mi As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                            RemoveHandler mi.Click, AddressOf GetQUAVENOStatement
                        Next
                        ViewBankStatementToolStripMenuItem.DropDownItems.Clear()

                        If sL IsNot Nothing Then
							For Each si As Common_Objects.QUAVENOStatementInfo In sL
								Dim dte As Date = si.StatementDate
								' The statement type is lower-cased before the checks, so the
								' match ignores case, and "ics" is tested before "cdars". For
								' example, a statement dated 31 March with type "ICS" gets the
								' short date followed by " - ICS", while a type containing neither
								' word gets the bare date.
								Dim strTitle As String = dte.ToShortDateString & If(si.StatementType.ToLower.Contains("ics"), " - ICS", If(si.StatementType.ToLower.Contains("cdars"), " - CDARS", ""))
								Dim miProgram As New ToolStripMenuItem(strTitle)
								' The Tag holds the account number and the bare date, not the title,
								' which may carry a suffix. GetQUAVENOStatement reads element 1 back with CDate.
								miProgram.Tag = New Object() {Act.BankAccountNumber, dte}
								AddHandler miProgram.Click, AddressOf GetQUAVENOStatement
								ViewBankStatementToolStripMenuItem.DropDownItems.Add(miProgram)
							Next
                        End If

                        Me.Cursor = Cursors.Default
                        Cursor.Show()

                        ' Any items already added stay in the submenu. The error is shown after
                        ' the cursor is reset, so the message box does not appear under a wait
                        ' cursor.
                        If strError <> "" Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                        End If
                    ElseIf BankIsELMENIA(Act.AccountID) Then
                        Me.Cursor = Cursors.WaitCursor
                        Cursor.Show()

                        Dim GUID As String = ""
                        Dim URL As String = ""
                        ' The cached client is reused as long as it has a
                        ' ManagementCompanyAuthKey. It is rebuilt from the stored API info when it
                        ' is missing or its key is empty. A blank GUID leaves elmenia as it was.
                        If elmenia Is Nothing Then
                            ' GUID is checked after this call. If it is still blank, elmenia stays
                            ' Nothing and the date request below is skipped.
                            CommonFunctions.GetAABAPIInfo(1, Act.AccountID, URL, GUID)
                            If GUID <> "" Then
                                elmenia = New ZalnoTia.AllianceAPI(URL, GUID, SharedObjects.Globals.gUsr.RefID)
                            End If
                        ElseIf elmenia.ManagementCompanyAuthKey = "" Then
                            CommonFunctions.GetAABAPIInfo(1, Act.AccountID, URL, GUID)
                            If GUID <> "" Then
                                elmenia = New ZalnoTia.AllianceAPI(URL, GUID, SharedObjects.Globals.gUsr.RefID)
                            End If
                        End If

                        Dim ErrorText As String = ""
                        Dim dtList As New List(Of String)
                        ' The existing items are replaced only when the date request succeeds. On
                        ' failure the list is left as it was and the error is shown.
                        If elmenia IsNot Nothing AndAlso elmenia.GetStatementDates(AccountTypes.BankAccount, Act.BankAccountNumber, dtList, ErrorText) = True Then
                            For Each mi As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                                RemoveHandler mi.Click, AddressOf GetELMENIAStatement
                            Next
                            ViewBankStatementToolStripMenuItem.DropDownItems.Clear()

                            If dtList IsNot Nothing Then
                                ' The dates come back as strings, and the sort order is whatever
                                ' StatementDateSorter defines. Items are added in that order.
                                Dim StSorter As New StatementDateSorter
                                dtList.Sort(StSorter)
                                For Each dt As String In dtList
                                    ' Strings that IsDate rejects are skipped without notice, so
                                    ' the submenu can hold fewer items than dtList.
                                    If IsDate(dt) Then
                                        ' The conversion uses the current culture, the same one
                                        ' IsDate just checked against, so this cast does not fail
                                        ' for strings that passed.
                                        Dim dte As Date = CType(dt, Date)

                                        Dim strTitle As String = dte.ToShortDateString()
                                        Dim miProgram As New ToolStripMenuItem(strTitle)
                                        ' As for the QUAVENO items, this Tag holds a parsed Date, not the menu
                                        ' title.
                                        miProgram.Tag = New Object() {Act.BankAccountNumber, dte}
                                        AddHandler miProgram.Click, AddressOf GetELMENIAStatement
                                        ViewBankStatementToolStripMenuItem.DropDownItems.Add(miProgram)
                                    End If
                                Next
                            End If

                        End If

                        Me.Cursor = Cursors.Default
                        Cursor.Show()

                        If ErrorText <> "" Then
                            MsgBox(ErrorText, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                        End If
                    ElseIf CommonFunctions.HasBankStatements(Act.AccountID) = True Then
                        Me.Cursor = Cursors.WaitCursor 'shows the hourglass cursor
                        Cursor.Show()

                        Dim strError As String = ""
                        Dim ds As New DataSet
                        For Each mi As ToolStripMenuItem In ViewBankStatementToolStripMenuItem.DropDownItems
                            RemoveHandler mi.Click, AddressOf GetBankStatement
                        Next
                        ViewBankStatementToolStripMenuItem.DropDownItems.Clear()
                        ' The rows are returned newest first, so the latest statement date is the
                        ' top item.
                        strSQL = "SELECT ID, StatementDate FROM BankStatements WHERE AccountID = " & iNull(Act.AccountID, 1, True) & " ORDER BY StatementDate DESC"
                        ' The rows land in table "BS" of ds. When SelectFill fails, no items are
                        ' added and strError is shown below.
                        If Globals.DT.SelectFill(strSQL, "BS", ds, strError) = True Then
                            For Each dr As DataRow In ds.Tables("BS").Rows
                                Dim dte As Date = dNull(dr("StatementDate"), 0, True)
                                Dim miProgram As New ToolStripMenuItem(dte.ToShortDateString())
                                ' Unlike the two API sources, the Tag here is the whole DataRow.
                                ' GetBankStatement reads ID from it in the normal path and
                                ' StatementDate from it in the Ctrl path.
                                miProgram.Tag = dr
                                AddHandler miProgram.Click, AddressOf GetBankStatement
                                ViewBankStatementToolStripMenuItem.DropDownItems.Add(miProgram)
                            Next
                        End If

                        Me.Cursor = Cursors.Default
                        Cursor.Show()

                        If strError <> "" Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                        End If
                    Else
                        ' This is reached only for a bank-linked account that matches none of the
                        ' three sources. Exit Sub still runs the Finally logging.
                        MsgBox("This is not an account that is linked to Columbia Bank's DataVault integration.", MsgBoxStyle.Exclamation, "No Integration Available")
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            ' A bare Throw rethrows the original exception with its stack trace once Fault has
            ' logged it.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

	''' <summary>
	''' Menu item handler for a QUAVENO statement. Holding Ctrl opens a local demo PDF instead of
	''' contacting the bank.
	''' </summary>
	Private Sub GetQUAVENOStatement(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
            ' The sender must be a menu item because its Tag holds the account number and date
            ' built in ViewBankStatementToolStripMenuItem_DropDownOpening.
            If TypeOf sender Is ToolStripMenuItem Then
                If Me.gvMain.FocusedRowHandle >= 0 Then
                    ' The focused account is read again at click time. It decides only the
                    ' integration check and the credentials. The account number and date sent to
                    ' the bank come from the Tag.
                    Dim Act As Account = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)
                    ' The Ctrl state is read at the moment of the click, not when the submenu was
                    ' built.
                    If My.Computer.Keyboard.CtrlKeyDown = False Then
                        ' If the focused account is not bank-linked, the click does nothing and
                        ' shows no message.
                        If Act.IsBankLink = True Then
                            If BankIsQUAVENO(Act.AccountID, False) = True Then
                                ' The Tag layout is {account number, Date}. CDate on element 1
                                ' gets back the exact date that was stored, not a reparsed title.
                                Dim Data() As Object = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                                Dim AcctNum As String = CStr(Data(0))
                                Dim StDate As Date = CDate(Data(1))

                                ' This is the same lazy creation as when the submenu opens, so
                                ' normally the client built there is reused here.
                                If talbero Is Nothing Then
                                    Dim pk As String = "", wc As String = "", username As String = ""
                                    GetPPBIAPIInfo(1, Act.AccountID, wc, username, pk)
                                    If username <> "" And pk <> "" Then
                                        talbero = New QUAVENO.Integration(wc, username, pk)
                                    End If
                                End If

                                Dim strError As String = ""
                                ' On False, strError is shown and the method ends. On True, this
                                ' method itself shows and opens nothing.
                                If talbero.GetStatement(AcctNum, StDate, strError) = False Then
                                    MsgBox(strError, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                                    Exit Sub
                                End If
                            Else
                                MsgBox("This is not an account that is linked to Columbia Bank's DataVault integration.", MsgBoxStyle.Exclamation, "No Integration Available")
                                Exit Sub
                            End If
                        End If
                    Else
                        ' The demo branch skips the IsBankLink and integration checks and uses
                        ' only the Tag's date.
                        Dim Data() As Object = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                        Dim AcctNum As String = CStr(Data(0))
                        Dim StDate As Date = CDate(Data(1))
                        ' Month and day are joined without padding or separators. For example, 5
                        ' March 2024 gives "Statement_352024.pdf". When no such file exists under
                        ' Demo, nothing happens.
                        Dim strPath As String = Application.StartupPath & "\Demo\" & "Statement_" & StDate.Month & StDate.Day & StDate.Year & ".pdf"
                        If File.Exists(strPath) Then
                            System.Diagnostics.Process.Start(strPath)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

	''' <summary>
	''' Menu item handler for an ELMENIA statement. It follows the same Ctrl and demo-file rule as
	''' GetQUAVENOStatement.
	''' </summary>
	Private Sub GetELMENIAStatement(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
            If TypeOf sender Is ToolStripMenuItem Then
                If Me.gvMain.FocusedRowHandle >= 0 Then
                    Dim Act As Account = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)
                    If My.Computer.Keyboard.CtrlKeyDown = False Then
                        If Act.IsBankLink = True Then
                            If Common_Objects.CommonFunctions.BankIsELMENIA(Act.AccountID) = True Then
                                ' This reads the same {account number, Date} Tag layout that the
                                ' ELMENIA items were given when the submenu was built.
                                Dim Data() As Object = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                                Dim AcctNum As String = CStr(Data(0))
                                Dim StDate As Date = CDate(Data(1))

                                ' Here only a missing client is rebuilt. An existing client with
                                ' an empty ManagementCompanyAuthKey is used as it is, unlike in
                                ' the submenu builder.
                                If elmenia Is Nothing Then
                                    Dim GUID As String = "", URL As String = ""
                                    CommonFunctions.GetAABAPIInfo(1, Act.AccountID, URL, GUID)
                                    If GUID <> "" Then
                                        elmenia = New ZalnoTia.AllianceAPI(URL, GUID, SharedObjects.Globals.gUsr.RefID)
                                    End If
                                End If

                                Dim strError As String = ""
                                Dim pdfFile As String = ""
                                ' CLng requires a numeric account number. A non-numeric one raises
                                ' an exception, which the Catch block logs and rethrows.
                                If elmenia.ViewBankStatement(CLng(AcctNum), StDate, pdfFile, strError) = True Then
                                    ' Success with an empty pdfFile means the request worked but
                                    ' no statement exists for that date. That case gets its own
                                    ' message, separate from the error message.
                                    If pdfFile <> "" Then
                                        System.Diagnostics.Process.Start(pdfFile)
                                    Else
                                        MsgBox("A bank statement for this the selected date (" & StDate & ") could not be found.", MsgBoxStyle.Exclamation, "No Bank Statement Available")
                                    End If
                                Else
                                    MsgBox(strError, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                                    Exit Sub
                                End If
                            Else
                                MsgBox("This is not an account that is linked to Columbia Bank's DataVault integration.", MsgBoxStyle.Exclamation, "No Integration Available")
                                Exit Sub
                            End If
                        End If
                    Else
                        Dim Data() As Object = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                        Dim AcctNum As String = CStr(Data(0))
                        Dim StDate As Date = CDate(Data(1))
                        ' The demo file name follows the same unpadded month-day-year pattern as
                        ' in GetQUAVENOStatement.
                        Dim strPath As String = Application.StartupPath & "\Demo\" & "Statement_" & StDate.Month & StDate.Day & StDate.Year & ".pdf"
                        If File.Exists(strPath) Then
                            System.Diagnostics.Process.Start(strPath)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

	''' <summary>
	''' Opens a statement stored in BankStatements. The clicked item's DataRow Tag gives the row ID,
	''' and the row's StatementBLOB bytes are written to a temporary PDF under the user settings
	''' folder before being opened.
	''' </summary>
	Private Sub GetBankStatement(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
            If TypeOf sender Is ToolStripMenuItem Then
                If Me.gvMain.FocusedRowHandle >= 0 Then
                    Dim Act As Account = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)
                    If My.Computer.Keyboard.CtrlKeyDown = False Then
                        If Act.IsBankLink = True Then
                            ' HasBankStatements is checked again at click time, so the focused
                            ' account must still have stored statements.
                            If CommonFunctions.HasBankStatements(Act.AccountID) = True Then
                                ' The ID comes from the DataRow put in the Tag when the submenu
                                ' was built, not from the focused account.
                                Dim iID As Integer = iNull(CType(CType(sender, ToolStripMenuItem).Tag, DataRow)("ID"), 0, True)
                                Dim strError As String = ""

                                Dim bytFile() As Byte = Nothing
                                ' The temporary name is generated with a .pdf extension before the
                                ' download, so the shell opens the written file as a PDF.
                                Dim strTempFileName As String = GetTempFileName(".pdf")
                                ' DownloadObject reads the StatementBLOB column of the
                                ' BankStatements row whose ID matches. If it returns False,
                                ' nothing is written or opened.
                                If Globals.DT.DownloadObject(bytFile, "BankStatements", "ID", "StatementBLOB", iID, strError) = True Then
                                    ' An empty blob opens nothing and shows no message.
                                    If bytFile.Length > 0 Then
                                        ' The file goes into the temp folder under
                                        ' gUserSettingsPath. FileMode.Create overwrites any
                                        ' existing file of the same name.
                                        Dim fs As New FileStream(Globals.gUserSettingsPath & "\temp\" & strTempFileName, FileMode.Create)
                                        fs.Write(bytFile, 0, bytFile.Length)
                                        fs.Flush()
                                        fs.Dispose()
                                        fs.Close()

                                        ' Process.Start on a file path opens it with the program
                                        ' registered for its extension.
                                        System.Diagnostics.Process.Start(Globals.gUserSettingsPath & "\temp\" & strTempFileName)
                                    End If
                                End If
                            Else
                                MsgBox("This account does not have any bank statements.", MsgBoxStyle.Exclamation, "No Bank Statements Available")
                                Exit Sub
                            End If
                        End If
                    Else
                        ' The Ctrl path takes StatementDate from the tagged row and looks for the
                        ' matching demo file, skipping the download.
                        Dim dr As DataRow = CType(CType(sender, ToolStripMenuItem).Tag, DataRow)
                        Dim StDate As Date = dNull(dr("StatementDate"), 0, True)
                        Dim strPath As String = Application.StartupPath & "\Demo\" & "Statement_" & StDate.Month & StDate.Day & StDate.Year & ".pdf"
                        If File.Exists(strPath) Then
                            System.Diagnostics.Process.Start(strPath)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

	''' <summary>
	''' Loads DataVault transactions for the focused account over a date range picked in a dialog.
	''' The result count or the error text is reported in a message box.
	''' </summary>
	Private Sub LoadDataVaultTransactionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
            If Me.gvMain.FocusedRowHandle >= 0 Then
                Dim Act As Account = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)

                ' Using disposes the dialog after it closes. Any result other than OK loads
                ' nothing.
                Using frm As New frmQUAVENOLoadTransactions
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim FromDate As Date = frm.FromDate
                    Dim ToDate As Date = frm.ToDate
                    ' AccountID and BankAccountNumber are taken from the account focused when the
                    ' menu was clicked. AutoReconciliation receives both.
                    Dim AcctID As Integer = Act.AccountID
                    Dim BankAcctNum As String = Act.BankAccountNumber

                    ' The reconciliation object is built with the current global user.
                    Dim ar As New BelteLin.AutoReconciliation(SharedObjects.Globals.gUsr)
                    Dim strError As String = ""
                    Dim iTRansactionsLoaded As Integer = 0
                    ' On True, iTRansactionsLoaded holds the number loaded. The message uses the
                    ' singular only for exactly 1, so 0 gives "0 DataVault transactions".
                    If ar.GetDataVaultAutoRecDataForAccountID(Globals.DT, AcctID, BankAcctNum, FromDate, ToDate, iTRansactionsLoaded, strError) = True Then
                        MsgBox(iTRansactionsLoaded & " DataVault transaction" & IIf(iTRansactionsLoaded = 1, "", "s") & " have been loaded for this account for the specified date range.", MsgBoxStyle.Information, "DataVault Loading Complete")

                    Else
                        ' strError is the text AutoReconciliation returned. It is appended to a
                        ' fixed explanation rather than shown alone.
                        MsgBox("An error occurred while downloading and processing DataVault transactions.  The error was:  " & strError, MsgBoxStyle.Exclamation, "DataVault Loading Failed")
                    End If
                End If
                End Using
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

	Private Sub ViewPendingTransactionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewPendingTransactionsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
            If Me.gvMain.FocusedRowHandle >= 0 Then
                Dim Act As Account = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)
                ' The pending-transactions dialog is given only the focused AccountID. Using
                ' disposes it once its modal ShowDialog returns. Without a focused row, no dialog
                ' opens.
                Using frm As New frmPendingBankTransactions(Act.AccountID)
                frm.ShowDialog()
                End Using
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

	''' <summary>
	''' This handler does no work of its own beyond the timing and logging that wraps every method
	''' in this class.
	''' </summary>
	Private Sub gvSearch_LayoutUpgrade(ByVal sender As Object, ByVal e As DevExpress.Utils.LayoutUpgradeEventArgs) Handles gvSearch.LayoutUpgrade
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        Try
            sw.Start()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    <Serializable()>
    Partial Private Class COAToolboxSettings

    End Class
End Class
