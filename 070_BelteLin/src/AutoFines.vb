' Posts recurring fines for open compliance violations as AR transactions in one system batch,
' records each fine and a matching violation action, and stores an HTML post report on that batch.
' RunAutoFinesProcess loads client closing settings into ccSet, fetches the violation rows and
' hands them to ProcessAutoFines. ProcessAutoFines walks each row, works out every fine date due
' since the last fine, posts and records each one, and sorts the outcome into the success or
' failure bucket. PostReport then turns both buckets into the report HTML returned through html.
' The closing settings must be loaded and the buckets reset before rows are processed, and
' RunAutoFinesProcess does both in that order.
Imports CaliberData
Imports AlmeVo
Imports SharedObjects
Imports Common_Objects

Public Class AutoFines
    ''' <summary>
    ''' Data access object shared by every query, stored-procedure call, save and reversal in this
    ''' class; set by either constructor.
    ''' </summary>
    Private localDT As Data
    ''' <summary>
    ''' Closing settings loaded by LoadCCSettings; ProcessAutoFines checks them so that no fine is
    ''' posted into a closed AR period.
    ''' </summary>
    Private ccSet As ClientClosingSettings
    ''' <summary>
    ''' Results of fines that were posted and fully recorded in the current run; rebuilt at the
    ''' start of each run and read by PostReport.
    ''' </summary>
    Private mSuccessBucket As List(Of AutoFineResult)
    ''' <summary>
    ''' Results of fines that failed to post or were rolled back; also rebuilt each run and shown
    ''' with their error text in the report.
    ''' </summary>
    Private mFailureBucket As List(Of AutoFineResult)

    ''' <summary>
    ''' Holds the compliance posting setup of one client, built from the first row returned by
    ''' LoadTransaction_Client and reused for consecutive violation rows of the same client.
    ''' </summary>
    Private Class ARTransactionClient
        Private mClientID As Integer = 0
        Private mARBasis As Enums.AccountingBasis = 0
        Private mCostCenterID As Integer = 0
        Private mPostingCodeID As Integer = 0
        Private mTacctID As Integer = 0
        Private mPostingCode As PostingCode = Nothing

        ''' <summary>
        ''' Copies each setting from its named column through iNull, then builds the PostingCode
        ''' from the same row, so that row must also carry whatever columns PostingCode reads.
        ''' </summary>
        Public Sub New(ByVal dr As DataRow)
            mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
            mARBasis = xNullFunctions.iNull(dr("ARBasis"), 0, True)
            mCostCenterID = xNullFunctions.iNull(dr("ComplianceCostCenterID"), 0, True)
            mPostingCodeID = xNullFunctions.iNull(dr("CompliancePostingCodeID"), 0, True)
            mTacctID = xNullFunctions.iNull(dr("ComplianceTransactionAccountID"), 0, True)

            mPostingCode = New PostingCode(dr)
        End Sub

        Public ReadOnly Property ClientID() As Integer
            Get
                Return (mClientID)
            End Get
        End Property

        Public ReadOnly Property ARBasis() As Enums.AccountingBasis
            Get
                Return (mARBasis)
            End Get
        End Property

        Public ReadOnly Property ComplianceCostCenterID() As Integer
            Get
                Return (mCostCenterID)
            End Get
        End Property

        Public ReadOnly Property CompliancePostingCodeID() As Integer
            Get
                Return (mPostingCodeID)
            End Get
        End Property

        Public ReadOnly Property ComplianceTAcctID() As Integer
            Get
                Return (mTacctID)
            End Get
        End Property

        Public ReadOnly Property CompliancePostingCode() As PostingCode
            Get
                Return (mPostingCode)
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Uses a Data object supplied by the caller, so the caller controls its connection settings.
    ''' </summary>
    Public Sub New(ByVal data As Data)
        Me.localDT = data
    End Sub
    ''' <summary>
    ''' Builds a private Data object from the connection string, web service URL and connection
    ''' type.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes)
        Me.localDT = New CaliberData.Data(cnString, wsURLStr, cnType)
    End Sub

    ''' <summary>
    ''' Entry point: returns True when the run finished, including when there are no violations, and
    ''' False on a load failure, an aborted posting or a caught exception, with the reason in eMsg.
    ''' html is set only when the report step runs.
    ''' </summary>
    Public Function RunAutoFinesProcess(ByRef eMsg As String, ByRef html As String) As Boolean
        Try
            ' Closing settings must exist before ProcessAutoFines runs, because it reads ccSet for
            ' every candidate fine date.
            If Not LoadCCSettings(eMsg) Then Return False

            Dim dsData As New DataSet
            Dim sSQL As String = ""

            ' Fresh buckets for each run, so a reused instance reports only this run's results.
            mSuccessBucket = New List(Of AutoFineResult)
            mFailureBucket = New List(Of AutoFineResult)

            ' The stored procedure's rows supply every column read per row below, including the
            ' client, stage, owner and address fields used in the report.
            sSQL = "EXEC GetAutoFineViolations"
            If localDT.SelectFill(sSQL, "AFV", dsData, eMsg) Then
                ' With no rows nothing is posted and no batch is opened, and the method falls
                ' through to return True.
                If Not dsData.Tables("AFV") Is Nothing AndAlso dsData.Tables("AFV").Rows.Count > 0 Then
                    Return ProcessAutoFines(dsData.Tables("AFV"), eMsg, html)
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ' Appends to whatever eMsg already holds, so earlier text is kept.
            eMsg &= ex.Message & " " & ex.StackTrace
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Fills ClientClosings from LoadClientClosings and loads it into a new ClientClosingSettings;
    ''' returns False with the message in eMsg if the fill fails or loading throws.
    ''' </summary>
    Private Function LoadCCSettings(ByRef eMsg As String) As Boolean
        Try
            Dim localDS As New DataSet
            If Not localDT.SelectFill("EXEC [LoadClientClosings] ", "ClientClosings", localDS, eMsg) Then
                Return False
            End If
            ccSet = New ClientClosingSettings
            ccSet.LoadClientClosingSettings(localDS)

        Catch ex As Exception
            ' Unlike the caller's handler, this replaces eMsg instead of appending to it.
            eMsg = ex.Message & " " & ex.StackTrace
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Posts every due fine for each violation row into one batch. Returns False if the batch
    ''' cannot be opened, a client cannot be loaded, a posting is rejected or the report fails;
    ''' otherwise it returns False only when some fine hit an exception, and the report is still
    ''' written in that case.
    ''' </summary>
    Private Function ProcessAutoFines(ByVal dt As DataTable, ByRef erMsg As String, ByRef html As String) As Boolean
        ' One timestamp taken up front, so every fine date and the report description use the same
        ' current time.
        Dim CurrentDate As Date = Now
        ' Single letters appended to erMsg along the way act as progress markers, so a failure
        ' message shows how far processing got.
        erMsg &= "g"
        Dim arTrans As ARTransaction
        Dim tp As TransactionProcess

        Dim iBatch As Integer
        Dim s As String = ""
        Dim HadException As Boolean = False
        Try
            'get the next batch id
            If Not GetNextBatchID(Enums.BatchTypes.SystemAutoFine, "Auto Fines", Now(), "", localDT, iBatch, erMsg) Then
                Return False
            End If

            erMsg &= "h"
            Dim fiArt As ARTransactionClient = Nothing
            Dim LastClientID As Integer = 0
            Dim dr As DataRow
            For Each dr In dt.Rows
                erMsg &= "i"
                Dim ViolationID As Integer = xNullFunctions.iNull(dr("ViolationID"), 0, True)
                Dim ClientID As Integer = xNullFunctions.iNull(dr("ClientID"), 0, True)
                Dim GroupID As Integer = xNullFunctions.iNull(dr("GroupID"), 0, True)
                ' Passing through ToShortDateString drops the time part, so the date comparisons
                ' below work on whole days.
                Dim LastFineDate As Date = CDate(xNullFunctions.dNull(dr("LastFineDate"), 0, True)).ToShortDateString

                Dim FineAmount As Decimal = xNullFunctions.decNull(dr("FineAmount"))
                Dim AutoAssessFreq As Integer = xNullFunctions.iNull(dr("AutoAssessFreq"), 0, True)
                Dim AutoAssessNum As Integer = xNullFunctions.iNull(dr("AutoAssessNum"), 0, True)
                Dim CategoryName As String = xNullFunctions.sNull(dr("CategoryName"), 0, True)
                Dim ItemName As String = xNullFunctions.sNull(dr("ItemName"), 0, True)
                Dim ViolationNumber As String = xNullFunctions.sNull(dr("ViolationNumber"), 0, True)
                Dim UnitAccountID As Integer = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)

                Dim DateInt As String = ""
                ' Step size and unit for the fine schedule: frequency 0 or any unknown value steps
                ' AutoAssessNum days, 1 steps AutoAssessNum times 7 days, and 2 steps
                ' AutoAssessNum months. For example, frequency 1 with AutoAssessNum 2 gives a
                ' 14-day step.
                Dim DateIntAmt As Integer = AutoAssessNum
                Dim DateIntType As DateInterval = DateInterval.Day
                Select Case AutoAssessFreq
                    Case 1 'weekly
                        DateIntAmt = AutoAssessNum * 7  'multiplied by 7 to get the weekly correct numbers
                    Case 2
                        DateIntType = DateInterval.Month
                End Select


                'get the proper repeat amount by comparing to the last run amount
                Dim LastFineAmsStr As String = xNullFunctions.sNull(dr("FineAmount"), 0, True)
                Dim LastFineAmount As Decimal = 0
                If dr.Table.Columns.Contains("LastFineAmount") Then
                    LastFineAmount = xNullFunctions.decNull(dr("LastFineAmount"))
                End If
                If LastFineAmsStr.Contains(";") Then
                    Dim myStringList As String() = LastFineAmsStr.Split(";")
                    FineAmount = CDec(myStringList(0))
                    For i As Integer = 0 To myStringList.Length - 1
                        If LastFineAmount = CDec(myStringList(i)) Then
                            If i < myStringList.Length - 1 Then
                                FineAmount = CDec(myStringList(i + 1))
                                Exit For
                            Else
                                FineAmount = CDec(myStringList(myStringList.Length - 1))
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' Builds the frequency label shown in the report; an unknown frequency leaves it
                ' empty.
                If AutoAssessNum = 1 Then
                    Select Case AutoAssessFreq
                        Case 0
                            DateInt = "Daily"
                        Case 1
                            DateInt = "Weekly"
                        Case 2
                            DateInt = "Monthly"
                        Case Else

                    End Select
                Else
                    Select Case AutoAssessFreq
                        Case 0
                            DateInt = "Every " & AutoAssessNum & " Days"
                        Case 1
                            DateInt = "Every " & AutoAssessNum & " Weeks"
                        Case 2
                            DateInt = "Every " & AutoAssessNum & " Months"
                        Case Else

                    End Select
                End If

                erMsg &= "j"
                'load client transaction data if necessary
                If LastClientID <> ClientID Then
                    ' Builds the single @ClientID input parameter through an ArrayList that is
                    ' converted to an OleDbParameter array.
                    Dim params As System.Data.OleDb.OleDbParameter() = New System.Collections.ArrayList From _
                      {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0)}.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                    Dim dsCA As New DataSet
                    ' A failed client load aborts the whole run before the report is written.
                    If Not localDT.ExecuteSPFill("[LoadTransaction_Client]", params, "Client", dsCA, erMsg) Then
                        erMsg = "FAIL " & erMsg
                        Return False
                    End If
                    Dim r As DataRow
                    fiArt = Nothing
                    ' Only the first returned row is used; with no rows fiArt stays Nothing and
                    ' this client's violations are skipped.
                    For Each r In dsCA.Tables("Client").Rows
                        erMsg &= "k"
                        fiArt = New ARTransactionClient(r)
                        Exit For
                    Next
                    LastClientID = ClientID
                End If

                erMsg &= "l"

                ' Rows are skipped when there is no client setup or the step is not positive,
                ' since a step of zero or less cannot drive the date loop below. erMsg is cleared
                ' here, which discards earlier markers and messages.
                If Not fiArt Is Nothing AndAlso DateIntAmt > 0 Then
                    erMsg = ""
                    erMsg &= "A"

                    ' Walks back from today in schedule steps, covering every interval since the
                    ' last fine. Example: daily every 2 days with the last fine 5 days ago gives
                    ' DateDiff 5 and k = 0, 2, 4, so fines are dated today, 2 days ago and 4 days
                    ' ago. k never reaches 5, so the last fine date itself is never charged again.
                    For k As Integer = 0 To CInt(DateDiff(DateIntType, LastFineDate, CDate(CurrentDate.ToShortDateString)) - 1) Step DateIntAmt
                        Dim FineDates As Date = CDate(DateAdd(DateIntType, -k, CurrentDate).ToShortDateString)
                        ' Each date must fall after the last fine and in an AR period the client
                        ' has not closed; dates failing either test are skipped and do not appear
                        ' in the report.
                        If FineDates > LastFineDate And ccSet.AllowPostingToThisPeriod(ClientID, Enums.ClosingTypes.AR, FineDates) Then

                            Dim fi As New Fine
                            Dim item As New AutoFineResult

                            Dim IsTransPosted As Boolean = False
                            Dim IsFineSaved As Boolean = False
                            Dim ccID As Integer = 0
                            ' A compliance cost center of -1 means the violation's group cost
                            ' center from the row is used instead.
                            If fiArt.ComplianceCostCenterID = -1 Then
                                ccID = xNullFunctions.iNull(dr("GroupCostCenterID"), 0, True)
                            Else
                                ccID = fiArt.ComplianceCostCenterID
                            End If
                            erMsg &= "B"


                            arTrans = New ARTransaction
                            ' A new transaction and process are created for each fine date, so
                            ' each fine posts as its own AR entry under the shared batch.
                            tp = New TransactionProcess(ccID)

                            'get the info for the fine results
                            item.Address = xNullFunctions.sNull(dr("Address"), 0, True)
                            item.Amount = FineAmount
                            item.Category = CategoryName
                            item.Client = xNullFunctions.sNull(dr("ClientName"), 0, True)
                            item.Frequency = DateInt
                            item.Item = ItemName
                            item.Owner = xNullFunctions.sNull(dr("Owner"), 0, True)
                            item.PostingDate = FineDates
                            item.Stage = xNullFunctions.sNull(dr("StageName"), 0, True)
                            item.ViolationNumber = ViolationNumber

                            Try

                                With arTrans
                                    .ARBasis = fiArt.ARBasis
                                    .Amount = FineAmount
                                    .BatchID = iBatch
                                    .ClientID = fiArt.ClientID
                                    .CCID = ccID
                                    .CostCenterID = ccID
                                    .PostingCode = fiArt.CompliancePostingCode
                                    .PostingCodeID = fiArt.CompliancePostingCodeID
                                    .Description = CategoryName & " - " & ItemName & " (" & ViolationNumber & ")"
                                    .PostingDate = FineDates
                                    .RefNumber = ""
                                    .Source = Enums.TransactionSources.AutoFines
                                    .SplitLinkID = 0
                                    .TAcctID = fiArt.ComplianceTAcctID
                                    .UnitAccountID = UnitAccountID
                                    ' No payments are applied to a new fine charge.
                                    .AppliedPayments.Clear()
                                End With

                                With tp
                                    .ARTransactions.Add(arTrans)
                                    .Amount = FineAmount
                                    .Description = CategoryName & " - " & ItemName & " (" & ViolationNumber & ")"
                                    .PostingCode = fiArt.CompliancePostingCode
                                    .PostingDate = FineDates
                                    .Source = GeneralLedgerEntry.GLSources.AR
                                End With
                                erMsg &= "C"

                                ' A rejected posting stops the whole run at once: the remaining
                                ' dates and rows are not processed and PostReport is not called,
                                ' even though the item was placed in the failure bucket.
                                If Not tp.PostAR(localDT, 0, erMsg, False) Then
                                    mFailureBucket.Add(item)
                                    erMsg = "M " & erMsg
                                    Return False
                                End If

                                'posting successful, now record the fine info
                                'record the fine action to the violation
                                'and reverse the trans if necessary
                                IsTransPosted = True

                                fi.Amount = FineAmount
                                ' Links the fine to the AR transaction just posted, whose ID is
                                ' read after PostAR.
                                fi.ARTransID = arTrans.ID
                                fi.Author = CStr(gUsr.DisplayFL)
                                fi.FineDate = FineDates
                                fi.ViolationID = ViolationID

                                ' If the fine cannot be saved, the transaction is reversed. If the
                                ' violation action cannot be saved, the fine is soft-deleted and
                                ' the transaction reversed. The item counts as a success only when
                                ' both saves succeed.
                                If fi.Save(localDT, erMsg) Then
                                    IsFineSaved = True
                                    Dim va As New ViolationAction
                                    With va
                                        .Action = "Assessed fine in the amount of:  " & FormatCurrency(FineAmount) & " (auto fine)."
                                        .ActionDate = FineDates
                                        .ActionType = Enums.ViolationActions.Fined
                                        .Author = gUsr.DisplayFL
                                        .Printed = False
                                        .RefType = Enums.ViolationActionReferenceTypes.Fine
                                        ' RefID ties the action to the fine just saved, so the
                                        ' fine has to be saved first for FineID to be filled.
                                        .RefID = fi.FineID
                                        .Source = Common_Objects.Violation.ViolationSources.System
                                        .StageID = 0
                                        .TemplateID = 0
                                        .TemplateName = ""
                                        .ViolationID = ViolationID
                                    End With
                                    If va.Save(localDT, erMsg) Then
                                        mSuccessBucket.Add(item)
                                    Else
                                        ' Marks the fine deleted by flag instead of removing its
                                        ' row.
                                        s = "UPDATE Fines SET IsDeleted = 1 WHERE FineID = " & xNullFunctions.iNull(fi.FineID, 1, True)
                                        localDT.Update(s, erMsg)
                                        arTrans.ReverseEntry(localDT, FineDates, False, "Auto Fine Failure", erMsg, False, False)
                                        mFailureBucket.Add(item)
                                    End If
                                Else
                                    arTrans.ReverseEntry(localDT, FineDates, False, "Auto Fine Failure", erMsg, False, False)
                                    mFailureBucket.Add(item)
                                End If
                                erMsg &= "D"
                            Catch ex As Exception
                                ' An exception marks the item failed with its message and makes
                                ' the method return False at the end, but the remaining dates and
                                ' rows still run.
                                item.Error = ex.Message
                                HadException = True
                                ' Undoes in reverse order of creation: the fine is soft-deleted
                                ' before the transaction is reversed.
                                If IsFineSaved Then
                                    s = "UPDATE Fines SET IsDeleted = 1 WHERE FineID = " & xNullFunctions.iNull(fi.FineID, 1, True)
                                    localDT.Update(s, erMsg)
                                End If
                                If IsTransPosted Then
                                    arTrans.ReverseEntry(localDT, FineDates, False, "Auto Fine Failure", erMsg, False, False)
                                End If
                                mFailureBucket.Add(item)
                            End Try
                        End If
                    Next

                End If
            Next

            erMsg &= "E"

            ' The report is built even when some fines failed, and covers both buckets; a report
            ' failure replaces erMsg and returns False.
            If Not PostReport(iBatch, "Auto Fines posted by Caliber Scheduler - " & CurrentDate, html, erMsg) Then
                erMsg = "Batch Report Failed"
                Return False
            End If

        Catch ex As Exception
            erMsg = erMsg & ex.Message & " " & ex.StackTrace
            ' iBatch is set only once GetNextBatchID has run, so the error text is written only
            ' when a batch was opened.
            If iBatch > 0 Then
                s = "UPDATE Batch SET SupportingText = " & xNullFunctions.sNull("Error: Batch processing of auto fines failed for the following reason - " & erMsg, 1, True) & " WHERE BatchID = " & xNullFunctions.iNull(iBatch, 1, True)
                localDT.Update(s, erMsg)
            End If
            Return False
        End Try

        ' True only if no fine raised an exception; failures handled by rollback without an
        ' exception still return True.
        Return Not HadException
    End Function
    ''' <summary>
    ''' Renders both result buckets as an HTML report, returns it through html and stores it in the
    ''' batch's ReportHTML column. Returns False if building the HTML throws or the update fails.
    ''' </summary>
    Private Function PostReport(ByVal BatchID As Integer, ByVal BatchDescription As String, ByRef html As String, ByRef eMsg As String) As Boolean
        Dim aSQL As String
        Try

            aSQL = ""
            Dim sb = New System.Text.StringBuilder("<html><body>")
            sb.Append("<div width=""100%""><table border=""0"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size: 11pt; color: #000000; width:100%"">")
            sb.Append("   <tr>")
            sb.Append("      <td align=""center"" style=""font-family: Calibri; font-size: 14pt; color: #0000FF;"">")
            sb.Append("         Auto Fines - Post Report")
            sb.Append("      </td>")
            sb.Append("   </tr>")
            sb.Append("   <tr>")
            sb.Append("      <td align=""center"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">")
            sb.Append("         " & Today().ToShortDateString & "<br /><br /><br />")
            sb.Append("      </td>")
            sb.Append("   </tr>")
            sb.Append("   <tr>")
            sb.Append("      <td align=""left"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">")
            sb.Append("         <table><tr>")
            sb.Append("         <td valign=""top"">Description:&nbsp;&nbsp;</td>")
            ' Text fields are HTML-encoded before insertion so their contents cannot break the
            ' markup; amounts and dates go in as formatted values.
            sb.Append("         <td valign=""top""><b>" & System.Net.WebUtility.HtmlEncode(BatchDescription) & "</b></td></tr></table>")
            sb.Append("      </td>")
            sb.Append("   </tr>")
            sb.Append("   <tr>")
            sb.Append("      <td align=""left"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">")

            ' Still False when the success table is opened, so that table always uses black text;
            ' it becomes True only before the failure table.
            Dim IsProblem As Boolean = False

            sb.Append("<br /><br />")
            sb.Append("<table border= ""0"" style=""font-family: Calibri; font-size=10pt; color: " & IIf(IsProblem, "darkred", "#000000") & "; width:100%;"">")
            sb.Append("   <tr><td colspan=""10""><span style=""font-size: 11pt;""><i>The following auto fines were posted successfully:</i></span><br /></td></tr>")
            sb.Append("   <tr>")
            sb.Append("      <td nowrap><b>Violation #</b></td>")
            sb.Append("      <td nowrap><b>Stage</b></td>")
            sb.Append("      <td nowrap><b>Category</b></td>")
            sb.Append("      <td nowrap><b>Item</b></td>")
            sb.Append("      <td nowrap><b>Client</b></td>")
            sb.Append("      <td nowrap><b>Owner</b></td>")
            sb.Append("      <td nowrap><b>Address</b></td>")
            sb.Append("      <td nowrap align=""right""><b>Amount</b></td>")
            sb.Append("      <td nowrap align=""right""><b>Posting Date</b></td>")
            sb.Append("      <td nowrap align=""center""><b>Frequency</b></td>")
            sb.Append("   </tr>")

            ' Running total of the listed amounts; it is shown only when positive, so a run whose
            ' amounts sum to zero or less gets no total line.
            Dim grandSum As Decimal = 0
            If mSuccessBucket.Count > 0 Then
                For Each item As AutoFineResult In mSuccessBucket
                    sb.Append("   <tr>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.ViolationNumber) & "</td>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.Stage) & "</td>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.Category) & "</td>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.Item) & "</td>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.Client) & "</td>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.Owner) & "</td>")
                    sb.Append("      <td nowrap>" & System.Net.WebUtility.HtmlEncode(item.Address) & "</td>")
                    sb.Append("      <td nowrap align=""right"">" & FormatCurrency(item.Amount) & "</td>")
                    sb.Append("      <td nowrap align=""right"">" & item.PostingDate.ToShortDateString() & "</td>")
                    sb.Append("      <td nowrap align=""center"">" & System.Net.WebUtility.HtmlEncode(item.Frequency) & "</td>")
                    sb.Append("   </tr>")

                    grandSum += item.Amount
                Next
            Else
                ' With no successes, a single spanning row says so in place of data rows.
                sb.Append("   <tr>")
                sb.Append("   <td colspan=""10""><span style=""font-size: 11pt;""><i>There were no auto fines posted during this run</i></span><br /></td>")
                sb.Append("   </tr>")
            End If

            If grandSum > 0 Then
                ' The total sits under the Amount column: seven cells span Violation # through
                ' Address, and two spare cells fill Posting Date and Frequency.
                sb.Append("   <tr><td colspan=""7"" align=""right"">Total:&nbsp;</td><td align=""right"" style=""border-top: 1px solid black;"">" & FormatCurrency(grandSum) & "</td><td colspan=""2"">&nbsp;</td></tr>")
            End If

            sb.Append("</table>")

            ' Reset so the failure table totals only the failed amounts.
            grandSum = 0
            ' The failure section, with its extra Error column, appears only when something
            ' failed.
            If mFailureBucket.Count > 0 Then
                IsProblem = True
                sb.Append("<br /><br />")
                sb.Append("<table border= ""0"" style=""font-family: Calibri; font-size=10pt; color: " & IIf(IsProblem, "darkred", "#000000") & "; width:100%;"">")
                sb.Append("   <tr><td colspan=""11""><span style=""font-size: 11pt;""><i>The following auto fines failed to post properly:</i></span><br /></td></tr>")
                sb.Append("   <tr>")
                sb.Append("      <td nowrap><b>Violation #</b></td>")
                sb.Append("      <td nowrap><b>Stage</b></td>")
                sb.Append("      <td nowrap><b>Category</b></td>")
                sb.Append("      <td nowrap><b>Item</b></td>")
                sb.Append("      <td nowrap><b>Client</b></td>")
                sb.Append("      <td nowrap><b>Owner</b></td>")
                sb.Append("      <td nowrap><b>Address</b></td>")
                sb.Append("      <td nowrap align=""right""><b>Amount</b></td>")
                sb.Append("      <td nowrap align=""right""><b>Posting Date</b></td>")
                sb.Append("      <td nowrap align=""center""><b>Frequency</b></td>")
                sb.Append("      <td nowrap><b>Error</b></td>")
                sb.Append("   </tr>")

                For Each item As AutoFineResult In mFailureBucket
                    sb.Append("   <tr>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.ViolationNumber) & "</td>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Stage) & "</td>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Category) & "</td>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Item) & "</td>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Client) & "</td>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Owner) & "</td>")
                    sb.Append("      <td nowrap valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Address) & "</td>")
                    sb.Append("      <td nowrap align=""right"" valign=""top"">" & FormatCurrency(item.Amount) & "</td>")
                    sb.Append("      <td nowrap align=""right"" valign=""top"">" & item.PostingDate.ToShortDateString() & "</td>")
                    sb.Append("      <td nowrap align=""center"" valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Frequency) & "</td>")
                    sb.Append("      <td valign=""top"">" & System.Net.WebUtility.HtmlEncode(item.Error) & "</td>")
                    sb.Append("   </tr>")

                    grandSum += item.Amount
                Next

                If grandSum > 0 Then
                    ' colspan 3 after the amount fills the Posting Date, Frequency and Error
                    ' columns.
                    sb.Append("   <tr><td colspan=""7"" align=""right"">Total:&nbsp;</td><td align=""right"" style=""border-top: 1px solid black;"">" & FormatCurrency(grandSum) & "</td><td colspan=""3"">&nbsp;</td></tr>")
                End If

                sb.Append("</table>")

            End If


            ' Closes the outer layout table, div and document opened at the top.
            sb.Append("</table></div></body></html>")

            html = sb.ToString

            ' Stores the finished HTML on the batch, so the report is kept with the batch as well
            ' as returned to the caller.
            aSQL = "UPDATE Batch SET ReportHTML = " & xNullFunctions.sNull(html, 1, True) & " WHERE BatchID = " & xNullFunctions.iNull(BatchID, 1, True)
            If Not localDT.Update(aSQL, eMsg) Then Return False


        Catch ex As Exception
            ' Replaces eMsg with the exception message alone.
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
