' Developer test routines and a background payee loader on the main form drive the banking
' integrations, MutualPay, positive pay cleanup and auto reconciliation directly from the desktop
' client. Most test routines first show an OK/Cancel warning and only act on OK. Several of them
' read scheduler task parameters through the LoadScheduleTaskItemParams procedure into
' SchedulerItemParameter objects and map each ParamType onto local settings before calling a
' BelteLin object. Failures travel back as an error-message string and are turned into exceptions
' so one catch block reports them. bwLoadPayees_DoWork and bwLoadPayees_RunWorkerCompleted form a
' pair in which the worker's error reaches the completion handler through e.Error.
Imports System.ComponentModel
Imports System.IO
Imports ZalnoTia
Imports APApplicationLayer
Imports APClasses
Imports APVBCentralDispersing
Imports Abstracts
Imports BelteLin
Imports APVendorManagement
Imports AutoUpdaterDotNET
Imports CDAcha
Imports Caliber_Application.Functions
Imports CaliberData
Imports CaliberPrinting
Imports CaliberTaskAgent
Imports CaliberWebService.CaliberWS
Imports APApp
Imports Common_Objects
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports HydraObjects
Imports IS_AP_Intergration
Imports AlmeVo
Imports Integrations
Imports Newtonsoft.Json
Imports QRCoder
Imports SharedObjects
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CommonClasses

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so any exception thrown here is not raised on the UI
    ''' thread but handed to bwLoadPayees_RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoadPayees_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim eh = New Abstracts.General.ErrorHelperABS()
        ' The null check sits outside the Try, but both paths still end as e.Error with this
        ' message shown to the user.
        If _apInvoiceEntry Is Nothing Then Throw New Exception("Cannot open invoice because the application is unavailable (null).")
        Try
            _apInvoiceEntry.LoadPayees(eh, True)
            ' LoadPayees reports problems through the ErrorHelperABS object rather than by
            ' throwing, so a set SomethingWrong flag is turned into an exception here.
            If eh.SomethingWrong Then Throw New Exception(eh.Message)
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its stack intact, so the completion
            ' handler sees the original error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends, successful or not, and is the only place load errors are shown.
    ''' </summary>
    Private Sub bwLoadPayees_RunWorkerCompleted(
        ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

        ' Detaching both handlers after each run means a later AddHandler on the same worker does
        ' not stack a second subscription that would load and report twice.
        RemoveHandler bwLoadPayees.DoWork, AddressOf bwLoadPayees_DoWork
        RemoveHandler bwLoadPayees.RunWorkerCompleted, AddressOf bwLoadPayees_RunWorkerCompleted
        ' A successful load shows nothing; only a failure produces a message, with the worker's
        ' exception text appended.
        If e.Error IsNot Nothing Then MessageBox.Show("The payees could not be loaded.  " & e.Error.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Reads the parameters of scheduler task item 13 and runs the AllianceNightly transaction
    ''' processing for the client they name.
    ''' </summary>
    Private Sub TestAllianceAutoRecViaAutomatedBankIntegration()

        Dim config As New ArrayList
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim taskItemId As Integer = 13
        ' If the query fails, config stays empty and every setting below keeps its initial value,
        ' for example clientId 0 and empty credentials.
        If Globals.DT.SelectFill($"EXEC [LoadScheduleTaskItemParams] {taskItemId}", "SIP", ds, eMsg) Then
            For Each r As DataRow In ds.Tables("SIP").Rows
                config.Add(New SchedulerItemParameter(r))
            Next
        End If

        Dim clientId As Integer = 0
        Dim runDate As Date = #11/6/2015#
        Dim clntNumber As String = ""
        Dim alliancePass As String = ""

        ' Each parameter row sets at most one setting; if a type occurs twice, the later row wins.
        For Each c As SchedulerItemParameter In config
            Select Case CType(c.ParamType, AlmeVo.Enums.SchedulerParamTypes)
                Case Enums.SchedulerParamTypes.ClientID
                    clientId = xNullFunctions.iNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.SkipFunding_BCFD
                    Dim skipBcfd As Boolean = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.SkipFunding_DFD
                    Dim skipFunding As Boolean = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.SkipFunding_IFD
                    Dim skipFunding As Boolean = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.RunDate
                    ' An unparseable run date falls back to seven days before today, so a run on a
                    ' Friday uses the previous Friday.
                    Try
                        runDate = xNullFunctions.dNull(c.ParamValue, Nothing, True)
                    Catch ex As Exception
                        runDate = Today.AddDays(-7)
                    End Try
                Case Enums.SchedulerParamTypes.SkipArb
                    Dim skipArb As Boolean = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.SkipAMLM
                    Dim skipAmlm As Boolean = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.SkipMajors
                    Dim skipMajors As Boolean = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.ClientNumber
                    clntNumber = xNullFunctions.sNull(c.ParamValue, Nothing, True)
                Case Enums.SchedulerParamTypes.AlliancePass
                    ' The stored password is passed through DECRYPT64 before use.
                    alliancePass = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(c.ParamValue, Nothing, True))
            End Select
        Next

        Dim allianceClient As New ZalnoTia.AllianceAPI("YOUR_ALLIANCE_PARTNER_ID", "YOUR_ALLIANCE_API_KEY", clntNumber, alliancePass)

        Dim allianceBaseUrlSetting As String = ""
        Dim eMsgBaseUrl As String = ""

        ' The base URL is replaced only when the setting lookup succeeds and returns a non-empty
        ' value; otherwise the client keeps the URL it was constructed with.
        If Globals.DT.GetSettingValue("Alliance.API.BaseUrl", allianceBaseUrlSetting, eMsgBaseUrl) Then

            If Not String.IsNullOrEmpty(allianceBaseUrlSetting) Then

                allianceClient.BaseUrl = allianceBaseUrlSetting

            End If
        End If

        Dim transactions As List(Of AccountHistoryRecord) = New List(Of AccountHistoryRecord)()

        Dim transDate As New Date(2021, 3, 31)

        Try

            Dim abi As New BelteLin.AutomatedBankingIntegration(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, "C:\Users\alex.sample\AppData\Roaming\Caliber\auto-rec.log")
            Dim eMsg1 As String = ""
            ' The call uses the fixed transDate together with the clientId, client number and
            ' password read above; a False result carries its reason in eMsg1, which becomes the
            ' exception message.
            If Not abi.RunAllianceNightlyTransactionProcessing(clientId, transDate, 999, clntNumber, alliancePass, eMsg1) Then Throw New Exception(eMsg1)

        Catch ex As Exception

            ' The error is shown, but execution continues to the summary message below.
            MsgBox(ex.Message)

        End Try

        MsgBox($"There are {transactions.Count} transactions for {transDate}.")

    End Sub

    ''' <summary>
    ''' Lets the user pick one MutualPay-enabled bank, then hands it to the TestMutualPay overload
    ''' with a log path.
    ''' </summary>
    Private Sub TestMutualPay()

        Dim frm As New XtraInputBoxArgs()
        Dim cbo As New ComboBoxEdit()
        frm.Caption = "Banks"
        frm.Prompt = "Select Bank"
        frm.DefaultButtonIndex = 0

        Dim banks As New List(Of Bank)
        banks = CommonFunctions.GetBanks(Globals.DT)

        ' Stopping here when no bank qualifies guarantees that the combo box has at least one
        ' item, which the Items(0) default below relies on.
        If Not banks.Any(Function(b) b.AdvancedIntegration = Enums.AdvancedIntegrationBanks.MutualPay) Then

            XtraMessageBox.Show("There are no banks configured for MutualPay", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If

        ' Only banks whose AdvancedIntegration is MutualPay are offered, so the selection cannot
        ' fall on another integration.
        cbo.Properties.Items.AddRange(banks.Where(Function(b) b.AdvancedIntegration = Enums.AdvancedIntegrationBanks.MutualPay).ToList())

        frm.Editor = cbo
        frm.DefaultResponse = cbo.Properties.Items(0)

        ' The dialog returns the selected item as Object, and it is cast back to Bank.
        Dim bk = CType(XtraInputBox.Show(frm), Bank)

        ' No run starts unless a bank object came back with a positive BankID.
        If bk IsNot Nothing AndAlso bk.BankID > 0 Then

            ' The log goes to mutual-pay-logging.log in a subfolder of the roaming
            ' application-data folder.
            Dim logFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber")
            TestMutualPay(bk.BankID, Path.Combine(logFilePath, "mutual-pay-logging.log"))

        End If

    End Sub

    ''' <summary>
    ''' Appends one timestamped line per call, opening and closing the file each time, so a call
    ''' such as AddLog(path, "done") adds "[&lt;current time&gt;]: done".
    ''' </summary>
    Private Sub AddLog(logPath As String, msg As String)

        Try
            ' The True argument opens in append mode and creates the file if it is missing; any
            ' I/O error is swallowed so logging never interrupts the caller.
            Dim sw = New StreamWriter(logPath, True)
            sw.WriteLine($"[{DateTime.Now}]: {msg}")
            sw.Flush()
            sw.Close()
            sw.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs RunQUAVENOPositivePayCleanup for runDate after confirmation and records the outcome
    ''' only in a log file, not on screen.
    ''' </summary>
    Private Sub TestTALBEROPositivePay(logFolder As String, runDate As Date)

        ' The name uses hh, a 12-hour clock, so runs at 09:15:30 and 21:15:30 on the same day
        ' produce the same suffix 091530 and append to one file.
        Dim logFileName As String = Path.Combine(logFolder, $"positive_pay_test_{Date.Now:yyyyMMddhhmmss}.log")

        Dim msg = XtraMessageBox.Show($"Preparing to post positive pay entries for Columbia Bank. If you are a Caliber developer click OK to run the banking integration task, otherwise please contact Caliber Support immediately. You may click cancel to cancel the task and load Caliber normally.", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

        If msg = MsgBoxResult.Ok Then

            Dim eMsg As String = ""

            Dim ppfg As New PositivePayFileGeneration()

            Try
                ' A False result logs the failure reason; a True result logs whatever text eMsg
                ' holds and then a success line.
                If Not ppfg.RunQUAVENOPositivePayCleanup(Globals.DT.ConnectionString, Globals.DT.ConnectionType, Globals.DT.URL, runDate, eMsg) Then

                    AddLog(logFileName, $"Positive Pay Cleanup Failed: {eMsg}")

                Else

                    AddLog(logFileName, eMsg)
                    AddLog(logFileName, $"Positive Pay Cleanup Successful")

                End If
            Catch ex As Exception

                ' An exception is logged as two lines, a fixed marker followed by the exception
                ' message.
                AddLog(logFileName, "An exception was thrown by RunQUAVENOPositivePayCleanup")
                AddLog(logFileName, ex.Message)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' After confirmation, loads the client IDs for bank 1 and processes a fixed Liberty-format CSV
    ''' file against them through AutoReconciliation.
    ''' </summary>
    Private Sub TestAutoRec()

        Dim ui As New AutoReconciliation(SharedObjects.Globals.gUsr)

        Dim msg = XtraMessageBox.Show($"Preparing to run auto reconciliation task. If you are a Caliber developer click OK to run the banking integration task, otherwise please contact Caliber Support immediately. You may click cancel to cancel the task and load Caliber normally.", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

        If msg = MsgBoxResult.Ok Then

            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim iBankID As Integer = 1

            Dim clientIds As New List(Of Integer)

            ' iNull receives 1 as its fallback, so the procedure is called with bank ID 1 either
            ' way.
            Dim sqlClnts = $"EXEC GetClientIDsPerBank " & xNullFunctions.iNull(iBankID, 1)
            ' If the client query fails, the error is shown and no file is processed.
            If Not Globals.DT.SelectFill(sqlClnts, "Clients", ds, eMsg) Then
                MsgBox(eMsg)
                Exit Sub
            End If

            Dim autoRecSched As New ArrayList

            For Each r As DataRow In ds.Tables("Clients").Rows

                Dim arObj As New AutoRecScheduleItemObject

                arObj.ClientName = xNullFunctions.sNull(r("ClientName"))
                arObj.ClientID = xNullFunctions.iNull(r("ClientID"))
                autoRecSched.Add(arObj)

                ' Only this clientIds list, not autoRecSched, is passed to ProcessAutoRecFile.
                clientIds.Add(xNullFunctions.iNull(r("ClientID")))

            Next

            Try
                Dim emsg1 As String = ""
                ' VB identifiers ignore case, so emsg1 declared above and eMsg1 here are the same
                ' variable that receives the failure reason.
                If Not ui.ProcessAutoRecFile("C:\Users\alex.sample\Desktop\DailyTrans_465100316_20210415090315.csv",
                                    AutoReconciliation.AutoRecFileType.Liberty,
                                    0, 0,
                                    Date.Today,
                                    Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, clientIds, eMsg1) Then

                    Throw New Exception(eMsg1)

                End If
            Catch ex As Exception

                MsgBox(ex.Message)

            End Try

        Else

            'Do nothing

        End If

    End Sub

    ''' <summary>
    ''' Runs a MutualPay batch for one bank after confirmation, logging to the given file path.
    ''' </summary>
    Private Sub TestMutualPay(ByVal bankId As Integer, ByVal logFilePath As String)

        ' The MutualPay object is constructed before the prompt, so it exists even when the user
        ' cancels.
        Dim mp As New BelteLin.MutualPay(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, logFilePath)
        Dim eMsg As String = ""

        Dim msg = XtraMessageBox.Show($"Preparing to run MutualPay for bank id '{bankId}'. If you are a Caliber developer click OK to run MutualPay, otherwise please contact Caliber Support immediately. You may click cancel to cancel the task and load Caliber normally.", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

        If msg = vbOK Then

            Try

                ' A False return carries its reason in eMsg, which is turned into an exception so
                ' the single catch block handles both kinds of failure.
                If Not mp.RunBatchProcess(bankId, eMsg) Then

                    Throw New Exception(eMsg)

                End If

            Catch ex As Exception

                ' The exception's type name is used as the dialog caption, which distinguishes
                ' reported failures (Exception) from errors thrown inside RunBatchProcess.
                Dim frm = XtraMessageBox.Show(ex.Message, ex.GetType().ToString(), MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        Else

            'Do nothing


        End If
    End Sub

    ''' <summary>
    ''' Loads a scheduler task item's parameters and runs the full automated banking integration
    ''' with them, passing the lockbox folder through.
    ''' </summary>
    Private Sub TestAutomatedBankingIntegrationTask(ByVal taskItemId As Integer, ByVal lockboxFileFolder As String)

        Dim msg = XtraMessageBox.Show($"Preparing to run automated banking integration task for Task ID ({taskItemId}). If you are a Caliber developer click OK to run the banking integration task, otherwise please contact Caliber Support immediately. You may click cancel to cancel the task and load Caliber normally.", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

        If msg = MsgBoxResult.Ok Then

            Dim eMsg As String = ""
            Dim config As New ArrayList
            Dim ds As New DataSet

            ' A failed parameter query is not reported; the run then proceeds with the defaults
            ' declared below.
            If Globals.DT.SelectFill($"EXEC [LoadScheduleTaskItemParams] {taskItemId}", "SIP", ds, eMsg) Then

                For Each r As DataRow In ds.Tables("SIP").Rows

                    config.Add(New SchedulerItemParameter(r))

                Next

            End If

            ' Defaults used when a parameter is absent: client 0, no skip flags set, a fixed run
            ' date and empty client number and password.
            Dim clientId As Integer = 0
            Dim skipBcfd As Boolean = False
            Dim skipDfd As Boolean = False
            Dim eMsgDfd As String = ""
            Dim skipIfd As Boolean = False
            Dim skipMajor As Boolean = False
            Dim skipAmlm As Boolean = False
            Dim skipArb As Boolean = False
            Dim rn As DateTime = #11/6/2015#
            Dim clntNumber As String = ""
            Dim alliancePass As String = ""

            ' Each ParamType sets one local; unrecognised types are ignored, and a repeated type
            ' overwrites the earlier value.
            For Each c As SchedulerItemParameter In config

                Select Case CType(c.ParamType, AlmeVo.Enums.SchedulerParamTypes)
                    Case Enums.SchedulerParamTypes.ClientID
                        clientId = xNullFunctions.iNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.SkipFunding_BCFD
                        skipBcfd = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.SkipFunding_DFD
                        skipDfd = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.SkipFunding_IFD
                        skipIfd = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.RunDate
                        ' An unreadable RunDate falls back to seven days before today rather than
                        ' keeping the fixed default.
                        Try
                            rn = xNullFunctions.dNull(c.ParamValue, Nothing, True)
                        Catch ex As Exception
                            rn = Today.AddDays(-7)
                        End Try
                    Case Enums.SchedulerParamTypes.SkipArb
                        skipArb = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.SkipAMLM
                        skipAmlm = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.SkipMajors
                        skipMajor = xNullFunctions.bNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.ClientNumber
                        clntNumber = xNullFunctions.sNull(c.ParamValue, Nothing, True)
                    Case Enums.SchedulerParamTypes.AlliancePass
                        alliancePass = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(c.ParamValue, Nothing, True))
                End Select

            Next

            Dim abi As New BelteLin.AutomatedBankingIntegration(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, "C:\Users\devuser\Documents\caliber-abi-log.txt")

            Try

                ' The flags, the run date and the lockbox folder are passed positionally, so their
                ' order must match the method's signature; eMsgDfd is a separate message slot,
                ' while the thrown error uses eMsg.
                If Not abi.RunAutomatedBankingIntegration(clientId, skipBcfd, skipDfd, eMsgDfd, skipIfd, skipMajor, skipAmlm, skipArb, rn, -1, eMsg, True, lockboxFileFolder, clntNumber, alliancePass) Then Throw New Exception(eMsg)

            Catch ex As Exception

                Dim frm = XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If

    End Sub

End Class
