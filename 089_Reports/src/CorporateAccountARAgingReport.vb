' Builds an accounts-receivable aging report as one HTML string in mHTML, or hands the whole job
' to ARAgingReportByCC when a cost-center breakdown is requested. RunReport is the entry point: it
' moves the as-of date to the end of that day, runs the CorporateAccountARAgingReport stored
' procedure into mDS and then calls RunHTMLReport. RunHTMLReport reads the tables total, total1
' and total2 from that dataset. The page shows one row per client with aging buckets, a totals
' section with counts, and per-posting-code rows followed by their own sums. Errors during a run
' come back as False with the message in erMsg, unexpected exceptions are logged and rethrown, and
' RunReport and RunHTMLReport each log their elapsed time.
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports StaticObjects
Public Class CorporateAccountARAgingReport
    Inherits CommonClasses.ReportBase

#Region "Class level Objects / Variables"
    ''' <summary>
    ''' Result sets from the stored procedure, filled by RunReport and read by RunHTMLReport, which
    ''' expects tables named total, total1 and total2.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' As-of date from the caller; RunReport replaces its time with 23:59:59 before querying, and
    ''' the page header prints only its short date.
    ''' </summary>
    Private mASOfDate As DateTime
    ''' <summary>
    ''' These totals are reset to zero and then added to during each RunHTMLReport.
    ''' </summary>
    Private mTotalCount As Integer = 0
    Private mTotalSum As Decimal = 0
    Private mCurrSum As Decimal = 0
    Private m30Sum1 As Decimal = 0
    Private m60Sum As Decimal = 0
    Private m90Sum As Decimal = 0
    Private m30count As Integer = 0
    Private m60count As Integer = 0
    Private m90count As Integer = 0
    Private mCurrcount As Integer = 0
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' When True, both RunReport and RunHTMLReport delegate to mARCC, and this class builds no HTML
    ''' of its own.
    ''' </summary>
    Private mByCostCenter As Boolean = False
    ''' <summary>
    ''' Created only inside RunReport's cost-center branch, so RunHTMLReport's delegating call
    ''' depends on RunReport having run first.
    ''' </summary>
    Private mARCC As ARAgingReportByCC
    Private mTestingStyle As Integer = 0
    ''' <summary>
    ''' Passed on to ARAgingReportByCC as well; in this class it decides between the Counts row and
    ''' FillCountSpans.
    ''' </summary>
    Private ShowCounts As Boolean
    Private mbRentalClient As Boolean = False
#End Region

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Corporate Account AR Aging Report"
        End Get
    End Property

    ''' <summary>
    ''' Copies the caller's arguments into base properties and fields; no data is loaded until
    ''' RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal byCostCenter As Boolean, bShowCounts As Boolean, bRental As Boolean)
        'call the reportbase class to populate the reporttype
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CorpAcctAge)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mASOfDate = dAsOfDate
        mByCostCenter = byCostCenter
        ShowCounts = bShowCounts
        mbRentalClient = bRental
    End Sub

    ''' <summary>
    ''' Sets the same properties and fields as the other overload.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition, ByVal byCostCenter As Boolean, bShowCounts As Boolean, bRental As Boolean)
        'call the reportbase class to populate the reporttype
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CorpAcctAge)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mASOfDate = dAsOfDate
        mByCostCenter = byCostCenter
        ShowCounts = bShowCounts
        mbRentalClient = bRental
    End Sub

    ''' <summary>
    ''' Produces mHTML from mDS, so mDS must already hold the procedure's tables; returns True on
    ''' success. Errors inside the page building set erMsg and return False, while anything thrown
    ''' outside that block is logged and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(CurrentMethodInfo.Get(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            ' Cost-center mode hands over to mARCC, which exists only after RunReport; without it
            ' this call throws, and the outer handler logs and rethrows the exception.
            If mByCostCenter = True Then
                Dim _boolStatus As Boolean = mARCC.RunHTMLReport(erMsg)
                mHTML = mARCC.ReportHTML
                Return _boolStatus
            End If

            Try
                Dim sb As New System.Text.StringBuilder
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")
                'print Javascript 
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")


                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbNewLine)
                sb.Append("background-color: white;")
                sb.Append(vbNewLine)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                '22594 mso-number-format added to fix the issues with account numbers getting exported to excel as numbers instead of Text.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:1px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")

                ' Makes browsers repeat the thead header rows on every printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")

                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")

                sb.Append(vbNewLine)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""9"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""9"">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</td></tr>")
                ' The date uses the current culture's short format, while the query uses the
                ' invariant ISO form.
                sb.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
                sb.Append(mASOfDate.ToShortDateString())
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")
                sb.Append("<th align=""left"">Client Name</th>")
                sb.Append("<th align=""left"">Client Account Number</th>")
                sb.Append("<th align=""left"">Account</th>")
                sb.Append("<th align=""right"">Total Due</th>")
                ' The empty spans with ids sCur, s30, s60 and s90 sit inside the bucket headings,
                ' where counts appear when ShowCounts is True, as the comment further down says.
                sb.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                sb.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                sb.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                sb.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' One row per client; rows whose TotalDue is null or not above zero are left out,
                ' since decNull turns null into 0.
                For Each tempRow As DataRow In mDS.Tables("total").Rows
                    If xNullFunctions.decNull(tempRow("TotalDue"), 0) > 0 Then
                        sb.Append("<tr>")
                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(tempRow("ClientName"))))
                        sb.Append("</td>")
                        sb.Append("<td>")
                        ' The client account number is always written as eight asterisks; the
                        ' row's value for it is never read.
                        sb.Append("********")

                        sb.Append("</td>")
                        'added for 22594.
                        sb.Append("<td align=""left"">")
                        ' HTML-encoded so that characters such as < or & in the account text
                        ' cannot alter the markup.
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(tempRow("Account"), 0)))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        ' Each amount cell is blank unless its value is above zero. For example, a
                        ' CurrentBalance of 125.5 prints as currency with two decimals, while 0 or
                        ' -10 leaves the cell empty. IIf evaluates both branches, so
                        ' FormatCurrency runs even when the empty string is chosen.
                        sb.Append(IIf((xNullFunctions.decNull(tempRow("TotalDue"), 0) > 0), FormatCurrency(xNullFunctions.decNull(tempRow("TotalDue"), 0), 2), ""))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(IIf((xNullFunctions.decNull(tempRow("CurrentBalance"), 0) > 0), FormatCurrency(xNullFunctions.decNull(tempRow("CurrentBalance"), 0), 2), ""))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(IIf((xNullFunctions.decNull(tempRow("30Days"), 0) > 0), FormatCurrency(xNullFunctions.decNull(tempRow("30Days"), 0), 2), ""))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(IIf((xNullFunctions.decNull(tempRow("60Days"), 0) > 0), FormatCurrency(xNullFunctions.decNull(tempRow("60Days"), 0), 2), ""))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(IIf((xNullFunctions.decNull(tempRow("90Days"), 0) > 0), FormatCurrency(xNullFunctions.decNull(tempRow("90Days"), 0), 2), ""))
                        sb.Append("</td>")

                        sb.Append("</tr>")
                    End If
                Next
                'add totals from posting codes 
                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' Each total1 row adds a Totals line taken directly from the procedure, plus the
                ' counts either as a row or in the headings. These values are formatted without
                ' null defaults.
                For Each tempRow As DataRow In mDS.Tables("total1").Rows
                    sb.Append("<tr>")
                    sb.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(tempRow("Totals"), 2))
                    sb.Append("</td>")

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(tempRow("TotalCurrent"), 2))
                    sb.Append("</td>")

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(tempRow("Total30Days"), 2))
                    sb.Append("</td>")

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(tempRow("Total60Days"), 2))
                    sb.Append("</td>")

                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(tempRow("Total90Days"), 2))
                    sb.Append("</td>")

                    sb.Append("</tr>")
                    ' The Counts row is written only when ShowCounts is False. When it is True, the
                    ' counts go into the column headings instead.
                    If Not ShowCounts Then
                        sb.Append("<tr>")
                        sb.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        ' Counts are appended as they come from the row, with no number
                        ' formatting.
                        sb.Append(tempRow("TotalCount"))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(tempRow("CurrentBalanceCount"))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(tempRow("30DaysbalanceCount"))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(tempRow("60DaysbalanceCount"))
                        sb.Append("</td>")

                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(tempRow("90DaysbalanceCount"))
                        sb.Append("</td>")

                        sb.Append("</tr>")
                    Else
                        ' Receives the builder, which already holds the header spans, together
                        ' with the four bucket counts; TotalCount is not passed on this path.
                        FillCountSpans(sb, tempRow("CurrentBalanceCount"), tempRow("30DaysbalanceCount"), tempRow("60DaysbalanceCount"), tempRow("90DaysbalanceCount"))
                    End If
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' The posting-code sums are fields on the instance, so they are cleared here;
                ' without this, a second run on the same object would add onto the previous run's
                ' totals.
                mTotalSum = 0
                mCurrSum = 0
                m30Sum1 = 0
                m60Sum = 0
                m90Sum = 0
                For Each tempRow As DataRow In mDS.Tables("total2").Rows
                    ' The row total is the sum of its four buckets, not a column from the
                    ' procedure. For example, 100 current, 50 at 30 days, 0 at 60 and -20 at 90
                    ' gives 130, so the row is shown and -20 still goes into the 90-day sum. A row
                    ' of 50 and -50 totals 0 and is neither shown nor summed.
                    Dim _total As Decimal = tempRow("CurrentBalance") + tempRow("30DaysPC") + tempRow("60DaysPC") + tempRow("90DaysPC")
                    If _total > 0 Then
                        mTotalSum += _total
                        mCurrSum += Convert.ToDecimal(tempRow("CurrentBalance"))
                        m30Sum1 += Convert.ToDecimal(tempRow("30DaysPC"))
                        m60Sum += Convert.ToDecimal(tempRow("60DaysPC"))
                        m90Sum += Convert.ToDecimal(tempRow("90DaysPC"))
                        sb.Append("<tr>")
                        sb.Append("<td colspan=""3"" align=""right""><b>")
                        ' The posting code label is HTML-encoded and spans the three left columns.
                        sb.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(tempRow("PostingCode"))))
                        sb.Append(":</b></td>")

                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(_total, 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(tempRow("CurrentBalance"), 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(tempRow("30DaysPC"), 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(tempRow("60DaysPC"), 2))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(tempRow("90DaysPC"), 2))
                        sb.Append("</td>")

                        sb.Append("</tr>")
                    End If
                Next
                ' Closing row of the sums gathered from the posting-code rows shown above; these
                ' are computed here, separately from the Totals line read from total1.
                sb.Append("<tr>")
                sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(mTotalSum, 2))
                sb.Append("</td>")

                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(mCurrSum, 2))
                sb.Append("</td>")

                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(m30Sum1, 2))
                sb.Append("</td>")

                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(m60Sum, 2))
                sb.Append("</td>")

                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(m90Sum, 2))
                sb.Append("</td>")

                sb.Append("</tr>")
                sb.Append("</td></tr></table>") 'end of data table 
                sb.Append("</table>") 'end of main page table
                sb.Append(vbNewLine)
                sb.Append("</td></tr></table>") 'end of table

                sb.Append("</table>")
                sb.Append("</html>")

                sb.Append("</body></html>") 'end of the html
                ' mHTML is set only once the whole page is built, so an exception part way through
                ' leaves its earlier value untouched.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try


            Return True

        Catch ex As Exception
            ' Reached only for exceptions outside the inner handler, such as those from the
            ' cost-center delegation.
            LoggingService.MethodTimeLogger.Fault(CurrentMethodInfo.Get(), ex)
            Throw

        Finally
            ' The elapsed time is logged on every exit, including the early returns.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CurrentMethodInfo.Get(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    Public Function RunHTMLReportRental(ByRef erMsg As String) As Boolean

    End Function

    ''' <summary>
    ''' Entry point that loads the data and then renders it; it returns False with erMsg set when
    ''' loading or rendering fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(CurrentMethodInfo.Get(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim sSQL As String = String.Empty
                If mByCostCenter Then
                    ' The cost-center report is built with a fresh ConnectionParameters from
                    ' Globals.DT and the global user, not the one given to this object's
                    ' constructor; mDS is not filled on this path.
                    mARCC = New ARAgingReportByCC(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ClientID, ReportTitle, ClientName, mASOfDate, ShowCounts)
                    Dim bResult As Boolean = mARCC.RunReport(erMsg)
                    ' Whatever ReportHTML holds after the cost-center run becomes this report's
                    ' HTML, and its result is returned as this method's result.
                    mHTML = mARCC.ReportHTML
                    Return bResult
                End If
                ' Keeps the date part and sets the time to 23:59:59, so 3/15 09:30 becomes 3/15
                ' 23:59:59 and the value sent covers the whole as-of day, whatever time the caller
                ' passed.
                mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
                ' A new DataSet on each run drops the tables from any earlier run.
                mDS = New DataSet
                ' The date is placed in the SQL text in an invariant ISO 8601 format. The
                ' client and user ids go in as numbers, with RefID defaulting
                ' to 1 when it is null.
                sSQL = "EXEC [dbo].[CorporateAccountARAgingReport] " & xNullFunctions.iNull(ClientID) & ", " _
                  & xNullFunctions.iNull(Globals.gUsr.RefID, 1) & ", '" & mASOfDate.ToString("yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                ' Only the name total is given here, yet RunHTMLReport also reads total1 and
                ' total2, so the procedure's later result sets must end up under those names.
                If Not Globals.DT.SelectFillDataset(sSQL, "total", mDS, erMsg) Then
                    Return False
                End If
                ' Rendering happens here, so callers of RunReport get mHTML without calling
                ' RunHTMLReport themselves.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CurrentMethodInfo.Get(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CurrentMethodInfo.Get(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Joins Address1 and Address2 with one space only when both are non-empty. For example, A and
    ''' blank gives A, blank and B gives B, and A and B gives A B.
    ''' </summary>
    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAdrs As String = ""
        If xNullFunctions.sNull(dr("Address1")) <> "" Then sAdrs += xNullFunctions.sNull(dr("Address1"))
        If xNullFunctions.sNull(dr("Address2")) <> "" Then sAdrs = sAdrs & IIf(sAdrs = "", "", " ") & xNullFunctions.sNull(dr("Address2"))
        Return sAdrs
    End Function

End Class
