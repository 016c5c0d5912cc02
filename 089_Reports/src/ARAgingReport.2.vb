' Renders the aging report as one XHTML page into mHTML along one of three paths: it delegates to
' mARCC when mByCostCenter is set, it builds a layout driven by mURD's column list when mURD
' exists, and otherwise it builds a fixed layout. Both built-in paths read table "total" from mDS
' and keep only rows whose balance is above zero. They add each kept row into the member sums and
' counters, then write a totals row, an optional counts row and posting-code rows from
' mPostingCodeObjects. The member sums and counters are only added to here, so they carry whatever
' values they held on entry. The whole body is wrapped in timing and fault logging.
Option Strict Off
Option Explicit On 

Imports CommonClasses
Imports Caliber.BankingIntegration
Imports AlmeVo


Imports Delinquency

Partial Public Class ARAgingReport
	Inherits CommonClasses.ReportBase
	''' <summary>
	''' Returns True once mHTML holds the page. If building fails inside either built-in path, it
	''' sets erMsg to the exception message, returns False and leaves mHTML unchanged. Exceptions
	''' raised outside those inner Try blocks, such as from the mARCC call, are logged and rethrown.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		' Pairs with the Log call in the Finally block, which records the elapsed milliseconds
		' from this stopwatch under the same category on every exit.
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
		Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try

			' In the cost-center path, both the return value and the HTML come from mARCC. Exit
			' Try skips both built-in layouts but still runs the Finally block, and the function
			' returns the value assigned through its own name.
			If mByCostCenter Then
				RunHTMLReport = mARCC.RunHTMLReport(erMsg)
				mHTML = mARCC.ReportHTML
				Exit Try
			End If

			' When mURD is set, every loop below walks mURD.URDColumns1 and skips columns whose
			' Include is False. This branch always returns, so the fixed layout further down never
			' runs when mURD exists.
			If mURD Is Nothing = False Then
				Try
					mURD.SortColumns()

					Dim sb As New System.Text.StringBuilder


					' The embedded fPrint script hides the elements with ids lPrint and lClose
					' only while window.print runs, then makes them visible again.
					sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sb.Append("<head><title>")
					sb.Append(ReportTitle)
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
					sb.Append("</script>")
					sb.Append("</head><body>")

					' In this path the CSS comes from BuildStyleSection, while the fixed layout
					' below writes its own style block inline.
					sb.Append(BuildStyleSection(mURD, True, 0))

					sb.Append("<table width = ""100%"" border = ""0"">")
					sb.Append(vbCrLf)


					sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
					sb.Append("<thead>")
					' Each title row spans mURD.VisibleColumnCount columns so it stretches across
					' the whole grid; multiplying by 1 leaves the value unchanged.
					sb.Append("<tr><td class=""header"" colspan=""" & mURD.VisibleColumnCount * 1)
					sb.Append(""">")
					' The client name is HTML-encoded. ReportTitle and each DisplayName are
					' appended as they are.
					sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
					sb.Append("</td></tr>")

					sb.Append("<tr><td class=""header"" colspan=""" & mURD.VisibleColumnCount * 1)
					sb.Append(""">")
					sb.Append(ReportTitle)
					sb.Append("</td></tr>")

					sb.Append("<tr><td class=""header"" colspan=""" & mURD.VisibleColumnCount * 1)
					sb.Append(""">")
					sb.Append("Period Through: ")
					sb.Append(mASOfDate.ToShortDateString)
					sb.Append("</td></tr>")

					sb.Append("<tr><td>&nbsp;</td></tr>")

					'each column the user chose is a <td> in the row, make 1 column for each in our db query
					sb.Append("<tr>")

					' st carries the type of the nearest included non-Blank column to the left, so
					' a Blank column borrows that column's CSS class. For example, columns
					' AccountNumber, Blank, ARAging30day get the classes AccountNumber,
					' AccountNumber, ARAging30day. A Blank column in first place gets the class
					' Blank.
					Dim st As UserReportDefinition.ColumnTypes
					st = UserReportDefinition.ColumnTypes.Blank

					For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
						If urdC.Include Then
							If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								st = urdC.ColumnType
							Else
								' A Blank column's header text becomes a non-breaking space so the
								' header cell still takes up its slot.
								urdC.DisplayName = "&nbsp;"
							End If

							' The four aging-bucket headers carry empty spans with the ids sCur,
							' s30, s60 and s90. When ShowCounts is True, the closing script fills
							' these spans with bucket counts.
							Select Case urdC.ColumnType
								Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
									sb.Append("<th class=""" & st.ToString & """ align=""" & urdC.HeaderAlign & """>" & urdC.DisplayName & "<span id=""sCur""></span></th>")
								Case UserReportDefinition.ColumnTypes.ARAging30day
									sb.Append("<th class=""" & st.ToString & """ align=""" & urdC.HeaderAlign & """>" & urdC.DisplayName & "<span id=""s30""></span></th>")
								Case UserReportDefinition.ColumnTypes.ARAging60day
									sb.Append("<th class=""" & st.ToString & """ align=""" & urdC.HeaderAlign & """>" & urdC.DisplayName & "<span id=""s60""></span></th>")
								Case UserReportDefinition.ColumnTypes.ARAging90day
									sb.Append("<th class=""" & st.ToString & """ align=""" & urdC.HeaderAlign & """>" & urdC.DisplayName & "<span id=""s90""></span></th>")

								Case Else
									sb.Append("<th class=""" & st.ToString & """ align=""" & urdC.HeaderAlign & """>" & urdC.DisplayName & "</th>")
							End Select
						End If
					Next
					sb.Append("</tr>")
					sb.Append("</thead>")

					Dim sort As String = ""
					Dim useUnitNumber As Boolean = False
					Dim useStreetLeft As Boolean = False

					' Maps the chosen sort column to a column name in table "total" for
					' DataTable.Select. Unit number and street-name-first address leave sort empty
					' and set a flag so a custom comparer orders the rows instead. Any type not
					' listed also leaves sort empty, and the rows then stay in table order.
					Select Case mURD.SortColumn
						Case UserReportDefinition.ColumnTypes.ARAging30day
							sort = "late30"
						Case UserReportDefinition.ColumnTypes.ARAging60day
							sort = "late60"
						Case UserReportDefinition.ColumnTypes.ARAging90day
							sort = "late90"
						Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
							sort = "LastPaymentDate"
						Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
							sort = "LastPaymentAmount"
						Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
							sort = "AccountNumber"
						Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
							sort = "current"
						Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
							sort = "displayname"
						Case UserReportDefinition.ColumnTypes.ARAgingLastName1
							sort = "lastname1"
						Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
							sort = "firstname1"
						Case UserReportDefinition.ColumnTypes.ARAgingStatus1
							sort = "processname"
						Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
							sort = "alternatestatus"
						Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
							sort = "balance"
						Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
							useUnitNumber = True
							sort = ""
						Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
							sort = "address1"
						Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
							sort = ""
							useStreetLeft = True
						Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
							sort = "tacctname"
						Case UserReportDefinition.ColumnTypes.GroupCode
							sort = "GroupCode"
						Case UserReportDefinition.ColumnTypes.GroupName
							sort = "GroupName"
					End Select

					' A direction is added only when a name was chosen; for example, ARAging60day
					' with DESC gives "late60 DESC". If SortORder is neither ASC nor DESC, the
					' bare name is used and Select sorts ascending by default.
					If sort <> "" Then
						If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
							sort = sort & " ASC"
						ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
							sort = sort & " DESC"
						End If
					End If


					' sumCol chooses which summary column shows each posting code's label. It
					' starts as ARAgingTransactionAccount and is replaced at most once, inside the
					' row loop below.
					Dim sumColSet As Boolean = False
					Dim sumCol As UserReportDefinition.ColumnTypes
					sumCol = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount

					Dim drs() As DataRow
					Dim dr As DataRow
					' An empty filter makes Select return every row of "total", ordered by the
					' sort string when there is one.
					drs = mDS.Tables("total").Select("", sort)

					If useUnitNumber Then
						' The IIf gives True only for ASC, so any other SortORder makes the
						' comparer sort in the other direction. Array.Sort replaces whatever order
						' Select produced.
						Array.Sort(drs, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
					ElseIf useStreetLeft Then
						Array.Sort(drs, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
					End If

					st = UserReportDefinition.ColumnTypes.Blank
					For Each dr In drs
						' Rows with a zero or negative balance are skipped entirely: they are not
						' shown and are not added to any sum or count.
						If decNull(dr.Item("balance"), 0, True, Nothing) > 0 Then
							If dr("LastPaymentDate") IsNot DBNull.Value Then
								Dim lpd As Date = dNull(dr("LastPaymentDate"), 0, True)
								lpd.ToShortDateString()
							End If

							' A bucket counter goes up only when that bucket's amount is above
							' zero. For example, a row with current 50, late30 20 and late60 0
							' adds one to mCurrcount and m30count but leaves m60count unchanged.
							mTotalCount += 1
							mTotalSum += decNull(dr.Item("balance"), 0, True, Nothing)
							mCurrSum += decNull(dr.Item("current"), 0, True, Nothing)
							m30Sum1 += decNull(dr.Item("late30"), 0, True, Nothing)
							m60Sum += decNull(dr.Item("late60"), 0, True, Nothing)
							m90Sum += decNull(dr.Item("late90"), 0, True, Nothing)

							If decNull(dr.Item("late30"), 0, True, Nothing) > 0 Then m30count += 1
							If decNull(dr.Item("late60"), 0, True, Nothing) > 0 Then m60count += 1
							If decNull(dr.Item("late90"), 0, True, Nothing) > 0 Then m90count += 1
							If decNull(dr.Item("current"), 0, True, Nothing) > 0 Then mCurrcount += 1

							sb.Append("<tr>")
							st = UserReportDefinition.ColumnTypes.Blank
							For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
								If urdC.Include Then
									If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
										st = urdC.ColumnType
									End If

									' sumCol is set from the first amount column found at an index
									' above 0 in URDColumns1, using whatever
									' mURD.IncludedTypeBefore returns for that column. An amount
									' column at index 0 is passed over and the check moves on to
									' later amount columns. Because the check sits inside the row
									' loop, sumCol keeps its starting value when no row has a
									' positive balance.
									If sumColSet = False AndAlso _
									   (urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAging30day Or _
									    urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAging60day Or _
									    urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAging90day Or _
									    urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAgingCurrentDue Or _
									    urdC.ColumnType = UserReportDefinition.ColumnTypes.ARAgingTotalDue) Then

										If mURD.URDColumns1.IndexOf(urdC) > 0 Then
											sumCol = mURD.IncludedTypeBefore(urdC)

											sumColSet = True
										End If
									End If

									' Amount cells get the CSS class "Amount" plus the type name,
									' for example AmountARAging30day, while other cells use st.
									' The cell text is GetColumnValue's output, appended without
									' encoding.
									Select Case urdC.ColumnType
										Case UserReportDefinition.ColumnTypes.ARAging30day, UserReportDefinition.ColumnTypes.ARAging60day, UserReportDefinition.ColumnTypes.ARAging90day, UserReportDefinition.ColumnTypes.ARAgingTotalDue, UserReportDefinition.ColumnTypes.ARAgingCurrentDue
											sb.Append("<td class=""Amount" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>" & urdC.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
										Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
											sb.Append("<td class=""Amount" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>" & urdC.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
										Case Else
											sb.Append("<td class=""" & st.ToString & """ align=""" & urdC.TextAlign & """>" & urdC.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
									End Select
								End If
							Next
							sb.Append("</tr>")
						End If
					Next
					sb.Append("<tr><td>&nbsp;</td></tr>")

					' In the totals row, each bucket column shows its member sum formatted as
					' currency with two decimals in the current culture. Every other included
					' column, including Blank, gets an empty cell with the class "total" plus its
					' type name.
					sb.Append("<tr>")
					st = UserReportDefinition.ColumnTypes.Blank

					For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
						If urdC.Include Then
							If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								st = urdC.ColumnType
							End If

							Select Case urdC.ColumnType
								Case UserReportDefinition.ColumnTypes.ARAging30day
									sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
									sb.Append(FormatCurrency(m30Sum1, 2))
									sb.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging60day
									sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
									sb.Append(FormatCurrency(m60Sum, 2))
									sb.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging90day
									sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
									sb.Append(FormatCurrency(m90Sum, 2))
									sb.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
									sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
									sb.Append(FormatCurrency(mCurrSum, 2))
									sb.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
									sb.Append("<td class=""total" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>")
									sb.Append(FormatCurrency(mTotalSum, 2))
									sb.Append("</td>")
								Case Else
									sb.Append("<td class=""total" & urdC.ColumnType.ToString & """></td>")
							End Select
						End If
					Next
					sb.Append("</tr>")

					'Counts row
					If ShowCounts = False Then
						' The counts row is written only when ShowCounts is False. When it is
						' True, the same counts are placed in the header spans by the closing
						' script instead.
						sb.Append("<tr>")
						st = UserReportDefinition.ColumnTypes.Blank

						For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
							If urdC.Include Then
								If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
									st = urdC.ColumnType
								End If

								Select Case urdC.ColumnType
									Case UserReportDefinition.ColumnTypes.ARAging30day
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(m30count)
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging60day
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(m60count)
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging90day
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(m90count)
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(mCurrcount)
										sb.Append("</td>")
									' Total Due has no count of its own here, so its cell holds
									' only a non-breaking space.
									Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>")
										sb.Append("&nbsp;</td>")
									Case Else
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """></td>")
								End Select
							End If
						Next
						sb.Append("</tr>")
					End If

					sb.Append("<tr><td>&nbsp;</td></tr>")

					' totaler holds five decimal slots: 0 is 30-day, 1 is 60-day, 2 is 90-day, 3
					' is current and 4 is total. With Option Strict Off, += on the Object elements
					' works by late binding.
					Dim totaler As New ArrayList
					For i As Integer = 0 To 4
						totaler.Add(0D)
					Next

					' Each posting code with TotalSum above zero gets a row. When
					' ShowPostingCodeSummary is False the row stays empty and totaler stays at
					' zero. A slot in totaler grows only while its bucket column is included.
					For Each po As PostingCodeTotals In mPostingCodeObjects
						If po.TotalSum > 0 Then
							sb.Append("<tr>")
							If mURD.ShowPostingCodeSummary Then

								st = UserReportDefinition.ColumnTypes.Blank
								For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
									If urdC.Include Then
										If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
											st = urdC.ColumnType
										End If

										Select Case urdC.ColumnType
											Case UserReportDefinition.ColumnTypes.ARAging30day
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
												sb.Append(FormatCurrency(po.Total30, 2))
												sb.Append("</td>")
												totaler(0) += po.Total30
											Case UserReportDefinition.ColumnTypes.ARAging60day
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
												sb.Append(FormatCurrency(po.Total60, 2))
												sb.Append("</td>")
												totaler(1) += po.Total60
											Case UserReportDefinition.ColumnTypes.ARAging90day
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
												sb.Append(FormatCurrency(po.Total90, 2))
												sb.Append("</td>")
												totaler(2) += po.Total90
											Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
												sb.Append(FormatCurrency(po.TotalCurrent, 2))
												sb.Append("</td>")
												totaler(3) += po.TotalCurrent
											Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>")
												sb.Append(FormatCurrency(po.TotalSum, 2))
												sb.Append("</td>")
												totaler(4) += po.TotalSum
											' Select Case tests the cases in order, so if sumCol
											' equals one of the amount types above, the amount
											' case wins and the posting code label is not shown.
											' With the starting value, the label appears in an
											' included ARAgingTransactionAccount column.
											Case sumCol
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>")
												sb.Append(System.Net.WebUtility.HtmlEncode(po.PostingCode))
												sb.Append("</td>")
											Case Else
												sb.Append("<td class=""" & urdC.ColumnType.ToString & """></td>")
										End Select
									End If
								Next
							End If
							sb.Append("</tr>")
						End If
					Next

					' This grand-total row for the posting-code summary reads the totaler slots.
					' Unlike the totals row, Blank columns here get a non-breaking space classed
					' by st.
					If mURD.ShowPostingCodeSummary Then
						sb.Append("<tr>")
						st = UserReportDefinition.ColumnTypes.Blank

						For Each urdC As UserReportDefinition.URDCol In mURD.URDColumns1
							If urdC.Include Then
								If urdC.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
									st = urdC.ColumnType
								End If

								Select Case urdC.ColumnType
									Case UserReportDefinition.ColumnTypes.ARAging30day
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(FormatCurrency(totaler(0), 2))
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging60day
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(FormatCurrency(totaler(1), 2))
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging90day
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(FormatCurrency(totaler(2), 2))
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """align=""" & urdC.TextAlign & """>")
										sb.Append(FormatCurrency(totaler(3), 2))
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
										sb.Append("<td class=""total" & urdC.ColumnType.ToString & """ align=""" & urdC.TextAlign & """>")
										sb.Append(FormatCurrency(totaler(4), 2))
										sb.Append("</td>")
									Case UserReportDefinition.ColumnTypes.Blank
										sb.Append("<td class=""" & st.ToString & """ align=""" & urdC.TextAlign & """>&nbsp;</td>")
									Case Else
										sb.Append("<td class=""" & urdC.ColumnType.ToString & """></td>")
								End Select
							End If
						Next
						sb.Append("</tr>")
					End If

					' Closes the inner cell, row and table, and then the outer table opened before
					' the title rows.
					sb.Append("</td></tr></table>")
					sb.Append("</table>")
					sb.Append(vbCrLf)

					' When ShowCounts is True, a script after the body writes " (n)" into each
					' header span. Each assignment is guarded by a window lookup of the span's id,
					' so a bucket whose column is not included is skipped without a script error.
					If ShowCounts Then
						sb.Append("</body>")

						sb.Append("<script type=""text/javascript"" language=""javascript"">")
						sb.Append("   if (window.sCur) sCur.innerText = ' (" & mCurrcount & ")';")
						sb.Append("   if (window.s30) s30.innerText = ' (" & m30count & ")';")
						sb.Append("   if (window.s60) s60.innerText = ' (" & m60count & ")';")
						sb.Append("   if (window.s90) s90.innerText = ' (" & m90count & ")';")
						sb.Append("</script>")

						sb.Append("</html>")
					Else
						sb.Append("</body></html>")
					End If

					' mHTML is assigned only after the whole page is built, so a failure part-way
					' leaves the earlier HTML in place.
					mHTML = sb.ToString

				Catch ex As Exception
					erMsg = ex.Message
					Return False
				End Try
				Return True
			End If


			' The fixed layout used when mURD is Nothing has eight headed columns: Unit, Account
			' Number, Account, Total Due, Current, 30, 60 and 90 days.
			Try

				Dim sb As New System.Text.StringBuilder

				sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
				sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				sb.Append("<head><title>")
				sb.Append(ReportTitle)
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
				' The inline styles give header cells a grooved bottom border and total cells a
				' top border. The mso-number-format value asks spreadsheet imports to keep cell
				' values, such as account numbers, as text.
				sb.Append("<style type=""text/css"">")
				sb.Append("table.bodyStyle {")
				sb.Append(vbCrLf)
				sb.Append("background-color: white;")
				sb.Append(vbCrLf)
				sb.Append("cellpadding:0;cellspacing:0;")
				sb.Append("}")
				sb.Append(vbCrLf)
				sb.Append("table.bodyStyle th {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
				sb.Append("cellpadding:0;cellspacing:0;")
				sb.Append("border-style:groove;")
				sb.Append(vbCrLf)
				sb.Append("border-bottom-width:2px;")
				sb.Append(vbCrLf)
				sb.Append("border-top-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-right-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-left-width:0px;}")
				sb.Append(vbCrLf)
				sb.Append("table.bodyStyle td.header {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
				sb.Append("}")
				sb.Append(vbCrLf)
				sb.Append("table.bodyStyle td {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:8pt;")
				sb.Append("mso-number-format:\@;")
				sb.Append(vbCrLf)
				sb.Append("}")
				sb.Append("table.bodyStyle td.total {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:8pt;")
				sb.Append("cellpadding:0;")
				sb.Append("border-style:groove;")
				sb.Append(vbCrLf)
				sb.Append("border-bottom-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-top-width:1px;")
				sb.Append(vbCrLf)
				sb.Append("border-right-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-left-width:0px;}")
				' Showing thead as a table-header-group repeats the title and column headers on
				' each printed page.
				sb.Append("@media print {")
				sb.Append("thead {display: table-header-group;}")
				sb.Append("}")
				sb.Append(vbCrLf)
				sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
				sb.Append("</style>")
				sb.Append(vbCrLf)
				sb.Append("<table width = ""100%"" border = ""0"">")
				sb.Append(vbCrLf)
				sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
				sb.Append("<thead>")
				' The title rows use a fixed colspan of 9 because this layout has no column list
				' to count.
				sb.Append("<tr><td class=""header"" colspan=""9")
				sb.Append(""">")
				sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
				sb.Append("</td></tr>")

				sb.Append("<tr><td class=""header"" colspan=""9")
				sb.Append(""">")
				sb.Append(ReportTitle)
				sb.Append("</td></tr>")

				sb.Append("<tr><td class=""header"" colspan=""9")
				sb.Append(""">")
				sb.Append("Period Through: ")
				sb.Append(mASOfDate.ToShortDateString)
				sb.Append("</td></tr>")

				sb.Append("<tr><td>&nbsp;</td></tr>")
				sb.Append("<tr>")
				sb.Append("<th align=""left"">Unit</th>")
				sb.Append("<th align=""left"">Account Number</th>")
				sb.Append("<th align=""left"">Account</th>")
				sb.Append("<th align=""right"">Total Due</th>")
				sb.Append("<th align=""right"">Current<span id=""sCur""></span>")
				sb.Append("</th>")
				sb.Append("<th align=""right"">30 Days<span id=""s30""></span>")
				sb.Append("</th>")
				sb.Append("<th align=""right"">60 Days<span id=""s60""></span>")
				sb.Append("</th>")
				sb.Append("<th align=""right"">90 Days<span id=""s90""></span>")
				sb.Append("</th>")
				sb.Append("</tr>")
				sb.Append("</thead>")
				' c counts the rows this loop renders, and the counts row shows it under Total
				' Due.
				Dim c As Integer = 0

				Dim drs() As DataRow
				Dim dr As DataRow
				' This path always sorts by balance, highest first, because no sort settings are
				' available without mURD.
				drs = mDS.Tables("total").Select("", "Balance DESC")

				For Each dr In drs
					If decNull(dr.Item("balance"), 0, True, Nothing) > 0 Then
						mTotalCount += 1
						c += 1
						mTotalSum += decNull(dr.Item("balance"), 0, True, Nothing)
						mCurrSum += decNull(dr.Item("current"), 0, True, Nothing)
						m30Sum1 += decNull(dr.Item("late30"), 0, True, Nothing)
						m60Sum += decNull(dr.Item("late60"), 0, True, Nothing)
						m90Sum += decNull(dr.Item("late90"), 0, True, Nothing)

						If decNull(dr.Item("late30"), 0, True, Nothing) > 0 Then m30count += 1
						If decNull(dr.Item("late60"), 0, True, Nothing) > 0 Then m60count += 1
						If decNull(dr.Item("late90"), 0, True, Nothing) > 0 Then m90count += 1
						If decNull(dr.Item("current"), 0, True, Nothing) > 0 Then mCurrcount += 1

						sb.Append("<tr>")

						Dim UnitNo As String = ""
						' The unit shows UnitNumber and falls back to LotNumber when UnitNumber is
						' empty; a value of "0" from either is shown blank. For example,
						' UnitNumber "" with LotNumber "12" gives "12", and LotNumber "0" gives
						' "".
						If sNull(dr("UnitNumber"), 0, True) = "" Then
							UnitNo = sNull(dr.Item("LotNumber"), 0, True)
						Else
							UnitNo = sNull(dr.Item("UnitNumber"), 0, True)
						End If
						If UnitNo = "0" Then
							UnitNo = ""
						End If
						sb.Append("<td>")
						sb.Append(System.Net.WebUtility.HtmlEncode(UnitNo))
						sb.Append("</td>")

						Dim acct As String = ""
						acct = sNull(dr.Item("AccountNumber"), 0, True)

						' The Contains check comes first so tables without a PriorOwner column do
						' not throw. Prior-owner accounts are prefixed, for example " * 1001".
						If dr.Table.Columns.Contains("PriorOwner") = True AndAlso bNull(dr.Item("PriorOwner"), 0, True) = True Then
							acct = " * " & sNull(dr.Item("AccountNumber"), 0, True)
						End If

						sb.Append("<td>")
						sb.Append(System.Net.WebUtility.HtmlEncode(acct))
						sb.Append("</td>")

						sb.Append("<td align=""left"">")
						sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr.Item("TAcctName"), 0, True)))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						' Each amount cell stays empty unless the value is above zero. IIf
						' evaluates both branches, so FormatCurrency runs either way. Because of
						' the outer filter, Total Due is always filled.
						sb.Append(IIf(decNull(dr("balance"), 0, True, Nothing) > 0, FormatCurrency(decNull(dr("balance"), 0, True, Nothing), 2), ""))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(IIf(decNull(dr("current"), 0, True, Nothing) > 0, FormatCurrency(decNull(dr("current"), 0, True, Nothing), 2), ""))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(IIf(decNull(dr("late30"), 0, True, Nothing) > 0, FormatCurrency(decNull(dr("late30"), 0, True, Nothing), 2), ""))
						sb.Append("</td>")


						sb.Append("<td align=""right"">")
						sb.Append(IIf(decNull(dr("late60"), 0, True, Nothing) > 0, FormatCurrency(decNull(dr("late60"), 0, True, Nothing), 2), ""))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(IIf(decNull(dr("late90"), 0, True, Nothing) > 0, FormatCurrency(decNull(dr("late90"), 0, True, Nothing), 2), ""))
						sb.Append("</td>")

						sb.Append("</tr>")
					End If
				Next
				sb.Append("<tr><td>&nbsp;</td></tr>")
				sb.Append("<tr>")
				' The label spans the three text columns, and the sums follow in header order:
				' total, current, 30, 60, 90.
				sb.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
				sb.Append("<td class=""total"" align=""right"">")
				sb.Append(FormatCurrency(mTotalSum, 2))
				sb.Append("</td>")

				sb.Append("<td class=""total"" align=""right"">")
				sb.Append(FormatCurrency(mCurrSum, 2))
				sb.Append("</td>")

				sb.Append("<td class=""total"" align=""right"">")
				sb.Append(FormatCurrency(m30Sum1, 2))
				sb.Append("</td>")

				sb.Append("<td class=""total"" align=""right"">")
				sb.Append(FormatCurrency(m60Sum, 2))
				sb.Append("</td>")

				sb.Append("<td class=""total"" align=""right"">")
				sb.Append(FormatCurrency(m90Sum, 2))
				sb.Append("</td>")

				sb.Append("</tr>")

				If ShowCounts = False Then
					' Counts are written in the same column order as the totals, with c under
					' Total Due.
					sb.Append("<tr>")
					sb.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
					sb.Append("<td class=""total"" align=""right"">")
					sb.Append(c)
					sb.Append("</td>")

					sb.Append("<td class=""total"" align=""right"">")
					sb.Append(mCurrcount)
					sb.Append("</td>")

					sb.Append("<td class=""total"" align=""right"">")
					sb.Append(m30count)
					sb.Append("</td>")

					sb.Append("<td class=""total"" align=""right"">")
					sb.Append(m60count)
					sb.Append("</td>")

					sb.Append("<td class=""total"" align=""right"">")
					sb.Append(m90count)
					sb.Append("</td>")

					sb.Append("</tr>")
				End If
				sb.Append("<tr><td>&nbsp;</td></tr>")

				Dim totaler As New ArrayList
				For i As Integer = 0 To 4
					totaler.Add(0D)
				Next

				For Each po As PostingCodeTotals In mPostingCodeObjects
					' With Option Strict Off, the decimal converts to Boolean, so any nonzero
					' TotalSum passes, including a negative one, unlike the above-zero test in the
					' column-driven path.
					If po.TotalSum Then
						sb.Append("<tr>")

						' Here all five slots grow for every listed posting code, regardless of
						' columns. The grand-total row below reads them as 4, 3, 0, 1, 2 to match
						' the header order.
						totaler(0) += po.Total30
						totaler(1) += po.Total60
						totaler(2) += po.Total90
						totaler(3) += po.TotalCurrent
						totaler(4) += po.TotalSum

						sb.Append("<td colspan=""3"" align=""right""><b>")
						sb.Append(System.Net.WebUtility.HtmlEncode(po.PostingCode))
						sb.Append(":</b></td>")

						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(po.TotalSum, 2))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(po.TotalCurrent, 2))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(po.Total30, 2))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(po.Total60, 2))
						sb.Append("</td>")

						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(po.Total90, 2))
						sb.Append("</td>")

						sb.Append("</tr>")
					End If
				Next

				' The grand-total row for the posting codes uses a blank label cell spanning the
				' three text columns.
				sb.Append("<tr>")
				sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")

				sb.Append("<td align=""right"" class=""total"">")
				sb.Append(FormatCurrency(totaler(4), 2))
				sb.Append("</td>")

				sb.Append("<td align=""right"" class=""total"">")
				sb.Append(FormatCurrency(totaler(3), 2))
				sb.Append("</td>")

				sb.Append("<td align=""right"" class=""total"">")
				sb.Append(FormatCurrency(totaler(0), 2))
				sb.Append("</td>")

				sb.Append("<td align=""right"" class=""total"">")
				sb.Append(FormatCurrency(totaler(1), 2))
				sb.Append("</td>")

				sb.Append("<td align=""right"" class=""total"">")
				sb.Append(FormatCurrency(totaler(2), 2))
				sb.Append("</td>")

				sb.Append("</tr>")

				sb.Append("</td></tr></table>")
				sb.Append("</table>")
				sb.Append(vbCrLf)

				' These assignments have no window guard because the fixed header always contains
				' all four spans.
				If ShowCounts Then
					sb.Append("</body>")
					sb.Append("<script type=""text/javascript"" language=""javascript"">")
					sb.Append("   sCur.innerText = ' (" & mCurrcount & ")';")
					sb.Append("   s30.innerText = ' (" & m30count & ")';")
					sb.Append("   s60.innerText = ' (" & m60count & ")';")
					sb.Append("   s90.innerText = ' (" & m90count & ")';")
					sb.Append("</script>")
					sb.Append("</html>")
				Else
					sb.Append("</body></html>")
				End If

				mHTML = sb.ToString
			Catch ex As Exception
				' RunHTMLReport is set to False before Exit Function; the outer Finally still logs
				' the timing.
				erMsg = ex.Message
				RunHTMLReport = False
				Exit Function
			End Try

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
			Throw
		Finally
			' The Finally block runs on every exit, including Return, Exit Try, Exit Function and
			' a rethrow, so each call logs its duration.
			timer.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

End Class
