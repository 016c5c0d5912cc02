' Decides which automated banking routine to run for one bank, based on how the bank is
' classified, and can first run a lockbox posting pass for banks on the first integration version.
' The public entry briefly opens a data connection to classify the bank, load its record and read
' a setting, then closes it and dispatches on the classification. The constructor's connection
' string, web service URL, connection type and log path are kept in fields and handed on to the
' helper routines. Results come back as a Boolean plus a ByRef message string, not as exceptions.
Imports System.Text
Imports CaliberData
Imports DataCore
Imports Common_Objects

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable

    Dim ccSet As SharedObjects.ClientClosingSettings
    Dim listQUAVENOVault As List(Of PPBIAPISetting)
    Dim listELMENIABanks As List(Of AABAPISetting)
    Private mlogPath As String = ""
    Private mCNString As String = ""
    Private mWSURL As String = ""
    Private mCNType As AlmeVo.Enums.ConnectionTypes = AlmeVo.Enums.ConnectionTypes.SQLAuthentication
    Private bVerbose As Boolean = True
    Private mDSBankIDS As DataSet
    Private mDSLBExtraData As DataSet
    Private mDSTAccts As DataSet
    Private mDSLockboxRecords As DataSet
    Private mLockboxRecords As DataSet

    Public Property VerboseLogging As Boolean
        Get
            Return bVerbose
        End Get
        Set(value As Boolean)
            bVerbose = value 'verbose logging of API requests and responses.
        End Set
    End Property

    ''' <summary>
    ''' Only stores the connection details; no connection is opened until a run starts.
    ''' </summary>
    Public Sub New(cnString As String, wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, strLogFile As String)
        mCNString = cnString
        mWSURL = wsURLStr
        mCNType = cnType
        mlogPath = strLogFile
    End Sub

#Region " IDisposable Support "
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    ' Only this list is set to Nothing here; the other lists and datasets keep
                    ' their references.
                    listQUAVENOVault = Nothing
                Catch ex As Exception
                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Function RunAutomatedBankingIntegration(
                                             ByVal BankID As Integer,
                                             ByVal bProcessLockbox As Boolean,
                                             ByVal bAllowPriorAccountNumbers As Boolean,
                                             ByVal sDescription As String,
                                             ByVal bUseTodayAsPostingDate As Boolean,
                                             ByVal bProcessTransactions As Boolean,
                                             ByVal bAlertForNSF As Boolean,
                                             ByVal bAlertForNewStatement As Boolean,
                                             ByVal dHardDate As Date,
                                             ByVal iUserRefID As Integer,
                                             ByRef erMsg As String,
                                             Automated As Boolean, InputFolderPath As String, AlternateBankUsername As String, AlternateBankPassword As String) As Boolean

        ' Forwards to the full overload with chargeback alerts turned off, so existing callers
        ' keep their behaviour.
        Return RunAutomatedBankingIntegration(BankID, bProcessLockbox, bAllowPriorAccountNumbers, sDescription, bUseTodayAsPostingDate, bProcessTransactions, bAlertForNSF, bAlertForNewStatement, False, dHardDate, iUserRefID, erMsg, Automated, InputFolderPath, AlternateBankUsername, AlternateBankPassword)
    End Function


    Public Function RunAutomatedBankingIntegration(
                                 ByVal BankID As Integer,
                                 ByVal bProcessLockbox As Boolean,
                                 ByVal bAllowPriorAccountNumbers As Boolean,
                                 ByVal sDescription As String,
                                 ByVal bUseTodayAsPostingDate As Boolean,
                                 ByVal bProcessTransactions As Boolean,
                                 ByVal bAlertForNSF As Boolean,
                                 ByVal bAlertForNewStatement As Boolean,
                                 ByVal bAlertForChargebacks As Boolean,
                                 ByVal dHardDate As Date,
                                 ByVal iUserRefID As Integer,
                                 ByRef erMsg As String,
                                 Automated As Boolean, InputFolderPath As String, AlternateBankUsername As String, AlternateBankPassword As String) As Boolean

        Dim bankValid As BankValidTypes
        Dim bnk As New Common_Objects.Bank
        Dim bIsIntegrationV1 As Boolean
        Dim variable As String = ""
        ' The connection is disposed before any dispatch, so every later helper works from the
        ' stored connection fields rather than from this instance.
        Using data As New CaliberData.Data(mCNString, mWSURL, mCNType)

            bankValid = IsValidBankID(BankID, data)

            bnk = Common_Objects.CommonFunctions.GetBank(BankID, data)

            Dim settingDefault As String = ""
            ' Reads the MutualPayAdvanced setting into variable, with an empty default; this value
            ' later decides whether a v1 MutualPay bank skips RunMutualPay.
            data.GetSettingValue("MutualPayAdvanced", variable, settingDefault)

        End Using

        ' A bank that could not be loaded is treated as not v1, so the lockbox pass is skipped
        ' rather than failing on Nothing.
        bIsIntegrationV1 = (Not bnk Is Nothing) AndAlso (bnk.IsBankIntegrationV1())
        If bIsIntegrationV1 Then
            'v1 Banking integratio
            Try
                RunAdvancedBankingAutomation(BankID, bProcessLockbox, bAllowPriorAccountNumbers, sDescription, bProcessTransactions, bAlertForNewStatement, dHardDate, InputFolderPath)
            Catch ex As NotImplementedException
                ' MutualPay banks log the exception and carry on to the dispatch below; every
                ' other bank stops here with the formatted message.
                If bankValid <> AutomatedBankingIntegration.BankValidTypes.CABMOH_MutualPay Then
                    erMsg = FormatErrorMessage(ex, 1)
                    Return False
                Else
                    'allow processing
                    AddLog(FormatErrorMessage(ex, 1))
                End If
            Catch ex As Exception
                erMsg = FormatErrorMessage(ex, 1)
                Return False
            End Try
        End If


        ' Overwrites erMsg with the numeric code of the classification. On paths that return True,
        ' the caller gets this code instead of an error text.
        erMsg = CInt(bankValid)

        ' An invalid bank counts as success, with nothing further done.
        If bankValid = BankValidTypes.Invalid Then
            Return True
        End If

        Select Case bankValid
            Case BankValidTypes.AdvancedBankingIntegrationPartner
                'avoid error. (Integration does not need to pull bank transactions.)
            Case BankValidTypes.QUAVENO
                If Not RunQUAVENOAutomation(BankID, bProcessLockbox, bAllowPriorAccountNumbers, sDescription, bUseTodayAsPostingDate, bProcessTransactions, bAlertForNSF, bAlertForNewStatement, dHardDate, iUserRefID, InputFolderPath, erMsg) Then
                    Return False
                End If
                ' QUAVENO returns here and never reaches the end of the Select.
                AddLog("200 - Automated Banking Task completed for Columbia Bank.")
                Return True
            Case BankValidTypes.Alliance
                If Not RunAllianceAutomation(BankID, bProcessLockbox, bAllowPriorAccountNumbers, sDescription, bUseTodayAsPostingDate, bProcessTransactions, bAlertForNSF, bAlertForNewStatement, bAlertForChargebacks, dHardDate, iUserRefID, InputFolderPath, AlternateBankUsername, AlternateBankPassword, erMsg) Then
                    Return False
                End If
            Case BankValidTypes.CABMOH_MutualPay
                ' A v1 MutualPay bank with no MutualPayAdvanced value has already had its lockbox
                ' pass, so it succeeds without a batch run.
                If String.IsNullOrEmpty(variable) And bIsIntegrationV1 Then Return True
                If Not RunMutualPay(mCNString, mWSURL, mCNType, BankID, erMsg) Then
                    Return False
                End If
                Return True

            Case BankValidTypes.UnionBankAUTOLOCKBOX
                If Not RunUnionBankAutomatedLockbox(mCNString, mWSURL, mCNType, BankID, InputFolderPath, bAllowPriorAccountNumbers, sDescription, dHardDate, bProcessTransactions, erMsg) Then
                    ' The message is trimmed and lower-cased before the prefix test, so " Error 9:
                    ' ..." also counts as the no-file case and is treated as success.
                    If (erMsg.Trim.ToLower.StartsWith("error 9")) Then 'no lockbox file.
                        Return True
                    Else
                        Return False
                    End If

                End If

            Case BankValidTypes.non_AI
                Return True
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Builds a numbered message down the InnerException chain. For an outer "A" whose inner
    ''' exception is "B", the result is "1. A2. B" followed by a line break, because the nested text
    ''' goes through AppendLine with no separator before it.
    ''' </summary>
    Private Function FormatErrorMessage(ex As Exception, index As Integer) As String
        Dim msg As New StringBuilder()
        msg.AppendFormat("{0}. {1}", index, ex.Message)
        If ex.InnerException IsNot Nothing Then
            index = index + 1
            msg.AppendLine(FormatErrorMessage(ex.InnerException, index))
        End If

        Return msg.ToString()
    End Function

    Private Function RunMutualPay(cnstring As String, wsurl As String, cntype As AlmeVo.Enums.ConnectionTypes, iBankID As Integer, ByRef ermsg As String) As Boolean
        Dim mp As New MutualPay(cnstring, wsurl, cntype, mlogPath)
        ' The batch result and any message from MutualPay are passed straight back to the caller.
        If Not mp.RunBatchProcess(iBankID, ermsg) Then
            Return False
        End If

        Return True

    End Function
    Private Sub RunAdvancedBankingAutomation(BankID As Integer, bProcessLockbox As Boolean, bAllowPriorAccountNumbers As Boolean, sDescription As String, bProcessTransactions As Boolean, bAlertForNewStatement As Boolean, dHardDate As Date, InputFolderPath As String)

        If (bProcessLockbox) Then
            Dim listPostDates As New List(Of Date)
            Dim listLastProcessedDates As New List(Of Date)
            ' The loop bound is inclusive, so the range runs from the hard date through yesterday.
            ' With a hard date three days ago, numdays is 2 and the loop checks the hard date, the
            ' next day and yesterday. A hard date of today gives -1, and no day is checked.
            Dim numdays As Long = DateDiff(DateInterval.Day, dHardDate, Date.Today) - 1


            ' Any failure here is passed to the caller before any day in the range is
            ' posted.
            listLastProcessedDates.AddRange(GetDatesForProcessedBankBatches(BankID, dHardDate))

            For i As Integer = 0 To numdays

                AddLog($"Evaluating {dHardDate.AddDays(i)} as posting date.")

                ' Contains compares full Date values, so a processed date only matches if its time
                ' of day equals that of the hard date plus i days.
                If Not listLastProcessedDates.Contains(dHardDate.AddDays(i)) Then
                    AddLog($"Adding {dHardDate.AddDays(i)} to list of dates to post.")
                    listPostDates.Add(dHardDate.AddDays(i))
                Else
                    AddLog($"{dHardDate.AddDays(i)} already posted.")
                End If

            Next

            ' All dates are gathered first and then posted in ascending order. An exception from
            ' one day stops the days after it.
            For Each ddate In listPostDates
                ProcessLockboxByBank(BankID, ddate, InputFolderPath, bAllowPriorAccountNumbers, sDescription)
            Next
        End If

        ' These checks run after the lockbox posting, so lockbox work is done before the caller's
        ' NotImplementedException handling takes over.
        If (bProcessTransactions) Then
            Throw New NotImplementedException
        End If

        If (bAlertForNewStatement) Then
            Throw New NotImplementedException
        End If

    End Sub

End Class
