' Builds an HTML owner ledger report. RunReport loads the client's transaction accounts, AR
' transactions and unit-account balances into one DataSet. It then filters the unit accounts by
' account number or an explicit list, and by the current/prior, balance and activity options,
' keeping a UAObject for each chosen account. RunHTMLReport writes a shared style block and one
' table per UAObject through RunAccountPage, which reads that account's rows from the ART table
' and prints a running balance. RunReport must run first, because mDS and mARUnitAccounts are
' created only there; the finished markup is left in mHTML.
Imports System.Net
Imports System.Text
Imports CommonClasses
Imports AlmeVo
Imports CaliberData

Public Class OwnerLedgerOutput
	Inherits CommonClasses.ReportBase

	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "OwnerLedgerOutput"
		End Get
	End Property

	''' <summary>
	''' Only stores the options; nothing is loaded until RunReport. arTaccts holds the
	''' transaction-account IDs to load and keep, and arSpecifiedAccounts, when not Nothing,
	''' replaces the start/end account range with an explicit list of account numbers.
	''' </summary>
	Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, bIncludeCurrent As Boolean, bAllCurrent As Boolean, bIncludePrior As Boolean, bAllPrior As Boolean, dStartDate As Date, dEndDate As Date, sStartAccount As String, sEndAccount As String, bCombineTAccts As Boolean, arTaccts As ArrayList, bHasActivity As Boolean, bIncludePosting As Boolean, arSpecifiedAccounts As ArrayList)
		MyBase.New(_cp, Enums.ReportTypes.rptARReports)

		Me.ClientID = iClientID
		mIncludeCurrent = bIncludeCurrent
		mAllCurrent = bAllCurrent
		mIncludePrior = bIncludePrior
		mAllPrior = bAllPrior
		mStartDate = dStartDate
		mEndDate = dEndDate
		mStartAccount = sStartAccount
		mEndAccount = sEndAccount
		Me.ClientName = sClientName
		Me.ReportTitle = "Owner Ledgers"
		mCombineTAccts = bCombineTAccts
		mHasActivity = bHasActivity
		mIncludePosting = bIncludePosting
		mSelectedTAccts = arTaccts
		mARSpecifiedAccounts = arSpecifiedAccounts
	End Sub

	''' <summary>
	''' Writes the whole document into mHTML and returns True. On any exception it returns False
	''' with the message in erMsg and leaves mHTML unchanged. It relies on mARUnitAccounts having
	''' been filled by RunReport.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		Try

			Dim html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
			html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
			html.Append("<head><title>")
			html.Append(WebUtility.HtmlEncode(Me.ReportTitle))
			html.Append("</title>")
			html.Append("</head><body>")

			html.Append("<style type=""text/css"">")
			html.Append("table.bodyStyle {")
			html.Append(vbCrLf)
			html.Append("background-color: white;")
			html.Append(vbCrLf)
			html.Append("cellpadding:0;cellspacing:0;")
			html.Append("}")

			html.Append(vbCrLf)
			html.Append("table.bodyStyle th {")
			html.Append(vbCrLf)
			html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
			html.Append("cellpadding:0;cellspacing:0;")
			html.Append("border-style:groove;")
			html.Append(vbCrLf)
			html.Append("border-bottom-width:2px;")
			html.Append(vbCrLf)
			html.Append("border-top-width:0px;")
			html.Append(vbCrLf)
			html.Append("border-right-width:0px;")
			html.Append(vbCrLf)
			html.Append("border-left-width:0px;}")

			html.Append(vbCrLf)
			html.Append("table.bodyStyle td.header {")
			html.Append(vbCrLf)
			html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
			html.Append("}")

			html.Append(vbCrLf)
			html.Append("table.bodyStyle td.headerSec {")
			html.Append(vbCrLf)
			html.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
			html.Append("}")

			html.Append(vbCrLf)
			html.Append("table.bodyStyle td {")
			html.Append(vbCrLf)
			html.Append("font-family:Arial;font-size:8pt;")
			html.Append("mso-number-format:\@;")  'Forces csv to format as text. then xls export will show full account numbers containing seperation hypens
			html.Append(vbCrLf)
			html.Append("}")
			html.Append("table.bodyStyle td.total {")
			html.Append(vbCrLf)
			html.Append("font-family:Arial;font-size:8pt;")
			html.Append("cellpadding:0;")
			html.Append("border-style:groove;")
			html.Append(vbCrLf)
			html.Append("border-bottom-width:0px;")
			html.Append(vbCrLf)
			html.Append("border-top-width:1px;")
			html.Append(vbCrLf)
			html.Append("border-right-width:0px;")
			html.Append(vbCrLf)
			html.Append("border-left-width:0px;}")

			'HEADER ROW OF EACH PAGE
			html.Append("@media print {")
			html.Append("thead {display: table-header-group;}")
			html.Append("}")


			html.Append(vbCrLf)
			html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
			' p.break is the separator put between account tables so each account starts on a new
			' printed page.
			html.Append("p.break { page-break-after: always; }")
			html.Append(vbCrLf)
			html.Append("</style>")
			html.Append(vbCrLf)
			' Starts at 0 so the separator is skipped before the first account and added before
			' every later one.
			Dim sPrevUnitAcctId As Integer = 0
			For Each uaObj In mARUnitAccounts
				If Not sPrevUnitAcctId = 0 Then
					html.Append("<p class=""break"">&nbsp;</p>")
				End If
				html.Append(RunAccountPage(uaObj))
				sPrevUnitAcctId = uaObj.UnitAccountID
			Next
			html.Append("</body></html>")

			mHTML = html.ToString
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Returns one self-contained table for a single unit account: header rows and column titles
	''' inside thead, one row per transaction dated within mStartDate..mEndDate, and a closing
	''' balance row.
	''' </summary>
	Private Function RunAccountPage(uaObj As UAObject) As String
		Dim accountHTML As New StringBuilder
		accountHTML.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
		accountHTML.Append("<thead>")
		' There are 7 columns, or 8 when Posting Code is shown. Header rows span all of them, and
		' address rows split them 4 left and 3 or 4 right, so both parts add up to the same total.
		Dim iColSpanVal As Integer = 7
		If mIncludePosting Then iColSpanVal = 8

		Dim iColSpanL As Integer = 4
		Dim iColSpanR As Integer = 3
		If mIncludePosting Then iColSpanR = 4

		accountHTML.Append("<tr><td class=""header"" colspan=""" & iColSpanVal.ToString & """>")
		accountHTML.Append(WebUtility.HtmlEncode(Me.ReportTitle))
		accountHTML.Append("</td></tr>")

		accountHTML.Append("<tr><td class=""header"" colspan=""" & iColSpanVal.ToString & """>")
		accountHTML.Append(WebUtility.HtmlEncode(Me.ClientName))
		accountHTML.Append("</td></tr>")

		' A trailing "*" marks an account that is not current; RunReport also accepts this starred
		' form in the specified-accounts list.
		accountHTML.Append("<tr><td class=""header"" colspan=""" & iColSpanVal.ToString & """>Account #: " & WebUtility.HtmlEncode(uaObj.AccountNumber) & IIf(uaObj.IsCurrent, "", "*") & "</td></tr>")
		' When transaction accounts are combined, one table covers all of them, so the transaction
		' account line is left out.
		If Not mCombineTAccts Then
			accountHTML.Append("<tr><td class=""header"" colspan=""" & iColSpanVal.ToString & """>Transaction Account: " & WebUtility.HtmlEncode(uaObj.TAcctNumber) & "-" & WebUtility.HtmlEncode(uaObj.TAcctName) & "</td></tr>")
		End If

		accountHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & iColSpanL.ToString & """>" & WebUtility.HtmlEncode(uaObj.DisplayName) & "</td>")
		accountHTML.Append("<td class=""headerL"" align=""right"" colspan=""" & iColSpanR.ToString & """><u>Property Address</u></td></tr>")
		accountHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & iColSpanL.ToString & """>" & WebUtility.HtmlEncode(uaObj.Address1) & IIf(Not uaObj.UnitNumber = "", " #" & WebUtility.HtmlEncode(uaObj.UnitNumber), "") & "</td>")
		accountHTML.Append("<td class=""headerL"" align=""right"" colspan=""" & iColSpanR.ToString & """>" & WebUtility.HtmlEncode(uaObj.UnitAddress1) & IIf(Not uaObj.UnitUnitNumber = "", " #" & WebUtility.HtmlEncode(uaObj.UnitUnitNumber), "") & "</td></tr>")
		' The second address row is written only if either the owner or the property has a second
		' address line; an empty side stays an empty cell.
		If uaObj.Address2 <> "" Or uaObj.UnitAddress2 <> "" Then
			accountHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & iColSpanL.ToString & """>" & WebUtility.HtmlEncode(uaObj.Address2) & "</td>")
			accountHTML.Append("<td class=""headerL"" align=""right"" colspan=""" & iColSpanR.ToString & """>" & WebUtility.HtmlEncode(uaObj.UnitAddress2) & "</td></tr>")
		End If
		accountHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""" & iColSpanL.ToString & """>" & WebUtility.HtmlEncode(uaObj.CSZ) & "</td>")
		accountHTML.Append("<td class=""headerL"" align=""right"" colspan=""" & iColSpanR.ToString & """>" & WebUtility.HtmlEncode(uaObj.UnitCSZ) & "</td></tr>")
		accountHTML.Append("<tr><td>&nbsp;</td></tr>")

		accountHTML.Append("<tr>")
		accountHTML.Append("<tr>")

		accountHTML.Append(vbCrLf)
		accountHTML.Append("<th>&nbsp;</th>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("<th align=""left"">Account Number</th>")
		accountHTML.Append(vbCrLf)
		If mIncludePosting Then
			accountHTML.Append("<th align=""left"">Posting Code</th>")
			accountHTML.Append(vbCrLf)
		End If
		accountHTML.Append("<th align=""left"">Posting Date</th>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("<th align=""left"">Description</th>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("<th align=""left"">Ref #</th>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("<th align=""right"">Amount</th>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("<th align=""right"">Balance</th>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("</tr>")
		accountHTML.Append("</thead>")

		Dim dTotal As Decimal = 0
		' Takes this account's rows from ART. When not combining, it also narrows to this
		' UAObject's transaction account, so each account and transaction account pair gets its
		' own ledger.
		Dim arrRows As DataRow() = mDS.Tables("ART").Select("UnitAccountID = " & xNullFunctions.iNull(uaObj.UnitAccountID, 1, True) & IIf(mCombineTAccts, "", " AND TAcctID = " & xNullFunctions.iNull(uaObj.TAcctID, 1, True)))
		' The second OrderBy replaces the first as the sort key, so rows end up ordered by
		' PostingDate alone. Because OrderBy is stable, rows with the same date keep the order
		' Select returned.
		Dim rows = arrRows.OrderBy(Function(p) p("UnitAccountID")).OrderBy(Function(p) p("PostingDate"))

		' The balance sums every row in date order, but only rows inside the date range are
		' printed. Example: +100 on Jan 5 and -40 on Feb 10 with a start of Feb 1 prints only the
		' Feb 10 row, with Balance 60.00.
		For Each row As DataRow In rows
			dTotal += xNullFunctions.decNull(row("Amount"), 0, True, Nothing)
			If CDate(xNullFunctions.dNull(row("PostingDate"), 0, True)) >= mStartDate And xNullFunctions.dNull(row("PostingDate"), 0, True) <= mEndDate Then
				accountHTML.Append("<tr>")
				accountHTML.Append(vbCrLf)
				accountHTML.Append("<td>&nbsp;</td>")
				accountHTML.Append(vbCrLf)
				accountHTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(uaObj.AccountNumber) & "</td>")
				accountHTML.Append(vbCrLf)
				If mIncludePosting Then
					accountHTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(xNullFunctions.sNull(row("PostingCode"), 0, True)) & "</td>")
					accountHTML.Append(vbCrLf)
				End If
				accountHTML.Append("<td align=""left"">")
				accountHTML.Append(CDate(xNullFunctions.dNull(row("PostingDate"), 0, True)).ToShortDateString)
				accountHTML.Append("</td>")
				accountHTML.Append(vbCrLf)
				accountHTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(xNullFunctions.sNull(row("Description"), 0, True)) & "</td>")
				accountHTML.Append(vbCrLf)
				accountHTML.Append("<td align=""left"">" & WebUtility.HtmlEncode(xNullFunctions.sNull(row("RefNumber"), 0, True)) & "</td>")
				accountHTML.Append(vbCrLf)
				' FormatCurrency with 2 digits uses the current culture's currency format.
				accountHTML.Append("<td align=""right"">" & FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True, Nothing), 2) & "</td>")
				accountHTML.Append(vbCrLf)
				accountHTML.Append("<td align=""right"">" & FormatCurrency(dTotal, 2) & "</td>")
				accountHTML.Append(vbCrLf)
				accountHTML.Append("</tr>")
			End If
		Next

		' An extra blank cell when Posting Code is shown, then 5 blank columns, the label and the
		' amount, so this row spans 7 or 8 columns like the header.
		accountHTML.Append("<tr>")
		accountHTML.Append(vbCrLf)
		If mIncludePosting Then
			accountHTML.Append("<td align=""left"" class=""total"">&nbsp;</td>")
			accountHTML.Append(vbCrLf)
		End If
		accountHTML.Append("<td align=""left"" colspan=""5"" class=""total"">&nbsp;</td>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("<td align=""right"" class=""total"">Current Balance:&nbsp;&nbsp;</td>")
		accountHTML.Append(vbCrLf)
		' dTotal includes every selected transaction row for the account, whatever its date,
		' including rows after mEndDate.
		accountHTML.Append("<td align=""right"" class=""total"">" & FormatCurrency(dTotal, 2) & "</td>")
		accountHTML.Append(vbCrLf)
		accountHTML.Append("</tr>")
		accountHTML.Append("</table>")
		Return accountHTML.ToString
	End Function

	''' <summary>
	''' Flat holder for one AllUnitAccounts row, plus the transaction account number and name looked
	''' up in the TA table.
	''' </summary>
	Private Class UAObject
		Public UnitAccountID As Integer = 0
		Public AccountNumber As String = ""
		Public UnitAddress1 As String = ""
		Public UnitAddress2 As String = ""
		Public UnitCity As String = ""
		Public UnitState As String = ""
		Public UnitZipCode As String = ""
		Public UnitUnitNumber As String = ""
		Public UnitLotNumber As String = ""
		Public FirstName1 As String = ""
		Public LastName1 As String = ""
		Public Address1 As String = ""
		Public Address2 As String = ""
		Public City As String = ""
		Public State As String = ""
		Public ZipCode As String = ""
		Public UnitNumber As String = ""
		Public DisplayName As String = ""
		Public IsCurrent As Boolean = False
		Public TAcctID As Integer = 0
		Public TAcctNumber As String = ""
		''' <summary>
		''' Stays "NONE" when the TA table exists but has no row for TAcctID.
		''' </summary>
		Public TAcctName As String = "NONE"

		Public Sub New(dr As DataRow, ByRef ds As DataSet)
			Me.UnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
			Me.AccountNumber = xNullFunctions.sNull(dr("AccountNUmber"), 0, True)
			Me.UnitAddress1 = xNullFunctions.sNull(dr("UnitAddress1"), 0, True)
			Me.UnitAddress2 = xNullFunctions.sNull(dr("UnitAddress2"), 0, True)
			Me.UnitCity = xNullFunctions.sNull(dr("UnitCity"), 0, True)
			Me.UnitState = xNullFunctions.sNull(dr("UnitState"), 0, True)
			Me.UnitZipCode = xNullFunctions.sNull(dr("UnitZipCode"), 0, True)
			Me.UnitUnitNumber = xNullFunctions.sNull(dr("UnitUnitNumber"), 0, True)
			Me.UnitLotNumber = xNullFunctions.sNull(dr("UnitLotNumber"), 0, True)
			Me.FirstName1 = xNullFunctions.sNull(dr("FirstName1"), 0, True)
			Me.LastName1 = xNullFunctions.sNull(dr("LastName1"), 0, True)
			Me.Address1 = xNullFunctions.sNull(dr("Address1"), 0, True)
			Me.Address2 = xNullFunctions.sNull(dr("Address2"), 0, True)
			Me.City = xNullFunctions.sNull(dr("City"), 0, True)
			Me.State = xNullFunctions.sNull(dr("State"), 0, True)
			Me.ZipCode = xNullFunctions.sNull(dr("ZipCode"), 0, True)
			Me.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
			Me.DisplayName = xNullFunctions.sNull(dr("DisplayName"), 0, True)
			Me.IsCurrent = xNullFunctions.bNull(dr("IsCurrent"), 0, True)
			Me.TAcctID = xNullFunctions.iNull(dr("TAcctID"), 0, True)
			' The TA table exists only when transaction accounts are kept separate; without it the
			' name becomes "All". If several TA rows match, the last one's values are kept.
			If ds.Tables.Contains("TA") Then
				For Each row As DataRow In ds.Tables("TA").Select("TAcctID = " & xNullFunctions.iNull(Me.TAcctID, 1, True))
					Me.TAcctNumber = xNullFunctions.sNull(row("SystemTAcctID"), 0, True)
					Me.TAcctName = xNullFunctions.sNull(row("TAcctName"), 0, True)
				Next
			Else
				Me.TAcctName = "All"
			End If

		End Sub

		''' <summary>
		''' Puts the comma in only when city and state are both present; for example City "Reno",
		''' State "" and ZipCode "89501" give "Reno  89501".
		''' </summary>
		Public Function CSZ() As String
			Return Me.City & IIf(Me.City <> "" And Me.State <> "", ", ", "") & Me.State & "  " & Me.ZipCode
		End Function
		Public Function UnitCSZ() As String
			Return Me.UnitCity & IIf(Me.UnitCity <> "" And Me.UnitState <> "", ", ", "") & Me.UnitState & "  " & Me.UnitZipCode
		End Function

	End Class

	''' <summary>
	''' Loads all data, builds the list of accounts to print, then renders through RunHTMLReport.
	''' Returns False with erMsg set when a load reports failure or an exception occurs. TA and ART
	''' must be loaded before the loop, because CheckIfHasActivity and the UAObject constructor read
	''' them.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		Try
			' A new DataSet and list on each call, so running the report again does not mix in
			' rows from an earlier run.
			mDS = New DataSet
			mARUnitAccounts = New List(Of UAObject)
			If Not LoadTransactionAccountsTable(mDS, erMsg) Then Return False
			If Not Load_ART_Table(mDS, erMsg, -1) Then Return False
			If Not LoadAllUnitAccountsTable(mDS, erMsg) Then Return False
			' Rows are walked sorted by AccountNumber, then TAcctID, and only rows whose TAcctID
			' is in the selected list are kept.
			For Each uarow As DataRow In mDS.Tables("AllUnitAccounts").Select("", "AccountNumber, TAcctID").Where(Function(p) mSelectedTAccts.Contains(xNullFunctions.iNull(p("TAcctID"), 0, True)))
				Dim bHasActivity As Boolean = False
				If Not CheckIfHasActivity(bHasActivity, erMsg, uarow) Then Return False
				' A row whose IsCurrent is False goes into ShouldAddRow's first parameter (bPrior)
				' and a current row into its second (bCurrent). So the prior options apply to
				' non-current accounts and the current options to current ones.
				Dim bCheckCurrent As Boolean = Not xNullFunctions.bNull(uarow("IsCurrent"), 0, True)
				Dim bCheckPrior As Boolean = xNullFunctions.bNull(uarow("IsCurrent"), 0, True)
				Dim bHasBalance As Boolean = xNullFunctions.decNull(uarow("Balance"), 0, True, Nothing) <> 0
				Dim bShouldAdd As Boolean = False
				If Not mARSpecifiedAccounts Is Nothing Then   'Filter if the user provided specific accounts
					If mARSpecifiedAccounts.Contains(xNullFunctions.sNull(uarow("AccountNumber"), 0, True)) OrElse mARSpecifiedAccounts.Contains(xNullFunctions.sNull(uarow("AccountNumber"), 0, True) & "*") Then 'If I match an account with or without *:
						bShouldAdd = ShouldAddRow(bCheckCurrent, bCheckPrior, bHasBalance, bHasActivity)
					End If    'else, dont add it.
				Else    'Filter based on start and end account passed by user
					' This is a string comparison, not a numeric one: with the range "100" to
					' "200", account "1500" is included because it is compared character by
					' character.
					If xNullFunctions.sNull(uarow("AccountNumber"), 0, True) >= mStartAccount And xNullFunctions.sNull(uarow("AccountNumber"), 0, True) <= mEndAccount Then
						bShouldAdd = ShouldAddRow(bCheckCurrent, bCheckPrior, bHasBalance, bHasActivity)
					End If
				End If

				If bShouldAdd Then
					Dim ua = New UAObject(uarow, mDS)
					' With combined transaction accounts, only the first row per UnitAccountID is
					' kept; given the sort, that is the one with the lowest TAcctID.
					If mCombineTAccts Then
						If Not mARUnitAccounts.Exists(Function(x) x.UnitAccountID = ua.UnitAccountID) Then
							mARUnitAccounts.Add(ua)
						End If
					Else
						mARUnitAccounts.Add(ua)
					End If
				End If
			Next
			Return RunHTMLReport(erMsg)
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
	End Function
	''' <summary>
	''' Returns True when either branch passes. The prior branch needs prior included and either all
	''' prior requested, a non-zero balance, or the activity option on with activity found; the
	''' current branch uses the current options. Example: include current, not all current, zero
	''' balance, activity on and found gives True.
	''' </summary>
	Private Function ShouldAddRow(bPrior As Boolean, bCurrent As Boolean, bHasBalance As Boolean, bHasActivity As Boolean) As Boolean
		If ((mIncludePrior And bPrior) And (mAllPrior Or (bHasBalance Or (mHasActivity And bHasActivity)))) Then
			Return True
		ElseIf mIncludeCurrent And bCurrent And (mAllCurrent Or (bHasBalance Or If(mHasActivity, bHasActivity, False))) Then
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' Loads every AR transaction for the client into ART in one call; activity checks and ledger
	''' rows are then filtered in memory.
	''' </summary>
	Private Function Load_ART_Table(ByRef targetDataSet As DataSet, ByRef errorMessage As String, Optional ByVal unitAccoundId As Integer = -1) As Boolean
		Dim selectText As String
		selectText = String.Format("EXEC [LoadAllClientARTransactionsForLedgers] {0}", AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True))
		Return DT.SelectFill(selectText, "ART", targetDataSet, errorMessage)
	End Function
	''' <summary>
	''' TA is loaded only when transaction accounts are kept separate. When combining, nothing is
	''' loaded and True is returned, which makes UAObject fall back to "All".
	''' </summary>
	Private Function LoadTransactionAccountsTable(ByRef targetDataSet As DataSet, ByRef errorMessage As String) As Boolean
		Dim result As Boolean
		If Not mCombineTAccts Then
			Dim selectText As String
			selectText = String.Format("EXEC [LoadClientTransactionAccounts] {0}", AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True))
			result = DT.SelectFill(selectText, "TA", targetDataSet, errorMessage)
		Else
			result = True
		End If
		Return result
	End Function
	''' <summary>
	''' Runs the balance procedure once per selected transaction account and fills every result into
	''' the same AllUnitAccounts table. It returns False at the first call that leaves a non-empty
	''' errorMessage, not on SelectFill's return value.
	''' </summary>
	Private Function LoadAllUnitAccountsTable(ByRef targetDataSet As DataSet, ByRef errorMessage As String) As Boolean
		For Each intTAcctId As Integer In mSelectedTAccts
			Dim selectText As String = String.Format("EXEC [LoadUnitAccountBalancesForLedgersByClient] {0}, {1}, {2}, {3}", AlmeVo.xNullFunctions.iNull(ClientID, 1, True), AlmeVo.xNullFunctions.dNull(mEndDate, 1, True), AlmeVo.xNullFunctions.iNull(intTAcctId, 1, True), AlmeVo.xNullFunctions.iNull(mCombineTAccts, 1, True))
			DT.SelectFill(selectText, "AllUnitAccounts", targetDataSet, errorMessage)
			If Not IsNothing(errorMessage) AndAlso errorMessage <> String.Empty Then Return False
		Next
		Return True
	End Function
	''' <summary>
	''' result is False whenever the activity option is off. Otherwise it is True if any ART row for
	''' this UnitAccountID and TAcctID is dated from mStartDate to mEndDate inclusive. The function
	''' itself always returns True.
	''' </summary>
	Private Function CheckIfHasActivity(ByRef result As Boolean, ByRef errorMessage As String, row As DataRow) As Boolean
		result = mHasActivity AndAlso mDS.Tables("ART").Select(String.Format("UnitAccountID = {0} AND TAcctID = {1}", AlmeVo.xNullFunctions.iNull(row("UnitAccountID"), 0, True), AlmeVo.xNullFunctions.iNull(row("TAcctID"), 0, True))).Any(Function(p) AlmeVo.xNullFunctions.dNull(p("PostingDate"), 0, True) >= mStartDate And AlmeVo.xNullFunctions.dNull(p("PostingDate"), 0, True) <= mEndDate)
		Return True
	End Function
	Private ReadOnly mIncludeCurrent As Boolean = False
	Private ReadOnly mAllCurrent As Boolean = False
	Private ReadOnly mIncludePrior As Boolean = False
	Private ReadOnly mAllPrior As Boolean = False
	Private ReadOnly mStartDate As Date
	Private ReadOnly mEndDate As Date
	Private ReadOnly mStartAccount As String = ""
	Private ReadOnly mEndAccount As String = ""
	Private ReadOnly mHasActivity As Boolean = False
	Private ReadOnly mCombineTAccts As Boolean = False
	Private ReadOnly mIncludePosting As Boolean = False
	''' <summary>
	''' IDs of the transaction accounts to load and keep.
	''' </summary>
	Private ReadOnly mSelectedTAccts As ArrayList
	''' <summary>
	''' Nothing means the start/end account range is used instead.
	''' </summary>
	Private ReadOnly mARSpecifiedAccounts As ArrayList
	''' <summary>
	''' Created by RunReport; holds the TA, ART and AllUnitAccounts tables.
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' Accounts to print, in the order their tables are written.
	''' </summary>
	Private mARUnitAccounts As List(Of UAObject)

End Class
