' Renders a bank reconciliation report as one HTML string, with a header of balances and then
' tables of outstanding checks and deposits. The full constructor stores the balances and a
' DataSet, and RunReport passes control to RunHTMLReport. RunHTMLReport reads the tables
' "UnclearedChecks" and "UnclearedDeposits" and leaves the markup in the inherited mHTML. The
' header shows the stored balances exactly as they were passed in; only the two per-table totals
' are summed here. UploadFile reads a file into memory and hands the bytes to
' Globals.DT.UploadObject against a reconciliation ID, then deletes the file.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions

	
Public Class ReconcilationReportOutstandingOnly 
	Inherits ReportBase
	
	''' <summary>
	''' The report reads two tables from this DataSet, "UnclearedChecks" and "UnclearedDeposits".
	''' Each needs the columns Amount, Description, PostingDate and CheckNumber. Only the full
	''' constructor assigns it, so with the other constructors it stays Nothing when RunHTMLReport
	''' runs.
	''' </summary>
	Private mDS As DataSet = Nothing
	''' <summary>
	''' Shown in the header row labelled "Last Statement Balance".
	''' </summary>
	Private mdReconBal As Decimal = 0
    Private mdGLBal As Decimal = 0
    Private mdStatementBal As Decimal = 0
    ''' <summary>
    ''' Has no initializer, so under the shorter constructors it keeps the default Date value when
    ''' rendered.
    ''' </summary>
    Private mdtStatementDate As DateTime
	''' <summary>
	''' These four totals are printed as given and never recomputed. They can therefore disagree
	''' with the totals summed from the DataSet rows further down.
	''' </summary>
	Private mdOutstandingChecks As Decimal = 0
	Private mdOutstandingDeposits As Decimal = 0
	Private mdCalculatedBalance As Decimal = 0 
	Private mdCurrentDifference As Decimal = 0
    ''' <summary>
    ''' Written into the header without HTML encoding, so any markup it contains reaches the page
    ''' as-is.
    ''' </summary>
    Private mSummaryLine As String = ""
    Private mReconID As Integer = 0
	
	''' <summary>
	''' Passes the report ID and a trailing 0 to the base. No report data is set here, so mDS stays
	''' Nothing.
	''' </summary>
	Public Sub New(ByVal _cp as ConnectionParameters, ByVal ReportID As Integer)
        MyBase.New(_cp, ReportID, ReportTypes.ReconciliaitionReportOutstandingOnly, 0)
 	End Sub
 	
 	''' <summary>
 	''' Sets only the report type on the base and leaves every data field at its default.
 	''' </summary>
 	Public Sub New(ByVal _cp as ConnectionParameters)
        MyBase.New(_cp,ReportTypes.ReconciliaitionReportOutstandingOnly)
 	End Sub
	
	''' <summary>
	''' The only constructor that supplies the DataSet and balances, which RunHTMLReport needs to
	''' produce a report.
	''' </summary>
	Public Sub New(ByVal _cp as ConnectionParameters, ByVal ds As DataSet, ByVal dReconBal As Decimal,
			ByVal dGLBal As Decimal, ByVal dStatementBal As Decimal, ByVal dtStatementDate As DateTime,
			ByVal dOutstandingChecks As Decimal, ByVal dOutstandingDeposits As Decimal,
			ByVal dCalculatedBalance As Decimal, ByVal dCurrentDifference As Decimal,
			ByVal sSummaryLine As String, ByVal sClientName As String, ByVal ReconID As Integer)
		MyBase.New(_cp,ReportTypes.ReconciliaitionReportOutstandingOnly)
		
		mDS = ds
		mdReconBal = dReconBal
		mdGLBal = dGLBal
		mdStatementBal = dStatementBal
		mdtStatementDate = dtStatementDate
		mdOutstandingChecks = dOutstandingChecks
		mdOutstandingDeposits = dOutstandingDeposits
		mdCalculatedBalance = dCalculatedBalance
		mdCurrentDifference = dCurrentDifference
        mSummaryLine = sSummaryLine
        ' ClientName and ReportTitle belong to the base class. ClientName is HTML-encoded in the
        ' header, while the HTML title line uses a fixed local string, not ReportTitle.
        ClientName = sClientName
		ReportTitle = "Reconciliation Report - Outstanding Items"
        mReconID = ReconID
    End Sub
    
    ''' <summary>
    ''' Returns a fixed identifier that stays the same whatever title is set.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
		Get
            Return "ReconciliationReportOutstandingOnly"
        End Get
    End Property
	
    ''' <summary>
    ''' Despite its name, this sets the inherited ReportTitle, not ReportName.
    ''' </summary>
    Public WriteOnly Property SetReportName() As String
		Set
	        ReportTitle = Value
	    End Set
    End Property
    
    ''' <summary>
    ''' Times and logs the call, then returns RunHTMLReport's result. RunHTMLReport turns errors in
    ''' building the markup into erMsg and False, so this catch only sees exceptions raised outside
    ''' that inner block. It logs them and rethrows.
    ''' </summary>
    Public Overloads Overrides Function RunReport(Byref erMsg As string) as Boolean
        Using LoggingService.MethodTimeLogger.TimedMethodExecution(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sw As New Stopwatch
            Try
                sw = System.Diagnostics.Stopwatch.StartNew
                Return RunHTMLReport(erMsg)

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds)
            End Try
        End Using
    End Function
          
    ''' <summary>
    ''' Adds nothing; the base class decides how the Excel output is produced.
    ''' </summary>
    Public Overrides Function RunExcelReport(byref erMsg as string) as Boolean
		Return MyBase.RunExcelReport(erMsg)
		
    End Function
	
    ''' <summary>
    ''' Builds the page in one StringBuilder pass: styles and script, a repeated header with
    ''' balances, the checks table with its total, and the deposits table with its total. An
    ''' exception inside the inner Try becomes erMsg plus False, and mHTML is then left untouched.
    ''' Success returns True with mHTML holding the page.
    ''' </summary>
    Public Overrides Function RunHTMLReport(Byref erMsg as string) as Boolean
        Using LoggingService.MethodTimeLogger.TimedMethodExecution(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sw As New Stopwatch
            Try
                sw = System.Diagnostics.Stopwatch.StartNew
                Try
                ' Inherited flag, set before the markup is built; nothing in this class reads it.
                _reportLogoCustomClient = True
                Dim dReconBal As Decimal = 0
                Dim dGLBal As Decimal = 0
                Dim dStatementBal As Decimal = 0
                Dim dtStatementDate As Date = Date.Today
                Dim dCurrentDifference As Decimal = 0
                Dim sTitle As String = "Reconciliation Report"
           
                dReconBal = mdReconBal
                dGLBal = mdGLBal
                dStatementBal = mdStatementBal
                dtStatementDate = mdtStatementDate
                ' This local is assigned but never used. The difference row below reads
                ' mdCurrentDifference directly.
                dCurrentDifference = dReconBal
                Dim sSummaryLine as string = mSummaryLine

                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append("Reconciliation Report")
                sb.Append("</title>")
                ' The print function hides elements with ids lPrint and lClose, prints, then shows
                ' them again. None of the markup built here creates those ids.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script></head><body>")
                sb.Append("<style type=""text/css"">")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font wieght:""bold""")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family: ""Arial"";font-size:8pt; font-color:""red"";")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle ")
                sb.Append(vbCrLf)
                sb.Append("th {")
                sb.Append(vbCrLf)
                sb.Append("font-family: ""Arial"";font-size:8pt; font-weight:""bold"";valign:""bottom"";align:""center"";")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:1px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("} ")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.totalamount {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;font-size:8pt; font-weight:bold;text-align:right;")
                sb.Append("border-style:solid;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:1px;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0;")
                sb.Append(vbCrLf)
                sb.Append("} ")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.totaltext {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;font-size:8pt; font-weight:bold;text-align:right;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                ' The Office-specific number format "\@" marks body cells as text, so values keep
                ' their formatting if the HTML is opened in Excel.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("font-family: ""Arial"";font-size:8pt; font-color:""red"";")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                ' Displaying thead as a table-header-group makes browsers repeat it on each
                ' printed page. The whole client/balance header is placed inside thead, so it
                ' repeats on every page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("</style>")
                sb.Append(vbCrLf)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<thead>")
                sb.Append("<tr><td colspan=""9"">")
                sb.Append(vbCrLf)
                sb.Append("<table class=""headerStyle"" width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                ' A literal token placed in the header row; no code in this class replaces it.
                sb.Append("[space-cell-logo-header]")
                sb.Append(vbCrLf)
                sb.Append("<td colspan=""9"">")
                sb.Append(vbCrLf)
                sb.Append("<font size=""2"" face=""arial"">")
                sb.Append("<center>")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sb.Append("<br>")
                sb.Append(sTitle)
                sb.Append("</center></font>")
                sb.Append("</td></tr></table>")

                sb.Append("<table class=""headerStyle"" width = ""100%"" border = ""0"">")
                sb.Append("<tr><td align = ""left"" width=""70%"">")
                ' Inserted raw, unlike the client name and the row text, which are encoded.
                sb.Append(mSummaryLine)
                sb.Append("</font></td><td colspan=""7""align = ""right"">Statement Balance:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                ' Passing TriState.False for parentheses shows a negative statement balance with a
                ' minus sign. The rows from "Last Statement Balance" down use FormatCurrency's
                ' defaults instead, so they follow regional settings.
                sb.Append(FormatCurrency(dStatementBal, 2, TriState.UseDefault, TriState.False).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td align = ""left"">Statement Date: ")
                ' The short date format comes from the current culture.
                sb.Append(dtStatementDate.ToShortDateString())
                sb.Append("</td><td colspan=""7""align = ""right"">GL Balance:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                sb.Append(FormatCurrency(dGLBal, 2, TriState.UseDefault, TriState.False).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td></td><td colspan=""7""align = ""right"">Last Statement Balance:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                sb.Append(FormatCurrency(dReconBal, 2).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
         
                sb.Append("<tr><td></td><td colspan=""7""align = ""right"">Outstanding Checks:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                sb.Append(FormatCurrency(mdOutstandingChecks, 2).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append("<tr><td></td><td colspan=""7""align = ""right"">Outstanding Deposits:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                sb.Append(FormatCurrency(mdOutstandingDeposits, 2).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")

                sb.Append("<tr><td></td><td colspan=""7""align = ""right"">Calculated Balance:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                sb.Append(FormatCurrency(mdCalculatedBalance, 2).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")

                sb.Append("<tr><td></td><td colspan=""7""align = ""right"">GL vs. Balance Difference:")
                sb.Append(vbCrLf)
                sb.Append("<td align = ""right"">")
                sb.Append(FormatCurrency(mdCurrentDifference, 2).ToString())
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")

                sb.Append("</font></table>")
                sb.Append(vbCrLf)
                sb.Append("</thead>")
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table class=""bodyStyle"" width=""100%"" cellspacing=""0"">")
                sb.Append(vbCrLf)

                sb.Append("<tr><td align=""left""><p><b>Outstanding</b></p></td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append("<th>Checks</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""left"">Description</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>Date</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>Check #</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"">Amount</th>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                ' Running total reused for both tables; it is reset to zero before the deposits
                ' loop.
                Dim dTransactionTotal As Decimal = 0

                    ' An empty filter keeps every row, and the sort string orders them by
                    ' PostingDate, oldest first. If the table is missing, Tables returns Nothing
                    ' and the call fails, which ends in the inner catch.
                    For Each dr as DataRow In mDS.Tables("UnclearedChecks").Select("","PostingDate ASC")

                    ' Check amounts are sign-flipped for display and totalling. For example, a
                    ' stored Amount of -150.00 is shown and added as 150.00. A DBNull amount
                    ' counts as 0 through the default argument.
                    dTransactionTotal = dTransactionTotal + (decNull(dr("Amount"), 0) * -1)
                    sb.Append("<tr>")
                    sb.Append("<td> </td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""left"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Description"))))
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""center"">")
                    sb.Append(CDate(dNull(dr("PostingDate"))).ToShortDateString)
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""center"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("CheckNumber"))))
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""right"">")
                    ' Applies the same sign flip as the running total, so each row matches what
                    ' was added. Here decNull is called without the explicit 0 default used in the
                    ' sum.
                    sb.Append(FormatCurrency(decNull(dr("Amount")) * -1, 2, TriState.UseDefault, TriState.False).ToString())
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                Next


                sb.Append("<tr><td class=""totaltext"" colspan=""7"">Total Outstanding Checks:</td>")
                sb.Append("<td class=""totalamount"" colspan=""2"">")
                ' Math.Abs makes the printed total non-negative. For example, rows of -100 and +30
                ' flip to 100 and -30 and total 70. A total of -70 would also print as 70.
                sb.Append(FormatCurrency(Math.Abs(dTransactionTotal), 2))
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td colspan=""9"">&nbsp;</td></tr>")

                sb.Append("<tr>")
                sb.Append("<th>Deposits</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""left"">Description</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>Date</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"">Amount</th>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                dTransactionTotal = 0

                    ' Same ordering as the checks table. Deposit amounts are kept with their
                    ' stored sign rather than flipped.
                    For Each dr as DataRow In mDS.Tables("UnclearedDeposits").Select("","PostingDate ASC")
                    ' Description and check number are encoded up front so stored text cannot
                    ' inject markup into the row.
                    Dim sDepositDescription As String = System.Net.WebUtility.HtmlEncode(sNull(dr("Description")))
                    Dim sDepositCheckNumber As String = System.Net.WebUtility.HtmlEncode(sNull(dr("CheckNumber")))

                    ' DBNull amounts add 0, so a row with no amount still appears but does not
                    ' change the total.
                    dTransactionTotal = dTransactionTotal + decNull(dr("Amount"), 0) 
                    sb.Append("<tr>")
                    sb.Append("<td> </td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""left"">")
                    sb.Append(sDepositDescription)
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""center"">")
                    sb.Append(CDate(dNull(dr("PostingDate"))).ToShortDateString)
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""center"">")
                    sb.Append(sDepositCheckNumber)
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td>&nbsp;&nbsp;</td>")
                    sb.Append(vbCrLf)
                    sb.Append("<td align=""right"">")
                    sb.Append(FormatCurrency(decNull(dr("Amount")), 2, TriState.UseDefault, TriState.False).ToString())
                    sb.Append("</td>")
                    sb.Append(vbCrLf)
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                Next


                sb.Append("<tr><td class=""totaltext"" colspan=""7"">Total Outstanding Deposits:</td>")
                sb.Append("<td class=""totalamount"" colspan=""2"">")
                ' Unlike the checks total, no Math.Abs is applied. A negative deposit total is
                ' printed with FormatCurrency's default negative style.
                sb.Append(FormatCurrency(dTransactionTotal, 2))
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table></td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")


                ' mHTML is the inherited field that receives the finished page. It is assigned
                ' only after the whole string is built, so a failure part-way leaves its earlier
                ' value.
                mHTML = sb.ToString

                Catch ex As Exception
                    ' Reports the failure through erMsg and returns False without logging. The
                    ' outer Finally still records the elapsed time.
                    erMsg = ex.Message
                    Return False
                End Try
                ' Reached only when the inner block completed, meaning mHTML now holds the new
                ' page.
                Return True
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds)
            End Try
        End Using
    End Function
    
    ''' <summary>
    ''' Reads the whole file and uploads it to the ReconciliationReport column of the
    ''' BankReconciliations row whose ReconciliationID equals ReconID. The file is deleted only
    ''' after UploadObject reports success; a failed upload returns False and leaves it on disk.
    ''' </summary>
    Private Function UploadFile(ByVal fileName As String, ByVal ReconID As Integer, Byref erMsg As String) As Boolean
		Try
			Dim fStream As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
	
			' Upper bound length - 1 gives an array exactly as long as the file. For an empty file
			' the bound is -1, which makes an empty array.
			Dim reportBuffer(fstream.length - 1) As Byte
			' A single Read call requests the whole file into the buffer in one go.
			fstream.Read(reportBuffer, 0, fstream.length)
			fstream.Flush		
			fstream.Close
			fstream = Nothing
		
			' Any result other than True returns False, with erMsg as UploadObject left it.
			if not Globals.DT.UploadObject( reportBuffer, "BankReconciliations", "ReconciliationID", "ReconciliationReport", ReconID, erMsg) = True Then 
				Return False 
			End If 			
		Catch ex as		Exception
			' Errors opening or reading the file, or thrown by the upload, come back as erMsg and
			' False. The file is not deleted in that case.
			erMsg = ex.Message
			Return False
		End try 
		
		' Delete failures are swallowed, so the method returns True even when the file remains on
		' disk.
		Try 
			IO.File.Delete(fileName)
		Catch ex As Exception
		End Try 
		
		Return true 

    End Function
End Class
