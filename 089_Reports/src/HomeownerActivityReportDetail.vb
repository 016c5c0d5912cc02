' Builds a homeowner activity report for one client and date range. RunReport calls two stored
' procedures for each transaction account: one gives a per-account summary table and the other
' gives itemized transactions. It then folds summary rows that share a UnitAccountID into one row
' by summing their amount columns, and hands off to RunHTMLReport. RunHTMLReport renders that data
' as HTML in one of two layouts. With no user report definition it uses a fixed eight-column
' layout; otherwise it uses the columns, sort and title from the definition. Both methods share
' mDS, so RunReport must run first and leave the merged summary as table 0 and the transactions in
' a table named DataDetail.
Imports System.Text
Imports CommonClasses.Functions
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports System.Data.OleDb
Imports System.Net
''' <summary>
''' Report object whose constructor stores the request parameters; RunReport fills mDS and
''' RunHTMLReport turns it into HTML, so a caller only needs to construct the object and call
''' RunReport.
''' </summary>
Public Class HomeownerActivityReportDetail
	Inherits CommonClasses.ReportBase

#Region " Private Members "
	Private mStartDate As Date
	Private mEndDate As Date
	''' <summary>
	''' Transaction account ids to report on, each driving one pair of procedure calls. Nothing
	''' means every account of the client; RunReport replaces Nothing with the loaded list, so a
	''' later run reuses that list.
	''' </summary>
	Private mTAcctIDS As ArrayList
	''' <summary>
	''' Working data set rebuilt by RunReport. After it succeeds, table 0 holds one merged summary
	''' row per UnitAccountID and a table named DataDetail holds the itemized rows read by
	''' RunHTMLReport.
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' Optional user report definition. Nothing selects the fixed layout; otherwise it supplies the
	''' title, visible columns, sort column and sort order.
	''' </summary>
	Private mURD As UserReportDefinition = Nothing
#End Region

	''' <summary>
	''' Constructor for the fixed layout, which uses a fixed title and leaves mURD as Nothing.
	''' Passing Nothing for arTAcctIDS makes RunReport load every account of the client.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientID As String,
				  dStartDate As Date, dEndDate As Date, arTAcctIDS As ArrayList)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.SubsidiaryReportDetail)
		ClientID = iClientID
		mStartDate = dStartDate
		mEndDate = dEndDate
		mTAcctIDS = arTAcctIDS
		ClientName = sClientID
		ReportTitle = "Homeowner Activity Report"
	End Sub

	''' <summary>
	''' Constructor for the layout driven by a definition. urd must not be Nothing, because its
	''' ReportName is read at once for the title.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientID As String,
				  dStartDate As Date, dEndDate As Date, arTAcctIDS As ArrayList, urd As UserReportDefinition)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.SubsidiaryReportDetail)
		ClientID = iClientID
		mStartDate = dStartDate
		mEndDate = dEndDate
		mTAcctIDS = arTAcctIDS
		ClientName = sClientID
		ReportTitle = urd.ReportName
		mURD = urd
	End Sub

	''' <summary>
	''' Fixed identifier for this report type; it stays the same even when a definition overrides
	''' ReportTitle.
	''' </summary>
	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "HomeownerActivityReport"
		End Get
	End Property

	''' <summary>
	''' Gathers and merges the data, then returns the result of RunHTMLReport. Any False from a
	''' fill, or any exception while gathering, returns False with erMsg set. The call to
	''' RunHTMLReport sits outside the Try, so its exceptions reach the caller instead of erMsg.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		Using logTimer As New LoggingService.MethodTimeLogger(Logging.LogCategories.ReportExecution)
			Try

				' A fresh data set on each run keeps tables from an earlier run out of the merge
				' below, which treats every table present as a summary table.
				mDS = New DataSet
				Dim arAccts As New ArrayList
				Dim sql As String = ""

				' With no account list supplied, the client's accounts are loaded and their
				' SystemTAcctID values collected. The client id is placed directly into the SQL
				' text.
				If mTAcctIDS Is Nothing = True Then
					mTAcctIDS = New ArrayList
					sql = "EXEC LoadClientTransactionAccounts " & iNull(ClientID, 1)
					If DT.SelectFill(sql, "TempTA", mDS, erMsg) = False Then
						Return False
					End If
					Dim r As DataRow
					For Each r In mDS.Tables("TempTA").Rows
						' The Contains check removes duplicate ids. For example, rows with ids 5,
						' 5 and 7 give the list {5, 7}, so no account is queried twice.
						If mTAcctIDS.Contains(iNull(r("SystemTAcctID"))) = False Then
							mTAcctIDS.Add(iNull(r("SystemTAcctID")))
						End If
					Next
					' The temporary table is dropped so that only per-account summary tables and
					' DataDetail remain in mDS.
					mDS.Tables.Remove("TempTA")
					' An empty account list gets the single id 0, so the loop below runs once and
					' mDS.Tables(0) exists when the schema is cloned.
					If mTAcctIDS.Count = 0 Then
						mTAcctIDS.Add(0)
					End If
				End If

				' Each account is queried twice with the same four parameters. Its summary goes
				' into its own table named "Data" plus the id (for example Data12), while all
				' itemized rows collect in the single DataDetail table.
				For Each iAcctID As Integer In mTAcctIDS
					' First create a data set for the Body
					Dim pararray As OleDbParameter() = New ArrayList From {
						BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
						BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
						BuildParam(OleDbType.Date, mEndDate, "@EndDate"),
						BuildParam(OleDbType.Integer, iAcctID, "@TAcctID")
						}.ToArray(GetType(OleDbParameter))
					' Each fill goes into a throwaway data set and a Copy is added to mDS, because
					' a DataTable can belong to only one DataSet.
					Dim ds1 As New DataSet
					If DT.ExecuteSPFill("[GetHomeownerActivityReportDataDetailSumm]", parArray, "Data" & iAcctID, ds1, erMsg) = False Then
						Return False
					Else
						mDS.Tables.Add(ds1.Tables(0).Copy)
					End If
					' Now create the data for the itemization
					parArray = New ArrayList From {
					BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
					BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
					BuildParam(OleDbType.Date, mEndDate, "@EndDate"),
					BuildParam(OleDbType.Integer, iAcctID, "@TAcctID")
					}.ToArray(GetType(OleDbParameter))
					' parArray is the same variable as pararray, since VB names are not
					' case-sensitive. A new parameter array was built for this second call instead
					' of reusing the first one.
					Dim ds2 As New DataSet
					If DT.ExecuteSPFill("[GetHomeownerActivityReportDataDetail]", parArray, "DataDetail", ds2, erMsg) = False Then
						Return False
					Else
						' The first account adds a copy of its detail table; each later account's
						' rows are merged into that same DataDetail table.
						If mDS.Tables.Contains("DataDetail") Then
							mDS.Tables("DataDetail").Merge(ds2.Tables(0))
						Else
							mDS.Tables.Add(ds2.Tables(0).Copy)
						End If
					End If
				Next

				' Clone copies the first summary table's schema and name with no rows, so the name
				' given in New is replaced by the clone's name, for example Data5.
				Dim dtData As New DataTable("Data")
				dtData = mDS.Tables(0).Clone

				'Need to adjust priorbalance, charges and payments of all accounts with the same unitaccountid.
				Dim dtDataDetailOrig As DataTable = mDS.Tables("DataDetail")
				' DataDetail is detached so the next loop sees only summary tables; the reference
				' is kept so it can be added back afterwards.
				mDS.Tables.Remove(dtDataDetailOrig)

				' Combines the per-account summaries by UnitAccountID. The first row seen for a
				' unit is copied as is, and later rows for that unit add their six amount columns
				' into it. For example, unit 40 with PriorBalance 100 and Charges 20 in Data1,
				' plus PriorBalance 50 and Charges 5 in Data2, becomes one row with 150 and 25.
				' Text columns such as AccountNumber keep the first row's values.
				For Each dtSumm As DataTable In mDS.Tables
					For Each drSumm As DataRow In dtSumm.Rows
						If dtData.Select("UnitAccountID = " & iNull(drSumm("UnitAccountID"), 1)).Length = 0 Then
							dtData.Rows.Add(drSumm.ItemArray)
						Else
							Dim drDataAdding As DataRow() = dtData.Select("UnitAccountID = " & iNull(drSumm("UnitAccountID"), 1))
							For Each dr As DataRow In drDataAdding
								' These are late-bound additions on Object values; decNull on the
								' right-hand side is the only null handling applied to the
								' incoming values.
								dr("PriorBalance") += decNull(drSumm("PriorBalance"))
								dr("Charges") += decNull(drSumm("Charges"))
								dr("Payments") += decNull(drSumm("Payments"))
								dr("Balance") += decNull(drSumm("Balance"))
								dr("ChargeAdjustments") += decNull(drSumm("ChargeAdjustments"))
								dr("PaymentAdjustments") += decNull(drSumm("PaymentAdjustments"))
							Next
						End If
					Next
				Next
				' mDS is rebuilt so the merged summary sits at index 0 and the detail table keeps
				' its name, which is exactly how RunHTMLReport looks them up.
				mDS.Tables.Clear()
				mDS.Tables.Add(dtData)
				mDS.Tables.Add(dtDataDetailOrig)
				' AcceptChanges marks the added and edited rows as unchanged.
				mDS.AcceptChanges()
			Catch ex As Exception
				' Errors while gathering are reported through erMsg, and no HTML is built.
				erMsg = ex.Message
				Return False
			End Try
			Return RunHTMLReport(erMsg)
		End Using
	End Function

	''' <summary>
	''' This procedure gets the output ready for printing.  At this
	''' point, the output will be formatted in HTML
	'''</summary>
	'''<returns>Boolean indicator of success</returns>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		' Requires mDS as RunReport leaves it. It returns True once the HTML is stored and
		' rethrows any exception unchanged. The fixed layout sets only mHTML, while the definition
		' layout sets both mHTML and ReportHTML.
		Using logTimer As New LoggingService.MethodTimeLogger(Logging.LogCategories.ReportExecution)
			Try
				' With no definition, the fixed layout is built: a blank column, Account Number,
				' Owner, and five amount columns.
				If mURD Is Nothing = True Then
                    ' The head carries an fPrint script that hides the elements with ids lPrint
                    ' and lClose while the browser prints, then shows them again.
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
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
                    sb.Append("</script> </head><body>")
                    ' Style rules for the classes used below: headerStyle, bodyStyle, amount
                    ' headings, total cells and header cells. mso-number-format:\@ asks Excel to
                    ' keep cell values as text when the HTML is opened there.
                    sb.Append("<style type=""text/css"">")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.headerStyle {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("background-color: white;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.headerStyle th {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.headerStyle td {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("background-color: white;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle th {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-bottom-width:2px;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-top-width:0px;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-right-width:0px;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-left-width:0px;}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle th.amount {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-bottom-width:2px;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-top-width:0px;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-right-width:0px;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("border-left-width:0px;}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family: Arial;font-size:8pt;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family: Arial;font-size:8pt;font-weight:bold;text-align:right;text-decoration:overline;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle td.header {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("table.bodyStyle tf {")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
                    sb.Append("} ")
                    sb.Append(ControlChars.NewLine)
                    ' Rendering thead as a table-header-group makes the title rows and column
                    ' headings repeat on each printed page.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(ControlChars.NewLine)
                    ' The outer table holds the title and headings in its thead, with the body
                    ' rows in a second nested table in the following row.
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<thead>")
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")

                    ' Eight matches the eight heading cells below, so the title rows span the full
                    ' width.
                    Dim cols As Integer = 8
                    sb.Append("<tr><td colspan=""")
                    sb.Append(cols.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td colspan=""")
                    sb.Append(cols.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td colspan=""")
                    sb.Append(cols.ToString)
                    sb.Append(""" class=""header"">")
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
                    ' Running totals cover only the summary rows that are printed, not the rows
                    ' skipped by the rule below.
                    Dim priorbalTotal As Decimal = 0.0
                    Dim chargesTotal As Decimal = 0.0
                    Dim paymentsTotal As Decimal = 0.0
                    Dim balanceTotal As Decimal = 0.0
                    Dim adjTotal As Decimal = 0.0
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
                    ' An empty filter returns every merged summary row, sorted by AccountNumber
                    ' ascending.
                    For Each drSumm As DataRow In mDS.Tables(0).Select("", "AccountNumber")
                        Dim bDetailIncluded As Boolean = False
                        Dim accountNumber As String = sNull(drSumm("AccountNumber"))
                        ' A row whose IsCurrent is false is shown only when charges, payments or
                        ' prior balance is nonzero, and its account number gets a leading
                        ' asterisk. A row whose IsCurrent is true is always shown. For example, a
                        ' row that is not current, with all three values at 0 and a balance of 12,
                        ' is neither printed nor totaled.
                        If Not bNull(drSumm("IsCurrent")) Then
                            If decNull(drSumm("Charges")) <> 0 Or decNull(drSumm("Payments")) <> 0 Or decNull(drSumm("PriorBalance")) <> 0 Then
                                bDetailIncluded = True
                            End If
                            accountNumber = "*" & accountNumber
                        Else
                            bDetailIncluded = True
                        End If
                        If bDetailIncluded Then
                            sb.Append("<tr>")
                            sb.Append("<td></td>")
                            sb.Append("<td width=""18%"" align=""left"">")
                            ' Text from the data is HTML-encoded, while amounts go through
                            ' FormatCurrency.
                            sb.Append(WebUtility.HtmlEncode(accountNumber))
                            sb.Append("</td>")
                            sb.Append("<td width=""29%"" align=""left"">")
                            sb.Append(WebUtility.HtmlEncode(sNull(drSumm("DisplayName"))))
                            sb.Append("</td>")

                            sb.Append("<td width=""11%"" align=""right"">")
                            sb.Append(FormatCurrency(decNull(drSumm("PriorBalance"))))
                            sb.Append("</td>")

                            sb.Append("<td width=""11%"" align=""right"">")
                            sb.Append(FormatCurrency(decNull(drSumm("Charges"))))
                            sb.Append("</td>")

                            sb.Append("<td width=""11%"" align=""right"">")
                            sb.Append(FormatCurrency(decNull(drSumm("Payments"))))
                            sb.Append("</td>")

                            ' Adj is payment adjustments minus charge adjustments; for example, 5
                            ' - 30 gives -25.
                            Dim adj As Decimal = 0.0
                            adj = decNull(drSumm("PaymentAdjustments")) - decNull(drSumm("ChargeAdjustments"))
                            sb.Append("<td width=""11%"" align=""right"">")
                            sb.Append(FormatCurrency(adj))
                            sb.Append("</td>")

                            sb.Append("<td width=""11%"" align=""right"">")
                            sb.Append(FormatCurrency(decNull(drSumm("Balance"))))
                            sb.Append("</td>")
                            sb.Append("</tr>")
                            priorbalTotal = priorbalTotal + decNull(drSumm("PriorBalance"))
                            chargesTotal = chargesTotal + decNull(drSumm("Charges"))
                            paymentsTotal = paymentsTotal + decNull(drSumm("Payments"))
                            balanceTotal = balanceTotal + decNull(drSumm("Balance"))
                            adjTotal += adj

                            ' Lists the unit's transactions in posting-date order beneath its
                            ' summary row. Summaries were merged by UnitAccountID, so transactions
                            ' from all of that unit's accounts appear under one row.
                            For Each drDet As DataRow In mDS.Tables("DataDetail").Select("UnitAccountID = " & iNull(drSumm("UnitAccountID")), "PostingDate ASC")
                                ' Rows with a negative Type are skipped. Type 0 puts the amount in
                                ' Charges, 1 in Payments, and 2 or 3 in Adj. Any other
                                ' non-negative Type gets only the leading cells and the trailing
                                ' blank.
                                If iNull(drDet("Type")) >= 0 Then
                                    sb.Append("<tr>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td width=""18%"" align=""left"">&nbsp;</td>")
                                    sb.Append("<td width=""29%"" align=""left"">")
                                    ' The Owner column of a detail row shows the posting date and
                                    ' description joined by a hyphen.
                                    sb.Append(CDate(dNull(drDet("PostingDate"))).ToShortDateString)
                                    sb.Append("-")
                                    sb.Append(WebUtility.HtmlEncode(sNull(drDet("Description"))))
                                    sb.Append("</td>")
                                    Select Case iNull(drDet("Type"))
                                        Case 0
                                            'print amount only in charge column
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td width=""11%"" align=""right"">")
                                            sb.Append(FormatCurrency(decNull(drDet("Amount"))))
                                            sb.Append("</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                        Case 1
                                            'payments
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td width=""11%"" align=""right"">")
                                            sb.Append(FormatCurrency(decNull(drDet("Amount"))))
                                            sb.Append("</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                        Case 2
                                            'adj
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td width=""11%"" align=""right"">")
                                            sb.Append(FormatCurrency(decNull(drDet("Amount"))))
                                            sb.Append("</td>")
                                        Case 3
                                            'adj
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td width=""11%"" align=""right"">")
                                            sb.Append(FormatCurrency(decNull(drDet("Amount"))))
                                            sb.Append("</td>")
                                    End Select
                                    ' The trailing blank fills the Balance column, so detail rows
                                    ' of types 0 to 3 have eight cells like the headings.
                                    sb.Append("<td>&nbsp;</td>")
                                    sb.Append("</tr>")
                                End If
                            Next
                        End If

                    Next
                    ' The total row lines up under the amount columns through the same widths; the
                    ' total class right-aligns the figures and draws an overline.
                    sb.Append("<tr>")
                    sb.Append("<td></td>")
                    sb.Append("<td width=""18%"">&nbsp;</td>")
                    sb.Append("<td width=""29%"">&nbsp;</td>")
                    sb.Append("<td width=""11%"" class=""total"">")
                    sb.Append(FormatCurrency(priorbalTotal))
                    sb.Append("</td>")

                    sb.Append("<td width=""11%"" class=""total"">")
                    sb.Append(FormatCurrency(chargesTotal))
                    sb.Append("</td>")

                    sb.Append("<td width=""11%"" class=""total"">")
                    sb.Append(FormatCurrency(paymentsTotal))
                    sb.Append("</td>")

                    sb.Append("<td width=""11%"" class=""total"">")
                    sb.Append(FormatCurrency(adjTotal))
                    sb.Append("</td>")

                    sb.Append("<td width=""11%"" class=""total"">")
                    sb.Append(FormatCurrency(balanceTotal))
                    sb.Append("</td>")

                    sb.Append("</tr>")
                    sb.Append("</table></td></tr>")


                    ' In this layout only mHTML receives the result.
                    mHTML = sb.ToString
                Else
                    '****************************************************
                    ' Now build a new version from scratch
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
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
                    sb.Append("</script> </head><body>")
                    ' In this layout the style rules come from BuildStyleSection with the
                    ' definition, not from the inline block used above.
                    sb.Append(BuildStyleSection(mURD, True))
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                    sb.Append(ControlChars.NewLine)
                    ' The number of visible columns from the definition sets the span of the three
                    ' title rows.
                    Dim colCount As Integer = mURD.VisibleColumnCount

                    sb.Append("<tr><td colspan=""")
                    sb.Append(colCount.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td colspan=""")
                    sb.Append(colCount.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td colspan=""")
                    sb.Append(colCount.ToString)
                    sb.Append(""" class=""header"">")
                    sb.Append(mStartDate.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")

                    ' The title table is closed here, and the column headings go into the thead of
                    ' a second table that also holds the body rows.
                    sb.Append("</table></td></tr>")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
                    sb.Append(ControlChars.NewLine)

                    sb.Append("<thead>")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<tr>")
                    sb.Append(ControlChars.NewLine)

                    ' Each heading cell's class is the type of the nearest non-blank included
                    ' column at or before it, so Blank columns share their left neighbour's class;
                    ' a leading Blank column uses the class Blank. For example, Owner, Blank and
                    ' Charges give HomeownerActivityOwner twice and then HomeownerActivityCharges.
                    Dim lastColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        If col.Include = True Then
                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastColType = col.ColumnType
                            Else
                                ' Setting the display name writes into the definition's own column
                                ' object, so the change stays on mURD after this report runs.
                                col.DisplayName = "&nbsp;"
                            End If
                            sb.Append("<th class=""")
                            sb.Append(lastColType.ToString)
                            sb.Append(""">")
                            sb.Append(col.DisplayName)
                            sb.Append("</th>")
                            sb.Append(ControlChars.NewLine)
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("</thead>")
                    sb.Append(ControlChars.NewLine)

                    'add Adj column to datatable
                    mDS.Tables(0).Columns.Add("Adj", GetType(Decimal))
                    ' Adj is a Decimal column holding the difference, so it sorts numerically.
                    ' It is read back with decNull for the total. For example, payment
                    ' adjustments of 25 and charge adjustments of 10 give 15.
                    For Each dr As DataRow In mDS.Tables(0).Rows
                        dr("Adj") = decNull(dr("PaymentAdjustments")) - decNull(dr("ChargeAdjustments"))
                    Next
                    ' The Adj column must exist before the Select below, which may sort on it, and
                    ' before the summary rows are read.
                    mDS.AcceptChanges()

                    ' Maps the definition's sort column to a data column. UnitNumber, and any type
                    ' not listed, leave the sort empty, so Select applies no ordering.
                    Dim sort As String = ""
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityAccountNumber
                            sort = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                            sort = "Adj"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                            sort = "Balance"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
                            sort = "Charges"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityLotNumber
                            sort = "LotNumber"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingAddress
                            sort = "MailingAddress"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingUnitNumber
                            sort = "MailingUnitNumber"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityOwner
                            sort = "DisplayName"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
                            sort = "Payments"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
                            sort = "PriorBalance"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitAddress
                            sort = "UnitAddress"
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitNumber
                            sort = ""
                        Case UserReportDefinition.ColumnTypes.ContactCAOptOut
                            sort = "OptOut"
                    End Select
                    ' A direction is added only for ASC or DESC, giving for example "Balance
                    ' DESC". Any other order value leaves the bare column name, which
                    ' DataTable.Select sorts ascending.
                    If sort <> "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            sort = sort & " ASC"
                        Else
                            If mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                                sort = sort & " DESC"
                            End If
                        End If
                    End If

                    ' The totals are summed from the data rows, so they are computed even when an
                    ' amount column is not included in the layout.
                    Dim priorbalTotal As Decimal = 0.0
                    Dim chargesTotal As Decimal = 0.0
                    Dim paymentsTotal As Decimal = 0.0
                    Dim balanceTotal As Decimal = 0.0
                    Dim adjTotal As Decimal = 0.0

					'---------Loop to find last blank column
					Dim firstColType = UserReportDefinition.ColumnTypes.HomeownerActivityOwner
					' firstColType is the detail-row column that gets the posting date and
					' description. Incrementer counts the included columns that are not one of the
					' five amount types, so firstColType ends as the type of the second such
					' column, or the first when only one is included. It keeps the Owner default
					' only when no such column is included.
					Dim Incrementer As Integer = 0
					' For example, included columns AccountNumber, Owner, Charges and Payments
					' leave firstColType as Owner, so detail descriptions appear under Owner.
					For Each col As UserReportDefinition.URDCol In mURD.URDColumns1

						Select Case col.ColumnType
							Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj, UserReportDefinition.ColumnTypes.HomeownerActivityBalance,
								UserReportDefinition.ColumnTypes.HomeownerActivityCharges, UserReportDefinition.ColumnTypes.HomeownerActivityPayments,
								UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
							Case Else
								If col.Include = True Then
									If Incrementer < 2 Then
										firstColType = col.ColumnType
									End If
									Incrementer += 1
								End If
						End Select
					Next

					' Uses the same rule as the fixed layout for which summary rows are shown and
					' which get an asterisk, but sorts by the definition's choice.
					For Each drSumm As DataRow In mDS.Tables(0).Select("", sort)
						Dim bDetailIncluded As Boolean = False
						Dim accountNumber As String = sNull(drSumm("AccountNumber"))
						If Not bNull(drSumm("IsCurrent")) Then
							If decNull(drSumm("Charges")) <> 0 Or decNull(drSumm("Payments")) <> 0 Or decNull(drSumm("PriorBalance")) <> 0 Then
								bDetailIncluded = True
							End If
							accountNumber = "*" & accountNumber
						Else
							bDetailIncluded = True
						End If
						If bDetailIncluded Then
							sb.Append("<tr>")
							' lastColType is reset for each row, so the cell classes follow the
							' same carry-forward as the headings.
							lastColType = UserReportDefinition.ColumnTypes.Blank
							For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
								If col.Include = True Then
									If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
										lastColType = col.ColumnType
									End If
									' Each included column gets its text from GetColumnValue; a
									' Nothing or empty result becomes a non-breaking space so the
									' cell keeps its place.
									Dim colValue As String = col.GetColumnValue(drSumm, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)
									If colValue Is Nothing Then
										colValue = "&nbsp;"
									End If
									If colValue = "" Then
										colValue = "&nbsp;"
									Else
										' The five amount types are formatted as currency from
										' their text value, and all other types are HTML-encoded.
										Select Case col.ColumnType
											Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj,
												UserReportDefinition.ColumnTypes.HomeownerActivityBalance,
												UserReportDefinition.ColumnTypes.HomeownerActivityCharges,
												UserReportDefinition.ColumnTypes.HomeownerActivityPayments,
												UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
												colValue = FormatCurrency(colValue)
											Case Else
												colValue = WebUtility.HtmlEncode(colValue)
										End Select
									End If
									sb.Append("<td class=""")
									sb.Append(lastColType.ToString)
									sb.Append(""">")
									sb.Append(colValue)
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
								End If
							Next
							sb.Append("</tr>")
							priorbalTotal = priorbalTotal + decNull(drSumm("PriorBalance"))
							chargesTotal = chargesTotal + decNull(drSumm("Charges"))
							paymentsTotal = paymentsTotal + decNull(drSumm("Payments"))
							balanceTotal = balanceTotal + decNull(drSumm("Balance"))
							' adjTotal reads the Adj column added above, which holds the same
							' payment-minus-charge difference that the fixed layout computes per
							' row.
							adjTotal = adjTotal + decNull(drSumm("Adj"))

							' Each transaction row walks the included columns again and puts one
							' cell in each: the amount in the matching amount column, the date and
							' description in the firstColType column, and a blank cell elsewhere.
							For Each drDet As DataRow In mDS.Tables("DataDetail").Select("UnitAccountID = " & iNull(drSumm("UnitAccountID")), "PostingDate ASC")
								If iNull(drDet("Type")) >= 0 Then
									sb.Append("<tr>")
									' Type 0 targets Charges, 1 targets Payments, and 2 or 3
									' target Adj. A non-negative Type outside 0 to 3 produces an
									' empty table row.
									Select Case iNull(drDet("Type"))
										Case 0
											For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
												If col.Include = False Then Continue For
												If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
													lastColType = col.ColumnType
												End If

												' The match is on the carried lastColType, not on
												' the column's own type, the same rule used for the
												' cell classes.
												Select Case lastColType
													Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
														'IF type is charges, print the amount in the charges column
														sb.Append("<td class=""")
														sb.Append(lastColType.ToString)
														sb.Append(""">")
														sb.Append(FormatCurrency(decNull(drDet("Amount"))))
														sb.Append("</td>")
													Case Else
														' Only the column whose carried type equals
														' firstColType gets the date and description, and
														' that cell carries no class.
														If lastColType <> firstColType Then
															'If the column isn't the first open column, then put a blank here. First open column will get Details
															sb.Append("<td class=""")
															sb.Append(lastColType.ToString)
															sb.Append(""">&nbsp;</td>")
															sb.Append(ControlChars.NewLine)
														Else
															sb.Append("<td align=""left"">")
															sb.Append(CDate(dNull(drDet("PostingDate"))).ToShortDateString)
															sb.Append("-")
															sb.Append(WebUtility.HtmlEncode(sNull(drDet("Description"))))
															sb.Append("</td>")
														End If

												End Select
											Next
										Case 1
											For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
												If col.Include = False Then Continue For
												If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
													lastColType = col.ColumnType
												End If

												Select Case lastColType
													Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
														'payments
														sb.Append("<td class=""")
														sb.Append(lastColType.ToString)
														sb.Append(""">")
														sb.Append(FormatCurrency(decNull(drDet("Amount"))))
														sb.Append("</td>")
													Case Else
														If lastColType <> firstColType Then
															sb.Append("<td class=""")
															sb.Append(lastColType.ToString)
															sb.Append(""">&nbsp;</td>")
															sb.Append(ControlChars.NewLine)
														Else
															sb.Append("<td align=""left"">")
															sb.Append(CDate(dNull(drDet("PostingDate"))).ToShortDateString)
															sb.Append("-")
															sb.Append(WebUtility.HtmlEncode(sNull(drDet("Description"))))
															sb.Append("</td>")
														End If
												End Select
											Next
										Case 2
											For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
												If col.Include = False Then Continue For
												If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
													lastColType = col.ColumnType
												End If

												Select Case lastColType
													Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
														'adj
														sb.Append("<td class=""")
														sb.Append(lastColType.ToString)
														sb.Append(""">")
														sb.Append(FormatCurrency(decNull(drDet("Amount"))))
														sb.Append("</td>")
													Case Else
														If lastColType <> firstColType Then
															sb.Append("<td class=""")
															sb.Append(lastColType.ToString)
															sb.Append(""">&nbsp;</td>")
															sb.Append(ControlChars.NewLine)
														Else
															sb.Append("<td align=""left"">")
															sb.Append(CDate(dNull(drDet("PostingDate"))).ToShortDateString)
															sb.Append("-")
															sb.Append(WebUtility.HtmlEncode(sNull(drDet("Description"))))
															sb.Append("</td>")
														End If
												End Select
											Next
										Case 3
											For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
												If col.Include = False Then Continue For
												If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
													lastColType = col.ColumnType
												End If

												Select Case lastColType
													Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
														'adj
														sb.Append("<td class=""")
														sb.Append(lastColType.ToString)
														sb.Append(""">")
														sb.Append(FormatCurrency(decNull(drDet("Amount"))))
														sb.Append("</td>")
													Case Else
														If lastColType <> firstColType Then
															sb.Append("<td class=""")
															sb.Append(lastColType.ToString)
															sb.Append(""">&nbsp;</td>")
															sb.Append(ControlChars.NewLine)
														Else
															sb.Append("<td align=""left"">")
															sb.Append(CDate(dNull(drDet("PostingDate"))).ToShortDateString)
															sb.Append("-")
															sb.Append(WebUtility.HtmlEncode(sNull(drDet("Description"))))
															sb.Append("</td>")
														End If
												End Select
											Next
									End Select
									sb.Append("</tr>")
								End If
							Next

						End If

					Next
					' The totals row gives each included column one cell: the five amount types
					' show their totals, and every other column shows a blank.
					lastColType = UserReportDefinition.ColumnTypes.Blank
					sb.Append("<tr>")
					For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
						If col.Include = False Then Continue For
						If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
							lastColType = col.ColumnType
						End If
						Select Case col.ColumnType
							Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
								' The class is "total" joined to the type name with no space, for
								' example totalHomeownerActivityPriorBalance, so it is a single
								' class name.
								sb.Append("<td class=""total")
								sb.Append(col.ColumnType.ToString)
								sb.Append(""">")
								sb.Append(FormatCurrency(priorbalTotal))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
							Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
								sb.Append("<td class=""total")
								sb.Append(col.ColumnType.ToString)
								sb.Append(""">")
								sb.Append(FormatCurrency(chargesTotal))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
							Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
								sb.Append("<td class=""total")
								sb.Append(col.ColumnType.ToString)
								sb.Append(""">")
								sb.Append(FormatCurrency(paymentsTotal))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
							Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
								sb.Append("<td class=""total")
								sb.Append(col.ColumnType.ToString)
								sb.Append(""">")
								sb.Append(FormatCurrency(adjTotal))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
							Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
								sb.Append("<td class=""total")
								sb.Append(col.ColumnType.ToString)
								sb.Append(""">")
								sb.Append(FormatCurrency(balanceTotal))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
							' A Blank column takes its class from the carried lastColType, keeping
							' the totals row the same width as the headings.
							Case UserReportDefinition.ColumnTypes.Blank
								'This ensures that if the view has extra columns added this report doesn't vomit all over itself
								sb.Append("<td class=""total")
								sb.Append(lastColType.ToString)
								sb.Append(""">&nbsp;</td>")
								sb.Append(ControlChars.NewLine)
							Case Else
								sb.Append("<td class=""total")
								sb.Append(lastColType.ToString)
								sb.Append(""">&nbsp;</td>")
								sb.Append(ControlChars.NewLine)
						End Select

					Next
					sb.Append("</tr>")
					sb.Append("</table></td></tr>")
					' This layout closes the body and html elements itself.
					sb.Append("</body></html>")

					mHTML = sb.ToString
					' Both mHTML and ReportHTML receive the finished page in this layout.
					ReportHTML = sb.ToString
				End If
				Return True
			Catch ex As Exception
				' A bare Throw passes the original exception to the caller with its stack trace
				' intact.
				Throw
			End Try
		End Using
	End Function


End Class
