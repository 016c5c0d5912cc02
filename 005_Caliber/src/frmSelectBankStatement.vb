' Shows one account's available bank statements in a drop-down and hands the user's choice back to
' the caller. The constructor only records the account. The Load handler fills the list from a
' single source. The Select button checks the choice and closes the dialog with OK. After that,
' callers read the selected date, statement ID and bank account number. Items come in two shapes.
' The V1, QUAVENO and ELMENIA paths add plain date strings, while the V2 and stored-statement
' paths add ListItems carrying display text and an ID. The properties and the Select check handle
' both shapes. The partner found during Load is kept and later controls how the selected date is
' parsed.
Imports Common_Objects
Imports Common_Objects.CommonFunctions
Imports Integrations.Banking
Imports AlmeVo

''' <summary>
''' Dialog listing one account's bank statements. Only the first matching source in Load fills the
''' list: integration partner, then QUAVENO, then ELMENIA, then stored statements.
''' </summary>
Public Class frmSelectBankStatement

    ''' <summary>
    ''' Account key passed to the constructor and used by every lookup in Load.
    ''' </summary>
    Private mAccountID As Integer
    ''' <summary>
    ''' Set only by the V1, QUAVENO and ELMENIA paths during Load. It stays 0 for the V2 and
    ''' stored-statement paths.
    ''' </summary>
    Private mBankAccountNumber As Decimal
    ''' <summary>
    ''' Created on first use in the QUAVENO path, and only when both the API ID and the key are
    ''' non-empty. If it stays Nothing, the null-conditional call yields no list and the drop-down
    ''' stays empty.
    ''' </summary>
    Private talbero As QUAVENO.Integration
    ''' <summary>
    ''' Built when absent, and rebuilt whenever its ManagementCompanyAuthKey is empty, so a keyless
    ''' client is replaced on the next Load.
    ''' </summary>
    Private elmenia As ZalnoTia.AllianceAPI
    ''' <summary>
    ''' Assigned only in the integration-partner path. Elsewhere it stays Nothing, so the
    ''' null-conditional Gingham comparisons evaluate to Nothing and are treated as False.
    ''' </summary>
    Private partner As BankIntegrationPartner

    ''' <summary>
    ''' For a ListItem the date is taken from its Text. A Gingham text such as "D - Business
    ''' Checking" is cut at the first " - ", leaving "D". A plain string item is returned as is and
    ''' converted to Date on return; btnSelect only allows such strings when they pass IsDate.
    ''' </summary>
    Public ReadOnly Property SelectedStatementDate As Date
        Get
            Dim stmtDate As String
            If TypeOf (cboStatements.SelectedItem) Is ListItem Then
                stmtDate = DirectCast(cboStatements.SelectedItem, ListItem).Text
                If partner?.IntegrationPartnerID = BankPartner.IntegrationPartnerIDs.Gingham AndAlso stmtDate.Contains(" - ") Then
                    'Gingham Method returns the statementDate - BeneficiaryType (remove to get the date only)
                    stmtDate = stmtDate.Substring(0, stmtDate.IndexOf(" - "))
                End If
            Else
                Return cboStatements.SelectedItem
            End If

            Return stmtDate
        End Get
    End Property

    ''' <summary>
    ''' Yields the ListItem Value, which for Gingham is "Type_ID". Plain string items have no ID, so
    ''' 0 is returned.
    ''' </summary>
    Public ReadOnly Property SelectedStatementID As String
        Get
            If TypeOf (cboStatements.SelectedItem) Is ListItem Then
                Return DirectCast(cboStatements.SelectedItem, ListItem).Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property BankAccountNumber As Decimal
        Get
            Return mBankAccountNumber
        End Get
    End Property

    ''' <summary>
    ''' No data is fetched here; all loading waits for the form's Load event.
    ''' </summary>
    Public Sub New(iAccountID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mAccountID = iAccountID
    End Sub

    Private Sub frmSelectBankStatement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The wait cursor covers the remote and database calls, which all run synchronously on the
        ' UI thread.
        Cursor = Cursors.WaitCursor
        Cursor.Show()
        cboStatements.Items.Clear()
        If IsBankIntegrationPartner(mAccountID) Then

            Dim statementDates As New List(Of Date)
            Dim account As Common_Objects.Account = GetAccount(mAccountID, Globals.DT)
            If account Is Nothing Then
                Cursor = Cursors.Default
                Cursor.Show()
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error loading account for AccountID # {0}", mAccountID), "Error Loading Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If account.Bank Is Nothing Then
                Cursor = Cursors.Default
                Cursor.Show()
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error loading bank for AccountID # {0}", mAccountID), "Error Loading Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' The lockbox is only used by the V1 request below.
            Dim lockbox As String = GetLockbox(account.ClientID, account.Bank.BankID)
            partner = GetBankIntegrationPartner(account.Bank.BankID)
            If account.Bank.IsBankIntegrationV1 Then
                Try
                    Dim bank As IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(partner)
                    ' A non-numeric account number throws here and is reported by the general
                    ' handler, leaving the list empty.
                    mBankAccountNumber = Convert.ToDecimal(account.BankAccountNumber)
                    statementDates = bank.GetBankStatementDates(partner.CustomerId, lockbox, mBankAccountNumber, Date.Today.AddYears(-1), Date.Today)
                Catch ex As ArgumentNullException
                    DevExpress.XtraEditors.XtraMessageBox.Show("Your credentials expired or are missing. Please check the Advanced Integration settings for the bank in your Master Bank List", "Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    DialogResult = DialogResult.Cancel
                    Exit Sub
                Catch ex As Exception
                    DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' The call's result replaces the empty list, so it is checked for Nothing before
                ' use.
                If statementDates IsNot Nothing AndAlso statementDates.Count > 0 Then
                    For Each stmtDate In statementDates
                        cboStatements.Items.Add(stmtDate.ToShortDateString)
                    Next
                End If

            ElseIf account.Bank.IsBankIntegrationV2 Then
                Try
                    ' Exit Try jumps past the handler, so the dialog opens with an empty list for
                    ' this partner.
                    If partner.IntegrationPartnerID = 13 Then
                        'This partner handles the bank statement date list differently and is handled within the Document Indexer form instead
                        Exit Try
                    End If

                    Dim clientName As String = GetClientNameFromClientID(account.ClientID, Globals.DT)
                    Dim mgmtCoSetting = GetMgmtCoSetting(Globals.DT)
                    Dim bankService As BankingIntegration.Clients.IBankAccountProvider = GetBankAccountProvider(account.Bank.BankID, Globals.DT, False)
                    Dim request = New BankingIntegration.Models.BankStatementRequest With {
                            .BankAccountNumber = account.BankAccountNumber,
                            .ManagementCode = account.Bank.MgmtCoID,
                            .RoutingNumber = account.Bank.CheckRoutingNumber,
                            .ClientId = partner.ClientId,
                            .ClientSecret = partner.ClientSecret,
                            .ManagementCompanyName = mgmtCoSetting.Name,
                            .CustomerId = account.ClientID,
        .CustomerName = clientName
                            }
                    ' Result blocks the UI thread until the call finishes. Any exception arrives
                    ' wrapped in an AggregateException, whose message is what the handler shows.
                    Dim statementsTask = System.Threading.Tasks.Task.Run(Function() bankService.GetBankStatements(request))
                    Dim statements = statementsTask.Result
                    For Each statement In statements
                        ' Undated statements are labelled with their file name. They are still
                        ' ListItems, so btnSelect accepts them even though the text is not a date.
                        Dim displayDate = If(statement.StatementDate Is Nothing, statement.FileName, statement.StatementDate.Value.ToShortDateString())
                        Dim bankStatementId As String = statement.BankStatementId
                        If partner?.IntegrationPartnerID = BankPartner.IntegrationPartnerIDs.Gingham AndAlso Not String.IsNullOrEmpty(statement.Type) Then
                            'Gingham will include the statementDate - BeneficiaryType in the ListItem Text
                            'With the BeneficiaryType in the Value (so it can send that in the GetLogoSignature POST body when downloading the statement)
                            If statement.StatementDate.HasValue Then
                                ' The regex splits camel case, so the type "BusinessChecking"
                                ' displays as "Business Checking". With ID 42, the Value becomes
                                ' "BusinessChecking_42". An undated Gingham statement keeps its
                                ' file name and plain ID.
                                displayDate = String.Format("{0} - {1}", statement.StatementDate.Value.ToShortDateString(), System.Text.RegularExpressions.Regex.Replace(statement.Type, "([a-z])([A-Z])", "$1 $2"))
                                bankStatementId = String.Format("{0}_{1}", statement.Type, bankStatementId)
                            End If
                        End If
                        Dim stmt = New ListItem() With {
                            .Text = displayDate,
                            .Value = bankStatementId
                        }
                        cboStatements.Items.Add(stmt)
                    Next

                Catch ex As Exception
                    DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

        ElseIf BankIsQUAVENO(mAccountID, False) Then

            ' An existing client from an earlier Load is reused without rereading the API
            ' settings.
            If talbero Is Nothing Then
                Dim url As String = ""
                Dim APIID As String = ""
                Dim APIKey As String = ""
                ' url, APIID and APIKey are filled by reference.
                GetPPBIAPIInfo(1, mAccountID, url, APIID, APIKey)
                If APIID <> "" And APIKey <> "" Then talbero = New QUAVENO.Integration(url, APIID, APIKey)
            End If

            'use quaveno library to get the list of available statements
            Dim ResponseDescription As String = ""
            Dim bankxid As Decimal ' not used for this interface
            ' Fills mBankAccountNumber by reference; the other value is discarded.
            GetQUAVENOBankInfo(mAccountID, bankxid, mBankAccountNumber)
            Dim stmtlist As List(Of Common_Objects.QUAVENOStatementInfo) = talbero?.GetAvailableStatementList(mBankAccountNumber, ResponseDescription)
            If stmtlist IsNot Nothing Then
                For Each stmt In stmtlist
                    cboStatements.Items.Add(stmt.StatementDate.ToShortDateString)
                Next
            End If
        ElseIf BankIsELMENIA(mAccountID) Then
            Dim url As String = ""
            Dim APIKey As String = ""
            ' A new client is built when none exists, or when the existing one lacks a
            ' management-company key; otherwise the current client is reused.
            If elmenia Is Nothing Then
                GetAABAPIInfo(1, mAccountID, url, APIKey)
                If APIKey <> "" Then elmenia = New ZalnoTia.AllianceAPI(url, APIKey, SharedObjects.Globals.gUsr.RefID)
            Else
                If elmenia.ManagementCompanyAuthKey = "" Then
                    GetAABAPIInfo(1, mAccountID, url, APIKey)
                    If APIKey <> "" Then elmenia = New ZalnoTia.AllianceAPI(url, APIKey, SharedObjects.Globals.gUsr.RefID)
                End If
            End If

            Dim ResponseDescription As String = ""
            Dim stmtdates As New List(Of String)
            GetELMENIABankInfo(mAccountID, mBankAccountNumber)
            ' The method reports success as its return value and fills stmtdates by reference. On
            ' failure the list stays empty and ResponseDescription is not shown.
            If elmenia IsNot Nothing AndAlso elmenia.GetStatementDates(ZalnoTia.AccountTypes.CheckingAccounts, mBankAccountNumber, stmtdates, ResponseDescription) Then
                If stmtdates IsNot Nothing Then
                    ' The strings are ordered with StatementDateSorter before display.
                    Dim sds As New StatementDateSorter
                    stmtdates.Sort(sds)
                    For Each stmt In stmtdates
                        ' Parsable strings are normalised to the short date format. Others are
                        ' shown raw and will be rejected by btnSelect.
                        If IsDate(stmt) Then
                            Dim d As Date = CDate(stmt)
                            cboStatements.Items.Add(d.ToShortDateString)
                        Else
                            cboStatements.Items.Add(stmt)
                        End If
                    Next

                End If
            End If
        ElseIf HasBankStatements(mAccountID) Then

            Dim ds As New DataSet, sErr As String = "", sSQL As String = ""
            ' Newest statements are listed first. The row ID becomes the ListItem value that
            ' SelectedStatementID returns.
            sSQL = "SELECT ID, StatementDate FROM BankStatements WHERE AccountID = " & xNullFunctions.iNull(mAccountID, 1, True) & " ORDER BY StatementDate DESC"
            If Globals.DT.SelectFill(sSQL, "BS", ds, sErr) Then
                For Each dr As DataRow In ds.Tables("BS").Rows
                    Dim li As New ListItem(CDate(xNullFunctions.dNull(dr.Item("StatementDate"), 0, True)).ToShortDateString, xNullFunctions.iNull(dr.Item("ID"), 0, True))
                    cboStatements.Items.Add(li)
                Next
            Else
                ' A failed query shows the error text and leaves the list empty.
                DevExpress.XtraEditors.XtraMessageBox.Show(sErr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        ' A null selection is refused first. Plain string items must then parse as dates, while
        ' ListItems pass without a date check.
        If cboStatements.SelectedItem Is Nothing Then
            MsgBox("You must first select a statement date. Please try again.", MsgBoxStyle.Exclamation, "Selection Error")
            cboStatements.Focus()
        ElseIf Not TypeOf (cboStatements.SelectedItem) Is ListItem AndAlso Not IsDate(cboStatements.SelectedItem) Then
            MsgBox("The selected statement has no valid date. Please select another.", MsgBoxStyle.Exclamation, "Selection Error")
            cboStatements.Focus()
        Else
            ' Setting OK closes the dialog; the caller then reads the Selected* and
            ' BankAccountNumber properties.
            DialogResult = DialogResult.OK
        End If
    End Sub

End Class
