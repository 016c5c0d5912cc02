' Windows form that moves money between two ledger accounts of one client whose bank accounts sit
' at the same bank, and can also post the same transfer live at that bank. Loading fills the
' destination and cost-center lists, and it enables the bank option only for users with the
' live-transfer role whose source bank passes one of the integration tests. The transfer button
' validates the input and reads live balances for both accounts through whichever integration the
' source bank uses. It then writes a balanced pair of ledger entries under a confirmation token
' and, after a confirmation prompt, posts the transfer at the bank and reports old and new
' balances. The elmenia, talbero and partner fields are shared by the balance step, the bank
' posting and the balance refresh, so PostTransferAtBank depends on the click handler having
' loaded them first.
#Region " Declarations "
Imports System.Drawing
Imports ControlsLib
Imports ThemeTools
Imports Common_Objects
Imports CaliberData
Imports AlmeVo
Imports System.Collections
Imports SharedObjects
Imports QUAVENO
Imports LanbeDex
Imports LanbeDex.Models
#End Region

''' <summary>
''' Built from a client ID and a source account; the destination is picked later from accounts on
''' the same bank as the source.
''' </summary>
Public Class frmBankTransfer

#Region " Properties "
    ''' <summary>
    ''' Client whose cost centers are listed and whose ID is stamped on both GL entries; the
    ''' destination query uses the source account's own ClientID instead.
    ''' </summary>
    Private mClientID As Integer
    ''' <summary>
    ''' Account the money leaves; its bank, lockbox lookup and bank account number feed every
    ''' integration call.
    ''' </summary>
    Private mSourceAccount As Account
    ''' <summary>
    ''' Set only when the transfer button is clicked, by mapping the bank account number in the
    ''' selected item's Tag back to an account; the partner path needs its Bank and ClientID.
    ''' </summary>
    Private mTargetAccount As Account
    ''' <summary>
    ''' Confirmation token from PostTransfer; 0 means none has been obtained yet. Once set it is
    ''' kept for the life of the form, so a second click checks whether that token was already
    ''' finalized instead of requesting a new one.
    ''' </summary>
    Private mTokenID As Integer = 0
    ''' <summary>
    ''' Client for the BankIsELMENIA path, built lazily from GetAABAPIInfo credentials and rebuilt
    ''' whenever its ManagementCompanyAuthKey is empty.
    ''' </summary>
    Private elmenia As ZalnoTia.AllianceAPI
    ''' <summary>
    ''' QUAVENO client created in the balance step of the click handler and reused by
    ''' PostTransferAtBank and the balance refresh after posting.
    ''' </summary>
    Private talbero As QUAVENO.Integration
    ''' <summary>
    ''' Partner settings loaded in the V2 balance step; its ClientId and ClientSecret go into the
    ''' target balance request, the transfer request and the refresh requests.
    ''' </summary>
    Private partner As Integrations.Banking.BankIntegrationPartner
    ''' <summary>
    ''' Nothing until LanbeDexBeta first reads the setting. After that it caches the value
    ''' for this form instance.
    ''' </summary>
    Private mDalviTecFlag As Nullable(Of Boolean) = Nothing
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The source account is needed up front because the label, the destination query and every
    ''' bank call are derived from it.
    ''' </summary>
    Public Sub New(ByVal ClientID As Integer, ByVal srcAccount As Account)
        MyBase.New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = ClientID
        mSourceAccount = srcAccount
        ' The label reads like 1010 - Operating; PostTransfer upper-cases it into the destination
        ' entry's description, giving Transfer from 1010 - OPERATING.
        lblSource.Text = srcAccount.AccountNumber & " - " & srcAccount.AccountName
    End Sub
#End Region

    ''' <summary>
    ''' Both lists are filled regardless of role. chkPostToBank is only ever enabled in this handler
    ''' and never disabled, so it keeps its designer state unless the tests below pass.
    ''' </summary>
    Private Sub frmBankTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadDestinationAccounts()
        LoadCostCenters()
        ' Users without the live-transfer role never get the checkbox enabled, so all of their
        ' transfers are ledger-only.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Allow Live Bank Transfer", True) Then
            ' The integration type is looked up from the source AccountID and compared with three
            ' enum members below.
            Dim xType As Enums.AdvancedIntegrationBanks = Common_Objects.CommonFunctions.BankIsAdvancedIntegration(mSourceAccount.AccountID)
            ' And and Or do not short-circuit, so LanbeDexBeta runs and caches its setting on
            ' every load that passes the role check. With the beta flag off, a source bank can
            ' still be enabled by the ElseIf tests.
            If LanbeDexBeta() And (xType = Enums.AdvancedIntegrationBanks.FNBO Or xType = Enums.AdvancedIntegrationBanks.AllianceBank Or xType = Enums.AdvancedIntegrationBanks.DalviTec) Then
                'These  banks allow bank transfers via their API in realtime (FNBO, ELMENIA, and DalviTec when the Beta flag is true in Settings)
                chkPostToBank.Enabled = True
            ElseIf BankIsELMENIA(mSourceAccount.AccountID) Or BankIsQUAVENO(mSourceAccount.AccountID, False) Or IsBankIntegrationPartner(mSourceAccount.AccountID) Then
                'Allow bank transfers via their API in realtime (ELMENIA or QUAVENO or a bank available as integration partner)
                chkPostToBank.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Destination candidates are the active, undeleted accounts of the source account's client
    ''' that are on the same bank, excluding the source itself and any account whose BankID is
    ''' missing or zero.
    ''' </summary>
    Private Sub LoadDestinationAccounts()
        Dim xDS As New DataSet, xData As String = ""
        Dim xSQL As String = ""
        cboAccounts.Items.Clear()
        xSQL = "SELECT * FROM Accounts WHERE Inactive = 0 AND IsDeleted = 0 AND ClientID = " & iNull(mSourceAccount.ClientID, 1, True) _
            & " AND AccountID <> " & iNull(mSourceAccount.AccountID, 1, True) _
            & " AND ISNULL(BankID, 0) > 0 AND BankID = " & iNull(mSourceAccount.Bank.BankID, 1, True)
        ' When the query fails the list stays empty, the first-item selection is skipped, and
        ' IsValidated later blocks the transfer.
        If DT.SelectFill(xSQL, "A", xDS, xData) Then
            For Each xDR As DataRow In xDS.Tables("A").Rows
                ' Each item shows number and name. Its Value is the AccountID, which PostTransfer
                ' debits. Its Tag is the bank account number, which the click handler uses to find
                ' mTargetAccount and which every bank call sends.
                cboAccounts.Items.Add(New ListItem(sNull(xDR("AccountNumber"), 0, True) & " - " & sNull(xDR("AccountName"), 0, True), iNull(xDR("AccountID"), 0, True), lNull(xDR("BankAccountNumber"), 0, True, Nothing)))
            Next
        End If
        If cboAccounts.Items.Count > 0 Then
            cboAccounts.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills both cost-center lists with identical items and shows the panel only when the client
    ''' has at least one cost center.
    ''' </summary>
    Private Sub LoadCostCenters()
        Dim xData As String = ""
        Dim xDS As New DataSet
        Dim xSQL As String
        Dim xHasCCs As Boolean = False
        xSQL = "SELECT CostCenters FROM Clients WHERE ClientID = " & iNull(mClientID, 1, True)
        ' Reads the client's CostCenters column into xHasCCs, which decides whether a blank choice
        ' is offered.
        DT.SelectScalarObject(xSQL, xHasCCs, "b", xData)
        cboCCFrom.Items.Clear()
        cboCCTo.Items.Clear()
        ' The stored procedure supplies the cost centers; if it fails, both lists stay empty and
        ' pnlCC keeps its current visibility.
        xSQL = "EXEC LoadCostCenters " & iNull(mClientID, 1, True)
        If DT.SelectFill(xSQL, "CC", xDS, xData) Then
            If xDS.Tables("CC").Rows.Count > 0 Then
                pnlCC.Visible = True
                ' Without the CostCenters flag, a blank item with ID 0 goes first, so the default
                ' is no cost center. With the flag set, the first real cost center is preselected,
                ' so one is always chosen.
                If xHasCCs = False Then
                    cboCCFrom.Items.Add(New ListItem("", 0))
                    cboCCTo.Items.Add(New ListItem("", 0))
                End If
                For Each xDR As DataRow In xDS.Tables("CC").Rows
                    ' The label adds the dash only when a number is present: number 100 with name
                    ' Admin gives 100 - Admin, while an empty number gives just Admin.
                    cboCCFrom.Items.Add(New ListItem(sNull(xDR("CostCenterNumber"), 0, True) & IIf(sNull(xDR("CostCenterNumber"), 0, True) <> "", " - ", "") & sNull(xDR("CostCenterName"), 0, True), iNull(xDR("CostCenterID"), 0, True)))
                    cboCCTo.Items.Add(New ListItem(sNull(xDR("CostCenterNumber"), 0, True) & IIf(sNull(xDR("CostCenterNumber"), 0, True) <> "", " - ", "") & sNull(xDR("CostCenterName"), 0, True), iNull(xDR("CostCenterID"), 0, True)))
                Next
                If cboCCFrom.Items.Count > 0 Then
                    cboCCFrom.SelectedIndex = 0
                End If
                If cboCCTo.Items.Count > 0 Then
                    cboCCTo.SelectedIndex = 0
                End If
            Else
                ' No rows hides the panel; the empty lists then leave both cost-center IDs at 0 in
                ' PostTransfer.
                pnlCC.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole transfer: validation, optional live balance reads, the ledger posting, the
    ''' optional bank posting and the BankTransfer record. Each bank error asks whether to record
    ''' the transfer locally anyway, and No leaves the handler before anything is written.
    ''' </summary>
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        Dim xGLTransactionID As Integer
        Dim xBankTransfer As BankTransfer
        Dim eMsg As String = ""
        ' Stays None unless the bank checkbox is ticked; after a successful bank posting it picks
        ' the DalviTec refresh branch.
        Dim xBankType As Enums.AdvancedIntegrationBanks = Enums.AdvancedIntegrationBanks.None
        Dim xAccountNumber As String
        Dim balanceReq As LanbeDex.Models.GetBalanceAllRequest
        ' Pre-transfer balances; they stay 0 when no live balance was read, and they appear as the
        ' previous balances in the success message.
        Dim xSourceBalance As Decimal
        Dim xTargetBalance As Decimal
        If IsValidated() Then
            ' Becomes True once the user agrees to record the transfer despite a bank error; it
            ' suppresses the funds warning and the bank posting, so only the ledger transfer
            ' happens.
            Dim xContinueAfterBankAccountError As Boolean = False
            ' The destination is identified by its bank account number, taken from the item's Tag
            ' rather than its AccountID, and that number is mapped back to an account.
            Dim xTargetBankAccountNumber As String = CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String)
            Dim xTargetAccountID As Integer = CommonFunctions.GetAccountIDFromBankAccountNumber(xTargetBankAccountNumber, DT)
            mTargetAccount = CommonFunctions.GetAccount(xTargetAccountID, DT)
            Dim xSourceClientName As String = CommonFunctions.GetClientNameFromClientID(mSourceAccount.ClientID, DT)
            ' The management company name from this setting is sent in every partner balance
            ' request.
            Dim xMgmtCoSetting As Telmevia.Base.Models.MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)
            If chkPostToBank.Checked Then
                ' The integration type of the source bank decides which balance branch runs.
                xBankType = CommonFunctions.BankIsAdvancedIntegration(mSourceAccount.AccountID)

                ' The DalviTec branch is taken only with the beta setting on; otherwise the source
                ' bank falls through to the ELMENIA, QUAVENO and partner tests.
                If LanbeDexBeta() And xBankType = Enums.AdvancedIntegrationBanks.DalviTec Then
                    'Select live bank balances for DalviTec bank accounts
                    Dim pwd As String = ""
                    Dim xAPIUserName As String = ""
                    'initialize the MOO API requests
                    balanceReq = New LanbeDex.Models.GetBalanceAllRequest
                    '(1) Get source bank balance
                    balanceReq.HoaCouponId = GetLockbox(mSourceAccount.ClientID, mSourceAccount.Bank.BankID)
                    'Check if LB is present, if not then ask it anyway
                    If String.IsNullOrWhiteSpace(balanceReq.HoaCouponId) Then
                        ' Without a lockbox code no DalviTec call is possible. The user
                        ' chooses between a local-only transfer and cancelling.
                        If MsgBox("DalviTec requires a lockbox code to access bank functionality." & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                            ' Nothing is fetched, so both balances stay 0 and the flag skips the
                            ' funds warning and the bank posting.
                            xContinueAfterBankAccountError = True
                        Else
                            MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                            Exit Sub
                        End If
                    Else
                        'Get the initial info
                        CommonFunctions.GetMOOInfo(mSourceAccount.Bank.BankID, xAccountNumber, xAPIUserName, pwd, balanceReq.PmcCouponId, eMsg)
                        '(A) Initialize the API call
                        Dim MOOAPI As MutualPay = New MutualPay(xAccountNumber, xAPIUserName, pwd)
                        ' The same request object, with its coupon IDs, is reused for the target
                        ' read and for the later refresh; only BankAccountNumber changes.
                        balanceReq.BankAccountNumber = mSourceAccount.BankAccountNumber
                        Dim bankBalanceResponse As LanbeDex.Models.BankAccount = MOOAPI.GetBalance(balanceReq)
                        ' An unsuccessful response gives the same continue-or-cancel choice; eMsg
                        ' holds whatever text the earlier GetMOOInfo call left in it.
                        If bankBalanceResponse.Success = False Then
                            If MsgBox("An error occurred with this bank account (" & mSourceAccount.BankAccountNumber & ") and the transfer at the bank cannot be completed." & IIf(eMsg <> "", " The error was: " & eMsg, "") & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                                xContinueAfterBankAccountError = True
                            Else
                                MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                                Exit Sub
                            End If
                        End If
                        ' Assigned even after a failed response; in that case the continue flag
                        ' keeps the funds check from using it.
                        xSourceBalance = bankBalanceResponse.RealtimeBalance
                        '(2) Get target bank balance
                        If Not xContinueAfterBankAccountError Then
                            balanceReq.BankAccountNumber = CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String)
                            'We don't need to init the API since we already did it first time above
                            bankBalanceResponse = MOOAPI.GetBalance(balanceReq)
                            If bankBalanceResponse.Success = False Then
                                If MsgBox("An error occurred with this bank account (" & CType(cboAccounts.SelectedItem, ListItem).Tag & ") and the transfer at the bank cannot be completed." & IIf(eMsg <> "", " The error was: " & eMsg, "") & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                                    xContinueAfterBankAccountError = True
                                Else
                                    MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                                    Exit Sub
                                End If
                            End If
                            xTargetBalance = bankBalanceResponse.RealtimeBalance
                        End If
                    End If

                ElseIf BankIsELMENIA(mSourceAccount.AccountID) Then
                    Dim xELMENIAPwd As String = ""
                    Dim xELMENIAUserName As String = ""
                    ' A client is built only when a non-empty password comes back. An existing
                    ' client is rebuilt when its ManagementCompanyAuthKey is empty and is kept as
                    ' it is otherwise.
                    If elmenia Is Nothing Then
                        GetAABAPIInfo(1, mSourceAccount.AccountID, xELMENIAUserName, xELMENIAPwd)
                        If xELMENIAPwd <> "" Then
                            elmenia = New ZalnoTia.AllianceAPI(xELMENIAUserName, xELMENIAPwd, SharedObjects.Globals.gUsr.RefID)
                        End If
                    Else
                        If elmenia.ManagementCompanyAuthKey = "" Then
                            GetAABAPIInfo(1, mSourceAccount.AccountID, xELMENIAUserName, xELMENIAPwd)
                            If xELMENIAPwd <> "" Then
                                elmenia = New ZalnoTia.AllianceAPI(xELMENIAUserName, xELMENIAPwd, SharedObjects.Globals.gUsr.RefID)
                            End If
                        End If
                    End If

                    'Fix for error getting the bank account balance from the host bank
                    If Not elmenia.GetCurrentBalance(mSourceAccount.BankAccountNumber, ZalnoTia.AccountTypes.Deposit, xSourceBalance, eMsg) Then
                        ' GetCurrentBalance returns False on failure and fills eMsg, which is
                        ' appended to the prompt when it is not empty.
                        If MsgBox("An error occurred with this bank account (" & mSourceAccount.BankAccountNumber & ") and the transfer at the bank cannot be completed." & IIf(eMsg <> "", " The error was: " & eMsg, "") & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                            xContinueAfterBankAccountError = True
                        Else
                            MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                            Exit Sub
                        End If
                    End If
                    ' The target balance is read only for the success message; the funds warning
                    ' compares against the source balance alone.
                    If Not xContinueAfterBankAccountError Then
                        If Not elmenia.GetCurrentBalance(CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String), ZalnoTia.AccountTypes.Deposit, xTargetBalance, eMsg) Then
                            If MsgBox("An error occurred with this bank account (" & CType(cboAccounts.SelectedItem, ListItem).Tag & ") and the transfer at the bank cannot be completed." & IIf(eMsg <> "", " The error was: " & eMsg, "") & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                                xContinueAfterBankAccountError = True
                            Else
                                MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf BankIsQUAVENO(mSourceAccount.AccountID, False) Then
                    ' The QUAVENO client is built once per form and reused for the balance checks,
                    ' the posting and the refresh. It is created only when both user and password
                    ' are set.
                    If talbero Is Nothing Then
                        Dim talberoURL As String = ""
                        Dim talberoUser As String = ""
                        Dim talberoPwd As String = ""
                        GetPPBIAPIInfo(1, mSourceAccount.AccountID, talberoURL, talberoUser, talberoPwd)
                        If talberoUser <> "" And talberoPwd <> "" Then
                            talbero = New QUAVENO.Integration(talberoURL, talberoUser, talberoPwd)
                        End If
                    End If
                    ' GetLiveAccountBalance returns False on failure, and the prompt follows the
                    ' same pattern as the ELMENIA branch.
                    If Not talbero.GetLiveAccountBalance(mSourceAccount.BankAccountNumber, xSourceBalance, eMsg) Then
                        If MsgBox("An error occurred with this bank account (" & mSourceAccount.BankAccountNumber & ") and the transfer at the bank cannot be completed." & IIf(eMsg <> "", " The error was: " & eMsg, "") & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                            xContinueAfterBankAccountError = True
                        Else
                            MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                            Exit Sub
                        End If
                    End If
                    If Not xContinueAfterBankAccountError Then
                        If Not talbero.GetLiveAccountBalance(CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String), xTargetBalance, eMsg) Then
                            If MsgBox("An error occurred with this bank account (" & CType(cboAccounts.SelectedItem, ListItem).Tag & ") and the transfer at the bank cannot be completed." & IIf(eMsg <> "", " The error was: " & eMsg, "") & vbCrLf & vbCrLf & "Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes Then
                                xContinueAfterBankAccountError = True
                            Else
                                MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf IsBankIntegrationPartner(mSourceAccount.AccountID) Then

                    ' Partner balances come back as Balance objects; Nothing means the read failed
                    ' or was never attempted.
                    Dim oSourceBalance As Caliber.BankingIntegration.Models.Balance = Nothing
                    Dim oTargetBalance As Caliber.BankingIntegration.Models.Balance = Nothing

                    ' Both accounts must carry a Bank, because providers, routing numbers and
                    ' management codes are all taken from it; a missing one ends the handler with
                    ' no ledger posting.
                    If mSourceAccount?.Bank Is Nothing OrElse mTargetAccount?.Bank Is Nothing Then
                        MsgBox("The configuration of either the source or target account is missing/incomplete. Be sure to be using the correct settings, or contact Caliber Support for assistance.", MsgBoxStyle.Exclamation, "Bank Configuration Error")
                        Exit Sub
                    End If

                    Dim bankAccountProviderOrigin As BankingIntegration.Clients.IBankAccountProvider
                    Dim bankAccountProviderDestination As BankingIntegration.Clients.IBankAccountProvider
                    ' A provider is built for each bank. A failure to build either one cancels the
                    ' transfer before any ledger write.
                    Try
                        bankAccountProviderOrigin = GetBankAccountProvider(mSourceAccount.Bank.BankID, DT, False)
                        bankAccountProviderDestination = GetBankAccountProvider(mTargetAccount.Bank.BankID, DT, False)
                    Catch ex As Exception
                        MsgBox("An error ocurred when loading the bank configuration. Check if the bank is correctly set up on Bank Management.", MsgBoxStyle.Exclamation, "Bank Configuration Error")
                        Exit Sub
                    End Try
                    'we need the data to send: AccountNumber (from bankAccountProvider), ManagementCode, ManagementCompanyName, CustomerId, CustomerName

                    If mSourceAccount.Bank.IsBankIntegrationV1() Then

                        'Get the live account balance
                        Try
                            'building the request needed
                            Dim xReq As New BankingIntegration.Models.BalanceRequest
                            xReq.AccountNumber = mSourceAccount.BankAccountNumber
                            xReq.ManagementCode = mSourceAccount.Bank.MgmtCoID
                            xReq.ManagementCompanyName = xMgmtCoSetting.Name
                            xReq.CustomerId = mSourceAccount.ClientID
                            xReq.CustomerName = xSourceClientName
                            ' Task.Run followed by .Result blocks the UI thread until the provider
                            ' answers. A failure arrives as an exception whose Message is shown,
                            ' and the user's answer becomes the continue flag.
                            oSourceBalance = Task.Run(Function() bankAccountProviderOrigin.GetBalanceAsync(xReq)).Result
                        Catch ex As Exception
                            xContinueAfterBankAccountError = MsgBox($"An error occurred with this bank account ({mSourceAccount.BankAccountNumber}) and the transfer at the bank cannot be completed. The error was: {ex.Message}.{vbCrLf}{vbCrLf}Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes
                        End Try

                        ' The target is read when the source read succeeded or the user agreed to
                        ' continue. A No answer to a target error sets the flag back to False, and
                        ' the check below then cancels.
                        If Not oSourceBalance Is Nothing Or xContinueAfterBankAccountError Then

                            Try
                                'building the request needed
                                Dim xReq As New BankingIntegration.Models.BalanceRequest
                                xReq.AccountNumber = xTargetBankAccountNumber
                                xReq.ManagementCode = mSourceAccount.Bank.MgmtCoID
                                xReq.ManagementCompanyName = xMgmtCoSetting.Name
                                xReq.CustomerId = mSourceAccount.ClientID
                                xReq.CustomerName = xSourceClientName
                                ' The V1 target request goes through the origin bank's provider;
                                ' the destination list only offers accounts on the source bank.
                                oTargetBalance = Task.Run(Function() bankAccountProviderOrigin.GetBalanceAsync(xReq)).Result
                            Catch ex As Exception
                                xContinueAfterBankAccountError = MsgBox($"An error occurred with this bank account ({xTargetBankAccountNumber}) and the transfer at the bank cannot be completed. The error was: {ex.Message}.{vbCrLf}{vbCrLf}Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes
                            End Try
                        End If

                    ElseIf mSourceAccount.Bank.IsBankIntegrationV2() Then
                        'Get the bank Association ID
                        Dim sourceClientID As String = CommonFunctions.GetLockbox(mSourceAccount.ClientID, mSourceAccount.Bank.BankID)
                        ' The lockbox code for the source client and bank is sent as the
                        ' association code of the V2 request.
                        Try
                            Dim xReq As New BankingIntegration.Models.BalanceRequest
                            xReq.AccountNumber = mSourceAccount.BankAccountNumber
                            xReq.ManagementCode = mSourceAccount.Bank.MgmtCoID
                            xReq.RoutingNumber = mSourceAccount.Bank.CheckRoutingNumber
                            xReq.AssociationCode = sourceClientID
                            xReq.ShortName = mSourceAccount.Bank.ShortName
                            xReq.ManagementCompanyName = xMgmtCoSetting.Name
                            xReq.CustomerId = mSourceAccount.ClientID
                            xReq.CustomerName = xSourceClientName

                            ' The partner record is loaded here and later reused by the target
                            ' request, PostTransferAtBank and the balance refresh.
                            Me.partner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(mSourceAccount.Bank.BankID)
                            ' Partner-specific steps are chosen by IntegrationPartnerID; any other
                            ' ID sends the source request without extra credentials.
                            Select Case mSourceAccount.Bank.IntegrationPartnerID
                                Case 9 'BankUnited
                                    ' With no stored token, the settings dialog opens modally and
                                    ' the partner is reloaded, so the balance request uses
                                    ' whatever the user saved.
                                    If String.IsNullOrWhiteSpace(Me.partner.Token) OrElse Me.partner.Token = "" Then 'we need to set the token
                                        'Open the bank united form to set the API information
                                        Dim frmBankUnited As New frmBankUnitedSettings(mSourceAccount.Bank.IntegrationPartnerID)
                                        frmBankUnited.ShowDialog()
                                        'reset the partner object
                                        Me.partner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(mSourceAccount.Bank.BankID)
                                    End If
                                Case 13
                                    ' Partner ID 13 needs the client credentials on the source
                                    ' request; the target request below always carries them.
                                    xReq.ClientId = Me.partner.ClientId
                                    xReq.ClientSecret = Me.partner.ClientSecret
                            End Select

                            oSourceBalance = Task.Run(Function() bankAccountProviderOrigin.GetBalanceAsync(xReq)).Result
                        Catch ex As Exception
                            xContinueAfterBankAccountError = MsgBox($"An error occurred with this bank account ({mSourceAccount.BankAccountNumber}) and the transfer at the bank cannot be completed. The error was: {ex.Message}.{vbCrLf}{vbCrLf}Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes
                        End Try

                        If Not oSourceBalance Is Nothing Or xContinueAfterBankAccountError Then
                            Try
                                'Get the bank Association ID
                                Dim targetClientID As String = CommonFunctions.GetLockbox(mTargetAccount.ClientID, mTargetAccount.Bank.BankID)
                                Dim xReq As New BankingIntegration.Models.BalanceRequest
                                xReq.AccountNumber = xTargetBankAccountNumber
                                xReq.ManagementCode = mTargetAccount.Bank.MgmtCoID
                                xReq.RoutingNumber = mTargetAccount.Bank.CheckRoutingNumber
                                xReq.AssociationCode = targetClientID
                                xReq.ShortName = mTargetAccount.Bank.ShortName
                                xReq.ClientId = Me.partner.ClientId
                                xReq.ClientSecret = Me.partner.ClientSecret
                                xReq.ManagementCompanyName = xMgmtCoSetting.Name
                                xReq.CustomerId = mTargetAccount.ClientID
                                ' The target request uses the target account's bank, lockbox and
                                ' client, but the source client's name.
                                xReq.CustomerName = xSourceClientName
                                oTargetBalance = Task.Run(Function() bankAccountProviderDestination.GetBalanceAsync(xReq)).Result
                            Catch ex As Exception
                                xContinueAfterBankAccountError = MsgBox($"An error occurred with this bank account ({xTargetBankAccountNumber}) and the transfer at the bank cannot be completed. The error was: {ex.Message}.{vbCrLf}{vbCrLf}Do you want to record the transfer in Caliber anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Bank Account Error") = MsgBoxResult.Yes
                            End Try
                        End If
                    End If

                    ' Cancels when either balance is missing and the last bank error was not
                    ' accepted. For example, a successful source read followed by a target error
                    ' answered No leaves the target Nothing with the flag False.
                    If ((oSourceBalance Is Nothing Or oTargetBalance Is Nothing) And Not xContinueAfterBankAccountError) Then
                        MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                        Exit Sub
                    End If

                    ' The bank's AvailableBalance, not a ledger figure, is what the funds check
                    ' compares against.
                    If oSourceBalance IsNot Nothing Then xSourceBalance = oSourceBalance.AvailableBalance
                    If oTargetBalance IsNot Nothing Then xTargetBalance = oTargetBalance.AvailableBalance
                End If

                ' Warns when the entered amount exceeds the bank's source balance, for example
                ' 500.00 against 300.00. With the continue flag set, the balance may be 0 and is
                ' not checked.
                If xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) > xSourceBalance And xContinueAfterBankAccountError = False Then
                    If MsgBox("According to the bank, the requested transfer amount exceeds the available balance in the originating account." & vbCrLf & vbCrLf & "Do you want to continue anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Insufficient Funds Warning") = MsgBoxResult.No Then
                        MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                        Exit Sub
                    End If
                    If xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) > xSourceBalance And xContinueAfterBankAccountError = False Then
                        If MsgBox("According to the bank, the requested transfer amount exceeds the available balance in the originating account." & vbCrLf & vbCrLf & "Do you want to continue anyway?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Insufficient Funds Warning") = MsgBoxResult.No Then
                            MsgBox("This transfer was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Canceled")
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' The ledger write happens before the bank posting, so a bank failure leaves a
            ' completed ledger transfer and a message saying so.
            xGLTransactionID = 0
            xBankTransfer = New BankTransfer(SharedObjects.Globals.gUsr.RefID)
            ' PostToBank records the user's choice; PostedToBank is set only after the bank
            ' confirms the posting.
            xBankTransfer.PostToBank = chkPostToBank.Checked
            ' PostTransfer fills xGLTransactionID with the confirmation token, which also becomes
            ' the bank's transaction reference.
            If PostTransfer(xGLTransactionID, eMsg) Then
                ' The bank step runs only when the box is ticked and no bank error was accepted;
                ' the prompt gives one more chance to keep the transfer ledger-only.
                If chkPostToBank.Checked And Not xContinueAfterBankAccountError Then
                    If MsgBox("Are you sure you want to send this transfer request to the bank for posting?" & vbCrLf & vbCrLf & "Please note, federal regulations limit the number of certain types of withdrawals and transfers from a savings account to a total of 6 each month.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Bank Transfer") = MsgBoxResult.Yes Then
                        'Processing the RTB
                        If PostTransferAtBank(xGLTransactionID, eMsg) Then

                            'In case of success, update the balances and compose the success message
                            Dim sourceNewBalance = xSourceBalance
                            ' Both new balances start as the pre-transfer values, so a branch that
                            ' does not set them shows the old figures in the message.
                            Dim targetNewBalance = xTargetBalance

                            ' Balances are read again through the same integration used before,
                            ' for display in the success message only.
                            If xBankType = Enums.AdvancedIntegrationBanks.DalviTec Then

                                'Update balances for DalviTec bank integration

                                'initialize the MOO API
                                Dim xPwd As String = ""
                                Dim xAPIUserName As String = ""
                                Dim xPmcCouponId As String = ""
                                ' A new client is built for the refresh, while balanceReq still
                                ' holds the coupon IDs from the balance step.
                                CommonFunctions.GetMOOInfo(mSourceAccount.Bank.BankID, xAccountNumber, xAPIUserName, xPwd, xPmcCouponId, eMsg)
                                Dim MOOAPI As MutualPay = New MutualPay(xAccountNumber, xAPIUserName, xPwd)

                                'Update source bank account balance
                                balanceReq.BankAccountNumber = mSourceAccount.BankAccountNumber
                                sourceNewBalance = MOOAPI.GetBalance(balanceReq)?.RealtimeBalance
                                'Update target bank account balance
                                balanceReq.BankAccountNumber = CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String)
                                targetNewBalance = MOOAPI.GetBalance(balanceReq)?.RealtimeBalance

                            ElseIf BankIsELMENIA(mSourceAccount.AccountID) Then

                                'Update balances for ELMENIA
                                elmenia.GetCurrentBalance(mSourceAccount.BankAccountNumber, ZalnoTia.AccountTypes.Deposit, sourceNewBalance, eMsg)
                                ' Only the ByRef balance values are used here; the Boolean results
                                ' of these reads are not consulted.
                                elmenia.GetCurrentBalance(CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String), ZalnoTia.AccountTypes.Deposit, targetNewBalance, eMsg)

                            ElseIf CommonFunctions.BankIsQUAVENO(mSourceAccount.AccountID, False) Then

                                'Update balances for QUAVENO
                                talbero.GetLiveAccountBalance(mSourceAccount.BankAccountNumber, sourceNewBalance, eMsg)
                                talbero.GetLiveAccountBalance(CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String), targetNewBalance, eMsg)

                            ElseIf IsBankIntegrationPartner(mSourceAccount.AccountID) Then

                                'Update balances for Integration Partners
                                Dim bankAccountProviderOrigin As BankingIntegration.Clients.IBankAccountProvider
                                Dim bankAccountProviderDestination As BankingIntegration.Clients.IBankAccountProvider
                                ' Providers are built again for the refresh instead of reusing
                                ' those from the balance step.
                                bankAccountProviderOrigin = GetBankAccountProvider(mSourceAccount.Bank.BankID, DT, False)
                                bankAccountProviderDestination = GetBankAccountProvider(mTargetAccount.Bank.BankID, DT, False)

                                If mSourceAccount.Bank.IsBankIntegrationV1() Then

                                    Dim Req1 As New BankingIntegration.Models.BalanceRequest
                                    Req1.AccountNumber = mSourceAccount.BankAccountNumber
                                    Req1.ManagementCompanyName = xMgmtCoSetting.Name
                                    Req1.CustomerId = mSourceAccount.ClientID
                                    Req1.CustomerName = xSourceClientName
                                    ' The source and target requests run concurrently, and .Result
                                    ' then waits for each one.
                                    Dim task1 As Task(Of BankingIntegration.Models.Balance) = Task.Run(Function() bankAccountProviderOrigin.GetBalanceAsync(Req1))

                                    Dim Req2 As New BankingIntegration.Models.BalanceRequest
                                    Req2.AccountNumber = CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String)
                                    Req2.ManagementCompanyName = xMgmtCoSetting.Name
                                    Req2.CustomerId = mTargetAccount.ClientID
                                    Req2.CustomerName = xSourceClientName
                                    Dim task2 As Task(Of BankingIntegration.Models.Balance) = Task.Run(Function() bankAccountProviderOrigin.GetBalanceAsync(Req2))

                                    sourceNewBalance = task1.Result.AvailableBalance
                                    targetNewBalance = task2.Result.AvailableBalance
                                Else
                                    If mSourceAccount.Bank.IsBankIntegrationV2() Then
                                        ' Only the V2 refresh sits in a Try; a failure there is
                                        ' reported while the transfer still counts as completed at
                                        ' the bank.
                                        Try
                                            Dim sourceClientID As String = CommonFunctions.GetLockbox(mSourceAccount.ClientID, mSourceAccount.Bank.BankID)
                                            Dim targetClientID As String = CommonFunctions.GetLockbox(mTargetAccount.ClientID, mTargetAccount.Bank.BankID)

                                            Dim Req1 As New BankingIntegration.Models.BalanceRequest
                                            Req1.AccountNumber = mSourceAccount.BankAccountNumber
                                            Req1.ManagementCode = mSourceAccount.Bank.MgmtCoID
                                            Req1.RoutingNumber = mSourceAccount.Bank.CheckRoutingNumber
                                            Req1.AssociationCode = sourceClientID
                                            Req1.ShortName = mSourceAccount.Bank.ShortName
                                            Req1.ClientId = Me.partner.ClientId
                                            Req1.ClientSecret = Me.partner.ClientSecret
                                            Req1.ManagementCompanyName = xMgmtCoSetting.Name
                                            Req1.CustomerId = mSourceAccount.ClientID
                                            Req1.CustomerName = xSourceClientName

                                            Dim Req2 As New BankingIntegration.Models.BalanceRequest
                                            Req2.AccountNumber = mTargetAccount.BankAccountNumber
                                            Req2.ManagementCode = mTargetAccount.Bank.MgmtCoID
                                            Req2.RoutingNumber = mTargetAccount.Bank.CheckRoutingNumber
                                            Req2.AssociationCode = targetClientID
                                            Req2.ShortName = mTargetAccount.Bank.ShortName
                                            Req2.ClientId = Me.partner.ClientId
                                            Req2.ClientSecret = Me.partner.ClientSecret
                                            Req2.ManagementCompanyName = xMgmtCoSetting.Name
                                            Req2.CustomerId = mTargetAccount.ClientID
                                            Req2.CustomerName = xSourceClientName

                                            Dim task1 As Task(Of BankingIntegration.Models.Balance) = Task.Run(Function() bankAccountProviderOrigin.GetBalanceAsync(Req1))
                                            Dim task2 As Task(Of BankingIntegration.Models.Balance) = Task.Run(Function() bankAccountProviderDestination.GetBalanceAsync(Req2))

                                            sourceNewBalance = task1.Result.AvailableBalance
                                            targetNewBalance = task2.Result.AvailableBalance
                                        Catch exi As Exception
                                            'During tests, we realized that the bank balance may display an error when the user tries to retrieve its
                                            'Still, this error is due to the third-party API being under maintenance, or other situations that do not necessarily mean
                                            'that the transfer was unsuccessfull.
                                            'In an asynchronous bank like this, the transfer is placed on the thirdparty provider's system but is not executed immediatly, so
                                            'it could still come back as NSF when trying to execute it for real.
                                            MsgBox($"The transfer was successful, but an error occurred while retrieving the newer bank balances. The error was: {exi.Message}.{vbCrLf}{vbCrLf}", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Bank Integration Warning")
                                        End Try
                                    End If
                                End If
                            End If

                            'Success message for all bank types
                            Dim msg As String = ControlChars.CrLf & "Source account (" & mSourceAccount.BankAccountNumber & "):" &
                                vbCrLf & "    previous balance = " & Functions.FormatCurrency(xSourceBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ", new balance = " & Functions.FormatCurrency(sourceNewBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & vbCrLf &
                                vbCrLf & "Target account (" & CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String) & "):" &
                                vbCrLf & "    previous balance = " & Functions.FormatCurrency(xTargetBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ", new balance = " & Functions.FormatCurrency(targetNewBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                            MsgBox("This transfer completed successfully (in Caliber and at the bank)." & vbCrLf & msg, MsgBoxStyle.Information, "Transfer Complete")
                            ' Set only on the path where the bank confirmed the posting.
                            xBankTransfer.PostedToBank = True
                        Else
                            ' eMsg from PostTransferAtBank explains the bank failure; the ledger
                            ' entries stay posted.
                            MsgBox("This transfer completed successfully in Caliber, but the transfer at the bank encountered an error. The error was: " & eMsg, MsgBoxStyle.Information, "Caliber Transfer Complete")
                        End If
                    Else
                        'User canceled posting to the bank, but still allow the local trasfer at the Caliber level
                        MsgBox("This transfer completed successfully in Caliber, but the transfer at the bank was canceled by the user.", MsgBoxStyle.Information, "Caliber Transfer Complete")
                    End If
                    ' The record links to the ledger through the token-based transaction ID and is
                    ' saved with a cleared eMsg.
                    xBankTransfer.GLTransactionID = xGLTransactionID
                    eMsg = ""
                    xBankTransfer.Save(eMsg)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    ' Reached for ledger-only transfers, including those where a bank error was
                    ' accepted.
                    MsgBox("This transfer completed successfully.", MsgBoxStyle.Information, "Transfer Complete")
                End If
                xBankTransfer.GLTransactionID = xGLTransactionID
                eMsg = ""
                xBankTransfer.Save(eMsg)

                DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' No ledger write was confirmed. The form stays open for a retry, and the kept
                ' token lets PostTransfer detect a transaction that was already finalized.
                MsgBox("An error occurred while performing this transfer.  The error was:  " & eMsg, MsgBoxStyle.Exclamation, "Transfer Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when the DalviTec_Beta setting reads "true" in any letter case. An empty
    ''' setting gives False. If the lookup throws, nothing is cached and the next call reads the
    ''' setting again.
    ''' </summary>
    Private Function LanbeDexBeta() As Boolean
        ' After the first successful read, later calls return the cached value without querying
        ' the setting.
        If mDalviTecFlag.HasValue Then Return mDalviTecFlag.Value
        'Get the flag from settings
        Dim SettingValue As String
        Dim tempstring2 As String
        Try
            ' The third argument receives a scratch string that is not read afterward.
            DT.GetSettingValue("DalviTec_Beta", SettingValue, tempstring2)
            ' Examples: TRUE and True give True, while yes gives False because only the
            ' lower-cased text true matches.
            mDalviTecFlag = IIf(String.IsNullOrWhiteSpace(SettingValue), False, SettingValue.ToLower = "true")
        Catch ex As Exception
        End Try
        Return mDalviTecFlag
    End Function

    ''' <summary>
    ''' Sends the already-recorded ledger transfer to the bank through the integration the source
    ''' bank uses. Exceptions inside the Try become False with eMsg set, and a source bank that
    ''' matches no branch also returns False.
    ''' </summary>
    Private Function PostTransferAtBank(ByVal glTransactionID As Integer, ByRef eMsg As String) As Boolean
        Dim xAccountNumber As String
        '1. Processing the Transfer at the bank at Account level (at the moment of processing the RTB)
        Try
            ' Here the integration type is held as an Integer and compared with 3, together with
            ' the beta flag.
            Dim BankType As Integer = CommonFunctions.BankIsAdvancedIntegration(mSourceAccount.AccountID)
            If LanbeDexBeta() And BankType = 3 Then
                'Create the request
                Dim req As New LanbeDex.Models.PostAccountTransferRequest()
                Dim xAPIUserName As String = ""
                Dim xPwd As String = ""

                'Collect MOO bank data
                req.HoaCouponId = CommonFunctions.GetLockbox(mSourceAccount.ClientID, mSourceAccount.Bank.BankID)
                ' GetMOOInfo supplies the connection details and the PmcCouponId, while
                ' HoaCouponId comes from the lockbox lookup above.
                CommonFunctions.GetMOOInfo(mSourceAccount.Bank.BankID, xAccountNumber, xAPIUserName, xPwd, req.PmcCouponId, eMsg)

                req.FromBankAccountNumber = mSourceAccount.BankAccountNumber ' BankAccountNumberFrom
                req.ToBankAccountNumber = CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String) ' BankAccountNumberTo
                req.Amount = xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) ' Transfer Amount

                ' The ledger token is sent as the transaction number so that the bank entry can be
                ' matched to the GL entries.
                req.TranNumber = glTransactionID ' Transaction Number used for later locating the transaction.
                req.Memo = txtLongDescription.Text ' Transaction note/description
                Dim xResult As ResponseResult =
                    New MutualPay(xAccountNumber, xAPIUserName, xPwd).PostAccountTransfer(req)
                ' A failed response copies the API's message into eMsg; Success is returned either
                ' way.
                If Not xResult.Success Then
                    eMsg = xResult.Message
                End If
                Return xResult.Success

            ElseIf BankIsELMENIA(mSourceAccount.AccountID) Then
                Dim elmeniaPwd As String = ""
                Dim elmeniaUserName As String = ""
                ' Same lazy build and rebuild rule for the ELMENIA client as in the click handler.
                If elmenia Is Nothing Then
                    GetAABAPIInfo(1, mSourceAccount.AccountID, elmeniaUserName, elmeniaPwd)
                    If elmeniaPwd <> "" Then
                        elmenia = New ZalnoTia.AllianceAPI(elmeniaUserName, elmeniaPwd, SharedObjects.Globals.gUsr.RefID)
                    End If
                Else
                    If elmenia.ManagementCompanyAuthKey = "" Then
                        GetAABAPIInfo(1, mSourceAccount.AccountID, elmeniaUserName, elmeniaPwd)
                        If elmeniaPwd <> "" Then
                            elmenia = New ZalnoTia.AllianceAPI(elmeniaUserName, elmeniaPwd, SharedObjects.Globals.gUsr.RefID)
                        End If
                    End If
                End If
                ' Both account types are Deposit, and the long description is passed for both
                ' description arguments.
                Return elmenia.TransferFunds(mSourceAccount.BankAccountNumber, ZalnoTia.AccountTypes.Deposit, CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String), ZalnoTia.AccountTypes.Deposit, xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing), txtLongDescription.Text, txtLongDescription.Text, eMsg)
            ElseIf BankIsQUAVENO(mSourceAccount.AccountID, False) Then
                ' Uses the talbero client created in the click handler's balance step; this method
                ' does not build it.
                Return talbero.BookTransfer(mSourceAccount.BankAccountNumber, CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String), xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing), glTransactionID, eMsg)
            ElseIf IsBankIntegrationPartner(mSourceAccount.AccountID) Then

                ' A missing bank, or a missing provider below, throws; the Catch turns that into
                ' False with the message in eMsg.
                If mSourceAccount.Bank Is Nothing Then
                    Throw New Exception("Error loading bank for the specified account.")
                End If

                Dim clientId As String = CommonFunctions.GetLockbox(mSourceAccount.ClientID, mSourceAccount.Bank.BankID)
                Dim provider As BankingIntegration.Clients.IBankAccountProvider = CommonFunctions.GetBankAccountProvider(mSourceAccount.Bank.BankID, DT, False)
                If provider Is Nothing Then
                    Throw New Exception($"Unable to load the bank account provider for {mSourceAccount.Bank.Name}.")
                End If

                Dim destinationAccountNumber As String = CType(CType(cboAccounts.SelectedItem, ListItem).Tag, String)
                Dim amount As Double = 0
                ' Parsed with Double.TryParse rather than decNull. After the Leave formatting,
                ' 1,234.50 parses to 1234.5 under a culture using those separators, and text that
                ' cannot be parsed leaves 0.
                If Not String.IsNullOrEmpty(txtAmount.Text) Then Double.TryParse(txtAmount.Text, amount)
                ' The source account's own Description is sent when it is set; otherwise the
                ' user's long description is sent.
                Dim description As String = If(String.IsNullOrEmpty(mSourceAccount.Description) OrElse mSourceAccount.Description = "", txtLongDescription.Text, mSourceAccount.Description)
                Dim clientName As String = Common_Objects.CommonFunctions.GetClientNameFromClientID(mSourceAccount.ClientID, DT)
                Dim xMgmtCoSetting As Telmevia.Base.Models.MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)
                'creating the request
                Dim xReq As New BankingIntegration.Models.TransferRequest
                xReq.CustomerReferenceId = glTransactionID.ToString
                xReq.AccountFrom = mSourceAccount.BankAccountNumber
                xReq.AccountTo = destinationAccountNumber
                xReq.Amount = amount
                xReq.DescriptionFrom = description
                xReq.DescriptionTo = String.Empty
                xReq.AssociationCode = clientId
                xReq.ManagementCode = mSourceAccount.Bank.MgmtCoID
                xReq.RoutingNumberFrom = mSourceAccount.Bank.CheckRoutingNumber
                xReq.RoutingNumberTo = mTargetAccount.Bank.CheckRoutingNumber
                xReq.ShortName = mSourceAccount.Bank.ShortName
                ' Me.partner comes from the V2 balance step of the click handler.
                xReq.ClientId = Me.partner.ClientId
                xReq.ClientSecret = Me.partner.ClientSecret
                xReq.ManagementCompanyName = xMgmtCoSetting.Name
                xReq.CustomerId = mSourceAccount.ClientID
                xReq.CustomerName = clientName
                ' Waits for TransferFunds; the method returns True whenever that call completes
                ' without throwing.
                Dim transferResponse = Task.Run(Function() provider.TransferFunds(xReq)).Result
                Return True
            End If
        Catch ex As AggregateException
            If ex.InnerException IsNot Nothing Then
                eMsg = ex.InnerException.Message
            Else
                eMsg = ex.Message
            End If
            Return False
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks only that a destination is chosen and that the amount is above zero, and moves focus
    ''' to the offending control on failure.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If cboAccounts.SelectedItem Is Nothing Then
            MsgBox("You must first select an account you want to transfer to.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboAccounts.Focus()
            Return False
        ElseIf xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) <= 0 Then
            MsgBox("You must enter a valid amount.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAmount.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the transfer as two ledger entries that share one confirmation token, then finalizes
    ''' that token. On success GLTransactionID receives the token; on failure it stays 0 and eMsg
    ''' says why.
    ''' </summary>
    Private Function PostTransfer(ByRef GLTransactionID As Integer, ByRef eMsg As String) As Boolean
        Try
            Dim xGLES As New ArrayList
            Dim xGLE As GeneralLedgerEntry
            ' The Value of the selected destination item is its AccountID, which receives the
            ' debit entry.
            Dim xA As Integer = CType(CType(cboAccounts.SelectedItem, ListItem).Value, Integer)
            Dim xNow As DateTime = Now
            Dim xSQL As String = ""
            Dim xAlreadyWritten As Boolean = False
            GLTransactionID = 0
            ' The first call asks for a new token. Later calls on the same form reuse it and first
            ' ask whether it was already finalized, refusing a second write.
            If mTokenID = 0 Then
                xSQL = "EXEC GetTransactionConfirmationToken"
                DT.SelectScalarInteger(xSQL, mTokenID, eMsg)
            Else
                xSQL = "EXEC GetTransactionConfirmationTokenFromID " & iNull(mTokenID, 1, True)
                ' The scalar result is read into a Boolean, and a true value blocks posting the
                ' same token again.
                Dim hasData As Boolean = DT.SelectScalarInteger(xSQL, xAlreadyWritten, eMsg)
                If xAlreadyWritten Then
                    eMsg = "This transaction has already been written to the database."
                    Return False
                End If
            End If
            Dim xDestinationCostCenterID As Integer = 0
            Dim xSourceCostCenterID As Integer = 0
            ' A cost-center ID stays 0 when its list has no selection, for example when the client
            ' has no cost centers.
            If Not cboCCFrom.SelectedItem Is Nothing Then
                xSourceCostCenterID = CType(CType(cboCCFrom.SelectedItem, ListItem).Value, Integer)
            End If
            If Not cboCCTo.SelectedItem Is Nothing Then
                xDestinationCostCenterID = CType(CType(cboCCTo.SelectedItem, ListItem).Value, Integer)
            End If
            xGLE = New GeneralLedgerEntry
            ' The posting date is today at midnight, so both entries share the same date with no
            ' time part.
            Dim d As DateTime = New DateTime(xNow.Year, xNow.Month, xNow.Day, 0, 0, 0)
            xGLE.AccountID = xA
            With xGLE
                .Amount = xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing)
                .ClientID = mClientID
                .CostCenterID = xDestinationCostCenterID
                ' The destination is the debit side and the source the credit side, with the same
                ' amount, so the pair balances.
                .Debit = True
                .Description = "Transfer from " & lblSource.Text.ToUpper
                .LongDescription = txtLongDescription.Text
                .PostingDate = d
                .Source = GeneralLedgerEntry.GLSources.BankTransfer
                .SourceID = 0
                ' Both entries carry the token as TransactionID, which ties them to the
                ' FinalizeTransactionConfirmation call below.
                .TransactionID = mTokenID
            End With
            xGLES.Add(xGLE)

            xGLE = New GeneralLedgerEntry
            xGLE.AccountID = mSourceAccount.AccountID
            With xGLE
                .Amount = xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing)
                .ClientID = mClientID
                .CostCenterID = xSourceCostCenterID
                .Debit = False
                .Description = "Transfer to " & CType(cboAccounts.SelectedItem, ListItem).Text
                .LongDescription = txtLongDescription.Text
                .PostingDate = d
                .Source = GeneralLedgerEntry.GLSources.BankTransfer
                .SourceID = 0
                .TransactionID = mTokenID
            End With
            xGLES.Add(xGLE)
            ' Success is decided by the finalize step below rather than by this call.
            DT.PostGLEntries(xGLES, eMsg)
            xSQL = "EXEC FinalizeTransactionConfirmation " & iNull(mTokenID, 1, True)
            ' Only a successful finalize hands the token back as the transaction ID.
            If DT.ExecuteSQL(xSQL, eMsg, Nothing) Then
                GLTransactionID = mTokenID
                Return True
            End If
            Return False
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the dialog with Cancel; nothing is written.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmBankTransfer_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the themed gradient behind the controls.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ' Normalizes the amount text with thousands separators and two decimals, for example
        ' 1234.5 becomes 1,234.50.
        txtAmount.Text = Format(xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing), "#,##0.00")
    End Sub

    Private Sub pbHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHelp.Click
        ' Shows the help tooltip for the clicked picture box.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    ''' <summary>
    ''' Reads one account's balance through a provider, with only the account number set on the
    ''' request. Null arguments throw, and any failure during the call returns Nothing.
    ''' </summary>
    Private Function GetBankAccountBalance(provider As BankingIntegration.Clients.IBankAccountProvider, accountNumber As String) As Caliber.BankingIntegration.Models.Balance
        'checking if the provider is null, below
        If provider Is Nothing Then Throw New ArgumentNullException(NameOf(provider))
        If String.IsNullOrEmpty(accountNumber) Then Throw New ArgumentNullException(NameOf(accountNumber))

        Try
            ' Call the asynchronous method and wait for completion
            Dim request As New BankingIntegration.Models.BalanceRequest
            request.AccountNumber = accountNumber
            ' Blocks until the asynchronous call finishes; any exception from it is caught below.
            Return Task.Run(Function() provider.GetBalanceAsync(request)).Result
        Catch ex As Exception
            ' Handle any exceptions that may occur during the process
            Return Nothing
        End Try

    End Function

End Class
