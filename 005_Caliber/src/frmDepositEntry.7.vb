' Validates the deposit rows in deTable, records which ones passed, removes those from the grid
' and produces an HTML post report for the batch. ValidateEntries checks every non-deleted row
' marked Post and fills three form-level lists: Posted for rows that passed, Exceptions for rows
' that failed, each with a reason, and NotPosted for deleted rows. RemovePostedEntries and
' PostReport then read those lists, so ValidateEntries has to run first in any sequence that uses
' them. PostReport builds the report in the mh field, calling ConstructHeader to open each
' section. It then saves the HTML to the Batch table and opens it in a viewer.
Imports System.Data.SqlClient
Imports Caliber.Core
Imports CaliberData
Imports CaliberData.BaseConnection
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports Disbursement
Imports AlmeVo
Imports ReportGenUtility
Imports Reports
Imports Serilog
Imports SharedObjects
Imports Validation
Imports Common_Objects

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when no row failed. When it returns False, Posted can still hold the rows
    ''' that passed, so callers must not treat a False result as meaning nothing was valid.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Accounting.Deposit Entry", False)

        ' Every method in this class follows the same pattern: the timer starts after Enter, any
        ' exception is logged as a fault and rethrown unchanged, and Finally logs the elapsed
        ' milliseconds on both success and failure.
        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try

            'this is checking the posting date
            Dim dv = New DateValidation(gMgmtCoPostingDaysLimit)

            ' The lists are cleared on every run so they reflect only this pass over deTable. The
            ' DateValidation object created just above lives for this one call, so dates the user
            ' approves carry over to later rows in the same run only.
            Exceptions.Clear()
            Posted.Clear()
            NotPosted.Clear()

            If deTable.Rows.Count > 0 Then
                For Each r As DataRow In deTable.Rows
                    ' Reading a column of a row in the Deleted state throws, so the state check
                    ' has to come before any field access.
                    If r.RowState <> DataRowState.Deleted Then
                        ' A row whose Post flag is False is skipped and is added to none of the
                        ' three lists.
                        Dim bPost As Boolean = xNullFunctions.bNull(r.Item("Post"), , True)
                        If bPost Then
                            Dim Posting_date As Date = xNullFunctions.dNull(r.Item("PostingDate"), , True)
                            ' Drops the time of day so the date is compared with Date.Today and
                            ' with AllowedDates by calendar day only.
                            Posting_date = New DateTime(Posting_date.Year, Posting_date.Month, Posting_date.Day)
                            Dim DepositType As AlmeVo.Enums.DepositTypes = xNullFunctions.iNull(r.Item("DepositType"), , True)
                            Dim ClientID As Integer = xNullFunctions.iNull(r.Item("ClientID"), , True)
                            Dim TAcctID As Integer = xNullFunctions.iNull(r.Item("TAcctID"), , True)
                            Dim PostingCodeID As Integer = xNullFunctions.iNull(r.Item("PostingCodeID"), , True)
                            Dim CostCenterID As Integer = xNullFunctions.iNull(r.Item("CostCenterID"), , True)
                            Dim UnitAccountID As Integer = xNullFunctions.iNull(r.Item("UnitAccountID"), , True)
                            Dim Amount As Decimal = xNullFunctions.decNull(r.Item("Amount"), , True)

                            Dim DebitGLAccountID As Integer = xNullFunctions.iNull(r.Item("DebitGLAccountID"), , True)
                            Dim CreditGLAccountID As Integer = xNullFunctions.iNull(r.Item("CreditGLAccountID"), , True)

                            ' Checks run in a fixed order, and only the first failure is recorded
                            ' for each row. For example, a row with a valid client and an Amount
                            ' of 0 reports only the amount problem, even if its account IDs are
                            ' also bad.
                            If Not IDIsValid("ClientID", ClientID, 0) Then
                                Exceptions.Add(New DepositException(r, "Client Is missing Or invalid."))
                            ElseIf (CostCenterID > 0 Or CCSettings.ForceCostCenters(ClientID)) And Not IDIsValid("CostCenterID", CostCenterID, ClientID) Then
                                ' A cost center is required when an ID was entered or
                                ' ForceCostCenters is true for the client. Because Or and And do
                                ' not short-circuit, ForceCostCenters and IDIsValid are both
                                ' called even when the result is already decided.
                                Exceptions.Add(New DepositException(r, "Cost Center Is missing Or invalid."))
                            ElseIf Amount = 0 Then
                                ' Only zero is rejected. Negative amounts pass this check, and
                                ' PostReport later totals them by absolute value.
                                Exceptions.Add(New DepositException(r, "Amount cannot equal 0."))
                            Else
                                ' A deposit type other than AR or GL matches no Case, so such a
                                ' row ends up in neither Posted nor Exceptions.
                                Select Case DepositType
                                    Case AlmeVo.Enums.DepositTypes.DepositTypeAR
                                        Dim DateCancelled As Boolean = False

                                        ' A posting date that fails the limit check does not
                                        ' reject the row outright. A modal Yes/No prompt shows the
                                        ' validator's message, and the user decides whether to
                                        ' continue.
                                        If dv.ValidateDate(Posting_date, Date.Today) = False Then
                                            If MsgBox(dv.ErrorMessage, CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "Confirm") = MsgBoxResult.Yes Then
                                                ' Answering Yes records the date in dv.AllowedDates
                                                ' for the rest of this run.
                                                dv.AllowedDates.Add(Posting_date)
                                            Else
                                                Exceptions.Add(New DepositException(r, "User cancelled transaction."))
                                                ' The flag makes the account checks below skip a row
                                                ' the user declined, so it receives only the
                                                ' cancellation message.
                                                DateCancelled = True
                                            End If
                                        End If
                                        If DateCancelled = False Then
                                            ' The AR checks run in order: transaction account,
                                            ' then posting code, then unit account, each validated
                                            ' against the row's client.
                                            If Not IDIsValid("TAcctID", TAcctID, ClientID) Then
                                                Exceptions.Add(New DepositException(r, "Transaction Account Is missing Or invalid."))
                                            ElseIf Not IDIsValid("PostingCodeID", PostingCodeID, ClientID) Then
                                                Exceptions.Add(New DepositException(r, "Posting Code Is missing Or invalid."))
                                            ElseIf Not IDIsValid("UnitAccountID", UnitAccountID, ClientID) Then
                                                Exceptions.Add(New DepositException(r, "Unit Account Is missing Or invalid."))
                                            Else
                                                Posted.Add(r)
                                            End If
                                        End If
                                    Case AlmeVo.Enums.DepositTypes.DepositTypeGL
                                        Dim DateCancelled As Boolean = False
                                        ' Follows the same date-confirmation flow as the AR
                                        ' branch, using the same dv, so a date approved for an AR
                                        ' row also carries over to GL rows.
                                        If dv.ValidateDate(Posting_date, Date.Today) = False Then
                                            If MsgBox(dv.ErrorMessage, CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "Confirm") = MsgBoxResult.Yes Then
                                                dv.AllowedDates.Add(Posting_date)
                                            Else
                                                Exceptions.Add(New DepositException(r, "User cancelled transaction."))
                                                DateCancelled = True
                                            End If
                                        End If
                                        If DateCancelled = False Then
                                            ' For GL deposits, the debit GL account and then the
                                            ' credit GL account are validated against the client
                                            ' instead of the AR accounts.
                                            If Not IDIsValid("DebitGLAccountID", DebitGLAccountID, ClientID) Then
                                                Exceptions.Add(New DepositException(r, "Debit GL Account Is missing Or invalid."))
                                            ElseIf Not IDIsValid("CreditGLAccountID", CreditGLAccountID, ClientID) Then
                                                Exceptions.Add(New DepositException(r, "Credit GL Account Is missing Or invalid."))
                                            Else
                                                Posted.Add(r)
                                            End If
                                        End If
                                End Select

                            End If


                        End If
                    Else
                        ' Only rows in the Deleted state are collected here.
                        NotPosted.Add(r)
                    End If
                Next
            End If


            ' Exceptions is the only input to the result. Posted and NotPosted play no part in it.
            Return Exceptions.Count = 0

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the original exception with its stack trace intact after the
            ' fault has been logged.
            Throw
        Finally
            sw.Stop()

            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function

    ''' <summary>
    ''' Removes every row in Posted from deTable, rebinds the batch grid and recalculates the batch
    ''' total. This relies on Posted holding rows that belong to deTable, as ValidateEntries leaves
    ''' it.
    ''' </summary>
    Private Sub RemovePostedEntries()
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Accounting.Deposit Entry", False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            For Each dr As DataRow In Posted
                deTable.Rows.Remove(dr)
            Next
            ' Commits all remaining changes in the table, so the rows still in the grid return to
            ' the Unchanged state after this call.
            deTable.AcceptChanges()

            ' The grid is rebound and its columns are refitted so the removal shows on screen
            ' before BatchTotal runs.
            gcBatch.DataSource = deTable
            gvBatch.BestFitColumns()

            BatchTotal()


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()

            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the report into the mh field, stores it in the Batch row whose BatchID equals
    ''' BatchNumber, and opens it in a report viewer. BatchDescription is inserted into the HTML
    ''' exactly as passed.
    ''' </summary>
    Private Sub PostReport(BatchNumber As Integer, BatchDescription As String)
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Accounting.Deposit Entry.Post",
            New Object() {BatchNumber, BatchDescription}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim PostedSorter = New PostedRowSorter
            Dim ExceptionSorter = New ExceptionSorter

            ' A value of -1 means no section table is open yet. Any value of 0 or more names the
            ' deposit type of the section currently being written.
            Dim CurrentDepositType As Integer = -1
            Dim Ecode As String = ""
            Dim TotalPosted As Decimal = 0
            Dim SubTotalPosted As Decimal = 0
            Dim sqlInsert As String = ""

            mh = "<html><body>"
            ' The section logic below starts a new table each time the deposit type changes, so it
            ' depends on this sort keeping rows of the same type together. Otherwise one type
            ' would be split across several sections.
            Posted.Sort(PostedSorter)
            mh &= "<div width=""100%""><table border=""0"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size: 11pt; color: #000000; width:100%"">"
            mh &= "   <tr>"
            mh &= "      <td align=""center"" style=""font-family: Calibri; font-size: 14pt; color: #0000FF;"">"
            mh &= "         Deposit Entry - Post Report"
            mh &= "      </td>"
            mh &= "   </tr>"
            mh &= "   <tr>"
            mh &= "      <td align=""center"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">"
            mh &= "         " & Today.ToShortDateString() & "<br /><br /><br />"
            mh &= "      </td>"
            mh &= "   </tr>"
            mh &= "   <tr>"
            mh &= "      <td align=""left"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">"
            mh &= "         <table><tr>"
            mh &= "         <td valign=""top"">Batch #:</td>"
            mh &= "         <td valign=""top""><b>" & BatchNumber & "</b></td></tr><tr>"
            mh &= "         <td valign=""top"">Description:&nbsp;&nbsp;</td>"
            mh &= "         <td valign=""top""><b>" & BatchDescription & "</b></td></tr><tr>"
            mh &= "         <td valign=""top"">Total Posted:&nbsp;&nbsp;</td>"
            ' This placeholder is replaced after the loop, because the grand total is known only
            ' once every posted row has been added up.
            mh &= "         <td valign=""top""><b>[TotalPosted]</b></td></tr></table>"
            mh &= "      </td>"
            mh &= "   </tr>"
            mh &= "   <tr>"
            mh &= "      <td align=""left"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">"
            For Each dr As DataRow In Posted
                ' On a type change, the open section is closed with its subtotal, the subtotal
                ' resets, and ConstructHeader opens a new table for the new type.
                If xNullFunctions.iNull(dr("DepositType"), , True) <> CurrentDepositType Then
                    If CurrentDepositType >= 0 Then
                        mh &= GetSubTotal(CType(CurrentDepositType, AlmeVo.Enums.DepositTypes), SubTotalPosted)
                        mh &= "</table>"
                        SubTotalPosted = 0
                    End If
                    CurrentDepositType = xNullFunctions.iNull(dr("DepositType"), , True)
                    ConstructHeader(CType(CurrentDepositType, AlmeVo.Enums.DepositTypes), mh, False)
                End If
                ' Totals use absolute values. For example, posted amounts of -50 and 30 give a
                ' total of 80, not -20.
                Dim Amount As Decimal = Math.Abs(xNullFunctions.decNull(dr("Amount"), , True))

                TotalPosted += Amount
                SubTotalPosted += Amount


                mh &= GetRowValues(CType(CurrentDepositType, AlmeVo.Enums.DepositTypes), dr, "")
            Next
            ' Closes the last posted section. When Posted is empty no section was opened,
            ' so nothing is closed.
            If CurrentDepositType >= 0 Then
                mh &= GetSubTotal(CType(CurrentDepositType, AlmeVo.Enums.DepositTypes), SubTotalPosted)
                mh &= "         </table>"
            End If

            mh &= "      </td>"
            mh &= "   </tr>"

            ' Fills in the header placeholder with the grand total formatted as currency with a
            ' dollar sign.
            mh = mh.Replace("[TotalPosted]", Functions.FormatCurrency(TotalPosted, , , , , "$"))

            ' Failed rows get their own dark red section after the posted ones. Each failed row
            ' includes its reason, and these sections have no subtotals.
            If Exceptions.Count > 0 Then
                Exceptions.Sort(ExceptionSorter)
                mh &= "   <tr>"
                mh &= "      <td align=""left"" style=""font-family: Calibri; font-size: 11pt; color: darkred;"">"
                ' The sentinel is reset so the first failed row opens a fresh exceptions table,
                ' even if its type matches the last posted section.
                CurrentDepositType = -1
                For Each D As DepositException In Exceptions
                    Dim r As DataRow = D.Row
                    If xNullFunctions.iNull(r("DepositType"), , True) <> CurrentDepositType Then
                        If CurrentDepositType >= 0 Then
                            mh &= "</table>"
                        End If
                        CurrentDepositType = xNullFunctions.iNull(r("DepositType"), , True)
                        ConstructHeader(CType(CurrentDepositType, AlmeVo.Enums.DepositTypes), mh, True)
                    End If
                    mh &= GetRowValues(CType(CurrentDepositType, AlmeVo.Enums.DepositTypes), r, D.Exception)
                Next
                ' Closes the last exceptions table. This is safe here because this block runs only
                ' when at least one exception exists, so a table was opened.
                mh &= "         </table>"
                mh &= "      </td>"
                mh &= "   </tr>"
            End If
            mh &= "</table></div></body></html>"
            ' Saves the complete report HTML on the batch record before it is shown. The statement
            ' is run through DT.Update with Ecode.
            sqlInsert = "UPDATE Batch SET ReportHTML = " & xNullFunctions.sNull(mh, 1, True) & " WHERE BatchID = " & xNullFunctions.iNull(BatchNumber, 1, True)

            DT.Update(sqlInsert, Ecode)

            ' The viewer is shown modelessly with a single page. The same HTML is also wrapped in
            ' a BasicHTMLReport that uses the current connection and user.
            Dim rpt = New frmSuperReportViewer(gAppName)
            Dim BatchDepositReport As New BasicHTMLReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), "Batch Report", mh)

            rpt.AddPage(mh, AlmeVo.Enums.ReportTypes.BatchReport, "Batch Report", BatchDepositReport)

            rpt.Show()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()

            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry.Post")
        End Try
    End Sub


    ''' <summary>
    ''' Appends a section opening to h, which is passed ByRef so that the caller's mh keeps growing.
    ''' The opening consists of spacing, an opening table tag, a caption row and a header row. The
    ''' table is deliberately left open for the caller's rows, subtotal and closing tag.
    ''' </summary>
    Private Sub ConstructHeader(DepositType As AlmeVo.Enums.DepositTypes, ByRef h As String, bShowException As Boolean)
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Accounting.Deposit Entry",
            New Object() {DepositType, h, bShowException}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try

            h &= "<br /><br />"
            ' The text color follows bShowException: dark red for failed rows and black for posted
            ' ones. This matches the colors PostReport uses for the two kinds of section.
            h &= "<table border= ""0"" style=""font-family: Calibri; font-size=10pt; color: " & CStr(IIf(bShowException, "darkred", "#000000")) & "; width:100%;"">"
            ' Any other deposit type gets only the spacing and the opening table tag, with no
            ' caption or header row.
            Select Case DepositType
                Case AlmeVo.Enums.DepositTypes.DepositTypeAR
                    h &= "<tr><td colspan=""5""><span style=""font-size: 11pt;""><i>The following AR deposits were " & CStr(IIf(bShowException, "not posted due to problems", "posted successfully")) & ":</i></span><br /></td></tr>"
                    h &= "<tr>"
                    ' Exception sections add a leading Problem column, which lines up with the
                    ' exception text that PostReport passes to GetRowValues for each failed row.
                    If bShowException Then
                        h &= "<td nowrap><b>Problem</b></td>"
                    End If
                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvBatch.Columns
                        ' Header cells follow the visible gvBatch columns in grid order, so hiding
                        ' a column in the grid removes it from the report. AR sections omit the
                        ' two GL account columns and the Post flag, and Amount is right-aligned.
                        If c.FieldName <> "DebitGLAccount" And c.FieldName <> "CreditGLAccount" And c.FieldName <> "Post" Then
                            If c.Visible Then
                                If c.FieldName = "Amount" Then
                                    h &= "<td nowrap align=""right""><b>" & c.FieldName & "</b></td>"
                                Else
                                    h &= "<td nowrap><b>" & c.FieldName & "</b></td>"
                                End If

                            End If
                        End If
                    Next
                    h &= "</tr>"
                Case AlmeVo.Enums.DepositTypes.DepositTypeGL
                    h &= "<tr><td colspan=""5""><span style=""font-size: 11pt;""><i>The following GL deposits were " & CStr(IIf(bShowException, "not posted due to problems", "posted successfully")) & ":</i></span><br /></td></tr>"
                    h &= "<tr>"
                    If bShowException Then
                        h &= "<td nowrap><b>Problem</b></td>"
                    End If
                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvBatch.Columns
                        ' GL sections omit the AR-only columns (transaction account, posting code,
                        ' owner, address and account number) as well as the Post flag. As in the
                        ' AR branch, only visible columns are used and Amount is right-aligned.
                        If c.FieldName <> "TransactionAccount" And c.FieldName <> "PostingCode" And c.FieldName <> "Post" And c.FieldName <> "Owner" And c.FieldName <> "Address" And c.FieldName <> "AccountNumber" Then
                            If c.Visible Then
                                If c.FieldName = "Amount" Then
                                    h &= "<td nowrap align=""right""><b>" & c.FieldName & "</b></td>"
                                Else
                                    h &= "<td nowrap><b>" & c.FieldName & "</b></td>"
                                End If
                            End If
                        End If
                    Next
                    h &= "</tr>"
            End Select


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()

            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub


End Class
