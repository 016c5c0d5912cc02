' Builds an accounts-receivable aging report as one HTML document, with one page per cost center.
' RunReport loads the cost centers, per-account open balances and posting-code summaries into mDS.
' It also loads four date-range buckets and folds them into added columns of the "total" table. It
' then has RunHTMLReport write the document head into mHTML, and appends one RunHTMLReportPage
' fragment per cost center. Each page reads mDS and mPostingCodeObjects and adds to the shared sum
' and count fields, which RunReport zeroes before each page. Pages use a column-driven layout when
' a UserReportDefinition was given, and a fixed layout otherwise.
Imports CommonClasses.ExcelSheet
Imports AlmeVo.xNullFunctions
Imports CommonClasses
Imports System.Reflection
Imports LoggingService

Public Class ARAgingReportByCC
	Inherits ReportBase

	''' <summary>
	''' Holds every table the report reads: "CC", "total", "PCtotal", "late90/60/30", "current",
	''' their "PC" summary tables and "PCS". It is created fresh on each RunReport call.
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' RunReport moves this to 23:59:59 of its day, so the whole as-of day falls inside every range
	''' derived from it.
	''' </summary>
	Private mASOfDate As DateTime
	''' <summary>
	''' Passed to the stored procedures together with mIncludeCurrent. The first constructor forces
	''' both flags on; the second copies them from the definition.
	''' </summary>
	Private mIncludePrior As Boolean = True
	Private mIncludeCurrent As Boolean = True
	''' <summary>
	''' Counts shown rows across all pages of a run. RunReport does not zero it between pages,
	''' unlike the sums and counts below.
	''' </summary>
	Private mTotalCount As Integer = 0
	''' <summary>
	''' Per-page running sums of the balance and the four bucket columns over shown rows. RunReport
	''' sets them to zero before each page, and the page's total row prints them.
	''' </summary>
	Private mTotalSum As Decimal = 0
	Private mCurrSum As Decimal = 0
	Private m30Sum1 As Decimal = 0
	Private m60Sum As Decimal = 0
	Private m90Sum As Decimal = 0
	''' <summary>
	''' Per-page counts of shown rows whose bucket value is nonzero. They are zeroed with the sums
	''' before each page.
	''' </summary>
	Private mCurrcount As Decimal = 0
	Private m30count As Decimal = 0
	Private m60count As Decimal = 0
	Private m90count As Decimal = 0
	''' <summary>
	''' PostingCodeTotals for the cost center being rendered. RunReport rebuilds it before every
	''' page, and the page's summary section reads it.
	''' </summary>
	Private mPostingCodeObjects As ArrayList
	''' <summary>
	''' ComboObj entries (ID plus "number-name" text) for cost centers that have rows in "total".
	''' Each entry becomes one page, in list order.
	''' </summary>
	Private mCostCenters As ArrayList
	''' <summary>
	''' When Nothing, pages use the fixed layout and RunHTMLReport writes its own inline stylesheet.
	''' </summary>
	Private mURD As UserReportDefinition
	''' <summary>
	''' Chooses where aging counts appear: a separate counts row when False, or the heading spans
	''' via FillCountSpans when True.
	''' </summary>
	Private ShowCounts As Boolean
	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "ARAgingReportByCC"
		End Get
	End Property
	''' <summary>
	''' Builds the report without a column definition, so the fixed layout is used and both prior
	''' and current owners are included.
	''' </summary>
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, ByVal bShowCounts As Boolean)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ReportObject)
		ClientID = iClientID
		ReportTitle = sReportName
		ClientName = sClientName
		mIncludePrior = True
		mIncludeCurrent = True
		mASOfDate = dAsOfDate
		ShowCounts = bShowCounts
	End Sub
	''' <summary>
	''' Builds the column-driven report. udr is dereferenced at once for its owner flags, so passing
	''' Nothing raises a NullReferenceException here.
	''' </summary>
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, ByVal udr As UserReportDefinition, ByVal bShowCounts As Boolean)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ReportObject)
		ClientID = iClientID
		ReportTitle = sReportName
		ClientName = sClientName
		mASOfDate = dAsOfDate
		mURD = udr
		mIncludePrior = udr.IncludePriorOwners
		mIncludeCurrent = udr.IncludeCurrentOwners
		ShowCounts = bShowCounts
	End Sub
	''' <summary>
	''' Returns the HTML fragment for one cost center. It needs RunReport to have filled mDS, added
	''' the bucket columns to "total" and built mPostingCodeObjects for this cost center. It adds
	''' this page's rows into the shared sum and count fields. On an exception, erMsg receives the
	''' message.
	''' </summary>
	Public Function RunHTMLReportPage(ByVal CCID As Integer, ByVal CCName As String, ByRef erMsg As String) As String
		If Not mURD Is Nothing Then

			Try
				' Runs on the definition before any pass over URDColumns1, so headings, data cells
				' and totals all follow the same column order.
				mURD.SortColumns()
				' begin building the html string
				Dim sReport As New System.Text.StringBuilder
				sReport.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
				sReport.Append("<thead>")
				sReport.Append(vbNewLine)

				' Heading cells span every definition column, so a definition of seven columns
				' gives colspan="7".
				sReport.Append("<tr><td class=""header"" colspan=""" & (mURD.URDColumns1.Count * 1).ToString & """>")
				sReport.Append(ClientName)
				sReport.Append("</td></tr>")
				sReport.Append("<tr><td class=""header"" colspan=""" & (mURD.URDColumns1.Count * 1).ToString & """>")
				sReport.Append(ReportTitle)
				sReport.Append(": " & CCName)
				sReport.Append("</td></tr>")
				sReport.Append("<tr><td class=""header"" colspan=""" & (mURD.URDColumns1.Count * 1).ToString & """>Period Through: ")
				sReport.Append(mASOfDate.ToShortDateString)
				sReport.Append("</td></tr>")
				sReport.Append("<tr><td>&nbsp;</td></tr>")
				' print column headings
				sReport.Append("<tr>")
				' A blank column takes its class from the nearest non-blank column to its left, or
				' Blank if there is none. For columns [Blank, TotalDue, Blank] the classes are
				' Blank, ARAgingTotalDue, ARAgingTotalDue.
				Dim LastCT As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
				For Each CurrentColumn As UserReportDefinition.URDCol In mURD.URDColumns1
					If CurrentColumn.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
						LastCT = CurrentColumn.ColumnType
					Else
						' This changes the shared column definition, so later passes over
						' URDColumns1 see "&nbsp;" as the name of blank columns.
						CurrentColumn.DisplayName = "&nbsp;"
					End If
					Select Case CurrentColumn.ColumnType
						Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
							sReport.Append("<th class=""" & LastCT.ToString & """ align=""" & CurrentColumn.HeaderAlign & """>")
							sReport.Append(CurrentColumn.DisplayName)
							' The empty spans with ids sCur, s30, s60 and s90 are filled with
							' this page's counts when ShowCounts is set.
							sReport.Append("<span id=""sCur""></span></th>")
						Case UserReportDefinition.ColumnTypes.ARAging30day
							sReport.Append("<th class=""" & LastCT.ToString & """ align=""" & CurrentColumn.HeaderAlign & """>")
							sReport.Append(CurrentColumn.DisplayName)
							sReport.Append("<span id=""s30""></span></th>")
						Case UserReportDefinition.ColumnTypes.ARAging60day
							sReport.Append("<th class=""" & LastCT.ToString & """ align=""" & CurrentColumn.HeaderAlign & """>")
							sReport.Append(CurrentColumn.DisplayName)
							sReport.Append("<span id=""s60""></span></th>")
						Case UserReportDefinition.ColumnTypes.ARAging90day
							sReport.Append("<th class=""" & LastCT.ToString & """ align=""" & CurrentColumn.HeaderAlign & """>")
							sReport.Append(CurrentColumn.DisplayName)
							sReport.Append("<span id=""s90""></span></th>")
						Case Else
							sReport.Append("<th class=""" & LastCT.ToString & """ align=""" & CurrentColumn.HeaderAlign & """>")
							sReport.Append(CurrentColumn.DisplayName)
							sReport.Append("</th>")

					End Select
				Next
				sReport.Append("</tr>")
				sReport.Append("</thead>")
				sReport.Append(vbNewLine)

				' Maps the definition's sort column to a column name in "total" for
				' DataTable.Select. Unit-number and street-name-first sorts leave the expression
				' empty and set a flag for a custom comparer instead. Unmapped types also leave it
				' empty, so the rows keep Select's default order.
				Dim sQ As String = ""
				Dim bUnitsort As Boolean = False
				Dim bStreeNamesort As Boolean = False
				Select Case mURD.SortColumn
					Case UserReportDefinition.ColumnTypes.ARAging30day
						sQ = "late30"
					Case UserReportDefinition.ColumnTypes.ARAging60day
						sQ = "late60"
					Case UserReportDefinition.ColumnTypes.ARAging90day
						sQ = "late90"
					Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
						sQ = "LastPaymentDate"
					Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
						sQ = "AccountNumber"
					Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
						sQ = "current"
					Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
						sQ = "displayname"
					Case UserReportDefinition.ColumnTypes.ARAgingLastName1
						sQ = "lastname1"
					Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
						sQ = "firstname1"
					Case UserReportDefinition.ColumnTypes.ARAgingStatus1
						sQ = "processname"
					Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
						sQ = "alternatestatus"
					Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
						sQ = "balance"
					Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
						bUnitsort = True
						sQ = ""
					Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
						sQ = "address1"
					Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
						sQ = "tacctname"
					Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
						sQ = ""
						bStreeNamesort = True
					Case UserReportDefinition.ColumnTypes.GroupCode
						sQ = "GroupCode"
					Case UserReportDefinition.ColumnTypes.GroupName
						sQ = "GroupName"
				End Select
				' A direction is added only for ASC or DESC. Any other order leaves the bare name,
				' which DataTable sorting treats as ascending.
				If sQ <> "" Then
					If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
						sQ &= " ASC"
					ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
						sQ &= " DESC"
					End If
				End If
				' Takes only this cost center's rows, sorted by sQ when it is not empty.
				Dim LateRows() As DataRow = mDS.Tables("total").Select("CostCenterID = " & iNull(CCID, 1), sQ)
				If bUnitsort = True Then
					' The comparers receive True for ascending. They sort the selected array in
					' place after Select has run.
					Array.Sort(LateRows, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
				ElseIf bStreeNamesort = True Then
					Array.Sort(LateRows, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
				End If

				' Counts the rows shown on this page only. The total-due cell of the counts row
				' prints it, while mTotalCount keeps growing across pages.
				Dim iTotalCount As Integer = 0
				For Each r As DataRow In LateRows
					' Rows with zero or negative balance are skipped completely: not shown, not
					' summed, not counted. A row with balance 0 and current 50 adds nothing.
					If decNull(r("balance")) > 0 Then
						iTotalCount += 1
						mTotalCount += 1
						mTotalSum += decNull(r("balance"))
						mCurrSum += decNull(r("current"))
						m30Sum1 += decNull(r("late30"))
						m60Sum += decNull(r("late60"))
						m90Sum += decNull(r("late90"))
						' Each bucket count goes up once per shown row whose bucket is nonzero. A
						' row with late30 = 30 and the other buckets 0 adds 1 to m30count only.
						If decNull(r("current")) <> 0 Then
							mCurrcount += 1
						End If
						If decNull(r("late30")) <> 0 Then
							m30count += 1
						End If
						If decNull(r("late60")) <> 0 Then
							m60count += 1
						End If
						If decNull(r("late90")) <> 0 Then
							m90count += 1
						End If
						sReport.Append("<tr>")
						LastCT = UserReportDefinition.ColumnTypes.Blank
						' LastCT is reset for every row, so blank-column inheritance starts over
						' at the row's first cell.
						For Each CurrentColumn As UserReportDefinition.URDCol In mURD.URDColumns1
							If CurrentColumn.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								LastCT = CurrentColumn.ColumnType
							End If
							sReport.Append("<td class=""" & LastCT.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
							sReport.Append(CurrentColumn.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
							sReport.Append("</td>")
						Next
						sReport.Append("</tr>")
					End If
				Next
				sReport.Append("<tr><td>&nbsp;</td></tr>")
				' total row
				sReport.Append("<tr>")
				' Total row: the four bucket columns and total due print this page's sums. Blank
				' columns get a non-breaking space, and every other column an empty cell.
				LastCT = UserReportDefinition.ColumnTypes.Blank
				For Each CurrentColumn As UserReportDefinition.URDCol In mURD.URDColumns1
					If CurrentColumn.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then LastCT = CurrentColumn.ColumnType
					Select Case CurrentColumn.ColumnType
						Case UserReportDefinition.ColumnTypes.ARAging30day
							sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
							sReport.Append(FormatCurrency(m30Sum1, 2))
							sReport.Append("</td>")
						Case UserReportDefinition.ColumnTypes.ARAging60day
							sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
							sReport.Append(FormatCurrency(m60Sum, 2))
							sReport.Append("</td>")
						Case UserReportDefinition.ColumnTypes.ARAging90day
							sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
							sReport.Append(FormatCurrency(m90Sum, 2))
							sReport.Append("</td>")
						Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
							sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
							sReport.Append(FormatCurrency(mCurrSum, 2))
							sReport.Append("</td>")

						Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
							sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
							sReport.Append(FormatCurrency(mTotalSum, 2))
							sReport.Append("</td>")
						Case UserReportDefinition.ColumnTypes.Blank
							sReport.Append("<td class=""total" & LastCT.ToString & """ align=""" & CurrentColumn.TextAlign & """>&nbsp;</td>")
						Case Else
							sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """></td>")
					End Select
				Next
				sReport.Append("</tr>")
				' The counts row is written only when ShowCounts is False. When it is True,
				' the counts go into this page's heading spans instead.
				If Not ShowCounts Then
					' total counts row
					sReport.Append("<tr>")
					LastCT = UserReportDefinition.ColumnTypes.Blank
					For Each CurrentColumn As UserReportDefinition.URDCol In mURD.URDColumns1
						If CurrentColumn.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then LastCT = CurrentColumn.ColumnType
						Select Case CurrentColumn.ColumnType
							Case UserReportDefinition.ColumnTypes.ARAging30day
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(m30count)
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAging60day
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(m60count)
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAging90day
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(m90count)
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(mCurrcount)
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
								' The total-due column of the counts row shows this page's count
								' of shown rows, not mTotalCount.
								sReport.Append(iTotalCount)
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.Blank
								sReport.Append("<td class=""total" & LastCT.ToString & """ align=""" & CurrentColumn.TextAlign & """>&nbsp;</td>")
							Case Else
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """></td>")
						End Select
					Next
					sReport.Append("</tr>")
				Else
					FillCountSpans(sReport, mCurrcount, m30count, m60count, m90count)
				End If
				sReport.Append("<tr><td>&nbsp;</td></tr>")
				If mURD.ShowPostingCodeSummary Then
					' Slots hold grand totals across posting codes: 0 = 30 days, 1 = 60, 2 = 90, 3
					' = current, 4 = total due.
					Dim PCTotal As New ArrayList
					For i As Integer = 0 To 4
						PCTotal.Add(0)
					Next
					For Each pct As PostingCodeTotals In mPostingCodeObjects
						' A Decimal TotalSum converts to True when nonzero, so posting codes with
						' a zero total get no summary row.
						If pct.TotalSum Then
							sReport.Append("<tr>")
							If mURD.ShowPostingCodeSummary Then
								For Each CurrentColumn As UserReportDefinition.URDCol In mURD.URDColumns1
									Select Case CurrentColumn.ColumnType
										Case UserReportDefinition.ColumnTypes.ARAging30day
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
											sReport.Append(FormatCurrency(pct.Total30, 2))
											sReport.Append("</td>")
											' A slot only grows while a matching column exists in
											' the definition, which is also the only case where
											' its grand-total cell is written.
											PCTotal(0) += pct.Total30
										Case UserReportDefinition.ColumnTypes.ARAging60day
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
											sReport.Append(FormatCurrency(pct.Total60, 2))
											sReport.Append("</td>")
											PCTotal(1) += pct.Total60
										Case UserReportDefinition.ColumnTypes.ARAging90day
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
											sReport.Append(FormatCurrency(pct.Total90, 2))
											sReport.Append("</td>")
											PCTotal(2) += pct.Total90
										Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
											sReport.Append(FormatCurrency(pct.TotalCurrent, 2))
											sReport.Append("</td>")
											PCTotal(3) += pct.TotalCurrent
										Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
											sReport.Append(FormatCurrency(pct.TotalSum, 2))
											sReport.Append("</td>")
											PCTotal(4) += pct.TotalSum
										Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
											sReport.Append(pct.PostingCode)
											sReport.Append("</td>")
										Case Else
											sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """></td>")
									End Select
								Next
							End If
							sReport.Append("</tr>")
						End If
					Next
					' post totals
					sReport.Append("<tr>")
					' Grand-total row for the posting-code summary. The transaction-account column
					' stays empty, and every other column not listed gets an empty cell.
					For Each CurrentColumn As UserReportDefinition.URDCol In mURD.URDColumns1
						Select Case CurrentColumn.ColumnType
							Case UserReportDefinition.ColumnTypes.ARAging30day
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(FormatCurrency(PCTotal(0), 2))
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAging60day
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(FormatCurrency(PCTotal(1), 2))
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAging90day
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(FormatCurrency(PCTotal(2), 2))
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(FormatCurrency(PCTotal(3), 2))
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
								sReport.Append("<td class=""total" & CurrentColumn.ColumnType.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append(FormatCurrency(PCTotal(4), 2))
								sReport.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
								sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """ align=""" & CurrentColumn.TextAlign & """>")
								sReport.Append("")
								sReport.Append("</td>")
							Case Else
								sReport.Append("<td class=""" & CurrentColumn.ColumnType.ToString & """></td>")
						End Select
					Next
					sReport.Append("</tr>")

				End If
				sReport.Append("</td></tr></table>")
				Return sReport.ToString
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
		Else
			' Fixed layout used when there is no definition: unit, account number, account, total
			' due, then the four buckets. Rows are ordered by balance, largest first.
			Try
				Dim sReport As New System.Text.StringBuilder("")
				sReport.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
				sReport.Append("<thead>")
				sReport.Append(vbNewLine)

				sReport.Append("<tr><td class=""header"" colspan=""9"">")
				sReport.Append(ClientName)
				sReport.Append("</td></tr>")
				sReport.Append("<tr><td class=""header"" colspan=""9"">")
				sReport.Append(ReportTitle)
				sReport.Append(": " & CCName)
				sReport.Append("</td></tr>")
				sReport.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
				sReport.Append(mASOfDate.ToShortDateString)
				sReport.Append("</td></tr>")
				sReport.Append("<tr><td>&nbsp;</td></tr>")
				sReport.Append("<tr>")
				sReport.Append("<th align=""left"">Unit</th>")
				sReport.Append("<th align=""left"">Account Number</th>")
				sReport.Append("<th align=""left"">Account</th>")
				sReport.Append("<th align=""right"">Total Due</th>")
				sReport.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
				sReport.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
				sReport.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
				sReport.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
				sReport.Append("</tr>")
				sReport.Append("</thead>")
				sReport.Append(vbNewLine)

				Dim iTotalCount As Integer = 0
				' Uses the same cost-center filter and the same positive-balance rule as the
				' column-driven branch.
				For Each r As DataRow In mDS.Tables("total").Select("CostCenterID = " & iNull(CCID, 1), "Balance DESC")
					If decNull(r("balance")) > 0 Then
						mTotalCount += 1
						iTotalCount += 1
						mTotalSum += decNull(r("balance"))
						mCurrSum += decNull(r("current"))
						m30Sum1 += decNull(r("late30"))
						m60Sum += decNull(r("late60"))
						m90Sum += decNull(r("late90"))
						If decNull(r("current")) <> 0 Then
							mCurrcount += 1
						End If
						If decNull(r("late30")) <> 0 Then
							m30count += 1
						End If
						If decNull(r("late60")) <> 0 Then
							m60count += 1
						End If
						If decNull(r("late90")) <> 0 Then
							m90count += 1
						End If
						sReport.Append("<tr>")
						Dim sUnit As String = ""
						' Shows UnitNumber, or LotNumber when the unit number is empty. A value of
						' "0" is shown blank, so an empty unit with lot "0" gives an empty cell.
						If sNull(r("UnitNumber")) = "" Then
							sUnit = sNull(r("LotNumber"))
						Else
							sUnit = sNull(r("UnitNumber"))
						End If
						If sUnit = "0" Then sUnit = ""
						sReport.Append("<td>")
						sReport.Append(sUnit)
						sReport.Append("</td>")

						Dim AcctNum As String = ""
						AcctNum = sNull(r("AccountNumber"))
						' Checking that the column exists first avoids the DataRow indexer
						' throwing when the procedure returns no PriorOwner column. Prior-owner
						' accounts get a " * " prefix.
						If r.Table.Columns.Contains("PriorOwner") AndAlso bNull(r("PriorOwner")) = True Then

							AcctNum = " * " + sNull(r("AccountNumber"))
						End If
						sReport.Append("<td>")
						sReport.Append(AcctNum)
						sReport.Append("</td>")

						sReport.Append("<td align=""left"">")
						sReport.Append(sNull(r("TAcctName")))
						sReport.Append("</td>")

						sReport.Append("<td align=""right"">")
						' Only positive amounts are printed; a zero or negative bucket gives an
						' empty cell.
						sReport.Append(IIf(decNull(r("balance")) > 0, FormatCurrency(decNull(r("balance")), 2), ""))
						sReport.Append("</td>")

						sReport.Append("<td align=""right"">")
						sReport.Append(IIf(decNull(r("current")) > 0, FormatCurrency(decNull(r("current")), 2), ""))
						sReport.Append("</td>")

						sReport.Append("<td align=""right"">")
						sReport.Append(IIf(decNull(r("late30")) > 0, FormatCurrency(decNull(r("late30")), 2), ""))
						sReport.Append("</td>")

						sReport.Append("<td align=""right"">")
						sReport.Append(IIf(decNull(r("late60")) > 0, FormatCurrency(decNull(r("late60")), 2), ""))
						sReport.Append("</td>")

						sReport.Append("<td align=""right"">")
						sReport.Append(IIf(decNull(r("late90")) > 0, FormatCurrency(decNull(r("late90")), 2), ""))
						sReport.Append("</td>")
						sReport.Append("</tr>")
					End If
				Next
				sReport.Append("<tr><td>&nbsp;</td></tr>")
				sReport.Append("<tr>")
				' The label spans the three text columns so the sums line up under total due and
				' the four buckets.
				sReport.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
				sReport.Append("<td class=""total"" align=""right"">")
				sReport.Append(FormatCurrency(mTotalSum, 2))
				sReport.Append("</td>")
				sReport.Append("<td class=""total"" align=""right"">")
				sReport.Append(FormatCurrency(mCurrSum, 2))
				sReport.Append("</td>")
				sReport.Append("<td class=""total"" align=""right"">")
				sReport.Append(FormatCurrency(m30Sum1, 2))
				sReport.Append("</td>")
				sReport.Append("<td class=""total"" align=""right"">")
				sReport.Append(FormatCurrency(m60Sum, 2))
				sReport.Append("</td>")
				sReport.Append("<td class=""total"" align=""right"">")
				sReport.Append(FormatCurrency(m90Sum, 2))
				sReport.Append("</td>")
				sReport.Append("</tr>")
				If Not ShowCounts Then
					sReport.Append("<tr>")
					sReport.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
					sReport.Append("<td class=""total"" align=""right"">")
					sReport.Append(iTotalCount.ToString)
					sReport.Append("</td>")
					sReport.Append("<td class=""total"" align=""right"">")
					sReport.Append(mCurrcount.ToString)
					sReport.Append("</td>")
					sReport.Append("<td class=""total"" align=""right"">")
					sReport.Append(m30count.ToString)
					sReport.Append("</td>")
					sReport.Append("<td class=""total"" align=""right"">")
					sReport.Append(m60count.ToString)
					sReport.Append("</td>")
					sReport.Append("<td class=""total"" align=""right"">")
					sReport.Append(m90count.ToString)
					sReport.Append("</td>")
					sReport.Append("</tr>")

				Else
					FillCountSpans(sReport, mCurrcount, m30count, m60count, m90count)
				End If
				sReport.Append("<tr><td>&nbsp;</td></tr>")
				' Seeded with Decimal zeros so the additions below stay Decimal.
				Dim PCTotal As New ArrayList
				For i As Integer = 0 To 4
					PCTotal.Add(0D)
				Next
				For Each pct As PostingCodeTotals In mPostingCodeObjects
					' Every posting code with a nonzero total is added to the grand totals here,
					' since this layout always shows all five amount columns.
					If pct.TotalSum Then
						sReport.Append("<tr>")
						PCTotal(0) += pct.Total30
						PCTotal(1) += pct.Total60
						PCTotal(2) += pct.Total90
						PCTotal(3) += pct.TotalCurrent
						PCTotal(4) += pct.TotalSum

						sReport.Append("<td colspan=""3"" align=""right""><b>")
						sReport.Append(pct.PostingCode)
						sReport.Append(":</b></td>")

						sReport.Append("<td align=""right"">")
						sReport.Append(FormatCurrency(pct.TotalSum, 2))
						sReport.Append("</td>")
						sReport.Append("<td align=""right"">")
						sReport.Append(FormatCurrency(pct.TotalCurrent, 2))
						sReport.Append("</td>")
						sReport.Append("<td align=""right"">")
						sReport.Append(FormatCurrency(pct.Total30, 2))
						sReport.Append("</td>")
						sReport.Append("<td align=""right"">")
						sReport.Append(FormatCurrency(pct.Total60, 2))
						sReport.Append("</td>")
						sReport.Append("<td align=""right"">")
						sReport.Append(FormatCurrency(pct.Total90, 2))
						sReport.Append("</td>")
						sReport.Append("</tr>")
					End If
				Next
				' Grand totals in header order: total due, current, 30, 60, 90, which is slots 4,
				' 3, 0, 1, 2.
				sReport.Append("<tr>")
				sReport.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
				sReport.Append("<td align=""right"">")
				sReport.Append(FormatCurrency(PCTotal(4), 2))
				sReport.Append("</td>")
				sReport.Append("<td align=""right"">")
				sReport.Append(FormatCurrency(PCTotal(3), 2))
				sReport.Append("</td>")
				sReport.Append("<td align=""right"">")
				sReport.Append(FormatCurrency(PCTotal(0), 2))
				sReport.Append("</td>")
				sReport.Append("<td align=""right"">")
				sReport.Append(FormatCurrency(PCTotal(1), 2))
				sReport.Append("</td>")
				sReport.Append("<td align=""right"">")
				sReport.Append(FormatCurrency(PCTotal(2), 2))
				sReport.Append("</td>")

				sReport.Append("</tr>")

				sReport.Append("</td></tr></table>")
				Return sReport.ToString
			Catch ex As Exception
				erMsg = ex.Message
				Return ""
			End Try
		End If
	End Function
	''' <summary>
	''' Writes the document head into mHTML: a title, a print script that hides the lPrint and
	''' lClose elements while window.print runs, a stylesheet, and the opening tag of the outer
	''' table. Pages and the closing tags are appended later by RunReport. Build errors return False
	''' with erMsg set. Anything else is logged through MethodTimeLogger and rethrown, and the
	''' elapsed time is always logged.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try
			If Not mURD Is Nothing Then
				Try
					mURD.SortColumns()
					' begin building the html string
					Dim sReport As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					sReport.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sReport.Append("<head><title>")
					sReport.Append(ReportTitle)
					sReport.Append("</title>")
					sReport.Append("<script language=""javascript"" type=""text/javascript""> ")
					sReport.Append("function fPrint()")
					sReport.Append("{")
					sReport.Append(" document.all.lPrint.style.visibility = ""hidden"";")
					sReport.Append(" document.all.lClose.style.visibility = ""hidden"";")
					sReport.Append(" window.print();")
					sReport.Append(" document.all.lPrint.style.visibility = ""visible"";")
					sReport.Append(" document.all.lClose.style.visibility = ""visible"";")
					sReport.Append("}")
					sReport.Append("</script> </head><body>")
					' With a definition, the styles come from BuildStyleSection in the base class,
					' so the column-type class names used on cells can be styled.
					sReport.Append(BuildStyleSection(mURD, True, 0))
					sReport.Append("<table width = ""100%"" border = ""0"">")
					sReport.Append(vbNewLine)
					mHTML = sReport.ToString
				Catch ex As Exception
					erMsg = ex.Message
					Return False
				End Try
				Return True
			Else
				Try
					' begin building the html string
					Dim sReport As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					sReport.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sReport.Append("<head><title>")
					sReport.Append(ReportTitle)
					sReport.Append("</title>")
					sReport.Append("<script language=""javascript"" type=""text/javascript""> ")
					sReport.Append("function fPrint()")
					sReport.Append("{")
					sReport.Append(" document.all.lPrint.style.visibility = ""hidden"";")
					sReport.Append(" document.all.lClose.style.visibility = ""hidden"";")
					sReport.Append(" window.print();")
					sReport.Append(" document.all.lPrint.style.visibility = ""visible"";")
					sReport.Append(" document.all.lClose.style.visibility = ""visible"";")
					sReport.Append("}")
					sReport.Append("</script> </head><body>")
					' Inline stylesheet for the fixed layout. Cells marked class "total" get a top
					' border, and headings are bold and centered.
					sReport.Append("<style type=""text/css"">")
					sReport.Append("table.bodyStyle {")
					sReport.Append(vbNewLine)
					sReport.Append("background-color: white;")
					sReport.Append(vbNewLine)
					sReport.Append("cellpadding:0;cellspacing:0;")
					sReport.Append("}")
					sReport.Append(vbNewLine)
					sReport.Append("table.bodyStyle th {")
					sReport.Append(vbNewLine)
					sReport.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
					sReport.Append("cellpadding:0;cellspacing:0;")
					sReport.Append("border-style:groove;")
					sReport.Append(vbNewLine)
					sReport.Append("border-bottom-width:2px;")
					sReport.Append(vbNewLine)
					sReport.Append("border-top-width:0px;")
					sReport.Append(vbNewLine)
					sReport.Append("border-right-width:0px;")
					sReport.Append(vbNewLine)
					sReport.Append("border-left-width:0px;}")
					sReport.Append(vbNewLine)
					sReport.Append("table.bodyStyle td.header {")
					sReport.Append(vbNewLine)
					sReport.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					sReport.Append("}")
					sReport.Append(vbNewLine)
					sReport.Append("table.bodyStyle td {")
					sReport.Append(vbNewLine)
					sReport.Append("font-family:Arial;font-size:8pt;")
					sReport.Append("mso-number-format:\@;")
					sReport.Append(vbNewLine)
					sReport.Append("}")
					sReport.Append("table.bodyStyle td.total {")
					sReport.Append(vbNewLine)
					sReport.Append("font-family:Arial;font-size:8pt;")
					sReport.Append("cellpadding:0;")
					sReport.Append("border-style:groove;")
					sReport.Append(vbNewLine)
					sReport.Append("border-bottom-width:0px;")
					sReport.Append(vbNewLine)
					sReport.Append("border-top-width:1px;")
					sReport.Append(vbNewLine)
					sReport.Append("border-right-width:0px;")
					sReport.Append(vbNewLine)
					sReport.Append("border-left-width:0px;}")
					sReport.Append(vbNewLine)
					' Repeats each page's thead on every printed sheet. p.break forces a new sheet
					' before each separator paragraph that RunReport puts between cost centers.
					sReport.Append("@media print {")
					sReport.Append("thead {display: table-header-group;}")
					sReport.Append("}")
					sReport.Append(vbNewLine)
					sReport.Append("p.break { page-break-before: always; }")
					sReport.Append(vbNewLine)
					sReport.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
					sReport.Append("</style>")
					sReport.Append(vbNewLine)
					sReport.Append("<table width = ""100%"" border = ""0"">")
					sReport.Append(vbNewLine)
					mHTML = sReport.ToString
				Catch ex As Exception
					erMsg = ex.Message
					Return False
				End Try
				Return True
			End If
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
	''' <summary>
	''' Runs the whole report. It loads data, computes the aging buckets, writes the head, renders
	''' one page per cost center and appends everything to mHTML. A failed load or page returns
	''' False with erMsg. Unexpected exceptions are logged and rethrown, and the timing is logged in
	''' the Finally block.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew
		Try
			Try
				Dim sQ As String = ""
				Dim bHasLPD As Boolean = False
				If Not mURD Is Nothing Then
					' bHasLPD becomes True if any column shows last payment amount or date. It is
					' sent as the last argument of the balances procedure.
					For Each urc As UserReportDefinition.URDCol In mURD.URDColumns1
						If urc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or urc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
							bHasLPD = True
							Exit For
						End If
					Next
				End If
				' Truncates to the day and moves to its last second, so every range below is
				' measured from the end of the as-of day.
				mASOfDate = New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
				mDS = New DataSet
				sQ = "EXEC LoadCostCenters " & iNull(ClientID, 1)
				If Not DT.SelectFill(sQ, "CC", mDS, erMsg) Then
					Return False
				Else
					mCostCenters = New ArrayList
					For Each CC As DataRow In mDS.Tables("CC").Rows
						' The display text joins number and name with a hyphen. This text becomes
						' the CCName shown in the page heading.
						Dim oc As New SharedObjects.ComboObj(iNull(CC("CostCenterID"), 0), sNull(CC("CostCenterNumber")) + "-" + sNull(CC("CostCenterName")))
						mCostCenters.Add(oc)
					Next
					' Adds an ID 0 entry after the loaded cost centers, so rows with CostCenterID
					' 0 also get a page when there are any.
					mCostCenters.Add(New SharedObjects.ComboObj(0, "NONE"))
					' Loads one row per account and transaction account with its open balance into
					' "total". Pages and the bucket merge below both read this table.
					sQ = "EXEC  [GetLateClientOpenBalancesByTAcctCC] " & iNull(ClientID, 0) & "," & bNull(mIncludePrior, 1) & "," & bNull(mIncludeCurrent, 1) & ", " & dNull(New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & ", " & bNull(bHasLPD, 1)
					If Not DT.SelectFill(sQ, "total", mDS, erMsg) Then
						Return False
					End If
					sQ = "EXEC [GetLateClientOpenBalancesPCSummaryCC] " & iNull(ClientID, 0) & "," & bNull(mIncludePrior, 1) & "," & bNull(mIncludeCurrent, 1) & "," & dNull(New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1)
					If Not DT.SelectFill(sQ, "PCtotal", mDS, erMsg) Then
						Return False
					End If

					' Keeps only cost centers that have rows in "total", so no empty page is
					' rendered. The "NONE" entry is dropped when no row has CostCenterID 0.
					Dim ncc As New ArrayList
					For Each c As SharedObjects.ComboObj In mCostCenters
						If mDS.Tables("total").Select("CostCenterID = " & iNull(c.ID, 1)).Length > 0 Then
							ncc.Add(c)
						End If
					Next
					mCostCenters = ncc

					' Buckets are contiguous whole-day ranges before as-of day D. late90 runs from
					' a fixed early start to D-90 23:59:59, late60 from D-89 00:00 to D-60, late30
					' from D-59 to D-30, and current from D-29 to D. Each day falls in exactly one
					' bucket.
					Dim CurrentOpenStart As New DateTime(1800, 1, 1)
					Dim CurrentOpenEnd As DateTime = mASOfDate.AddDays(-90)
					CurrentOpenEnd = New DateTime(CurrentOpenEnd.Year, CurrentOpenEnd.Month, CurrentOpenEnd.Day, 23, 59, 59)
					sQ = "EXEC [GetLateClientOpenBalancesByRangeTAcctCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1)
					If Not DT.SelectFill(sQ, "late90", mDS, erMsg) Then
						Return False
					End If
					' Each bucket gets a matching posting-code summary over the same range. These
					' summaries take the owner flags, unlike the per-account range call.
					sQ = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(mIncludeCurrent, 1)
					If Not DT.SelectFill(sQ, "PClate90", mDS, erMsg) Then
						Return False
					End If
					CurrentOpenStart = mASOfDate.AddDays(-89)
					CurrentOpenStart = New DateTime(CurrentOpenStart.Year, CurrentOpenStart.Month, CurrentOpenStart.Day, 0, 0, 0)
					CurrentOpenEnd = mASOfDate.AddDays(-60)
					CurrentOpenEnd = New DateTime(CurrentOpenEnd.Year, CurrentOpenEnd.Month, CurrentOpenEnd.Day, 23, 59, 59)
					sQ = "EXEC  [GetLateClientOpenBalancesByRangeTAcctCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1)
					If Not DT.SelectFill(sQ, "late60", mDS, erMsg) Then
						Return False
					End If
					sQ = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(mIncludeCurrent, 1)
					If Not DT.SelectFill(sQ, "PClate60", mDS, erMsg) Then
						Return False
					End If
					CurrentOpenStart = mASOfDate.AddDays(-59)
					CurrentOpenStart = New DateTime(CurrentOpenStart.Year, CurrentOpenStart.Month, CurrentOpenStart.Day, 0, 0, 0)
					CurrentOpenEnd = mASOfDate.AddDays(-30)
					CurrentOpenEnd = New DateTime(CurrentOpenEnd.Year, CurrentOpenEnd.Month, CurrentOpenEnd.Day, 23, 59, 59)
					sQ = "EXEC  [GetLateClientOpenBalancesByRangeTAcctCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1)
					If Not DT.SelectFill(sQ, "late30", mDS, erMsg) Then
						Return False
					End If
					sQ = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(mIncludeCurrent, 1)
					If Not DT.SelectFill(sQ, "PClate30", mDS, erMsg) Then
						Return False
					End If
					CurrentOpenStart = mASOfDate.AddDays(-29)
					CurrentOpenStart = New DateTime(CurrentOpenStart.Year, CurrentOpenStart.Month, CurrentOpenStart.Day, 0, 0, 0)
					CurrentOpenEnd = mASOfDate
					CurrentOpenEnd = New DateTime(CurrentOpenEnd.Year, CurrentOpenEnd.Month, CurrentOpenEnd.Day, 23, 59, 59)
					sQ = "EXEC  [GetLateClientOpenBalancesByRangeTAcctCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1)
					If Not DT.SelectFill(sQ, "current", mDS, erMsg) Then
						Return False
					End If
					sQ = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCC] " & iNull(ClientID, 0) & "," & dNull(CurrentOpenStart, 1) & "," & dNull(CurrentOpenEnd, 1) & "," & dNull(mASOfDate, 1) & "," & bNull(mIncludePrior, 1) & "," & bNull(mIncludeCurrent, 1)
					If Not DT.SelectFill(sQ, "PCcurrent", mDS, erMsg) Then
						Return False
					End If
					' One PostingCodeTotals is created per row of this table for every cost
					' center, including codes that end with zero totals.
					sQ = "EXEC [LoadReportingPostingCodes] " & iNull(ClientID, 1)
					If Not DT.SelectFill(sQ, "PCS", mDS, erMsg) Then
						Return False
					End If
					' The bucket columns start as DBNull for every row. They must exist before the
					' merge loop below writes them and before any page reads them.
					mDS.Tables("total").Columns.Add("current", GetType(Decimal))
					mDS.Tables("total").Columns.Add("late30", GetType(Decimal))
					mDS.Tables("total").Columns.Add("late60", GetType(Decimal))
					mDS.Tables("total").Columns.Add("late90", GetType(Decimal))
					Dim sAll As New System.Text.StringBuilder("")
					' The head must be in mHTML before the pages are appended at the end, so it is
					' written ahead of the loop.
					If Not RunHTMLReport(erMsg) Then
						Return False
					End If
					For Each cc As SharedObjects.ComboObj In mCostCenters
						For Each r As DataRow In mDS.Tables("total").Select("CostCenterID = " & iNull(cc.ID, 1))
							' Adds the positive balances of matching bucket rows, matched on
							' account, transaction account and cost center, into the total row.
							' Non-positive rows are ignored, so bucket rows of 40 and -10 give
							' late90 = 40. A row with no positive match keeps DBNull.
							For Each c As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & iNull(r("TAcctID"), 0) & " AND CostCenterID = " & iNull(cc.ID, 1))
								If decNull(c("Balance")) > 0 Then
									' DBNull must be replaced with 0 first, because adding a value
									' to DBNull throws.
									If r("late90") Is System.DBNull.Value Then
										r("late90") = 0
									End If
									r("late90") += c("Balance")
								End If

							Next
							For Each c As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & iNull(r("TAcctID"), 0) & " AND CostCenterID = " & iNull(cc.ID, 1))
								If decNull(c("Balance")) > 0 Then
									If r("late60") Is System.DBNull.Value Then
										r("late60") = 0
									End If
									r("late60") += c("Balance")
								End If
							Next
							For Each c As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & iNull(r("TAcctID"), 0) & " AND CostCenterID = " & iNull(cc.ID, 1))
								If decNull(c("Balance")) > 0 Then
									If r("late30") Is System.DBNull.Value Then
										r("late30") = 0
									End If
									r("late30") += c("Balance")
								End If
							Next

							Dim AllCurrRows() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & iNull(r("UnitAccountID"), 1) & " AND TAcctID = " & iNull(r("TAcctID"), 0) & " AND CostCenterID = " & iNull(cc.ID, 1))
							For Each c As DataRow In AllCurrRows
								If decNull(c("Balance")) > 0 Then
									If r("current") Is System.DBNull.Value Then
										r("current") = 0
									End If
									r("current") += c("Balance")
								End If

							Next


						Next
						' Rebuilt for each cost center, so the page rendered next only sees totals
						' filtered to this cost center.
						mPostingCodeObjects = New ArrayList
						' The five "Used" columns are added together, so checking one table is
						' enough to add them only on the first cost center.
						If Not mDS.Tables("PCcurrent").Columns.Contains("Used") Then
							mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
							mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
							mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
							mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
							mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
						End If
						For Each pcsr As DataRow In mDS.Tables("PCS").Rows
							Dim p As New PostingCodeTotals
							p.PostingCode = sNull(pcsr("PostingCode"))
							p.PostingCodeID = iNull(pcsr("PostingCodeID"), 0)
							mPostingCodeObjects.Add(p)
							' Unlike the bucket merge, these sums include every balance, negative
							' ones too. Each row folded in is marked "X" in Used.
							For Each r As DataRow In mDS.Tables("PCtotal").Select("PostingCodeID = " & iNull(p.PostingCodeID, 1) & " AND CostCenterID = " & iNull(cc.ID, 1))
								p.TotalSum += decNull(r("Balance"))
								r("Used") = "X"
							Next
							For Each r As DataRow In mDS.Tables("PCLate90").Select("PostingCodeID = " & iNull(p.PostingCodeID, 1) & " AND CostCenterID = " & iNull(cc.ID, 1))
								p.Total90 += decNull(r("Balance"))
								r("Used") = "X"
							Next
							For Each r As DataRow In mDS.Tables("PCLate60").Select("PostingCodeID = " & iNull(p.PostingCodeID, 1) & " AND CostCenterID = " & iNull(cc.ID, 1))
								p.Total60 += decNull(r("Balance"))
								r("Used") = "X"
							Next
							For Each r As DataRow In mDS.Tables("PCLate30").Select("PostingCodeID = " & iNull(p.PostingCodeID, 1) & " AND CostCenterID = " & iNull(cc.ID, 1))
								p.Total30 += decNull(r("Balance"))
								r("Used") = "X"
							Next
							For Each r As DataRow In mDS.Tables("PCcurrent").Select("PostingCodeID = " & iNull(p.PostingCodeID, 1) & " AND CostCenterID = " & iNull(cc.ID, 1))
								p.TotalCurrent += decNull(r("Balance"))
								r("Used") = "X"
							Next
						Next
						' Zeroed here because RunHTMLReportPage only adds to these fields. Without
						' the reset, each page's totals would include earlier pages.
						mCurrSum = 0
						mTotalSum = 0
						m30Sum1 = 0
						m60Sum = 0
						m90Sum = 0
						m30count = 0
						m60count = 0
						m90count = 0
						mCurrcount = 0
						' Any error text after the page counts as failure, so erMsg must be empty
						' when this loop starts.
						sAll.Append(RunHTMLReportPage(cc.ID, cc.Text, erMsg))
						If erMsg <> "" Then
							Return False
						End If
						' A break paragraph goes between pages but not after the last one. IndexOf
						' finds the entry by reference.
						If mCostCenters.IndexOf(cc) < mCostCenters.Count - 1 Then
							sAll.Append("<p class=""break"">&nbsp;</p>")
						End If
					Next
					' Closes the outer table opened by RunHTMLReport, and the document itself.
					sAll.Append("</table>")
					sAll.Append(vbNewLine)
					sAll.Append("</body></html>")
					mHTML &= sAll.ToString
				End If
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
	''' <summary>
	''' Returns the row's Address1 text. Each non-empty append is separated from earlier text by one
	''' space, and an empty Address1 returns an empty string.
	''' </summary>
	Private Function GetAddress(ByVal dr As DataRow) As String
		GetAddress = ""
		If sNull(dr("Address1")) <> "" Then
			GetAddress &= sNull(dr("Address1"))
		End If
		If sNull(dr("Address1")) <> "" Then
			GetAddress &= IIf(GetAddress = "", "", " ") & sNull(dr("Address1"))
		End If
	End Function
End Class
