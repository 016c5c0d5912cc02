' Fetches a bank statement PDF for one account and date range, and hands it to the report viewer
' as a file URI. RunReport calls GetPDFPath, which picks a single retrieval route by testing the
' account's bank in a fixed order: two dedicated bank APIs, a lockbox web service, statements
' stored in the database, or a generic bank-integration provider in two versions. Each route
' writes or receives a local file under a temp folder and returns its path. Otherwise it returns
' an empty string and leaves error text that is copied to the caller's erMsg. The account, dates
' and message flag given to the constructor are shared by all routes, and message boxes appear
' only when that flag is set, apart from one login prompt.
Imports CaliberData
Imports System.IO
Imports System.Reflection
Imports CommonClasses
Imports AlmeVo
Imports StaticObjects
Imports CommonObjects
Imports DevExpress.Utils.Mvvm.Helpers
Imports SharedObjects
Imports QUAVENO
Imports Caliber.BankingIntegration.Models
Imports Caliber.BankingIntegration.Clients
Imports Caliber.Base.Models
Imports LoggingService

''' <summary>
''' Report whose output is a PDF file exposed through URL rather than generated HTML.
''' </summary>
Public Class BankStatementsReport
    Inherits ReportBase

    ''' <summary>
    ''' Account whose statement is fetched; RunReport returns False without any lookup when this is
    ''' zero or negative.
    ''' </summary>
    Private mAccountID As Integer
    Private mStartDate As Date
    Private mEndDate As Date

    ''' <summary>
    ''' When False, errors reach the caller only through erMsg, except for the login prompt in the
    ''' ELMENIA route, which is shown regardless.
    ''' </summary>
    Private mDisplayMessages As Boolean = False

#Region "Properties"
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BankStatementReport"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Stores the inputs for a later RunReport and fetches nothing here. StartDate is read only by
    ''' the QUAVENO and stored-statement routes, while the other routes use EndDate alone.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal cID As Integer, ByVal AccountID As Integer, ByVal StartDate As Date, ByVal EndDate As Date, Optional bDisplayMessages As Boolean = False)
        MyBase.New(_cp, Enums.ReportTypes.BankStatement)
        ReportTitle = "Bank Statement"

        mAccountID = AccountID
        ClientID = cID
        mStartDate = StartDate
        mEndDate = EndDate

        mDisplayMessages = bDisplayMessages
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Produces no HTML; Return Nothing in a Boolean function yields False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Try
                Return Nothing
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Clears mHTML and publishes the statement through URL, so the viewer loads the PDF instead of
    ''' HTML. Returns True only when a path came back; on False, erMsg holds whatever GetPDFPath
    ''' set, if anything.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Try

                Dim pdfPath As String = ""
                mHTML = ""

                If mAccountID > 0 Then
                    pdfPath = GetPDFPath(mAccountID, erMsg)

                    If pdfPath <> "" Then
                        ' A local path such as a temp PDF under the user settings folder becomes a
                        ' file URI here.
                        URL = New Uri(pdfPath)  'need to convert to URI() for BrowserForm to view
                        Return True
                    End If
                End If

                Return False

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Uses the first bank test that passes, in the order below, so an account matching several
    ''' tests only ever takes the earliest route. Returns the full path of a local PDF or an empty
    ''' string; in the empty case errMsg, if set, is copied to erMsg at the end. The tests read
    ''' mAccountID while the lookups read the AccountID argument, and RunReport passes the same
    ''' value for both.
    ''' </summary>
    Private Function GetPDFPath(ByVal AccountID As Integer, ByRef erMsg As String) As String
        Dim sql As String = ""
        Dim filePath As String = ""
        Dim errMsg As String = ""

        If CommonFunctions.BankIsQUAVENO(mAccountID) Then

            Dim QUAVENO_iAPI As Integration = Nothing

            ' QUAVENO_iAPI was just declared as Nothing, so credentials are read on every call.
            If QUAVENO_iAPI Is Nothing Then
                Dim _ClientSecret As String = ""
                Dim _ClientID As String = ""
                Dim _SubscriptionKey As String = ""

                ' Fills the three credential strings by reference; only the client ID and
                ' subscription key must be non-empty before the client is built.
                CommonFunctions.GetPPBIAPIInfo(1, AccountID, _ClientSecret, _ClientID, _SubscriptionKey)

                If _ClientID <> "" And _SubscriptionKey <> "" Then
                    QUAVENO_iAPI = New Integration(_ClientSecret, _ClientID, _SubscriptionKey)
                End If
            End If

            If Not QUAVENO_iAPI Is Nothing Then

                Dim AccountNumber As Decimal = 0
                Dim ProductNumber As Decimal = 0

                ' The API call below is keyed by ProductNumber together with both report dates.
                CommonFunctions.GetQUAVENOBankInfo(AccountID, AccountNumber, ProductNumber)

                filePath = QUAVENO_iAPI.GetLatestStatementFromDate(ProductNumber, mStartDate, mEndDate, errMsg)

                ' An empty path with no error text falls through to an empty result, leaving erMsg
                ' unchanged.
                If filePath <> "" Then
                    Return filePath
                ElseIf errMsg <> "" Then
                    If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Exclamation, "Bank Statement Error")
                End If
            End If
        ElseIf CommonFunctions.BankIsELMENIA(mAccountID) Then

            Dim ELMENIA_API As ZalnoTia.AllianceAPI = Nothing

            If ELMENIA_API Is Nothing Then
                Dim APIKey As String = ""
                Dim SecretKey As String = ""

                ' Fills SecretKey and APIKey by reference; only APIKey has to be non-empty for a
                ' login attempt.
                CommonFunctions.GetAABAPIInfo(1, AccountID, SecretKey, APIKey)

                If APIKey <> "" Then
                    ' A failed login always shows a prompt. Cancel rethrows to the caller, while
                    ' OK continues with no API object, so this route then returns an empty path
                    ' without error text.
                    Try
                        ELMENIA_API = New ZalnoTia.AllianceAPI(SecretKey, APIKey, gUsr.RefID)
                    Catch ex As Exception
                        If MsgBox("Unable to log into the Western Alliance Bank (WAB) API to retrieve bank statements.  Do you want to want to continue running Report Runner for this client?", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Western Alliance Bank (WAB) Statement Error") = MsgBoxResult.Cancel Then
                            Throw ex
                        End If
                    End Try
                End If
            End If

            If Not ELMENIA_API Is Nothing Then
                Dim AccountNumber As Decimal = 0

                CommonFunctions.GetELMENIABankInfo(AccountID, AccountNumber)

                ' Only the end date is sent, and the decimal account number is narrowed with CLng,
                ' which rounds any fraction. The path and error come back by reference; a False
                ' result skips both.
                If ELMENIA_API.ViewBankStatement(CLng(AccountNumber), mEndDate, filePath, errMsg) Then
                    If filePath <> "" Then
                        Return filePath
                    ElseIf errMsg <> "" Then
                        If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Exclamation, "Bank Statement Error")
                    End If
                End If
            End If

        ElseIf CommonFunctions.BankIsUnion(mAccountID) Then
            ' Credentials and the lockbox code are read through a stored procedure into a table
            ' named UB.
            Dim params As OleDb.OleDbParameter() = {
                BuildParam(OleDb.OleDbType.Integer, AccountID, "@AccountID")
            }

            Dim ds As New DataSet
            If Not DT.ExecuteSPFill("GetUBBankInfo", params, "UB", ds, errMsg) Then
                If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Information, gBrandName)
            End If

            Dim USERNAME As String = ""
            Dim PWORD As String = ""
            Dim LOCKCODE As String = ""

            ' When several rows come back, the values from the last row are the ones kept.
            For Each dr As DataRow In ds.Tables("UB").Rows
                USERNAME = sNull(dr("Username"))
                ' The stored password is decoded with DECRYPT64 before it is passed to the web
                ' service.
                PWORD = DECRYPT64(sNull(dr("Password")))
                LOCKCODE = sNull(dr("LockboxCode"))
            Next

            ' The message appears when no lockbox code is found, and the request below is then
            ' not attempted.
            If LOCKCODE = "" Then
                errMsg = "Unable to find an appropriate lockbox code associated with this account. Union Bank requires an association code in order to retrieve statements."
                If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Information, gBrandName)
                erMsg = errMsg
                Return ""
            End If

            ' Statements for this route go to a temp folder under the user settings path, which
            ' the helper creates if it is missing.
            Dim STATEMENTPATH As String = gUserSettingsPath & "temp\"
            Dim StatementFileName As String = ""
            Dim StatementFileExtension As String = ""
            Dim StatementFullFileName As String = ""
            ' On success the full path written by the helper is returned. On failure errMsg holds
            ' the service's last message and reaches erMsg at the end of the method.
            If Not GetUnionBankStatementFile(DT.ConnectionString, DT.URL, DT.ConnectionType, STATEMENTPATH, USERNAME, PWORD,
                                      mEndDate, LOCKCODE, StatementFileName, StatementFileExtension, StatementFullFileName, errMsg) Then
                If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Information, gBrandName)
            Else
                Return StatementFullFileName
            End If
        ElseIf CommonFunctions.HasBankStatements(mAccountID) Then

            Dim statementID As Integer = 0

            ' Picks the newest stored statement whose date falls inside the report range; with two
            ' statements in range, the later-dated one is chosen.
            sql = "SELECT TOP 1 ID FROM BankStatements WHERE AccountID = " & iNull(mAccountID) & " AND StatementDate BETWEEN " & dNull(mStartDate) & " AND " & dNull(mEndDate) & " ORDER BY StatementDate DESC"
            ' A failed query leaves statementID at 0 and skips this block, and the query's errMsg
            ' reaches erMsg at the end.
            If DT.SelectScalarInteger(sql, statementID, errMsg) Then
                If statementID > 0 Then

                    ' The file is created before the download, so the path is fixed even if the
                    ' download brings back nothing.
                    filePath = Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "temp\" & CommonFunctions.GetTempFileName(".pdf")
                    errMsg = ""

                    Dim fs As New FileStream(filePath, FileMode.Create)
                    Dim statementBLOB() As Byte = Nothing

                    ' The BLOB column is read by row ID; only a non-empty array is written out and
                    ' returned.
                    If DT.DownloadObject(statementBLOB, "BankStatements", "ID", "StatementBLOB", statementID, errMsg) Then
                        If statementBLOB IsNot Nothing AndAlso statementBLOB.Length > 0 Then
                            fs.Write(statementBLOB, 0, statementBLOB.Length)
                            fs.Flush()
                            fs.Close()
                            fs.Dispose()
                            fs = Nothing

                            Return filePath
                        End If
                    Else
                        If errMsg <> "" Then
                            If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Exclamation, "Bank Statement Error")
                        End If
                    End If
                    ' An empty or failed download ends here: the stream is released and the path
                    ' cleared, so an empty result is returned.
                    If fs IsNot Nothing Then fs.Dispose()
                    filePath = ""
                Else
                    ' Gives the caller a reason, because no file path is produced in this case.
                    errMsg = "Statement could not be found."
                End If
            End If
        ElseIf Common_Objects.CommonFunctions.IsBankIntegrationPartner(mAccountID) Then
            Dim statements As New List(Of Date)

            Dim account = Common_Objects.CommonFunctions.GetAccount(mAccountID, DT)
            ' If the account or its bank cannot be loaded, or the bank is flagged for neither
            ' integration version, this route returns an empty path with no error text.
            If account IsNot Nothing AndAlso account.Bank IsNot Nothing Then
                Dim lockboxCode = Common_Objects.CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)
                Dim bankIntegrationPartner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID)

                If account.Bank.IsBankIntegrationV1 Then
                    Try

                        ' The factory selects a client from the partner record. Any exception in
                        ' this block, including the missing-statement one below, becomes errMsg
                        ' and an empty path.
                        Dim bankClient = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankIntegrationPartner)

                        Dim bankAccountNumber = Common_Objects.CommonFunctions.GetBankAccountNumberFromAccountID(mAccountID, DT)
                        Dim statementFile = bankClient.GetBankStatement(bankIntegrationPartner.CustomerId, lockboxCode, mEndDate, bankAccountNumber)


                        If statementFile Is Nothing Then
                            Throw New Exception($"Bank statement does not exist for {mEndDate.ToShortDateString()}.")
                        End If

                        Dim fileName = Common_Objects.CommonFunctions.GetTempFileName(".pdf")
                        fileName = AlmeVo.Globals.gUserSettingsPath & "temp\" & fileName
                        filePath = fileName
                        ' The returned bytes are written unchanged to a new temp PDF.
                        File.WriteAllBytes(fileName, statementFile)


                    Catch ex As Exception
                        filePath = ""
                        errMsg = ex.Message
                        If mDisplayMessages Then
                            MsgBox(errMsg, MsgBoxStyle.Exclamation, "Bank Statement Error")
                        End If
                    End Try
                ElseIf account.Bank.IsBankIntegrationV2 Then
                    Try
                        Dim fileName = Common_Objects.CommonFunctions.GetTempFileName(".pdf")
                        filePath = AlmeVo.Globals.gUserSettingsPath & "temp\" & fileName

                        Dim lockboxCodeV2 = CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)
                        Dim bankAccountNumber = Common_Objects.CommonFunctions.GetBankAccountNumberFromAccountID(mAccountID, DT)
                        ' Two provider instances are made: this one lists statements, and a second
                        ' one below fetches the chosen file.
                        Dim bankAccountProvider As IBankAccountProvider = CommonFunctions.GetBankAccountProvider(account.Bank.BankID, DT, False)
                        Dim managementCompanyName = CommonFunctions.GetClientNameFromClientID(account.ClientID, DT)
                        Dim managementCompanySettings As MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)
                        Dim bankStatementRequest As New BankStatementRequest With {
                            .BankAccountNumber = account.BankAccountNumber,
                            .ManagementCode = account.Bank.MgmtCoID,
                            .RoutingNumber = account.Bank.CheckRoutingNumber,
                            .AssociationCode = lockboxCodeV2,
                            .ClientId = bankIntegrationPartner.ClientId,
                            .ClientSecret = bankIntegrationPartner.ClientSecret,
                            .ManagementCompanyName = managementCompanySettings.Name,
                            .CustomerId = account.ClientID, .CustomerName = managementCompanyName
                        }

                        ' statementType stays "Statement" unless the fallback below copies a
                        ' listed item's type.
                        Dim statementId = String.Empty
                        Dim statementType = "Statement"
                        ' Partner 13 skips the listing and uses the end date formatted MM-dd-yyyy
                        ' as the statement ID, so March 5 of a year becomes 03-05 followed by the
                        ' year.
                        If bankIntegrationPartner.IntegrationPartnerID = 13 Then
                            statementId = mEndDate.ToString("MM-dd-yyyy")
                        Else
                            ' Task.Run(...).Result blocks this thread until the provider's call
                            ' completes.
                            Dim bankStatements = Task.Run(Function() bankAccountProvider.GetBankStatements(bankStatementRequest)).Result

                            If Not bankStatements.Any() Then
                                Throw New Exception($"Account {account.AccountName} - Bank statement does not exist for the date {mEndDate.ToShortDateString()}")
                            Else
                                'Retrieve the bankStatement according to the search Date  
                                For Each item In bankStatements
                                    ' The loop does not stop at a match, so if several items share
                                    ' the end date, the last one in list order wins.
                                    If item.StatementDate.HasValue Then
                                        If item.StatementDate.Value.Date = mEndDate.Date Then
                                            statementId = item.BankStatementId
                                        End If
                                    End If
                                Next
                                'if no statement is returned for the specified date, default retrieval of statement. 
                                If statementId = String.Empty Then
                                    ' With no exact date match, the last listed item is used along
                                    ' with its type. For example, items for the 1st and the 15th
                                    ' with an end date of the 20th give whichever of the two comes
                                    ' last in the returned order.
                                    statementId = bankStatements.Last().BankStatementId
                                    statementType = bankStatements.Last().Type
                                End If
                            End If

                        End If

                        ' The second request repeats the account fields and adds the chosen
                        ' statement ID and type.
                        Dim bankStatementFileRequest As New BankStatementRequest With {
                            .BankAccountNumber = account.BankAccountNumber,
                            .ManagementCode = account.Bank.MgmtCoID,
                            .RoutingNumber = account.Bank.CheckRoutingNumber,
                            .StatementId = statementId,
                            .ClientId = bankIntegrationPartner.ClientId,
                            .ClientSecret = bankIntegrationPartner.ClientSecret,
                            .AssociationCode = lockboxCodeV2,
                            .ManagementCompanyName = managementCompanySettings.Name,
                            .CustomerId = account.ClientID,
                            .CustomerName = managementCompanyName,
                            .StatementType = statementType
                        }
                        Dim bankStatementFileProvider As IBankAccountProvider = CommonFunctions.GetBankAccountProvider(account.Bank.BankID, DT, False)
                        ' The file arrives as Base64 text in FileContents and is decoded to bytes
                        ' before writing.
                        Dim bankStatementFile = Task.Run(Function() bankStatementFileProvider.GetBankStatementById(bankStatementFileRequest)).Result

                        ' FileMode.Create overwrites any existing file at the temp path.
                        Using fileStream As New FileStream(filePath, FileMode.Create)
                            Dim bytes = Convert.FromBase64String(bankStatementFile.FileContents)
                            fileStream.Write(bytes, 0, bytes.Length)
                            fileStream.Flush()
                        End Using

                    Catch ex As Exception
                        filePath = ""
                        errMsg = ex.Message
                        If mDisplayMessages Then
                            MsgBox(errMsg, MsgBoxStyle.Exclamation, "Bank Statement Error")
                        End If
                    End Try
                End If
            End If
        Else
            ' Falls back to a generic phrase when the bank name is empty, so the message still
            ' reads as a sentence.
            Dim bank As String = CommonFunctions.GetBankName(AccountID)
            If bank = "" Then bank = "The bank for this account "
            errMsg = "Caliber does not currently integrate bank statements electronically with " & bank & "."
            If mDisplayMessages Then MsgBox(errMsg, MsgBoxStyle.Exclamation, "Feature Not Available")
        End If

        ' Copies the local error only when no file was produced. Routes that succeeded, or set no
        ' text, leave erMsg as the caller passed it.
        If filePath = "" And errMsg <> "" Then erMsg = errMsg

        Return filePath
    End Function

    ''' <summary>
    ''' Calls the lockbox web service for the statement date, stepping back a day at a time for up
    ''' to eight attempts, and writes the first non-empty file received into filepath. Returns True
    ''' with fullfilename set on success; otherwise it returns False, with ermsg holding the
    ''' service's last message or an exception's text. filename and fileext are filled by the
    ''' service but play no part in the saved name.
    ''' </summary>
    Private Function GetUnionBankStatementFile(ByVal connectionString As String, ByVal uRL As String, ByVal connectionType As AlmeVo.Enums.ConnectionTypes, ByVal filepath As String, ByVal username As String, ByVal pword As String,
                                           ByVal statementdate As Date, ByVal assoccode As String, ByRef filename As String, ByRef fileext As String, ByRef fullfilename As String, ByRef ermsg As String) As Boolean
        Try
            Dim ubws As New com.mysmartstreet.www.HOADTS

            If Not Directory.Exists(filepath) Then
                Directory.CreateDirectory(filepath)
            End If

            Dim udate As String = xNullFunctions.Ensure2Digits(statementdate.Month).ToString & "/" & xNullFunctions.Ensure2Digits(statementdate.Day).ToString & "/" & statementdate.Year.ToString
            Dim errmsg As String = ""
            Dim fileSuccess As Boolean = False
            ' Saved files always get .pdf, whatever extension the service reports.
            Dim fileExtension As String = ".pdf"
            Dim i As Integer = 1
            Dim _statementData As Byte()
            ' Math.Min(x, 1) keeps the first attempt on the requested date and moves back one day
            ' on each later attempt, so for an end date D the attempts are D, D-1, and so on down
            ' to D-7.
            For x As Integer = 0 To 7
                statementdate = statementdate.AddDays(-Math.Min(x, 1))
                udate = xNullFunctions.Ensure2Digits(statementdate.Month).ToString & "/" & xNullFunctions.Ensure2Digits(statementdate.Day).ToString & "/" & statementdate.Year.ToString
                ' The service returns its message as the result and fills the data, name and
                ' extension by reference.
                errmsg = ubws.GetStatementFileData(username, pword, udate, assoccode, _statementData, filename, fileext)
                If Not _statementData Is Nothing Then
                    If _statementData.Length <> 0 Then
                        'write the binary data to the file
                        Dim filePathName As String = filepath
                        ' The saved name is built from the date that returned the file, with the month
                        ' and day padded to two digits like the request date.
                        Dim baseFileName As String = "Statement-" & assoccode & "-" & statementdate.Year & xNullFunctions.Ensure2Digits(statementdate.Month) & xNullFunctions.Ensure2Digits(statementdate.Day)
                        Dim defaultFileName As String = baseFileName

                        If filePathName.EndsWith("\") = False Then
                            filePathName &= "\"
                        End If

                        ' An existing file of that name is deleted. When deletion fails, a
                        ' numbered name is tried instead, such as base(1).pdf and then
                        ' base(2).pdf, until a free name is found.
                        While IO.File.Exists(filePathName & defaultFileName & fileExtension)
                            Try
                                IO.File.Delete(filePathName & defaultFileName & fileExtension)
                            Catch ex As Exception
                                defaultFileName = baseFileName & "(" & i.ToString & ")"
                                i += 1
                            End Try
                        End While

                        filePathName = filePathName & defaultFileName & fileExtension
                        fullfilename = filePathName
                        ' CreateNew fails if the file exists, which the loop above has ruled out.
                        Dim fs As New FileStream(filePathName, FileMode.CreateNew)
                        fs.Write(_statementData, 0, _statementData.Length)
                        fs.Flush()
                        fs.Close()
                        fs.Dispose()
                        _statementData = Nothing
                        fileSuccess = True
                        ' Leaving on the first saved file means earlier dates are never requested
                        ' after a success.
                        Exit For
                    Else
                        fileSuccess = False
                        ermsg = errmsg
                        ' Only a message starting with "error 8 - system error" (trimmed,
                        ' case-insensitive) lets the loop try the previous day; any other empty
                        ' result stops the search.
                        If errmsg.Trim.ToLower.StartsWith("error 8 - system error") Then
                            'do nothing
                        Else
                            Exit For
                        End If
                    End If
                Else
                    ' A Nothing result is treated the same way as an empty array.
                    fileSuccess = False
                    ermsg = errmsg
                    If errmsg.Trim.ToLower.StartsWith("error 8 - system error") Then
                        'do nothing
                    Else
                        Exit For
                    End If
                End If
            Next
            Return fileSuccess
        Catch ex As Exception
            ' Any exception, including from creating the folder or writing the file, becomes a
            ' False result carrying its message.
            ermsg = ex.Message
            Return False
        End Try
    End Function

#End Region

End Class
