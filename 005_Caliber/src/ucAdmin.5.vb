' Handles three automatic-lockbox alerts raised by fAlerts, each identified by a lockbox record
' ID, so a user can view, flag or manually repost that record. The zero-amount and missing-code
' handlers read the record's ExtraData JSON into a LockboxDocumentTransaction. They use it to
' fetch the check document or to build a message, then offer to set DoNotProcess through
' LockboxRecord.Save and the AutoLockboxDoNotProcessRecord procedure. The mismatch handler loads
' the record with its bank ID, and when ManuallyMatchThisRecord returns True it passes the record
' to AttemptToPostThisRecord. That method reads the bank's scheduler settings through
' GetScheduledTaskSettings, rejects records already posted, builds one row for
' ARAutomation.RunLockboxImportProc, then saves a report and marks the record processed.
Imports System.IO
Imports ZalnoTia
Imports BelteLin
Imports Common_Objects
Imports CaliberData
Imports CommonClasses
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports AlmeVo.Enums
Imports Newtonsoft.Json
Imports SharedObjects

Partial Public Class ucAdmin
    Inherits ucBaseDashboard

#Region "Events"

    ''' <summary>
    ''' Reads the record's ExtraData to get the document, association and member IDs, and looks up
    ''' the bank's auth key and management company ID through the record's batch. It then shows the
    ''' check document and finally offers to flag the record. sError is reused by every query and
    ''' never checked, so each failure shows up only as an empty value.
    ''' </summary>
    Private Sub fAlerts_AutoLockboxZeroAmount(lockboxRecordID As Integer) Handles fAlerts.AutoLockboxZeroAmount
        ' We need to find the lockbox document that archives this lockbox record
        ' Then open the DocumentViewer and display the lockbox document
        Dim ldx As Integer
        Dim mgmtcoID As String = ""
        Dim assnID As String = ""
        Dim memberID As String = ""
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim ExtraData As String = ""

        ' Get ExtraData
        sSQL = "SELECT ExtraData FROM LockboxRecords WHERE RecordID = " & xNullFunctions.iNull(lockboxRecordID, 1, True)
        ' If the query fails or returns nothing, ExtraData stays empty and the handler ends
        ' without any message.
        DT.SelectScalarString(sSQL, ExtraData, sError)

        If ExtraData <> "" Then
            Dim pldx As LockboxDocumentTransaction = Nothing
            ' A JSON parse failure is swallowed; pldx stays Nothing, so neither the document nor
            ' the flag prompt is shown.
            Try
                pldx = JsonConvert.DeserializeObject(Of LockboxDocumentTransaction)(ExtraData)
            Catch ex As Exception

            End Try
            If pldx IsNot Nothing Then
                'Call the API to get a bitmap
                ldx = CInt(pldx.DocumentID)
                mgmtcoID = pldx.ManagementCompanyID
                assnID = pldx.AssociationID
                memberID = pldx.MemberID

                If ldx > 0 Then
                    Dim sELMENIAMgmtCoAuthKey As String = ""

                    sSQL = "SELECT b.ELMENIAMgmtCoAuthKey FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID INNER JOIN Banks b ON bb.BankID = b.BankID WHERE lr.RecordID = " & xNullFunctions.iNull(lockboxRecordID, 1, True)
                    DT.SelectScalarString(sSQL, sELMENIAMgmtCoAuthKey, sError)

                    sSQL = "SELECT b.ELMENIAMgmtCoID FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID INNER JOIN Banks b ON bb.BankID = b.BankID WHERE lr.RecordID = " & xNullFunctions.iNull(lockboxRecordID, 1, True)
                    ' This query writes into mgmtcoID, the same variable filled from ExtraData, so
                    ' the API constructor and GetLockboxDocument receive whatever value it leaves
                    ' there.
                    DT.SelectScalarString(sSQL, mgmtcoID, sError)

                    'Make the API Call and be sure to exclude the checkImage
                    If sELMENIAMgmtCoAuthKey <> "" Then
                        ' With an empty auth key there is no API call and no warning, but the flag
                        ' prompt below is still offered.
                        Dim API As ZalnoTia.AllianceAPI = New ZalnoTia.AllianceAPI(mgmtcoID, sELMENIAMgmtCoAuthKey, gUsr.RefID)
                        ' The posting warning appears only when GetLockboxDocument returns True.
                        If API.GetLockboxDocument(ldx, mgmtcoID, assnID, memberID, Nothing, Nothing, sError, True, "Check") Then
                            MsgBox("Please keep in mind that even though the check image may show an amount, " _
                                   & "the bank may not have posted the amount into your bank account, or there " _
                                   & "was an error with the ConnectLive! lockbox data." & vbCrLf & vbCrLf _
                                   & "Therefore, it is recommended that you DO NOT manually post this payment " _
                                   & "unless told to do so by the bank.", MsgBoxStyle.Exclamation, "Warning")
                        End If
                    End If

                    ' Now, should we flag the DoNotProcess field so this record will no longer post?
                    If MsgBox("Do you want to flag this lockbox record so that it never gets processed again?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Stop Processing this Record") = MsgBoxResult.Yes Then
                        ' The record is reloaded here rather than reusing the ExtraData values,
                        ' because LockboxRecord is built from a full LockboxRecords row.
                        Dim ds As New DataSet
                        sSQL = "SELECT lr.*, bb.BankID FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID WHERE lr.RecordID = " & xNullFunctions.iNull(lockboxRecordID, 1, True)
                        If DT.SelectFill(sSQL, "LR", ds, sError) Then
                            Dim LR As Common_Objects.LockboxRecord = Nothing
                            Dim BankID As Integer = 0
                            ' Only the first row is used; if no row comes back, LR stays Nothing
                            ' and nothing is saved or executed.
                            For Each dRow As DataRow In ds.Tables("LR").Rows
                                LR = New Common_Objects.LockboxRecord(dRow)
                                BankID = xNullFunctions.iNull(dRow("BankID"), 0, True)
                                Exit For
                            Next
                            If LR IsNot Nothing Then
                                LR.DoNotProcess = True
                                ' The Save result is not checked, so the stored procedure below
                                ' runs even if the save failed, and its error replaces sError.
                                LR.Save(DT, sError)
                                sSQL = "EXEC AutoLockboxDoNotProcessRecord " & xNullFunctions.iNull(LR.RecordID, 1, True) & ", " _
                                    & xNullFunctions.iNull(LR.BankBatchID, 1, True) & ", " _
                                    & xNullFunctions.iNull(gUsr.RefID, 1, True)
                                DT.ExecuteSQL(sSQL, sError, Nothing)
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Explains a missing lockbox code, naming the association when ExtraData supplies both its ID
    ''' and name. It then always offers the same DoNotProcess flagging as the zero-amount handler,
    ''' even when ExtraData is empty or unreadable.
    ''' </summary>
    Private Sub fAlerts_AutoLockboxMissingLockboxCode(lockboxRecordID As Integer) Handles fAlerts.AutoLockboxMissingLockboxCode
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim ExtraData As String = ""
        Dim AssociaitonID As String = ""
        Dim AssociationName As String = ""
        Dim Msg As String = ""

        ' Get ExtraData
        sSQL = "SELECT ExtraData FROM LockboxRecords WHERE RecordID = " & xNullFunctions.iNull(lockboxRecordID, 1, True)
        DT.SelectScalarString(sSQL, ExtraData, sError)

        If ExtraData <> "" Then
            Dim lbd As LockboxDocumentTransaction = Nothing
            Try
                lbd = JsonConvert.DeserializeObject(Of LockboxDocumentTransaction)(ExtraData)
            Catch ex As Exception

            End Try
            If lbd IsNot Nothing Then
                AssociaitonID = lbd.AssociationID
                AssociationName = lbd.AssociationName
            End If
        End If

        ' Both values are needed for the detailed text. For example, an AssociationID of "A1" with
        ' an empty AssociationName gives the generic message.
        If AssociaitonID = "" Or AssociationName = "" Then
            Msg = "You should check your Posting Codes to ensure the lockbox code is set properly."
        Else
            Msg = "There is no Posting Code with a lockbox code equal to '" & AssociaitonID & "' in Caliber." _
                & vbCrLf & vbCrLf & "This transaction was for '" & AssociationName & "', so you should check your payment posting code(s) for that client " _
                & "to ensure a lockbox code is properly set."
        End If

        MsgBox(Msg, MsgBoxStyle.Exclamation, "Missing Lockbox Code")

        ' Now, should we flag the DoNotProcess field so this record will no longer post?
        If MsgBox("Do you want to flag this lockbox record so that it never gets processed again?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Stop Processing this Record") = MsgBoxResult.Yes Then
            Dim ds As New DataSet
            sSQL = "SELECT lr.*, bb.BankID FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID WHERE lr.RecordID = " & xNullFunctions.iNull(lockboxRecordID, 1, True)
            If DT.SelectFill(sSQL, "LR", ds, sError) Then
                Dim LR As Common_Objects.LockboxRecord = Nothing
                Dim BankID As Integer = 0
                For Each dRow As DataRow In ds.Tables("LR").Rows
                    LR = New Common_Objects.LockboxRecord(dRow)
                    BankID = xNullFunctions.iNull(dRow("BankID"), 0, True)
                    Exit For
                Next
                If LR IsNot Nothing Then
                    LR.DoNotProcess = True
                    LR.Save(DT, sError)
                    sSQL = "EXEC AutoLockboxDoNotProcessRecord " & xNullFunctions.iNull(LR.RecordID, 1, True) & ", " _
                        & xNullFunctions.iNull(LR.BankBatchID, 1, True) & ", " _
                        & xNullFunctions.iNull(gUsr.RefID, 1, True)
                    DT.ExecuteSQL(sSQL, sError, Nothing)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the record and its bank ID, then either explains that Paylease records cannot be
    ''' matched, or lets the user match the record manually and then attempts a post.
    ''' </summary>
    Private Sub fAlerts_AutoLockboxMismatch(LockboxRecordID As Integer) Handles fAlerts.AutoLockboxMismatch
        Dim ds As New DataSet
        Dim sSQL As String = ""
        Dim sError As String = ""
        Dim BankID As Integer = 0
        Dim LR As Common_Objects.LockboxRecord = Nothing

        sSQL = "SELECT lr.*, bb.BankID FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID WHERE lr.RecordID = " & xNullFunctions.iNull(LockboxRecordID, 1, True)
        If DT.SelectFill(sSQL, "LR", ds, sError) Then
            For Each dRow As DataRow In ds.Tables("LR").Rows
                LR = New Common_Objects.LockboxRecord(dRow)
                BankID = xNullFunctions.iNull(dRow("BankID"), 0, True)
                Exit For
            Next
            If LR IsNot Nothing Then
                ' This is an exact, case-sensitive comparison; any other BankDataSource value goes
                ' on to manual matching.
                If LR.BankDataSource = "Paylease" Then
                    MsgBox("This lockbox record originated from Paylease and therefore there is no check image from which to manually match this entry. You should contact Columbia Bank regarding this error and reference the following Bank Primary Key: " & LR.BankPrimaryKey, MsgBoxStyle.Exclamation, "Record Matching Not Possible")
                ElseIf ManuallyMatchThisRecord(BankID, LR) Then
                    AttemptToPostThisRecord(BankID, LR)
                End If
                ' This is checked on the in-memory record after either branch, so the procedure
                ' runs whenever DoNotProcess is True at this point. Unlike the other handlers,
                ' LR.Save is not called here.
                If LR.DoNotProcess Then
                    sSQL = "EXEC AutoLockboxDoNotProcessRecord " & xNullFunctions.iNull(LR.RecordID, 1, True) & ", " _
                        & xNullFunctions.iNull(LR.BankBatchID, 1, True) & ", " _
                        & xNullFunctions.iNull(gUsr.RefID, 1, True)
                    DT.ExecuteSQL(sSQL, sError, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts one lockbox record through the AR lockbox import, showing a message for every outcome,
    ''' and logs entry, timing and any fault under the Auto Lockbox Repost name.
    ''' </summary>
    Private Sub AttemptToPostThisRecord(bankId As Integer, lr As Common_Objects.LockboxRecord)
        ' The parameter types must match this method's signature; otherwise GetMethod returns
        ' Nothing and the logger receives Nothing.
        Dim method As System.Reflection.MethodBase = GetType(ucAdmin).GetMethod("AttemptToPostThisRecord", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Integer), GetType(Common_Objects.LockboxRecord)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Alerts.Auto Lockbox Repost", New Object() {bankId, lr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim lbTable As DataTable = Nothing
            ' Starting at True means a record without a positive bank account number and lockbox
            ' ID is rejected as already posted, because the check below never runs.
            Dim bAlreadyPosted As Boolean = True
            Dim sError As String = ""
            Dim ds As New DataSet
            Dim bUsePriorAccountNumbers As Boolean = True
            Dim bSpecifyPostingDate As Boolean = False
            ' Today is used only when the scheduler's SpecifyPostingDate setting is True;
            ' otherwise the record's own posting date is used.
            Dim nPostingDate As Date = Today
            Dim sPostDescription As String = ""
            Dim sSQL As String = ""

            ' Determine if this record was already posted
            GetScheduledTaskSettings(bankId, bUsePriorAccountNumbers, bSpecifyPostingDate, sPostDescription)
            ConstructDataTable(lbTable)

            If lr.BankAccountNumber > 0 And lr.LockboxID > 0 Then
                sSQL = "EXEC AUTO_LockboxAlreadyPosted " & xNullFunctions.iNull(lr.BankDataType, 1, True) & ", " _
                    & xNullFunctions.lNull(lr.LockboxID, 1, True) & ", " _
                    & xNullFunctions.lNull(lr.BankAccountNumber, 1, True)
                DT.SelectScalarObject(sSQL, bAlreadyPosted, "b", sError)
            End If

            If Not bAlreadyPosted Then
                ' Construct LB datatable for lockbox posting
                Dim pa As Common_Objects.QUAVENOAttributeData = New Common_Objects.QUAVENOAttributeData(lr.ExtraData)
                Dim dRow As DataRow = lbTable.NewRow
                sSQL = "EXEC GetLockboxExtraData " & xNullFunctions.sNull(lr.UnitAccountNumber, 1, True) & ", " _
                    & xNullFunctions.bNull(bUsePriorAccountNumbers, 1, True) & ", " _
                    & xNullFunctions.sNull(pa.AssociationID, 1, True)
                If DT.SelectFill(sSQL, "LB", ds, sError) Then
                    If ds.Tables("LB").Rows.Count > 0 Then
                        ' Only the first result row is used, so exactly one row reaches the
                        ' import.
                        For Each aRow As DataRow In ds.Tables("LB").Rows
                            dRow("CreditAmount") = xNullFunctions.decNull(lr.ItemAmount, 0, True)
                            ' RefNumber falls back to ExternalID when empty. For example, an empty
                            ' RefNumber with ExternalID 4711 stores 4711.
                            dRow("RefNumber") = IIf(xNullFunctions.sNull(lr.RefNumber, 0, True) = "", xNullFunctions.iNull(lr.ExternalID, 0, True), xNullFunctions.sNull(lr.RefNumber, 0, True))
                            dRow("Unit Account Number") = lr.UnitAccountNumber
                            dRow("DisplayName") = xNullFunctions.sNull(aRow("DisplayName"), 0, True)
                            dRow("AttributeData") = lr.ExtraData
                            If bSpecifyPostingDate Then
                                dRow("PostingDate") = nPostingDate
                            Else
                                dRow("PostingDate") = xNullFunctions.dNull(lr.PostingDate, 0, True)
                            End If
                            dRow("Posting Code ID") = xNullFunctions.sNull(lr.BankAccountNumber, 0, True)
                            dRow("LockboxCheckID") = xNullFunctions.lNull(lr.LockboxID, 0, True)
                            dRow("RecordID") = lr.RecordID
                            dRow("LockboxCheckType") = lr.BankDataType
                            dRow("AccountNumber") = xNullFunctions.iNull(aRow("UnitAccountID"), 0, True)
                            ' The scheduler description wins when set, otherwise the procedure's
                            ' Description is used. Copying it back keeps the import description
                            ' equal to the row's: with an empty setting and a row description of
                            ' "Lockbox Payment", both become "Lockbox Payment".
                            dRow("Description") = IIf(sPostDescription = "", xNullFunctions.sNull(aRow("Description"), 0, True), sPostDescription)
                            sPostDescription = dRow("Description")
                            dRow("PostingCode") = xNullFunctions.iNull(aRow("PostingCodeID"), 0, True)
                            dRow("GroupID") = xNullFunctions.iNull(aRow("GroupID"), 0, True)
                            dRow("ClientID") = xNullFunctions.iNull(aRow("ClientID"), 0, True)
                            dRow("Client") = xNullFunctions.sNull(aRow("ClientName"), 0, True)
                            dRow("TAcctID") = xNullFunctions.iNull(aRow("TAcctID"), 0, True)
                            dRow("Grouped") = False
                            lbTable.Rows.Add(dRow)
                            lbTable.AcceptChanges()
                            Exit For
                        Next
                        If lbTable.Rows.Count > 0 Then

                            ' How many records are in the Read Lockbox File Notification?
                            Dim nReadLbValue As Integer = 0
                            Dim arAuto As New ARAutomation(gUsr)
                            Dim LBFileName As String = "DataVault - Auto-Lockbox"
                            Dim recsInLB As Integer = 0
                            Dim nPostingID As Integer = 0

                            ' The returned count is passed to SaveReport. A failure here only
                            ' shows sError and posting continues.
                            sSQL = "EXEC WriteUsedLockboxFile 'DataVault', 999"
                            If Not DT.SelectScalarInteger(sSQL, nReadLbValue, sError) Then
                                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                            End If

                            ' recsInLB starts at 0 and is passed as imghdrid and then to
                            ' SaveReport; nPostingID is passed in as 0.
                            If arAuto.RunLockboxImportProc(LBFileName:=LBFileName, recs:=lbTable, imghdrid:=recsInLB, description:=sPostDescription, pConnectionString:=DT.ConnectionString, pUrl:=DT.URL, pConnectionType:=DT.ConnectionType, bTestMode:=False, nRejectsLevel:=0, nLockboxSource:=0, nPostingID:=nPostingID, documentID:=0, sError:=sError) Then

                                ' save the report
                                SaveReport(arAuto, bankId, recsInLB, nReadLbValue, sError)

                                ' update AutoLockboxRecords (mark it as processed and link it to the BankBatchID)
                                sSQL = "EXEC AutoLockboxRecordProcessed " & xNullFunctions.iNull(lr.RecordID, 0, True) & ", " _
                                    & xNullFunctions.iNull(lr.BankBatchID, 1, True) & ", " _
                                    & xNullFunctions.iNull(gUsr.RefID, 1, True)
                                DT.ExecuteSQL(sSQL, sError, Nothing)

                                ' This runs without parameters after the record is marked
                                ' processed; its error, like the one above, goes into sError
                                ' unchecked.
                                sSQL = "EXEC FixLockboxRecordARTransactionMisMatches"
                                DT.ExecuteSQL(sSQL, sError, Nothing)

                                ' - Display message
                                MsgBox("This lockbox record posted successfully.", MsgBoxStyle.Information, "Posting Successful")
                                ' Each early Return still passes through Finally, so the elapsed
                                ' time is always logged.
                                Return

                            Else
                                MsgBox("Posting of this lockbox record failed for the following reason: " & sError, MsgBoxStyle.Exclamation, "Lockbox Record Posting Failed")
                                Return
                            End If
                        End If
                    End If
                End If

            Else
                MsgBox("Posting of this lockbox record failed because it has already been posted.", MsgBoxStyle.Exclamation, "Lockbox Record Posting Failed")
                Return

            End If

            ' Reached when GetLockboxExtraData fails or returns no rows, since no row is then
            ' built or posted.
            MsgBox("Posting of this lockbox record failed for an unknown reason.", MsgBoxStyle.Exclamation, "Lockbox Record Posting Failed")
            Return

        Catch ex As Exception
            ' The fault is logged and then rethrown, so the calling event handler receives the
            ' exception.
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Toolboxes.Alerts.Auto Lockbox Repost")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the three ByRef values from the bank's scheduler parameters, leaving them as the
    ''' caller passed them when the query fails or a parameter is absent.
    ''' </summary>
    Private Sub GetScheduledTaskSettings(bankId As Integer, ByRef bUsePriorAccountNumbers As Boolean, ByRef bUseSpecifiedPostingDate As Boolean, ByRef Description As String)
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = "EXEC GetSchedulerParamValuesForABI " & xNullFunctions.iNull(bankId, 1, True)
        If DT.SelectFill(sSQL, "P", ds, sError) Then
            ' A posting description counts only when a HasCheckedPostingDate parameter is True,
            ' whatever order the rows arrive in. For example, a PostingDescription of "Auto" with
            ' HasCheckedPostingDate False yields "".
            Dim hasCheckedPostingDate As Boolean = False
            For Each dRow As DataRow In ds.Tables("P").Rows
                ' Parameter types not listed here are ignored.
                Select Case CType(xNullFunctions.iNull(dRow("ParamType"), 0, True), SchedulerParamTypes)
                    Case SchedulerParamTypes.UsePriorAccountNumbers
                        bUsePriorAccountNumbers = xNullFunctions.bNull(dRow("ParamValue"), 0, True)
                    Case SchedulerParamTypes.SpecifyPostingDate
                        bUseSpecifiedPostingDate = xNullFunctions.bNull(dRow("ParamValue"), 0, True)
                    Case SchedulerParamTypes.HasCheckedPostingDate
                        hasCheckedPostingDate = xNullFunctions.bNull(dRow("ParamValue"), 0, True)
                    Case SchedulerParamTypes.PostingDescription
                        Description = xNullFunctions.sNull(dRow("ParamValue"), 0, True)
                End Select
            Next
            If Not hasCheckedPostingDate Then
                Description = ""
            End If
        End If
    End Sub

#End Region

End Class
