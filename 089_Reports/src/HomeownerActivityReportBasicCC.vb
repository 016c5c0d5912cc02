' Builds a homeowner activity report as HTML for one client, date range and cost center. The
' constructors store the inputs and resolve the cost center name. RunReport then fetches one
' result set per transaction account, merges them into one table keyed by UnitAccountID, and
' passes on to RunHTMLReport, which writes mHTML. RunHTMLReport reads mDS, so it depends on
' RunReport having filled it first. Without a user report definition it renders a fixed
' eight-column layout. With one, the definition's columns, sort and prior-owner setting drive the
' output.
Imports System.Data.OleDb
Imports CaliberData
Imports AlmeVo
Imports LoggingServiceNs = LoggingService

''' <summary>
''' One instance carries its inputs, the fetched DataSet and the optional definition from RunReport
''' to RunHTMLReport.
''' </summary>
Public Class HomeownerActivityReportBasicCC
	Inherits CommonClasses.ReportBase

	Private mStartDate As Date
	Private mEndDate As Date
	''' <summary>
	''' Transaction account IDs to query. Nothing means RunReport loads all of the client's accounts
	''' and then stores that list here, so later runs reuse it.
	''' </summary>
	Private mTAcctIDS As ArrayList
	''' <summary>
	''' Zero means no cost center, and CheckCostCenterName then sets the name to NONE.
	''' </summary>
	Private mCostCenterID As Int32
	Private mCostCenterName As String = ""

	''' <summary>
	''' Filled by RunReport. After the merge it holds a single table with one row per UnitAccountID,
	''' which RunHTMLReport reads as Tables(0).
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' Nothing selects the fixed layout in RunHTMLReport. Only the second constructor sets it.
	''' </summary>
	Private mURD As UserReportDefinition = Nothing

	''' <summary>
	''' Builds a report with the fixed layout and a fixed title. sClientID is stored as ClientName,
	''' the text shown in the first header row.
	''' </summary>
	Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Int32, ByVal sClientID As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal arTAcctIDS As ArrayList, ByVal iCostCenterID As Int32, ByVal sCostCenterName As String)
		MyBase.New(_cp, Enums.ReportTypes.HomeownerActivityBasicCC)
		ClientID = iClientID
		mStartDate = dStartDate
		mEndDate = dEndDate
		mTAcctIDS = arTAcctIDS
		mCostCenterID = iCostCenterID
		mCostCenterName = sCostCenterName
		CheckCostCenterName()
		ClientName = sClientID
		ReportTitle = "Homeowner Activity Report CC"
	End Sub

	''' <summary>
	''' Same as the first constructor, but the definition supplies the title and switches
	''' RunHTMLReport to the configurable layout. urd must not be Nothing, since its ReportName is
	''' read here.
	''' </summary>
	Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Int32, ByVal sClientID As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal arTAcctIDS As ArrayList, ByVal iCostCenterID As Int32, ByVal sCostCenterName As String, ByVal urd As UserReportDefinition)
		MyBase.New(_cp, Enums.ReportTypes.HomeownerActivityBasicCC)
		ClientID = iClientID
		mStartDate = dStartDate
		mEndDate = dEndDate
		mTAcctIDS = arTAcctIDS
		mCostCenterID = iCostCenterID
		' The passed name is set before CheckCostCenterName, so that method's database
		' lookup runs only when it is empty. A cost center of 0 still becomes "NONE".
		mCostCenterName = sCostCenterName
		CheckCostCenterName()
		ClientName = sClientID
		' The definition's own name becomes the title shown in the header rows.
		ReportTitle = urd.ReportName
		mURD = urd
	End Sub

	''' <summary>
	''' A fixed identifier that does not change with ReportTitle, which the second constructor takes
	''' from the definition.
	''' </summary>
	Public Overrides ReadOnly Property ReportName() As String
		Get
			Return "HomeownerActivityReportCC"
		End Get
	End Property

	''' <summary>
	''' Resolves the cost center display name. ID 0 always gives NONE and overrides any passed name.
	''' A nonzero ID with an empty name is looked up through the GetCostCenterName procedure. A
	''' nonzero ID that already has a name keeps it.
	''' </summary>
	Public Sub CheckCostCenterName()
		If mCostCenterID = 0 Then
			mCostCenterName = "NONE"
		ElseIf mCostCenterName = "" Then 'other than 0 & NONE
			Dim oParams As New ArrayList
			oParams.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0))
			Dim spm() As OleDbParameter = DirectCast(oParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
			Dim erMsg As String = ""
			' The scalar result is written into mCostCenterName. erMsg is local, so any error text
			' from the lookup is discarded here.
			DT.ExecuteSPScalarObject("[GetCostCenterName]", spm, mCostCenterName, erMsg)
		End If
	End Sub

	''' <summary>
	''' Fetches and merges the data, then renders it. It returns False on a data error, or else
	''' returns RunHTMLReport's result.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		' The type array holding a ByRef String selects this method's signature in reflection,
		' because a plain String type would not match the ByRef parameter. The same lookup is
		' repeated for Fault and Log.
		LoggingServiceNs.MethodTimeLogger.Enter(GetType(HomeownerActivityReportBasicCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
		' Times the whole call, rendering included. The Finally block stops the watch and logs the
		' elapsed milliseconds on every exit path.
		Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
		Try
			Try
				Dim bRet As Boolean
				Dim spParams As OleDbParameter()
				mDS = New DataSet
				Dim alSpParams As New ArrayList
				Dim sWhere As String = ""
				Dim dtAccounts As DataTable
				Dim drAccount As DataRow
				Dim iTAcctID As Integer
				' With no account list given, every distinct SystemTAcctID of the client is
				' queried. The loaded list stays in mTAcctIDS, so a second RunReport call reuses
				' it instead of reloading.
				If mTAcctIDS Is Nothing Then
					mTAcctIDS = New ArrayList
					sWhere = "EXEC LoadClientTransactionAccounts " & iNull(ClientID, 1, True)
					DT.SelectFill(sWhere, "TempTA", mDS, erMsg)
					For Each drAccount In mDS.Tables("TempTA").Rows
						' Contains keeps each ID once, so repeated account rows do not cause
						' repeated report queries.
						If Not mTAcctIDS.Contains(iNull(drAccount("SystemTAcctID"), 0, True)) Then
							mTAcctIDS.Add(iNull(drAccount("SystemTAcctID"), 0, True))
						End If
					Next
					' Removed so that only per-account result tables remain, because the merge
					' below walks every table in mDS.
					mDS.Tables.Remove("TempTA")
					' If the client has no accounts, a single 0 makes the loop below still call
					' the report procedure once.
					If mTAcctIDS.Count = 0 Then
						mTAcctIDS.Add(0)
					End If
				End If

				' One procedure call per account, each filling its own table named Data plus the
				' ID, e.g. Data12 for ID 12. An empty list passed by the caller fills no table, so
				' Tables(0) below throws and the catch returns False.
				For Each iTAcctID In mTAcctIDS

					spParams = New ArrayList From {
						BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
						BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0),
						BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0),
						BuildParam.BuildParam(OleDbType.Integer, iTAcctID, "@TAcctID", ParameterDirection.Input, 0),
						BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0)
					}.ToArray(GetType(OleDbParameter))
					' A failed call returns False at once: the remaining accounts are not queried
					' and nothing is merged or rendered.
					bRet = DT.ExecuteSPFill("[RPT_GetHomeownerActivityReportDataCC]", spParams, "Data" & CStr(iTAcctID), mDS, erMsg)
					If Not bRet Then
						Return False
					End If
				Next

				Dim dtResults As New DataTable("Data")
				' Copies the first table's columns but none of its rows. Every per-account table
				' must share this schema, because rows are added by ItemArray.
				dtResults = mDS.Tables(0).Clone

				Dim dtData As DataTable
				Dim drData As DataRow
				Dim drExisting As DataRow
				Dim drResults() As DataRow

				' Merge rule: the first row seen for a UnitAccountID is copied whole, and later
				' rows for the same unit only add their six amounts. E.g. unit 7 with Charges 100
				' in Data3 and 25 in Data9 ends as one row with Charges 125. It keeps the
				' AccountNumber, DisplayName and IsCurrent of the Data3 row.
				For Each dtData In mDS.Tables
					For Each drData In dtData.Rows
						'check to see whether accountID is already in the results
						If dtResults.Select("UnitAccountID = " & iNull(drData("UnitAccountID"), 1, True)).Length = 0 Then
							dtResults.Rows.Add(drData.ItemArray)
						Else
							drResults = dtResults.Select("UnitAccountID = " & iNull(drData("UnitAccountID"), 1, True))
							' Select returns every matching row, but normally there is one, since
							' a row is added only when none matched.
							For Each drExisting In drResults
								drExisting("PriorBalance") += decNull(drData("PriorBalance"), 0, True, Nothing)
								drExisting("Charges") += decNull(drData("Charges"), 0, True, Nothing)
								drExisting("Payments") += decNull(drData("Payments"), 0, True, Nothing)
								drExisting("Balance") += decNull(drData("Balance"), 0, True, Nothing)
								drExisting("ChargeAdjustments") += decNull(drData("ChargeAdjustments"), 0, True, Nothing)
								drExisting("PaymentAdjustments") += decNull(drData("PaymentAdjustments"), 0, True, Nothing)
							Next
						End If
					Next
				Next

				' The per-account tables are dropped, leaving the merged table as Tables(0) for
				' RunHTMLReport.
				mDS.Tables.Clear()
				mDS.Tables.Add(dtResults)

				' Marks the merged rows unchanged, so the summed edits are no longer pending.
				mDS.AcceptChanges()

			Catch ex As Exception
				' Only the message text is returned here, whereas RunHTMLReport returns the full
				' exception text.
				erMsg = ex.Message
				Return False
			End Try

			' Rendering runs outside the inner handler. Its own errors are handled inside
			' RunHTMLReport and come back as a False result.
			Return RunHTMLReport(erMsg)
		Catch exLog As Exception
			' Exceptions that escape the inner handler, including any rethrown by RunHTMLReport,
			' are logged through Fault and rethrown unchanged.
			LoggingServiceNs.MethodTimeLogger.Fault(GetType(HomeownerActivityReportBasicCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exLog)
			Throw
		Finally
			sw.Stop()
			LoggingServiceNs.MethodTimeLogger.Log(GetType(HomeownerActivityReportBasicCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	''' <summary>
	''' Renders mDS.Tables(0) into mHTML and returns True, or puts the exception text into erMsg and
	''' returns False. It must follow a successful RunReport, which leaves exactly the merged table
	''' in mDS.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		LoggingServiceNs.MethodTimeLogger.Enter(GetType(HomeownerActivityReportBasicCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
		Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
		Try
			Try
				' Fixed layout: eight columns, rows sorted by account number, and prior-owner
				' accounts shown whenever they have activity or a prior balance.
				If mURD Is Nothing Then
					Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sb.Append("<head><title>")
					sb.Append("Homeowner Activity Report Cost Center")
					sb.Append("</title>")
					' fPrint hides the lPrint and lClose elements for the print dialog and makes
					' them visible again afterwards.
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
					sb.Append(vbNewLine)
					sb.Append("table.headerStyle {")
					sb.Append(vbNewLine)
					sb.Append("background-color: white;")
					sb.Append(vbNewLine)
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.headerStyle th {")
					sb.Append(vbNewLine)
					sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.headerStyle td {")
					sb.Append(vbNewLine)
					sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.bodyStyle {")
					sb.Append(vbNewLine)
					sb.Append("background-color: white;")
					sb.Append(vbNewLine)
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.bodyStyle th {")
					sb.Append(vbNewLine)
					sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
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
					sb.Append("table.bodyStyle th.amount {")
					sb.Append(vbNewLine)
					sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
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
					sb.Append("table.bodyStyle td {")
					sb.Append(vbNewLine)
					sb.Append("font-family: Arial;font-size:8pt;")
					sb.Append("cellpadding:0;cellspacing:0;")
					' mso-number-format:\@ marks cells as text when the HTML is opened in Excel,
					' so values stay as written instead of being converted to numbers.
					sb.Append("mso-number-format:\@;")
					sb.Append(vbNewLine)
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.bodyStyle td.total {")
					sb.Append(vbNewLine)
					sb.Append("font-family: Arial;font-size:8pt;font-weight:bold;text-align:right;text-decoration:overline;")
					sb.Append("mso-number-format:\@;")
					sb.Append(vbNewLine)
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.bodyStyle td.header {")
					sb.Append(vbNewLine)
					sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("table.bodyStyle tf {")
					sb.Append(vbNewLine)
					sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
					sb.Append("} ")
					sb.Append(vbNewLine)
					' Repeats thead on each printed page, so the client, title, dates and column
					' headers top every page.
					sb.Append("@media print {")
					sb.Append("thead {display: table-header-group;}")
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
					sb.Append("</style>")
					sb.Append(vbNewLine)
					sb.Append("<table width = ""100%"" border = ""0"">")
					sb.Append(vbNewLine)

					' The title rows and the column headers all sit inside thead, so the print
					' rule above repeats them together.
					sb.Append("<thead>")

					sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")

					' Matches the eight th cells below, the leading blank cell included.
					Dim iColsNum As Integer = 8

					sb.Append("<tr><td colspan=""")
					sb.Append(iColsNum.ToString)
					sb.Append(""" class=""header"">")
					' Client name, title and cost center name are HTML-encoded, so characters such
					' as < show as text.
					sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
					sb.Append("</td></tr>")

					sb.Append("<tr><td colspan=""")
					sb.Append(iColsNum.ToString)
					sb.Append(""" class=""header"">")
					sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
					sb.Append(": ")
					sb.Append(System.Net.WebUtility.HtmlEncode(mCostCenterName))
					sb.Append("</td></tr>")

					sb.Append("<tr><td colspan=""")
					sb.Append(iColsNum.ToString)
					sb.Append(""" class=""header"">")
					' Dates use the current culture's short date format.
					sb.Append(mStartDate.ToShortDateString)
					sb.Append(" - ")
					sb.Append(mEndDate.ToShortDateString)
					sb.Append("</td></tr>")

					sb.Append("<tr>")
					sb.Append("<th>&nbsp;</th>")
					sb.Append("<th width=""18%"">Account Number</th>")
					sb.Append("<th width=""29%"">Owner</th>")
					sb.Append("<th class=""amount"" width=""11%"">Prior Balance</th>")
					sb.Append("<th class=""amount"" width=""11%"">Charges</th>")
					sb.Append("<th class=""amount"" width=""11%"">Payments</th>")
					sb.Append("<th class=""amount"" width=""11%"">Adj</th>")
					sb.Append("<th class=""amount"" width=""11%"">Balance</th>")
					sb.Append("</tr>")
					sb.Append("</table></td></tr>")
					sb.Append("</thead>")

					' Totals cover only the rows that are shown, so hidden prior-owner accounts do
					' not count.
					Dim decPriorBalance As Decimal = 0
					Dim decCharges As Decimal = 0
					Dim decPayments As Decimal = 0
					Dim decBalance As Decimal = 0
					Dim decAdj As Decimal = 0

					sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
					' The empty filter selects every row, ordered by AccountNumber.
					For Each drCurrent As DataRow In mDS.Tables(0).Select("", "AccountNumber")
						Dim fShow As Boolean = False
						'append account status to the account number

						Dim sAcctCode As String = sNull(drCurrent("AccountNumber"), 0, True)
						' Rows with IsCurrent false are prior-owner accounts. They show only if
						' Charges, Payments or PriorBalance is nonzero, and they get a leading
						' asterisk. Adjustments or Balance alone do not make such a row visible.
						' Current accounts always show.
						If Not bNull(drCurrent("IsCurrent"), 0, True) Then
							If decNull(drCurrent("Charges"), 0, True, Nothing) <> 0 Or decNull(drCurrent("Payments"), 0, True, Nothing) <> 0 Or
							  decNull(drCurrent("PriorBalance"), 0, True, Nothing) <> 0 Then
								fShow = True
							End If
							sAcctCode = "*" & sAcctCode
						Else
							fShow = True
						End If
						If fShow Then
							sb.Append("<tr>")
							sb.Append("<td></td>")
							sb.Append("<td width=""18%"" align=""left"">")
							sb.Append(System.Net.WebUtility.HtmlEncode(sAcctCode))
							sb.Append("</td>")
							sb.Append("<td width=""29%"" align=""left"">")
							sb.Append(System.Net.WebUtility.HtmlEncode(sNull(drCurrent("DisplayName"), 0, True)))
							sb.Append("</td>")
							sb.Append("<td width=""11%"" align=""right"">")
							' FormatCurrency uses the current culture's currency format with two
							' decimals.
							sb.Append(FormatCurrency(decNull(drCurrent("PriorBalance"), 0, True, Nothing), 2))
							sb.Append("</td>")

							sb.Append("<td width=""11%"" align=""right"">")
							sb.Append(FormatCurrency(decNull(drCurrent("Charges"), 0, True, Nothing), 2))
							sb.Append("</td>")

							sb.Append("<td width=""11%"" align=""right"">")
							sb.Append(FormatCurrency(decNull(drCurrent("Payments"), 0, True, Nothing), 2))
							sb.Append("</td>")

							Dim drAdjustments As Decimal = 0
							' Adj is payment adjustments minus charge adjustments. E.g. 30 in
							' payment adjustments and 50 in charge adjustments gives -20.
							drAdjustments = decNull(drCurrent("PaymentAdjustments"), 0, True, Nothing) - decNull(drCurrent("ChargeAdjustments"), 0, True, Nothing)
							sb.Append("<td width=""11%"" align=""right"">")
							sb.Append(FormatCurrency(drAdjustments, 2))

							sb.Append("</td>")
							sb.Append("<td width=""11%"" align=""right"">")
							sb.Append(FormatCurrency(decNull(drCurrent("Balance"), 0, True, Nothing), 2))
							sb.Append("</td>")
							sb.Append("</tr>")

							decPriorBalance += decNull(drCurrent("PriorBalance"), 0, True, Nothing)
							decCharges += decNull(drCurrent("Charges"), 0, True, Nothing)
							decPayments += decNull(drCurrent("Payments"), 0, True, Nothing)
							decBalance += decNull(drCurrent("Balance"), 0, True, Nothing)
							decAdj += drAdjustments
						End If
					Next

					'Add total row at the bottom
					sb.Append("<tr>")
					sb.Append("<td></td>")
					sb.Append("<td width=""18%"">&nbsp;</td>")
					sb.Append("<td width=""29%"">&nbsp;</td>")
					' The total class right-aligns the sums and draws a line above them.
					sb.Append("<td width=""11%"" class=""total"">")
					sb.Append(FormatCurrency(decPriorBalance, 2))
					sb.Append("</td>")
					sb.Append("<td width=""11%"" class=""total"">")
					sb.Append(FormatCurrency(decCharges, 2))
					sb.Append("</td>")
					sb.Append("<td width=""11%"" class=""total"">")
					sb.Append(FormatCurrency(decPayments, 2))
					sb.Append("</td>")
					sb.Append("<td width=""11%"" class=""total"">")
					sb.Append(FormatCurrency(decAdj, 2))
					sb.Append("</td>")
					sb.Append("<td width=""11%"" class=""total"">")
					sb.Append(FormatCurrency(decBalance, 2))
					sb.Append("</td>")
					sb.Append("</tr>")

					sb.Append("</table></td></tr>")
					' Both branches leave their result in mHTML.
					mHTML = sb.ToString

				Else
					mURD.SortColumns()
					Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					sb.Append(vbNewLine)
					sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sb.Append(vbNewLine)
					sb.Append("<head><title>")
					sb.Append("Homeowner Activity Report")
					sb.Append("</title>")
					sb.Append("<script language=""javascript"" type=""text/javascript""> ")
					sb.Append("function fPrint()")
					sb.Append("{")
					sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
					sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
					sb.Append(" window.print();")
					sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
					sb.Append(" document.all.lClose.style.visibility = ""visible"";")
					sb.Append("}")
					sb.Append(vbNewLine)
					sb.Append("</script> </head><body>")
					sb.Append(vbNewLine)

					' The definition supplies the style section here, in place of the fixed CSS of
					' the other branch.
					sb.Append(Functions.BuildStyleSection(mURD, True, 0))
					sb.Append("<table width = ""100%"" border = ""0"">")
					sb.Append(vbNewLine)

					sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
					sb.Append(vbNewLine)
					' Header rows span the definition's visible column count instead of a fixed
					' eight.
					Dim intColspan As Integer = mURD.VisibleColumnCount

					sb.Append("<tr><td colspan=""")
					sb.Append(intColspan.ToString)
					sb.Append(""" class=""header"">")
					sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
					sb.Append("</td></tr>")
					sb.Append(vbNewLine)

					sb.Append("<tr><td colspan=""")
					sb.Append(intColspan.ToString)
					sb.Append(""" class=""header"">")
					sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
					sb.Append(": ")
					sb.Append(System.Net.WebUtility.HtmlEncode(mCostCenterName))
					sb.Append("</td></tr>")

					sb.Append("<tr><td colspan=""")
					sb.Append(intColspan.ToString)
					sb.Append(""" class=""header"">")
					sb.Append(mStartDate.ToShortDateString)
					sb.Append(" - ")
					sb.Append(mEndDate.ToShortDateString)
					sb.Append("</td></tr>")
					sb.Append(vbNewLine)
					sb.Append("</table></td></tr>") 'End of Report Headers
					sb.Append(vbNewLine)
					sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
					sb.Append(vbNewLine)  'Start of table data

					'Add Column Headers
					'Append the column headers to the string

					sb.Append("<thead>")
					sb.Append(vbNewLine)
					sb.Append("<tr>")
					sb.Append(vbNewLine)
					' ctColType carries the last non-blank column type forward, so a blank column
					' takes the CSS class of the column before it. Before the first non-blank
					' column it stays Blank.
					Dim ctColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
					For Each colGUI As UserReportDefinition.URDCol In mURD.URDColumns1
						If colGUI.Include Then
							If colGUI.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								ctColType = colGUI.ColumnType
							Else
								' The header cell is written unencoded so this &nbsp;
								' survives. The change is made on the shared column object, so
								' it persists in mURD after this call.
								colGUI.DisplayName = "&nbsp;"
							End If

							' The class attribute is the enum member's name as text.
							sb.Append("<th class=""")
							sb.Append(ctColType.ToString)
							sb.Append(""">")
							sb.Append(colGUI.DisplayName)
							sb.Append("</th>")
							sb.Append(vbNewLine)
						End If
					Next
					sb.Append("</tr>")
					sb.Append(vbNewLine)
					sb.Append("</thead>")
					sb.Append(vbNewLine)

					'Add Data.
					mDS.Tables(0).Columns.Add("Adj", GetType(Decimal))
					For Each drCurrent As DataRow In mDS.Tables(0).Rows
						drCurrent("Adj") = decNull(drCurrent("PaymentAdjustments"), 0, True, Nothing) - decNull(drCurrent("ChargeAdjustments"), 0, True, Nothing)
					Next
					mDS.AcceptChanges()

					Dim strSort As String = ""

					' Maps the chosen sort column to its DataTable column name. Unit number and
					' any type not listed give an empty sort, so no ordering is applied.
					Select Case mURD.SortColumn
						Case UserReportDefinition.ColumnTypes.HomeownerActivityAccountNumber
							strSort = "AccountNumber"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
							strSort = "Adj"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
							strSort = "Balance"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
							strSort = "Charges"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityLotNumber
							strSort = "LotNumber"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingAddress
							strSort = "MailingAddress"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingUnitNumber
							strSort = "MailingUnitNumber"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityOwner
							strSort = "DisplayName"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
							strSort = "Payments"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
							strSort = "PriorBalance"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitAddress
							strSort = "UnitAddress"
						Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitNumber
							strSort = ""  'not sortible
					End Select
					If strSort <> "" Then
						' A direction other than ASC or DESC leaves the bare column name, which
						' DataTable sorts ascending.
						If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
							strSort &= " ASC"
						ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
							strSort &= " DESC"
						End If
					End If

					Dim decTotalPriorBalance As Decimal = 0
					Dim decTotalCharges As Decimal = 0
					Dim decTotalPayments As Decimal = 0
					Dim decTotalBalance As Decimal = 0
					Dim decTotalAdj As Decimal = 0

					' Same visibility rule as the fixed layout, except that prior-owner accounts
					' appear only when IncludePriorOwners is set. With it cleared they are dropped
					' even if they have activity.
					For Each drCurrent As DataRow In mDS.Tables(0).Select("", strSort)
						Dim fNotCurrent As Boolean = False
						Dim sAccountNumber As String = sNull(drCurrent("AccountNumber"), 0, True)
						'only show accounts having activity this period or prior balance if flag Include Prior Owners is checked
						If Not bNull(drCurrent("IsCurrent"), 0, True) Then
							If mURD.IncludePriorOwners Then
								If decNull(drCurrent("Charges"), 0, True, Nothing) <> 0 Or decNull(drCurrent("Payments"), 0, True, Nothing) <> 0 Or
								  decNull(drCurrent("PriorBalance"), 0, True, Nothing) <> 0 Then
									fNotCurrent = True
								End If
								sAccountNumber = "*" & sAccountNumber
							End If
						Else
							fNotCurrent = True
						End If
						If fNotCurrent Then
							sb.Append("<tr>")
							sb.Append(vbNewLine)
							Dim strData As String
							ctColType = UserReportDefinition.ColumnTypes.Blank
							' ctColType restarts at Blank for each row, so each row's classes
							' follow the same carry-forward rule as the header.
							For Each colGUI As UserReportDefinition.URDCol In mURD.URDColumns1
								If colGUI.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
									ctColType = colGUI.ColumnType
								End If
								strData = colGUI.GetColumnValue(drCurrent, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)
								' A Nothing value equals "" here and gets a placeholder, so
								' every column still gets a visible cell.
								If strData = "" Then
									strData = "&nbsp;" ' because the renderer will get rid of the cell for blank data
								Else
									Select Case colGUI.ColumnType
										Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance,
										  UserReportDefinition.ColumnTypes.HomeownerActivityCharges,
										  UserReportDefinition.ColumnTypes.HomeownerActivityPayments,
										  UserReportDefinition.ColumnTypes.HomeownerActivityAdj,
										  UserReportDefinition.ColumnTypes.HomeownerActivityBalance 'this is an amount column
											' Amount columns arrive as text and are reformatted as
											' currency with two decimals. E.g. 1234.5 becomes
											' $1,234.50 under en-US.
											strData = FormatCurrency(strData, 2)
									End Select
									' Encoding comes after formatting, so characters such as < in
									' names show as text. The &nbsp; placeholder above stays
									' unencoded.
									strData = System.Net.WebUtility.HtmlEncode(strData)
								End If
								sb.Append("<td class=""")
								sb.Append(ctColType.ToString)
								sb.Append(""">")
								sb.Append(strData)
								sb.Append("</td>")
								sb.Append(vbNewLine)
							Next
							sb.Append("</tr>")
							sb.Append(vbNewLine)

							' Totals again cover only the rows shown, and Adj comes from the
							' column added above.
							decTotalPriorBalance += decNull(drCurrent("PriorBalance"), 0, True, Nothing)
							decTotalCharges += decNull(drCurrent("Charges"), 0, True, Nothing)
							decTotalPayments += decNull(drCurrent("Payments"), 0, True, Nothing)
							decTotalBalance += decNull(drCurrent("Balance"), 0, True, Nothing)
							decTotalAdj += decNull(drCurrent("Adj"), 0, True, Nothing)

						End If
					Next 'drCurrent

					' An empty spacer row separates the data from the totals.
					sb.Append("<tr><td>&nbsp;</td></tr>")

					sb.Append("<tr>")
					sb.Append(vbNewLine)

					ctColType = UserReportDefinition.ColumnTypes.Blank
					' Total cells are written only for included columns, the same test the header
					' loop uses.
					For Each colGUI As UserReportDefinition.URDCol In mURD.URDColumns1
						If colGUI.Include Then
							If colGUI.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								ctColType = colGUI.ColumnType
							End If
							Select Case colGUI.ColumnType
								Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
									' Amount totals get the class total plus the type name, e.g.
									' totalHomeownerActivityCharges.
									sb.Append("<td class=""total")
									sb.Append(colGUI.ColumnType.ToString)
									sb.Append(""">")
									sb.Append(FormatCurrency(decTotalPriorBalance, 2))
									sb.Append("</td>")
									sb.Append(vbNewLine)
								Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
									sb.Append("<td class=""total")
									sb.Append(colGUI.ColumnType.ToString)
									sb.Append(""">")
									sb.Append(FormatCurrency(decTotalCharges, 2))
									sb.Append("</td>")
									sb.Append(vbNewLine)
								Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
									sb.Append("<td class=""total")
									sb.Append(colGUI.ColumnType.ToString)
									sb.Append(""">")
									sb.Append(FormatCurrency(decTotalPayments, 2))
									sb.Append("</td>")
									sb.Append(vbNewLine)
								Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
									sb.Append("<td class=""total")
									sb.Append(colGUI.ColumnType.ToString)
									sb.Append(""">")
									sb.Append(FormatCurrency(decTotalAdj, 2))
									sb.Append("</td>")
									sb.Append(vbNewLine)
								Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
									sb.Append("<td class=""total")
									sb.Append(colGUI.ColumnType.ToString)
									sb.Append(""">")
									sb.Append(FormatCurrency(decTotalBalance, 2))
									sb.Append("</td>")
									sb.Append(vbNewLine)
								' Blank and non-amount columns get an empty total cell, classed by
								' the carried-forward type.
								Case UserReportDefinition.ColumnTypes.Blank
									sb.Append("<td class=""total")
									sb.Append(ctColType.ToString)
									sb.Append(""">&nbsp;</td>")
									sb.Append(vbNewLine)
								Case Else
									sb.Append("<td class=""total")
									sb.Append(ctColType.ToString)
									sb.Append(""">&nbsp;</td>")
									sb.Append(vbNewLine)
							End Select
						End If
					Next
					sb.Append("</tr>")
					sb.Append(vbNewLine)
					sb.Append("</table></td></tr>")

					sb.Append(vbNewLine)
					sb.Append("</body></html>")
					sb.Append(vbNewLine)

					mHTML = sb.ToString
				End If

			Catch ex As Exception
				' Rendering errors are reported through erMsg, as the full exception
				' text, and the method returns False.
				erMsg = ex.ToString
				Return False
			End Try
			' Reached only when rendering finished and mHTML is set.
			Return True
		Catch exLog As Exception
			' Exceptions that escape the inner handler are logged through Fault and rethrown
			' unchanged.
			LoggingServiceNs.MethodTimeLogger.Fault(GetType(HomeownerActivityReportBasicCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exLog)
			Throw
		Finally
			sw.Stop()
			LoggingServiceNs.MethodTimeLogger.Log(GetType(HomeownerActivityReportBasicCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

End Class
