' Builds an HTML activity report of vendor payments and balance-forward amounts for one date
' range. RunReport fills a DataSet from two stored procedures: one fills a BalanceForwards table
' and the other a VendorDetails table. FilterData then drops rows whose ClientID is not in the
' chosen client list. RunHTMLReport turns the remaining rows into one HTML string and hands it to
' the base class through AddHTML and CloseStream. The constructor stores the period dates, client
' list and layout flag that these steps read, and RunHTMLReport only has rows to show after
' RunReport has loaded them. The mByVendor flag chooses between one table per vendor with client
' subtotals and one table per client with vendor subtotals.
Imports CommonClasses
Imports System.Data.OleDb
Imports System.Net
Imports LoggingService

''' <summary>
''' Report object for the base report machinery. Its settings are fixed at construction, while mDS
''' is rebuilt on each RunReport call.
''' </summary>
Public Class Vendor1099AllDetailsHomeReport
    Inherits ReportBase

#Region " Declarations "
    ''' <summary>
    ''' Holds the BalanceForwards and VendorDetails tables. RunReport fills them, FilterData trims
    ''' them, and RunHTMLReport reads them and adds placeholder detail rows to them.
    ''' </summary>
    Private mDS As DataSet
    Private mPeriodEndDate1 As Date
    Private mPeriodStartDate As Date
    Private mbTreatCDInvoicesAsStandard As Object = False
	''' <summary>
	''' True selects the per-vendor layout in RunHTMLReport and False the per-client layout.
	''' </summary>
	Private mByVendor As Boolean = False
	''' <summary>
	''' Client filter used by FilterData. Nothing keeps every client, while an empty list removes
	''' every row from both tables.
	''' </summary>
	Private mClientIDs As List(Of Integer) = Nothing
#End Region

#Region "Properties"
	''' <summary>
	''' Fixed display name, separate from the caller-supplied ReportTitle that appears inside the
	''' page.
	''' </summary>
	Public Overrides ReadOnly Property ReportName() As String
		Get
			Return "Complete Vendor Activity Report"
		End Get
	End Property
#End Region

#Region " Constructors "

	''' <summary>
	''' Only stores its arguments; no data is fetched until RunReport runs. ReportTitle is set on
	''' the base and later HTML-encoded into the page title and into each table header.
	''' </summary>
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal lClientIDs As List(Of Integer), ByVal dPeriodEndDate As Date, ByVal dPeriodStartDate As Date, ByVal sReportTitle As String, ByVal bTreatCDInvoicesAsStandard As Boolean, ByVal byVendor As Boolean)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Vendor1099AllDetailsHomeReport)
		mClientIDs = lClientIDs
		mPeriodEndDate1 = dPeriodEndDate
		mPeriodStartDate = dPeriodStartDate
		ReportTitle = sReportTitle
		mbTreatCDInvoicesAsStandard = bTreatCDInvoicesAsStandard
		mByVendor = byVendor
	End Sub

#End Region

#Region " Create Report "
	''' <summary>
	''' Returns False with erMsg set when a procedure call reports failure or loading and filtering
	''' throw. Exceptions that escape RunHTMLReport reach the outer Catch, which logs them as faults
	''' and rethrows.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		' The Using scope plus the Finally block log elapsed time under the same category whether
		' the method returns True, returns False or throws.
		Using MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
			Dim sw As Stopwatch = Stopwatch.StartNew()

			Try
				' A new DataSet on every call keeps rows from an earlier run out of this one.
				mDS = New DataSet

				Try
					' The balance-forward query takes only the two dates. The ArrayList is
					' converted to the typed OleDbParameter array that ExecuteSPFill takes.
					Dim alBFParms As ArrayList = New ArrayList
					alBFParms.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mPeriodEndDate1, "@PeriodEndDate", ParameterDirection.Input, 0))
					alBFParms.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mPeriodStartDate, "@PeriodStartDate", ParameterDirection.Input, 0))
					Dim BFParms() As OleDbParameter = DirectCast(alBFParms.ToArray(GetType(OleDbParameter)), OleDbParameter())
					' Fills the BalanceForwards table of mDS. A False result ends the run, leaving
					' whatever message the call wrote into erMsg.
					If Not Globals.DT.ExecuteSPFill("[GetVendor1099AllBalanceForwardDetailData]", BFParms, "BalanceForwards", mDS, erMsg) Then Return False

					Dim alCDParms As New ArrayList
					' The detail query gets the flag as a Boolean parameter ahead of the same two
					' dates.
					alCDParms.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mbTreatCDInvoicesAsStandard, "@TreatCDInvoicesAsStandard", ParameterDirection.Input, 0))
					alCDParms.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mPeriodEndDate1, "@PeriodEndDate", ParameterDirection.Input, 0))
					alCDParms.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mPeriodStartDate, "@PeriodStartDate", ParameterDirection.Input, 0))
					Dim CDParams() As OleDbParameter = DirectCast(alCDParms.ToArray(GetType(OleDbParameter)), OleDbParameter())
					' Detail rows load into a separate DataSet and are copied across afterwards.
					Dim dsNewDetails As New DataSet
					If Not Globals.DT.ExecuteSPFill("[GetVendor1099AllDetailData]", CDParams, "VendorDetails", dsNewDetails, erMsg) Then Return False

					' Merge handles a VendorDetails table already present in mDS. Otherwise a Copy
					' is added, because a DataTable that belongs to dsNewDetails cannot also be
					' added to a second DataSet.
					If mDS.Tables.Contains("VendorDetails") Then
						mDS.Tables("VendorDetails").Merge(dsNewDetails.Tables("VendorDetails").Copy)
					Else
						mDS.Tables.Add(dsNewDetails.Tables("VendorDetails").Copy)
					End If

					'Remove any data not selected
					FilterData()

				Catch ex As Exception
					' Errors while loading or filtering come back as a message rather than an
					' exception, and no HTML is built.
					erMsg = ex.Message
					Return False
				End Try
				' Rendering runs only after both tables are loaded and filtered.
				If Not RunHTMLReport(erMsg) Then Return False

				Return True

			Catch ex As Exception
				MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
				Throw
			Finally
				sw.Stop()
				MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
			End Try
		End Using
	End Function
	''' <summary>
	''' Removes rows from both tables whose ClientID is not in mClientIDs. The loops run from the
	''' last row down so RemoveAt never shifts a row not yet visited; counting upward would skip the
	''' row after each removal. Example: rows for clients 3, 5, 3 with a list of {3}: i = 2 keeps, i
	''' = 1 removes client 5, i = 0 keeps.
	''' </summary>
	Private Sub FilterData()
		' No list means no filtering at all.
		If mClientIDs Is Nothing Then
			Exit Sub
		End If

		' The name lookup on the table collection returns Nothing when no table has that name, so
		' a DataSet lacking either table is passed over rather than failing.
		If mDS.Tables("BalanceForwards") IsNot Nothing Then
			For i As Integer = mDS.Tables("BalanceForwards").Rows.Count - 1 To 0 Step -1
				Dim dr As DataRow = mDS.Tables("BalanceForwards").Rows(i)
				If Not mClientIDs.Contains(CInt(AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True))) Then
					mDS.Tables("BalanceForwards").Rows.RemoveAt(i)
				End If
			Next
		End If

		' The same filter runs on detail rows, so both tables cover the same set of clients before
		' rendering.
		If mDS.Tables("VendorDetails") IsNot Nothing Then
			For i As Integer = mDS.Tables("VendorDetails").Rows.Count - 1 To 0 Step -1
				Dim dr As DataRow = mDS.Tables("VendorDetails").Rows(i)
				If Not mClientIDs.Contains(CInt(AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True))) Then
					mDS.Tables("VendorDetails").Rows.RemoveAt(i)
				End If
			Next
		End If

	End Sub
	''' <summary>
	''' Builds the whole page in one StringBuilder: the head with title, print script and styles,
	''' then a body whose tables depend on mByVendor. The finished string goes to AddHTML, and
	''' CloseStream is called afterwards. Both layouts first add placeholder VendorDetails rows to
	''' mDS for client and vendor pairs that have balance forwards but no detail rows. Because they
	''' walk only VendorDetails, those placeholders are what let such pairs appear at all.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		Using MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
			Dim sw As Stopwatch = Stopwatch.StartNew()

			Try
				Try
					' The doctype comes first. The title is HTML-encoded because ReportTitle is
					' caller-supplied text.
					Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sb.Append("<head><title>")
					sb.Append(WebUtility.HtmlEncode(ReportTitle))
					sb.Append("</title>")
					' fPrint hides the elements with ids lPrint and lClose through document.all
					' while window.print runs, then makes them visible again.
					sb.Append("<script language=""javascript"" type=""text/javascript""> ")
					sb.Append("function fPrint()")
					sb.Append("{")
					sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
					sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
					sb.Append(" window.print();")
					sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
					sb.Append(" document.all.lClose.style.visibility = ""visible"";")
					sb.Append("}")
					sb.Append("</script>")
					' The bodyStyle rules give th cells a bottom border only, make td.header cells
					' bold and centred at 10pt, and give td.total cells a top border only.
					sb.Append("<style type=""text/css"">")
					sb.Append("table.bodyStyle {")
					sb.Append(ControlChars.NewLine)
					sb.Append("background-color: white;")
					sb.Append(ControlChars.NewLine)
					sb.Append("}")
					sb.Append(ControlChars.NewLine)
					sb.Append("table.bodyStyle th {")
					sb.Append(ControlChars.NewLine)
					sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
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
					sb.Append("table.bodyStyle td.header {")
					sb.Append(ControlChars.NewLine)
					sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					sb.Append("}")
					sb.Append(ControlChars.NewLine)
					sb.Append("table.bodyStyle td {")
					sb.Append(ControlChars.NewLine)
					sb.Append("font-family:Arial;font-size:8pt;")
					' mso-number-format:\@ tells Excel to treat each body cell as text when the
					' HTML is opened there, so values such as check numbers are not reformatted as
					' numbers.
					sb.Append("mso-number-format:\@;")
					sb.Append(ControlChars.NewLine)
					sb.Append("}")
					sb.Append("table.bodyStyle td.total {")
					sb.Append(ControlChars.NewLine)
					sb.Append("font-family:Arial;font-size:8pt;")
					sb.Append("border-style:groove;")
					sb.Append(ControlChars.NewLine)
					sb.Append("border-bottom-width:0px;")
					sb.Append(ControlChars.NewLine)
					sb.Append("border-top-width:1px;")
					sb.Append(ControlChars.NewLine)
					sb.Append("border-right-width:0px;")
					sb.Append(ControlChars.NewLine)
					sb.Append("border-left-width:0px;}")
					sb.Append(ControlChars.NewLine)
					' p.break forces a page break after each table when printed. Showing thead as
					' table-header-group repeats each table's header rows on every printed page.
					sb.Append("p.break { page-break-after: always; }")
					sb.Append(ControlChars.NewLine)
					sb.Append("@media print {")
					sb.Append("thead {display: table-header-group;}")
					sb.Append("}")
					sb.Append(ControlChars.NewLine)
					sb.Append("</style> </head>")
					sb.Append(ControlChars.NewLine)
					sb.Append("<body>")
					sb.Append(ControlChars.NewLine)
					' Per-vendor layout: one table per VendorID, holding the rows for each client
					' under that vendor. A client subtotal is written when the client or vendor
					' changes, and a vendor total is written before each table closes. iFirm and
					' sFirmTitle track the open vendor, and iClient and sClientTitle track the
					' previous row's client; 0 in either ID means no group is open yet.
					If mByVendor Then
						Dim sFirmTitle As String = ""
						Dim iFirm As Integer = 0
						Dim sClientTitle As String = ""
						Dim iClient As Integer = 0
						Dim dClientTotal As Decimal = 0
						Dim dFirmTotal As Decimal = 0
						Dim iFirmSubTotals As Integer = 0
						Dim dFirmSubTotal As Decimal = 0
						' Six columns: blank, Client, Posting Date, Desc, Check #, Amount. Total
						' rows span the first five and put the amount in the sixth.
						Dim iColumns As Integer = 6

						' For each balance-forward row with no VendorDetails row for the same
						' ClientID and VendorID, a placeholder detail row is added with only IDs
						' and names, with EIN copied into FederalTaxID and CheckAmount left unset.
						' A second balance-forward row for the same pair finds that placeholder in
						' its Select, so each pair gets at most one.
						For Each dr As DataRow In mDS.Tables("BalanceForwards").Rows
							If mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dr("VendorID"), 0, True)).Count = 0 Then
								Dim drNew As DataRow = mDS.Tables("VendorDetails").NewRow
								drNew("VendorID") = AlmeVo.xNullFunctions.iNull(dr("VendorID"), 0, True)
								drNew("ClientID") = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)
								drNew("LegalName") = dr("LegalName")
								drNew("ClientName") = dr("ClientName")
								drNew("CompanyName") = dr("CompanyName")
								drNew("FederalTaxID") = dr("EIN")
								mDS.Tables("VendorDetails").Rows.Add(drNew)
							End If
						Next

						' Sorting by CompanyName and then ClientName groups each company's rows
						' with clients in name order. Group breaks below are found by comparing
						' IDs with those of the previous row.
						For Each drCompany As DataRow In mDS.Tables("VendorDetails").Select("", "CompanyName, ClientName")

							Dim dTotal As Decimal = 0.0
							For Each drDetail As DataRow In mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 1, True))
								dTotal += AlmeVo.xNullFunctions.decNull(drDetail("CheckAmount"), 0, True, Nothing)
							Next

							For Each dr As DataRow In mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 1, True))
								dTotal += AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount"), 0, True, Nothing)
							Next

							' Writes the previous client's subtotal when the client or the vendor
							' changes, but not before any client row has been handled (iClient
							' still 0). Example: rows (vendor 7, client 3), (7, 3), (7, 4) write
							' the client 3 subtotal only on reaching client 4.
							If (AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 0, True) <> iClient OrElse AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 0, True) <> iFirm) AndAlso iClient <> 0 Then
								sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sClientTitle) & " Total:<b></td>")
								sb.Append(ControlChars.NewLine)
								' FormatCurrency with 2 digits uses the current culture's currency
								' format.
								sb.Append("<td align = ""right""><b>" & FormatCurrency(dClientTotal, 2) & "</b></td></tr>")
								sb.Append(ControlChars.NewLine)
								dClientTotal = 0
							End If

							' A new VendorID first closes the open vendor table with its total and
							' a page-break paragraph, then opens a table with its own header
							' block. Resetting iClient to 0 makes the check below treat the first
							' client of the new vendor as new, so its balance forwards print. It
							' also keeps the new vendor's first row from writing another client
							' subtotal.
							If Not AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 0, True) = iFirm Then
								If iFirm <> 0 Then
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sFirmTitle) & " Total:</b></td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align = ""right""><b>" & FormatCurrency(dFirmTotal, 2) & "</b></td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("</table>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<p class=""break""></p>")
									sb.Append(ControlChars.NewLine)
									dFirmTotal = 0
									iClient = 0
								End If

								sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
								sb.Append(ControlChars.NewLine)
								iFirm = AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 0, True)
								sFirmTitle = AlmeVo.xNullFunctions.sNull(drCompany("CompanyName"), 0, True)

								' The header rows sit in thead so they repeat on printed pages.
								' They show the report title, the vendor's CompanyName, both
								' period dates and the run date.
								sb.Append("<thead>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>" & WebUtility.HtmlEncode(ReportTitle) & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>" & WebUtility.HtmlEncode(sFirmTitle) & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								' ToShortDateString follows the current culture's short date
								' pattern. Run Date is today's date at render time, not a stored
								' value.
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>Start Date: " & mPeriodStartDate.ToShortDateString & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>End Date: " & mPeriodEndDate1.ToShortDateString & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>Run Date: " & Date.Today.ToShortDateString & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td>&nbsp;</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr>")
								sb.Append(ControlChars.NewLine)

								sb.Append("<th align=""left""></th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"">Client</th>")
								sb.Append(ControlChars.NewLine)

								sb.Append("<th align=""left"">Posting Date</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"">Desc</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"">Check #</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""right"">Amount</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</thead>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</tr>")
								sb.Append(ControlChars.NewLine)
							End If

							' Balance-forward lines print only when the client differs from the
							' previous row or a new vendor has begun. For a run of consecutive rows
							' of the same client and vendor they therefore appear once, ahead of
							' that client's checks.
							If Not iClient = AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 0, True) Then
								' Every balance-forward row for this client and vendor pair is
								' printed, and each amount is added to both the client subtotal
								' and the vendor total.
								Dim dsBalanceForwards() As DataRow = mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 1, True))
								For i As Integer = 0 To dsBalanceForwards.Length - 1
									Dim r As DataRow = dsBalanceForwards(i)
									sb.Append("<tr><td>&nbsp;</td>")
									sb.Append("<td align=""left"">")
									' The client column shows LegalName, or ClientName when
									' LegalName comes back as an empty string.
									sb.Append(WebUtility.HtmlEncode(CStr(IIf(AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(drCompany("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True)))))
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""center"">")
									sb.Append(CDate(AlmeVo.xNullFunctions.dNull(r("PostingDate"), 0, True)).ToShortDateString)
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""left"">Balance Forward</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""left"">&nbsp;</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""right"">")
									sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(r("Vendor1099Amount"), 0, True, Nothing), 2))
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("</tr>")
									sb.Append(ControlChars.NewLine)
									dClientTotal += AlmeVo.xNullFunctions.decNull(r("Vendor1099Amount"), 0, True, Nothing)
									dFirmTotal += AlmeVo.xNullFunctions.decNull(r("Vendor1099Amount"), 0, True, Nothing)
								Next

								iFirm = AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 0, True)
								sFirmTitle = AlmeVo.xNullFunctions.sNull(drCompany("CompanyName"), 0, True)
							End If

							' A check line is written only for a nonzero CheckAmount, so a zero
							' amount prints nothing and adds nothing to either total.
							If AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing) <> 0 Then
								sb.Append("<tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td>&nbsp;</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""left"">")
								sb.Append(WebUtility.HtmlEncode(CStr(IIf(AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(drCompany("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True)))))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""center"">")
								sb.Append(CDate(AlmeVo.xNullFunctions.dNull(drCompany("PaymentDate"), 0, True)).ToShortDateString)
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""left"">")
								sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drCompany("Memo"), 0, True)))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""center"">")
								sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drCompany("CheckNumber"), 0, True)))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""right"">")
								sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing), 2))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</tr>")
								sb.Append(ControlChars.NewLine)
								dClientTotal += AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing)
								dFirmTotal += AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing)
							End If

							' These are recorded after the row is handled, so the next row's
							' comparisons see this row's client. The name stored here labels that
							' client's subtotal when it is written later.
							iClient = AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 0, True)
							sClientTitle = CStr(IIf(AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(drCompany("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True)))
						Next
						' After the loop, the last client's subtotal and the last vendor's total
						' are written and the table is closed. With no detail rows at all, both
						' IDs stay 0 and only the closing tag is written.
						If iClient <> 0 Then
							sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sClientTitle) & " Total:</b></td>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<td align = ""right"">" & FormatCurrency(dClientTotal, 2) & "</td></tr>")
							sb.Append(ControlChars.NewLine)
							dClientTotal = 0
						End If
						If iFirm <> 0 Then
							sb.Append("<tr>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sFirmTitle) & " Total:</b></td>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<td align = ""right"">" & FormatCurrency(dFirmTotal, 2) & "</td></tr>")
							sb.Append(ControlChars.NewLine)
						End If
						sb.Append("</table>")
						sb.Append(ControlChars.NewLine)
					Else
						' Per-client layout: one table per ClientID, with each vendor's balance
						' forwards and checks inside it. A vendor subtotal is written at each
						' vendor change and a client total before the table closes. iCurrentFirm
						' and sCurrentFirmTitle track the client; iFirm and sFirmTitle track the
						' vendor within it; dCurrentFirmTotal and dFirmTotal hold their running
						' sums.
						Dim sFirmTitle As String = ""
						Dim sCurrentFirmTitle As String = ""
						Dim iFirm As Integer = 0
						Dim iCurrentFirm As Integer = 0
						Dim dFirmTotal As Decimal = 0
						Dim dCurrentFirmTotal As Decimal = 0

						' Colspans use eight columns. Total rows span seven and put the amount in
						' the last cell.
						Dim iColumns As Integer = 8


						' The same placeholder step as in the per-vendor layout, so pairs with
						' only balance forwards still produce rows.
						For Each dr As DataRow In mDS.Tables("BalanceForwards").Rows
							If mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dr("VendorID"), 0, True)).Count = 0 Then
								Dim drNew As DataRow = mDS.Tables("VendorDetails").NewRow
								drNew("VendorID") = AlmeVo.xNullFunctions.iNull(dr("VendorID"), 0, True)
								drNew("ClientID") = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)
								drNew("LegalName") = dr("LegalName")
								drNew("ClientName") = dr("ClientName")
								drNew("CompanyName") = dr("CompanyName")
								drNew("FederalTaxID") = dr("EIN")
								mDS.Tables("VendorDetails").Rows.Add(drNew)
							End If
						Next

						' Sorting by ClientID and then CompanyName keeps each client's rows
						' together, with that client's vendors in name order.
						For Each drCompany As DataRow In mDS.Tables("VendorDetails").Select("", "ClientID, CompanyName")

							Dim dTotal As Decimal = 0.0
							For Each drDetail As DataRow In mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 1, True))
								dTotal += AlmeVo.xNullFunctions.decNull(drDetail("CheckAmount"), 0, True, Nothing)
							Next

							For Each dr As DataRow In mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 1, True))
								dTotal += AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount"), 0, True, Nothing)
							Next

							' A new ClientID first writes the open vendor's subtotal, then the
							' open client's total, and closes that table with a page break before
							' starting a new one. Setting iFirm to 0 makes the vendor check below
							' treat the new client's first vendor as new. Example: if client 3
							' ends with vendor 9 and client 4 starts with vendor 9, the reset is
							' what lets vendor 9's balance forwards print again for client 4.
							If Not AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 0, True) = iCurrentFirm Then
								If iFirm > 0 Then
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sFirmTitle) & " Total:</b></td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align = ""right"">" & FormatCurrency(dFirmTotal, 2) & "</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
									sb.Append(ControlChars.NewLine)
									dFirmTotal = 0
									iFirm = 0
								End If

								If iCurrentFirm <> 0 Then
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sCurrentFirmTitle) & " Total:</b></td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align = ""right"">" & FormatCurrency(dCurrentFirmTotal, 2) & "</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("</table>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<p class=""break""></p>")
									sb.Append(ControlChars.NewLine)
									dCurrentFirmTotal = 0
								End If

								sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
								sb.Append(ControlChars.NewLine)
								iCurrentFirm = AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 0, True)
								' The client title prefers LegalName and falls back to ClientName.
								' IIf returns Object, which the assignment converts to String.
								sCurrentFirmTitle = IIf(AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(drCompany("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(drCompany("LegalName"), 0, True))
								sb.Append("<thead>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>" & WebUtility.HtmlEncode(ReportTitle) & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>" & WebUtility.HtmlEncode(sCurrentFirmTitle) & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>Start Date: " & mPeriodStartDate.ToShortDateString & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>End Date: " & mPeriodEndDate1.ToShortDateString & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>Run Date: " & Date.Today.ToShortDateString & "</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr><td>&nbsp;</td></tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<tr>")
								sb.Append(ControlChars.NewLine)

								' Percentage widths fix the column proportions so every client
								' table lines up the same way.
								sb.Append("<th align=""left"" width=""1%""></th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"" width=""30.5%"">Vendor</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"" width=""9.3%"">1099 Req.</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"" width=""11.8%"">Posting Date</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"" width=""22.6%"">Desc</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""left"" width=""6.3%"">Check #</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<th align=""right"" width=""10%"">Amount</th>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</thead>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</tr>")
								sb.Append(ControlChars.NewLine)
							End If

							' A vendor change within the same client writes the previous vendor's
							' subtotal. Then every balance-forward row for the new client and
							' vendor pair is printed before that vendor's checks. Each amount goes
							' into both the vendor and the client totals.
							If Not iFirm = AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 0, True) Then
								If iFirm > 0 Then
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sFirmTitle) & " Total:</b></td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align = ""right"">" & FormatCurrency(dFirmTotal, 2) & "</td></tr>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
									sb.Append(ControlChars.NewLine)
									dFirmTotal = 0
								End If

								Dim dsBalanceForwards() As DataRow = mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(drCompany("ClientID"), 1, True) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 1, True))
								For i As Integer = 0 To dsBalanceForwards.Length - 1
									Dim r As DataRow = dsBalanceForwards(i)
									sb.Append("<tr><td>&nbsp;</td>")
									sb.Append("<td align=""left"">")
									sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drCompany("CompanyName"), 0, True)))
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""left"">")
									' Requires1099 is shown as Yes or No from the row's value
									' after conversion to Boolean.
									sb.Append(IIf(CBool(AlmeVo.xNullFunctions.bNull(drCompany("Requires1099"), 0, True)), "Yes", "No"))
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""center"">")
									sb.Append(CDate(AlmeVo.xNullFunctions.dNull(r("PostingDate"), 0, True)).ToShortDateString)
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""left"">Balance Forward</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""left"">&nbsp;</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("<td align=""right"">")
									sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(r("Vendor1099Amount"), 0, True, Nothing), 2))
									sb.Append("</td>")
									sb.Append(ControlChars.NewLine)
									sb.Append("</tr>")
									sb.Append(ControlChars.NewLine)
									dFirmTotal += AlmeVo.xNullFunctions.decNull(r("Vendor1099Amount"), 0, True, Nothing)
									dCurrentFirmTotal += AlmeVo.xNullFunctions.decNull(r("Vendor1099Amount"), 0, True, Nothing)
								Next
								iFirm = AlmeVo.xNullFunctions.iNull(drCompany("VendorID"), 0, True)
								sFirmTitle = AlmeVo.xNullFunctions.sNull(drCompany("CompanyName"), 0, True)
							End If

							' A check line is written only for a nonzero CheckAmount, and its
							' amount is added to both the vendor subtotal and the client total.
							If AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing) <> 0 Then
								sb.Append("<tr>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td>&nbsp;</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""left"">")
								sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drCompany("CompanyName"), 0, True)))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""left"">")
								sb.Append(IIf(CBool(AlmeVo.xNullFunctions.bNull(drCompany("Requires1099"), 0, True)), "Yes", "No"))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""center"">")
								sb.Append(CDate(AlmeVo.xNullFunctions.dNull(drCompany("PaymentDate"), 0, True)).ToShortDateString)
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""left"">")
								sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drCompany("Memo"), 0, True)))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""center"">")
								sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drCompany("CheckNumber"), 0, True)))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("<td align=""right"">")
								sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing), 2))
								sb.Append("</td>")
								sb.Append(ControlChars.NewLine)
								sb.Append("</tr>")
								sb.Append(ControlChars.NewLine)
								dFirmTotal += AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing)
								dCurrentFirmTotal += AlmeVo.xNullFunctions.decNull(drCompany("CheckAmount"), 0, True, Nothing)
							End If

						Next
						' Closing totals come in the same order as at each client change: the last
						' vendor's subtotal, then the last client's total, then the table end.
						If iFirm > 0 Then
							sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sFirmTitle) & " Total:</b></td>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<td align = ""right"">" & FormatCurrency(dFirmTotal, 2) & "</td></tr>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<tr><td colspan = """ & (iColumns - 1).ToString & """ align=""right"">&nbsp;</td></tr>")
							sb.Append(ControlChars.NewLine)
							dFirmTotal = 0
						End If
						If iCurrentFirm <> 0 Then
							sb.Append("<tr>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<td colspan = """ & (iColumns - 1).ToString & """ align=""right""><b>" & WebUtility.HtmlEncode(sCurrentFirmTitle) & " Total:</b></td>")
							sb.Append(ControlChars.NewLine)
							sb.Append("<td align = ""right"">" & FormatCurrency(dCurrentFirmTotal, 2) & "</td></tr>")
							sb.Append(ControlChars.NewLine)
						End If
						sb.Append("</table>")
						sb.Append(ControlChars.NewLine)
					End If


					sb.Append("</body></html>")
					sb.Append(ControlChars.NewLine)
					' The finished page is stored through AddHTML before CloseStream is called.
					AddHTML = sb.ToString
					CloseStream()

				Catch ex As Exception
					' Any exception while building the page is returned through erMsg with False,
					' as in RunReport, instead of propagating.
					erMsg = ex.Message
					Return False
				End Try

				Return True

			Catch ex As Exception
				MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
				Throw
			Finally
				sw.Stop()
				MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
			End Try
		End Using
	End Function
#End Region

End Class
