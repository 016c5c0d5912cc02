' Builds an accounts-receivable aging report, split by posting code, as an HTML page that ends up
' in mHTML. RunReport is the entry point. In cost center mode it hands the whole job to a separate
' report object. Otherwise it runs several stored procedures into one DataSet, folds the per-range
' aged amounts into the "total" table, builds one PostingCodeTotals per selected posting code, and
' then calls a renderer. RunHTMLReport lays rows out flat and RunHTMLReportRental groups them
' under rental group headers; each has a user-defined column layout path and a fixed eight-column
' path. The running sums and counts are instance fields that RunReport zeroes and the renderers
' add to, so each RunReport must be followed by exactly one render.
Imports System.Text
Imports System.Reflection
Imports CaliberData

Public Class ARAgingReportByPostingCodeSelection
	Inherits CommonClasses.ReportBase

#Region " Class Member Declarations "
	''' <summary>
	''' Holds every table RunReport loads. The renderers read "total", which has one row per
	''' UnitAccountID and TAcctID pair used in the merge, plus the bucket columns RunReport adds.
	''' For rental clients they also read "groups". "PCS", "PCtotal" and "PCLates" stay in the set
	''' after the posting code totals are built.
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' Through date of the report. RunReport rewrites it to 23:59:59 on the same day before any
	''' query, so every aging window and procedure argument covers the whole day. The page headers
	''' show only its short date form.
	''' </summary>
	Private mASOfDate As DateTime
	''' <summary>
	''' Both flags are passed to the balance and summary procedures. mIncludePrior also decides in
	''' RunReport whether rows flagged PriorOwner receive aged amounts. The first constructor forces
	''' both flags True, and the second copies them from the report definition.
	''' </summary>
	Private mIncludePrior As Boolean	= True
	Private mIncludeCurrent As Boolean	= True
	''' <summary>
	''' Running totals over printed rows. Only rows with a positive balance add to them. RunReport
	''' zeroes all of them before loading data, and the renderers never reset them, which is why a
	''' render must follow a fresh RunReport.
	''' </summary>
	Private mTotalCount As Integer		= 0
	Private mTotalSum As Decimal		= CDec(0)
	Private mCurrSum As Decimal			= CDec(0)
	''' <summary>
	''' Sums of the 30, 60 and 90 day bucket columns over printed rows. They feed the grand total
	''' row under each bucket column.
	''' </summary>
	Private m30Sum1 As Decimal			= CDec(0)
	Private m60Sum As Decimal			= CDec(0)
	Private m90Sum As Decimal			= CDec(0)
	''' <summary>
	''' These hold how many printed rows have a positive amount in each bucket, not the amounts
	''' themselves. For example, three printed rows with late30 of 100, 0 and 25 leave m30count at
	''' 2. Depending on ShowCounts they appear either in a counts row or in parentheses after the
	''' bucket header.
	''' </summary>
	Private m30count As Integer			= 0
	Private m60count As Integer			= 0
	Private m90count As Integer			= 0
	Private mCurrcount As Integer		= 0
	''' <summary>
	''' Holds one PostingCodeTotals for each selected posting code, in the row order of the "PCS"
	''' table. RunReport creates the list, and both renderers read it to build the posting code
	''' section below the account rows.
	''' </summary>
	Private mPostingCodeObjects As ArrayList
	''' <summary>
	''' Holds the user's column layout, sort column and order, and the posting code summary option.
	''' When it is Nothing, both renderers use their fixed column layout instead.
	''' </summary>
	Private mURD As UserReportDefinition
	''' <summary>
	''' When True, RunReport and both renderers hand the work to mARCC and copy its ReportHTML
	''' instead of building their own page.
	''' </summary>
	Private mByCostCenter As Boolean	= False
	''' <summary>
	''' Created only in RunReport's cost center branch. The renderers call into it when
	''' mByCostCenter is set, so they depend on RunReport having run first.
	''' </summary>
	Private mARCC As ARAgingReportByPostingCodeSelectionCC
	''' <summary>
	''' When True, a script at the end of the page appends each bucket count in parentheses to that
	''' bucket's header. When False, a separate counts row is printed under the totals instead. The
	''' two never appear together.
	''' </summary>
	Private ShowCounts As Boolean
	''' <summary>
	''' Holds the selected posting code IDs as comma-separated text, built by the constructors. It
	''' is passed as the last argument to the two procedures that take a posting code list. A list
	''' of 4 and 9 gives "4,9", and an empty list leaves it empty.
	''' </summary>
	Private mPCIDS As String            = ""
	''' <summary>
	''' The same posting code IDs kept as a list. RunReport uses Contains on it to pick rows from
	''' "PCS", and passes it unchanged to the cost center report.
	''' </summary>
	Private mARPCIDS As ArrayList
	''' <summary>
	''' When True, RunReport also loads the rental "groups" table and renders through
	''' RunHTMLReportRental instead of RunHTMLReport.
	''' </summary>
	Private mbRentalClient As Boolean	= False
#End Region

#Region " Class Properties "
	''' <summary>
	''' Returns a fixed display name, independent of the title passed to the constructors.
	''' </summary>
	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "AR Aging Report by Posting Code"
		End Get
	End Property
#End Region

#Region " Class Constructors "
	''' <summary>
	''' Constructor for the fixed layout, used when there is no report definition. Prior and current
	''' owners are always included. ClientID, ReportTitle and ClientName are stored on the base, and
	''' no data is loaded until RunReport.
	''' </summary>
	Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, byCostCenter As Boolean, bShowCounts As Boolean _
													  , PCIDS As ArrayList, ByVal bRental As Boolean)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AgingReportPostingCodeSelection)

		Me.ClientID = iClientID
		Me.ReportTitle = sReportName
		Me.ClientName = sClientName
		Me.mIncludePrior = True
		Me.mIncludeCurrent = True
		mASOfDate = dAsOfDate
		mByCostCenter = byCostCenter
		ShowCounts = bShowCounts
		' For Each converts each ArrayList element to Integer, so the elements must convert to
		' Integer. A comma follows any element whose position, as found by IndexOf, is before the
		' last index. For [4, 9]: 4 is at 0, which is less than 1, giving "4,"; 9 is at 1, which
		' is not, giving "4,9".
		For Each s As Integer In PCIDS
			mPCIDS += s.ToString()
			If PCIDS.IndexOf(s) < PCIDS.Count - 1 Then
				mPCIDS += ","
			End If
		Next
		mARPCIDS = PCIDS
		mbRentalClient = bRental
	End Sub
	''' <summary>
	''' Constructor for the user-defined layout. Prior and current owner inclusion come from udr,
	''' which is read at once, so udr must not be Nothing. The ID list is joined exactly as in the
	''' other constructor.
	''' </summary>
	Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, udr As UserReportDefinition, byCostCenter As Boolean, bShowCounts As Boolean _
													  , PCIDS As ArrayList, ByVal bRental As Boolean)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AgingReportPostingCodeSelection)

		Me.ClientID = iClientID
		Me.ReportTitle = sReportName
		Me.ClientName = sClientName
		mASOfDate = dAsOfDate
		mURD = udr
		mIncludePrior = udr.IncludePriorOwners
		mIncludeCurrent = udr.IncludeCurrentOwners
		mByCostCenter = byCostCenter
		ShowCounts = bShowCounts
		For Each s As Integer In PCIDS
			mPCIDS += s.ToString()
			If PCIDS.IndexOf(s) < PCIDS.Count - 1 Then
				mPCIDS += ","
			End If
		Next
		mARPCIDS = PCIDS
		mbRentalClient = bRental
	End Sub
#End Region

#Region " Class Methods "

	''' <summary>
	''' Renders mDS into mHTML and needs the total table with the bucket columns that RunReport
	''' adds. Totals and counts are instance fields that RunReport resets; they are not reset
	''' here. Errors while building the page come back through erMsg
	''' with False rather than being thrown.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		' The timing entry here pairs with the Finally block below. The elapsed time is logged on
		' every exit, including early returns and rethrown exceptions.
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim timer As Stopwatch = Stopwatch.StartNew()
		Try
			' mARCC exists only after RunReport built it. In cost center mode RunReport returns
			' before calling any renderer, so this branch serves callers that render again after
			' RunReport.
			If mByCostCenter = True Then
				Dim success As Boolean = mARCC.RunHTMLReport(erMsg)
				mHTML = mARCC.ReportHTML
				Return success
			End If
			' A report definition selects the configurable column layout; without one, the Else
			' branch writes a fixed eight-column table.
			If mURD IsNot Nothing Then
				Try
					' This runs before any loop below walks URDColumns1. Every header, body and
					' total loop, and the IndexOf test in the sTACT search, rely on the list as it
					' stands after this call.
					mURD.SortColumns()
					Dim html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					html.Append("<head><title>")
					html.Append(Me.ReportTitle)
					html.Append("</title>")
					' Defines fPrint, which hides the lPrint and lClose elements while the browser
					' prints and then shows them again. Nothing in this page calls it.
					html.Append("<script language=""javascript"" type=""text/javascript""> ")
					html.Append("function fPrint()")
					html.Append("{")
					html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
					html.Append(" document.all.lClose.style.visibility = ""hidden"";")
					html.Append(" window.print();")
					html.Append(" document.all.lPrint.style.visibility = ""visible"";")
					html.Append(" document.all.lClose.style.visibility = ""visible"";")
					html.Append("}")
					html.Append("</script>")
					html.Append("</head><body>")
					html.Append(Functions.BuildStyleSection(mURD, True, 0))

					html.Append("<table width = ""100%"" border = ""0"">")
					html.Append(ControlChars.CrLf)


					'add the header
					html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
					html.Append("<thead>")
					' Each title row spans VisibleColumnCount columns, so the client name, title
					' and through date stretch across the whole configured table.
					html.Append("<tr><td class=""header"" colspan=""")
					html.Append((mURD.VisibleColumnCount * 1).ToString())
					html.Append(""">")
					html.Append(Me.ClientName)
					html.Append("</td></tr>")
					html.Append("<tr><td class=""header"" colspan=""")
					html.Append((mURD.VisibleColumnCount * 1).ToString())
					html.Append(""">")
					html.Append(Me.ReportTitle)
					html.Append("</td></tr>")
					html.Append("<tr><td class=""header"" colspan=""")
					html.Append((mURD.VisibleColumnCount * 1).ToString())
					html.Append(""">Period Through: ")
					html.Append(mASOfDate.ToShortDateString())
					html.Append("</td></tr>")
					html.Append("<tr><td>&nbsp;</td></tr>") 'add a blank row
					html.Append("<tr>")
					'add the headers
					Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
					For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
						If c.Include Then
							If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								lastColumnType = c.ColumnType
							Else
								' This writes into the column object held by mURD, so the
								' non-breaking space display name persists on the definition after
								' this call.
								c.DisplayName = "&nbsp;"
							End If

							' Each of the four bucket headers carries an empty span with a fixed
							' id (sCur, s30, s60 or s90). When ShowCounts is True, the closing
							' script fills these spans with counts. Other columns get a plain
							' header cell.
							Select Case c.ColumnType

								Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
									html.Append("<th class=""")
									html.Append(lastColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.HeaderAlign)
									html.Append(""">")
									html.Append(c.DisplayName)
									html.Append("<span id=""sCur""></span></th>")
								Case UserReportDefinition.ColumnTypes.ARAging30day
									html.Append("<th class=""")
									html.Append(lastColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.HeaderAlign)
									html.Append(""">")
									html.Append(c.DisplayName)
									html.Append("<span id=""s30""></span></th>")
								Case UserReportDefinition.ColumnTypes.ARAging60day
									html.Append("<th class=""")
									html.Append(lastColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.HeaderAlign)
									html.Append(""">")
									html.Append(c.DisplayName)
									html.Append("<span id=""s60""></span></th>")
								Case UserReportDefinition.ColumnTypes.ARAging90day
									html.Append("<th class=""")
									html.Append(lastColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.HeaderAlign)
									html.Append(""">")
									html.Append(c.DisplayName)
									html.Append("<span id=""s90""></span></th>")
								Case Else
									html.Append("<th class=""")
									html.Append(lastColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.HeaderAlign)
									html.Append(""">")
									html.Append(c.DisplayName)
									html.Append("</th>")
							End Select
						End If
					Next
					html.Append("</tr>")
					html.Append("</thead>")
					'add the body
					Dim sSort As String = ""
					Dim bUnitLotSort As Boolean = False
					Dim bAddressSort As Boolean = False
					' Maps the chosen sort column to a "total" table column name for the
					' DataTable.Select sort expression. Any type not listed leaves sSort empty, so
					' Select returns rows in table order. Unit number and street-name-first
					' address need custom ordering, so they set flags instead of a column name.
					Select Case mURD.SortColumn
						Case UserReportDefinition.ColumnTypes.ARAging30day
							sSort = "late30"
						Case UserReportDefinition.ColumnTypes.ARAging60day
							sSort = "late60"
						Case UserReportDefinition.ColumnTypes.ARAging90day
							sSort = "late90"
						Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
							sSort = "LastPaymentDate"
						Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
							sSort = "LastPaymentAmount"
						Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
							sSort = "AccountNumber"
						Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
							sSort = "current"
						Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
							sSort = "displayname"
						Case UserReportDefinition.ColumnTypes.ARAgingLastName1
							sSort = "lastname1"
						Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
							sSort = "firstname1"
						Case UserReportDefinition.ColumnTypes.ARAgingStatus1
							sSort = "processname"
						Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
							sSort = "alternatestatus"
						Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
							sSort = "balance"
						Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
							bUnitLotSort = True
							sSort = ""
						Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
							sSort = "address1"
						Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
							sSort = ""
							bAddressSort = True
						Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
							sSort = "tacctname"
						Case UserReportDefinition.ColumnTypes.GroupCode
							sSort = "GroupCode"
						Case UserReportDefinition.ColumnTypes.GroupName
							sSort = "GroupName"
					End Select
					If sSort <> "" Then
						' A SortORder of ASC adds ASC. Any value other than ASC or DESC adds no
						' direction, which DataTable.Select treats as ascending.
						If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
							sSort = sSort & " ASC"
						ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
							sSort = sSort & " DESC"
						End If

					End If
					Dim sTACT As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
					Dim bFound As Boolean = False
					' The empty filter returns every row of "total"; the rows are sorted only when
					' sSort is non-empty.
					Dim dr() As DataRow = mDS.Tables("total").Select("", sSort)
					' The comparers sort ascending only when SortORder is ASC and descending for
					' any other value. This differs from the Select path, where a missing
					' direction means ascending. Since sSort is empty in both flag cases, the
					' comparer works on rows in table order.
					If bUnitLotSort = True Then
						System.Array.Sort(dr, New Sorters.UnitLotNumberSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False))))
					ElseIf bAddressSort = True Then
						System.Array.Sort(dr, New Sorters.AddressSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False))))
					End If
					lastColumnType = UserReportDefinition.ColumnTypes.Blank
					For Each drw As DataRow In dr
						' Rows with a zero or negative balance are skipped completely: they are
						' not printed, summed or counted, and they cannot trigger the sTACT search
						' below.
						If AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True) > 0 Then
							Dim sPayDate As String = ""
							If drw("LastPaymentDate") IsNot DBNull.Value Then
								sPayDate = CDate(AlmeVo.xNullFunctions.dNull(drw("LastPaymentDate"), 0, True)).ToShortDateString()

							End If

							' Worked example: a row with balance 150, current 50, late30 100 and
							' nothing older adds 1 to mTotalCount and 150, 50 and 100 to the
							' matching sums. It also adds 1 to mCurrcount and m30count, while
							' m60count and m90count stay unchanged.
							mTotalCount += 1
							mTotalSum += AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True)
							mCurrSum += AlmeVo.xNullFunctions.decNull(drw("current"), 0, True)
							m30Sum1 += AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True)
							m60Sum += AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True)
							m90Sum += AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True)

							'Doing some extra counting to include in lines.
							If AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True) > 0 Then
								m30count += 1
							End If
							If AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True) > 0 Then
								m60count += 1
							End If
							If AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True) > 0 Then
								m90count += 1
							End If
							If AlmeVo.xNullFunctions.decNull(drw("current"), 0, True) > 0 Then
								mCurrcount += 1
							End If

							html.Append("<tr>")
							' Reset for each row so that a blank column's class is inherited only
							' from columns earlier in the same row.
							lastColumnType = UserReportDefinition.ColumnTypes.Blank

							For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
								If c.Include Then
									If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
										lastColumnType = c.ColumnType
									End If

									' On the first printed row only, this finds the first
									' included amount column that is not at position 0 and
									' takes the nearest included non-blank column to its left.
									' That column's type becomes sTACT, the column under which
									' posting code names appear in the summary rows. If only
									' blank or hidden columns lie to the left, sTACT is
									' ARAgingTransactionAccount.
									If bFound = False AndAlso (c.ColumnType = UserReportDefinition.ColumnTypes.ARAging30day _
										Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAging60day _
										Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAging90day _
										Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingCurrentDue _
										Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingTotalDue) _
										AndAlso mURD.URDColumns1.IndexOf(c) > 0 Then
										sTACT = mURD.IncludedTypeBefore(c)

										bFound = True
									End If

									' Cells of the listed types get class "Amount" followed by the
									' type name. Last payment amount is its own case but writes
									' the same markup. Every other column takes lastColumnType as
									' its class, so blank columns style like their left neighbour.
									' All values come from GetColumnValue with the definition's
									' PriorOwnerField.
									Select Case c.ColumnType
										Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount, UserReportDefinition.ColumnTypes.ARAgingTotalDue, UserReportDefinition.ColumnTypes.ARAging30day, UserReportDefinition.ColumnTypes.ARAging60day, UserReportDefinition.ColumnTypes.ARAging90day, UserReportDefinition.ColumnTypes.ARAgingCurrentDue, UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal, UserReportDefinition.ColumnTypes.ARAgingOwner, UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
											html.Append("<td class=""Amount")
											html.Append(c.ColumnType.ToString())
											html.Append(""" align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(c.GetColumnValue(drw, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
											html.Append("</td>")
										Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
											html.Append("<td class=""Amount")
											html.Append(c.ColumnType.ToString())
											html.Append(""" align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(c.GetColumnValue(drw, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
											html.Append("</td>")
										Case Else
											html.Append("<td class=""")
											html.Append(lastColumnType.ToString())
											html.Append(""" align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(c.GetColumnValue(drw, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
											html.Append("</td>")
									End Select
								End If
							Next
							html.Append("</tr>")
						End If
					Next
					' A spacer row separates the account rows from the grand total row.
					html.Append("<tr><td>&nbsp;</td></tr>")
					'total row
					html.Append("<tr>")
					lastColumnType = UserReportDefinition.ColumnTypes.Blank
					' The total row walks the same included columns in the same order, so each sum
					' sits under its data column. Non-amount columns still get an empty cell with
					' a total class, so the row spans the full table width.
					For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
						If c.Include Then
							If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								lastColumnType = c.ColumnType
							End If

							Select Case c.ColumnType
								Case UserReportDefinition.ColumnTypes.ARAging30day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(m30Sum1, 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging60day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(m60Sum, 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging90day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(m90Sum, 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(mCurrSum, 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									' mTotalSum adds up the balance column returned by the balance
									' procedure, not the four bucket columns built in RunReport.
									html.Append(FormatCurrency(mTotalSum, 2))
									html.Append("</td>")
								Case Else
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""></td>")
							End Select
						End If
					Next
					html.Append("</tr>")
					' The inline counts row appears only when ShowCounts is False; otherwise the
					' counts go into the header spans through the closing script.
					If ShowCounts = False Then
						'total counts.
						html.Append("<tr>")
						lastColumnType = UserReportDefinition.ColumnTypes.Blank
						For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
							If c.Include Then
								If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
									lastColumnType = c.ColumnType
								End If

								Select Case c.ColumnType
									Case UserReportDefinition.ColumnTypes.ARAging30day
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(m30count)
										html.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging60day
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(m60count)
										html.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging90day
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(m90count)
										html.Append("</td>")

									Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(mCurrcount)
										html.Append("</td>")

									' Under Total Due the counts row shows only a space in this
									' layout, while the fixed layout prints the printed row count
									' there.
									Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append(""" align=""")
										html.Append(c.TextAlign)
										html.Append(""">&nbsp;</td>")
									Case Else
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""></td>")
								End Select
							End If
						Next
						html.Append("</tr>")
					End If
					html.Append("<tr><td>&nbsp;</td></tr>")


					'Time to add the posting codes.
					Dim LatePCsTotals As New ArrayList
					For n As Integer = 0 To 4
						LatePCsTotals.Add(CDec(0))
					Next

					' Only posting codes with a positive TotalSum get a row. A code whose buckets
					' net to zero or less is left out, along with its share of the summary total.
					For Each p As PostingCodeTotals In mPostingCodeObjects
						If p.TotalSum > CDec(0) Then
							html.Append("<tr>")
							' Cells and the LatePCsTotals slots are filled only when the
							' definition asks for the posting code summary. When it is off, the
							' summary total row below is skipped as well.
							If mURD.ShowPostingCodeSummary = True Then
								lastColumnType = UserReportDefinition.ColumnTypes.Blank
								For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
									If c.Include Then
										If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
											lastColumnType = c.ColumnType
										End If

										Select Case c.ColumnType
											Case UserReportDefinition.ColumnTypes.ARAging30day
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append("""align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(FormatCurrency(p.Total30, 2))
												html.Append("</td>")
												' The running totals rise only inside the case for
												' an included column. If the 60-day column is
												' hidden, LatePCsTotals(1) stays zero. With two
												' codes whose 30-day totals are 100 and 25, slot 0
												' ends at 125.
												LatePCsTotals(0) += p.Total30
											Case UserReportDefinition.ColumnTypes.ARAging60day
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append("""align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(FormatCurrency(p.Total60, 2))
												html.Append("</td>")
												LatePCsTotals(1) += p.Total60
											Case UserReportDefinition.ColumnTypes.ARAging90day
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append("""align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(FormatCurrency(p.Total90, 2))
												html.Append("</td>")
												LatePCsTotals(2) += p.Total90
											Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append("""align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(FormatCurrency(p.TotalCurrent, 2))
												html.Append("</td>")
												LatePCsTotals(3) += p.TotalCurrent
											Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append(""" align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(FormatCurrency(p.TotalSum, 2))
												html.Append("</td>")
												LatePCsTotals(4) += p.TotalSum
											' Case sTACT is tested after the amount cases, so if
											' sTACT is one of the amount types the amount cell
											' wins.
											Case sTACT
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append(""" align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												' The posting code name goes in the column chosen as
												' sTACT on the first printed row. If no row was
												' printed, sTACT keeps its starting value,
												' ARAgingTransactionAccount, and the name appears
												' only if that column is included.
												html.Append(p.PostingCode)
												html.Append("</td>")

											Case Else
												html.Append("<td class=""")
												html.Append(c.ColumnType.ToString())
												html.Append("""></td>")
										End Select
									End If
								Next

							End If
							html.Append("</tr>")
						End If
					Next
					' The grand total of the posting code section reuses the LatePCsTotals slots
					' filled above and follows the same column order as every earlier row.
					If mURD.ShowPostingCodeSummary = True Then
						html.Append("<tr>")
						lastColumnType = UserReportDefinition.ColumnTypes.Blank
						For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
							If c.Include Then
								If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
									lastColumnType = c.ColumnType
								End If

								Select Case c.ColumnType
									Case UserReportDefinition.ColumnTypes.ARAging30day
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(FormatCurrency(LatePCsTotals(0), 2))
										html.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging60day
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(FormatCurrency(LatePCsTotals(1), 2))
										html.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAging90day
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(FormatCurrency(LatePCsTotals(2), 2))
										html.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append("""align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(FormatCurrency(LatePCsTotals(3), 2))
										html.Append("</td>")
									Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
										html.Append("<td class=""total")
										html.Append(c.ColumnType.ToString())
										html.Append(""" align=""")
										html.Append(c.TextAlign)
										html.Append(""">")
										html.Append(FormatCurrency(LatePCsTotals(4), 2))
										html.Append("</td>")
									' Here a blank column gets a non-breaking space with its left
									' neighbour's class. In the grand total row above, a blank
									' column falls to Case Else with an empty total cell.
									Case UserReportDefinition.ColumnTypes.Blank
										html.Append("<td class=""")
										html.Append(lastColumnType.ToString())
										html.Append(""" align=""")
										html.Append(c.TextAlign)
										html.Append(""">&nbsp;</td>")
									Case Else
										html.Append("<td class=""")
										html.Append(c.ColumnType.ToString())
										html.Append("""></td>")
								End Select
							End If
						Next

						html.Append("</tr>")
					End If

					' This closes the inner table together with the outer cell and row that hold
					' it, and then the outer table.
					html.Append("</td></tr></table>")
					html.Append("</table>")
					html.Append(ControlChars.CrLf)
					' The count script is placed after the body, so the header spans already exist
					' when it runs. Each assignment is guarded because a span exists only if its
					' bucket column is included, and browsers expose elements with an id as window
					' properties.
					If ShowCounts = True Then
						html.Append("</body>")

						html.Append("<script type=""text/javascript"" language=""javascript"">")
						html.Append("   if (window.sCur) sCur.innerText = ' (")
						html.Append(mCurrcount)
						html.Append(")';")
						html.Append("   if (window.s30) s30.innerText = ' (")
						html.Append(m30count)
						html.Append(")';")
						html.Append("   if (window.s60) s60.innerText = ' (")
						html.Append(m60count)
						html.Append(")';")
						html.Append("   if (window.s90) s90.innerText = ' (")
						html.Append(m90count)
						html.Append(")';")
						html.Append("</script>")
						html.Append("</html>")
					Else
						html.Append("</body></html>")
					End If
					' mHTML is assigned only after the whole page has been built. On an exception,
					' erMsg gets the message, the method returns False, and mHTML keeps whatever
					' it held before.
					mHTML = html.ToString()
				Catch ex As Exception
					erMsg = ex.Message
					Return False
				End Try
			Else
				Try
					' Fixed layout used without a report definition. It has eight set columns and
					' an inline style block, and ignores any sort or column settings.
					Dim html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					html.Append("<head><title>")
					html.Append(Me.ReportTitle)
					html.Append("</title>")
					html.Append("<script language=""javascript"" type=""text/javascript""> ")
					html.Append("function fPrint()")
					html.Append("{")
					html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
					html.Append(" document.all.lClose.style.visibility = ""hidden"";")
					html.Append(" window.print();")
					html.Append(" document.all.lPrint.style.visibility = ""visible"";")
					html.Append(" document.all.lClose.style.visibility = ""visible"";")
					html.Append("}")
					html.Append("</script> </head><body>")
					html.Append("<style type=""text/css"">")
					html.Append("table.bodyStyle {")
					html.Append(ControlChars.CrLf)
					html.Append("background-color: white;")
					html.Append(ControlChars.CrLf)
					html.Append("cellpadding:0;cellspacing:0;")
					html.Append("}")
					html.Append(ControlChars.CrLf)
					html.Append("table.bodyStyle th {")
					html.Append(ControlChars.CrLf)
					html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
					html.Append("cellpadding:0;cellspacing:0;")
					html.Append("border-style:groove;")
					html.Append(ControlChars.CrLf)
					html.Append("border-bottom-width:2px;")
					html.Append(ControlChars.CrLf)
					html.Append("border-top-width:0px;")
					html.Append(ControlChars.CrLf)
					html.Append("border-right-width:0px;")
					html.Append(ControlChars.CrLf)
					html.Append("border-left-width:0px;}")
					html.Append(ControlChars.CrLf)
					html.Append("table.bodyStyle td.header {")
					html.Append(ControlChars.CrLf)
					html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					html.Append("}")
					html.Append(ControlChars.CrLf)
					html.Append("table.bodyStyle td {")
					html.Append(ControlChars.CrLf)
					html.Append("font-family:Arial;font-size:8pt;")
					html.Append("mso-number-format:\@;") ' format all values as text to prevent excel from displaying it weird
					html.Append(ControlChars.CrLf)
					html.Append("}")
					html.Append("table.bodyStyle td.total {")
					html.Append(ControlChars.CrLf)
					html.Append("font-family:Arial;font-size:8pt;")
					html.Append("cellpadding:0;")
					html.Append("border-style:groove;")
					html.Append(ControlChars.CrLf)
					html.Append("border-bottom-width:0px;")
					html.Append(ControlChars.CrLf)
					html.Append("border-top-width:1px;")
					html.Append(ControlChars.CrLf)
					html.Append("border-right-width:0px;")
					html.Append(ControlChars.CrLf)
					html.Append("border-left-width:0px;}")
					html.Append("@media print {")
					html.Append("thead {display: table-header-group;}")
					html.Append("}")
					html.Append(ControlChars.CrLf)
					html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
					html.Append("</style>")
					html.Append(ControlChars.CrLf)
					html.Append("<table width = ""100%"" border = ""0"">")
					html.Append(ControlChars.CrLf)
					'add the header
					html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
					html.Append("<thead>")
					html.Append("<tr><td class=""header"" colspan=""9"">")
					html.Append(Me.ClientName)
					html.Append("</td></tr>")
					html.Append("<tr><td class=""header"" colspan=""9"">")
					html.Append(Me.ReportTitle)
					html.Append("</td></tr>")
					html.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
					html.Append(mASOfDate.ToShortDateString())
					html.Append("</td></tr>")
					html.Append("<tr><td>&nbsp;</td></tr>") 'add a blank row
					html.Append("<tr>")
					'add the headers

					html.Append("<th align=""left"">Unit</th>")
					html.Append("<th align=""left"">Account Number</th>")
					html.Append("<th align=""left"">Account</th>")
					html.Append("<th align=""right"">Total Due</th>")
					html.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
					html.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
					html.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
					html.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")

					html.Append("</tr>")
					html.Append("</thead>")
					'add the body
					Dim counter As Integer = 0

					' Rows are always ordered by balance, largest first; no user sort applies on
					' this path.
					Dim dr() As DataRow = mDS.Tables("total").Select("", "Balance DESC")
					For Each drw As DataRow In dr
						If AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True) > 0 Then
							mTotalCount += 1
							' counter grows in step with mTotalCount during this call. It appears
							' under Total Due in the counts row.
							counter += 1
							mTotalSum += AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True)
							mCurrSum += AlmeVo.xNullFunctions.decNull(drw("current"), 0, True)
							m30Sum1 += AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True)
							m60Sum += AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True)
							m90Sum += AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True)

							'Doing some extra counting to include in lines.
							If AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True) > 0 Then
								m30count += 1
							End If
							If AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True) > 0 Then
								m60count += 1
							End If
							If AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True) > 0 Then
								m90count += 1
							End If
							If AlmeVo.xNullFunctions.decNull(drw("current"), 0, True) > 0 Then
								mCurrcount += 1
							End If

							html.Append("<tr>")

							' Shows UnitNumber, or LotNumber when UnitNumber is empty, and blanks
							' a value of "0". For example, an empty UnitNumber with LotNumber "0"
							' gives an empty cell, while LotNumber "12" gives "12".
							Dim sUnit As String = ""
							If AlmeVo.xNullFunctions.sNull(drw("UnitNumber"), 0, True) = "" Then
								sUnit = AlmeVo.xNullFunctions.sNull(drw("LotNumber"), 0, True)
							Else
								sUnit = AlmeVo.xNullFunctions.sNull(drw("UnitNumber"), 0, True)
							End If
							If sUnit = "0" Then
								sUnit = ""
							End If
							html.Append("<td>")
							html.Append(sUnit)
							html.Append("</td>")

							Dim sAcct As String = ""
							sAcct = AlmeVo.xNullFunctions.sNull(drw("AccountNumber"), 0, True)
							' A star prefix marks prior-owner rows. The column check comes first
							' because the "total" table may have no PriorOwner column, and reading
							' a missing column would throw.
							If drw.Table.Columns.Contains("PriorOwner") AndAlso AlmeVo.xNullFunctions.bNull(drw("PriorOwner"), 0, True) = True Then
								sAcct = " * " & AlmeVo.xNullFunctions.sNull(drw("AccountNumber"), 0, True)
							End If

							html.Append("<td>")
							html.Append(sAcct)
							html.Append("</td>")
							html.Append("<td align=""left"">")
							html.Append(AlmeVo.xNullFunctions.sNull(drw("TAcctName"), 0, True))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							' Each amount is printed only when it is positive; zero or negative
							' values leave the cell empty. IIf evaluates both branches, so
							' FormatCurrency runs even when the cell ends up empty.
							html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True), 2), ""))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("current"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("current"), 0, True), 2), ""))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True), 2), ""))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True), 2), ""))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True), 2), ""))
							html.Append("</td>")
							html.Append("</tr>")
						End If
					Next
					html.Append("<tr><td>&nbsp;</td></tr>")
					'total row
					html.Append("<tr>")

					' The label spans the three text columns so that the five sums line up under
					' Total Due, Current, 30, 60 and 90 Days.
					html.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(FormatCurrency(mTotalSum, 2))
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(FormatCurrency(mCurrSum, 2))
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(FormatCurrency(m30Sum1, 2))
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(FormatCurrency(m60Sum, 2))
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(FormatCurrency(m90Sum, 2))
					html.Append("</td>")
					html.Append("</tr>")
					If ShowCounts = False Then
						'total counts.
						html.Append("<tr>")
						html.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
						html.Append("<td class=""total"" align=""right"">")
						html.Append(counter)
						html.Append("</td>")
						html.Append("<td class=""total"" align=""right"">")
						html.Append(mCurrcount)
						html.Append("</td>")
						html.Append("<td class=""total"" align=""right"">")
						html.Append(m30count)
						html.Append("</td>")
						html.Append("<td class=""total"" align=""right"">")
						html.Append(m60count)
						html.Append("</td>")
						html.Append("<td class=""total"" align=""right"">")
						html.Append(m90count)
						html.Append("</td>")

						html.Append("</tr>")
					End If
					'Time to add the posting codes.
					html.Append("<tr><td>&nbsp;</td></tr>")
					Dim LatePCsTotals As New ArrayList
					For n As Integer = 0 To 4
						LatePCsTotals.Add(CDec(0))
					Next
					' If p.TotalSum converts the Decimal to Boolean, and any non-zero value is
					' True. A negative total therefore prints on this path, while the layout path
					' requires a positive one.
					For Each p As PostingCodeTotals In mPostingCodeObjects
						If p.TotalSum Then
							html.Append("<tr>")
							' Every code row adds all five slots because all bucket columns are
							' always shown here. Slots 0 to 4 are 30, 60, 90, current and total,
							' as in the layout path.
							LatePCsTotals(0) += p.Total30
							LatePCsTotals(1) += p.Total60
							LatePCsTotals(2) += p.Total90
							LatePCsTotals(3) += p.TotalCurrent
							LatePCsTotals(4) += p.TotalSum

							html.Append("<td colspan=""3"" align=""right""><b>")
							html.Append(p.PostingCode)
							html.Append(":</b></td>")
							html.Append("<td align=""right"">")
							html.Append(FormatCurrency(p.TotalSum, 2))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(FormatCurrency(p.TotalCurrent, 2))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(FormatCurrency(p.Total30, 2))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(FormatCurrency(p.Total60, 2))
							html.Append("</td>")
							html.Append("<td align=""right"">")
							html.Append(FormatCurrency(p.Total90, 2))
							html.Append("</td>")
							html.Append("</tr>")
						End If
					Next
					' The slots are written in column order, 4, 3, 0, 1, 2, to match Total Due,
					' Current, 30, 60 and 90 Days.
					html.Append("<tr>")
					html.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
					html.Append("<td align=""right"" class=""total"">")
					html.Append(FormatCurrency(LatePCsTotals(4), 2))
					html.Append("</td>")
					html.Append("<td align=""right"" class=""total"">")
					html.Append(FormatCurrency(LatePCsTotals(3), 2))
					html.Append("</td>")
					html.Append("<td align=""right"" class=""total"">")
					html.Append(FormatCurrency(LatePCsTotals(0), 2))
					html.Append("</td>")
					html.Append("<td align=""right"" class=""total"">")
					html.Append(FormatCurrency(LatePCsTotals(1), 2))
					html.Append("</td>")
					html.Append("<td align=""right"" class=""total"">")
					html.Append(FormatCurrency(LatePCsTotals(2), 2))
					html.Append("</td>")
					html.Append("</tr>")


					html.Append("</td></tr></table>")
					html.Append("</table>")
					html.Append(ControlChars.CrLf)
					' These assignments have no guard because the fixed header always creates all
					' four spans.
					If ShowCounts = True Then
						html.Append("</body>")

						html.Append("<script type=""text/javascript"" language=""javascript"">")
						html.Append("   sCur.innerText = ' (")
						html.Append(mCurrcount)
						html.Append(")';")
						html.Append("   s30.innerText = ' (")
						html.Append(m30count)
						html.Append(")';")
						html.Append("   s60.innerText = ' (")
						html.Append(m60count)
						html.Append(")';")
						html.Append("   s90.innerText = ' (")
						html.Append(m90count)
						html.Append(")';")
						html.Append("</script>")
						html.Append("</html>")
					Else
						html.Append("</body></html>")
					End If
					mHTML = html.ToString()
				Catch ex As Exception
					erMsg = ex.Message
					Return False
				End Try
			End If


			' Inner failures have already returned False with erMsg set. Reaching here means mHTML
			' holds the new page.
			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			timer.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
	''' <summary>
	''' Rental counterpart of RunHTMLReport with the same two layouts, columns, totals and posting
	''' code section. Account rows are printed under headers taken from mDS's "groups" table, which
	''' RunReport adds only for rental clients. This method writes no timing log and relies on the
	''' same fields RunReport reset.
	''' </summary>
	Public Function RunHTMLReportRental(ByRef erMsg As String) As Boolean
		If mByCostCenter = True Then
			Dim success As Boolean = mARCC.RunHTMLReport(erMsg)
			mHTML = mARCC.ReportHTML
			Return success
		End If
		If mURD IsNot Nothing Then
			Try
				mURD.SortColumns()
				Dim html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
				html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				html.Append("<head><title>")
				html.Append(Me.ReportTitle)
				html.Append("</title>")
				html.Append("<script language=""javascript"" type=""text/javascript""> ")
				html.Append("function fPrint()")
				html.Append("{")
				html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
				html.Append(" document.all.lClose.style.visibility = ""hidden"";")
				html.Append(" window.print();")
				html.Append(" document.all.lPrint.style.visibility = ""visible"";")
				html.Append(" document.all.lClose.style.visibility = ""visible"";")
				html.Append("}")
				html.Append("</script>")
				html.Append("</head><body>")
				html.Append(Functions.BuildStyleSection(mURD, True, 0))

				html.Append("<table width = ""100%"" border = ""0"">")
				html.Append(ControlChars.CrLf)


				'add the header
				html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
				html.Append("<thead>")
				html.Append("<tr><td class=""header"" colspan=""")
				html.Append((mURD.VisibleColumnCount * 1).ToString())
				html.Append(""">")
				html.Append(Me.ClientName)
				html.Append("</td></tr>")
				html.Append("<tr><td class=""header"" colspan=""")
				html.Append((mURD.VisibleColumnCount * 1).ToString())
				html.Append(""">")
				html.Append(Me.ReportTitle)
				html.Append("</td></tr>")
				html.Append("<tr><td class=""header"" colspan=""")
				html.Append((mURD.VisibleColumnCount * 1).ToString())
				html.Append(""">Period Through: ")
				html.Append(mASOfDate.ToShortDateString())
				html.Append("</td></tr>")
				html.Append("<tr><td>&nbsp;</td></tr>") 'add a blank row
				html.Append("<tr>")
				'add the headers
				Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
				For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
					If c.Include Then
						If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
							lastColumnType = c.ColumnType
						Else
							c.DisplayName = "&nbsp;"
						End If

						Select Case c.ColumnType

							Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
								html.Append("<th class=""")
								html.Append(lastColumnType.ToString())
								html.Append(""" align=""")
								html.Append(c.HeaderAlign)
								html.Append(""">")
								html.Append(c.DisplayName)
								html.Append("<span id=""sCur""></span></th>")
							Case UserReportDefinition.ColumnTypes.ARAging30day
								html.Append("<th class=""")
								html.Append(lastColumnType.ToString())
								html.Append(""" align=""")
								html.Append(c.HeaderAlign)
								html.Append(""">")
								html.Append(c.DisplayName)
								html.Append("<span id=""s30""></span></th>")
							Case UserReportDefinition.ColumnTypes.ARAging60day
								html.Append("<th class=""")
								html.Append(lastColumnType.ToString())
								html.Append(""" align=""")
								html.Append(c.HeaderAlign)
								html.Append(""">")
								html.Append(c.DisplayName)
								html.Append("<span id=""s60""></span></th>")
							Case UserReportDefinition.ColumnTypes.ARAging90day
								html.Append("<th class=""")
								html.Append(lastColumnType.ToString())
								html.Append(""" align=""")
								html.Append(c.HeaderAlign)
								html.Append(""">")
								html.Append(c.DisplayName)
								html.Append("<span id=""s90""></span></th>")
							Case Else
								html.Append("<th class=""")
								html.Append(lastColumnType.ToString())
								html.Append(""" align=""")
								html.Append(c.HeaderAlign)
								html.Append(""">")
								html.Append(c.DisplayName)
								html.Append("</th>")
						End Select
					End If
				Next
				html.Append("</tr>")
				html.Append("</thead>")
				'add the body
				Dim sSort As String = ""
				Dim bUnitLotSort As Boolean = False
				Dim bAddressSort As Boolean = False
				Select Case mURD.SortColumn
					Case UserReportDefinition.ColumnTypes.ARAging30day
						sSort = "late30"
					Case UserReportDefinition.ColumnTypes.ARAging60day
						sSort = "late60"
					Case UserReportDefinition.ColumnTypes.ARAging90day
						sSort = "late90"
					Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
						sSort = "LastPaymentDate"
					Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
						sSort = "LastPaymentAmount"
					Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
						sSort = "AccountNumber"
					Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
						sSort = "current"
					Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
						sSort = "displayname"
					Case UserReportDefinition.ColumnTypes.ARAgingLastName1
						sSort = "lastname1"
					Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
						sSort = "firstname1"
					Case UserReportDefinition.ColumnTypes.ARAgingStatus1
						sSort = "processname"
					Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
						sSort = "alternatestatus"
					Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
						sSort = "balance"
					Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
						bUnitLotSort = True
						sSort = ""
					Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
						sSort = "address1"
					Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
						sSort = ""
						bAddressSort = True
					Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
						sSort = "tacctname"
					Case UserReportDefinition.ColumnTypes.GroupCode
						sSort = "GroupCode"
					Case UserReportDefinition.ColumnTypes.GroupName
						sSort = "GroupName"
				End Select
				If sSort <> "" Then
					If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
						sSort = sSort & " ASC"
					ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
						sSort = sSort & " DESC"
					End If

				End If
				Dim sTACT As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
				Dim bFound As Boolean = False
				Dim dr() As DataRow = mDS.Tables("total").Select("", sSort)
				If bUnitLotSort = True Then
					System.Array.Sort(dr, New Sorters.UnitLotNumberSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False))))
				ElseIf bAddressSort = True Then
					System.Array.Sort(dr, New Sorters.AddressSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False))))
				End If
				lastColumnType = UserReportDefinition.ColumnTypes.Blank
				Dim bFirst As Boolean = True
				' Each group scans the whole sorted row array, so rows come out in the order of
				' the groups table, and within each group in the chosen sort order. The work grows
				' with groups times rows.
				For Each groupRow As DataRow In mDS.Tables("groups").Rows
					bFirst = True
					For Each drw As DataRow In dr
						' A group with GroupID 0 never matches. A row whose GroupID matches no
						' group is never printed, summed or counted, so the totals cover grouped
						' rows only. And evaluates both sides here.
						If AlmeVo.xNullFunctions.iNull(groupRow("GroupID"), 0, True) <> 0 And AlmeVo.xNullFunctions.iNull(groupRow("GroupID"), 0, True) = AlmeVo.xNullFunctions.iNull(drw("GroupID"), 0, True) Then
							' The header is written when a group's first matching row is found,
							' before the balance test. A group whose matching rows all have
							' non-positive balances still shows a header with no rows under it.
							If bFirst = True Then
								html.Append("<tr><th colspan=""")
								html.Append((mURD.VisibleColumnCount * 1).ToString())
								html.Append(""" align=""left"">")
								html.Append(AlmeVo.xNullFunctions.sNull(groupRow("GroupName"), 0, True))
								html.Append(" </th></tr>")
								html.Append(ControlChars.CrLf)
								bFirst = False
							End If
							If AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True) > 0 Then
								Dim sPayDate As String = ""
								If drw("LastPaymentDate") IsNot DBNull.Value Then
									sPayDate = CDate(AlmeVo.xNullFunctions.dNull(drw("LastPaymentDate"), 0, True)).ToShortDateString()
								End If

								mTotalCount += 1
								mTotalSum += AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True)
								mCurrSum += AlmeVo.xNullFunctions.decNull(drw("current"), 0, True)
								m30Sum1 += AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True)
								m60Sum += AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True)
								m90Sum += AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True)

								'Doing some extra counting to include in lines.
								If AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True) > 0 Then
									m30count += 1
								End If
								If AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True) > 0 Then
									m60count += 1
								End If
								If AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True) > 0 Then
									m90count += 1
								End If
								If AlmeVo.xNullFunctions.decNull(drw("current"), 0, True) > 0 Then
									mCurrcount += 1
								End If

								html.Append("<tr>")
								lastColumnType = UserReportDefinition.ColumnTypes.Blank

								For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
									If c.Include Then
										If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
											lastColumnType = c.ColumnType
										End If

										' The same search as in the flat layout. It fires on the
										' first printed row across all groups, not once per group.
										If bFound = False AndAlso (c.ColumnType = UserReportDefinition.ColumnTypes.ARAging30day _
											Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAging60day _
											Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAging90day _
											Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingCurrentDue _
											Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingTotalDue) _
											AndAlso mURD.URDColumns1.IndexOf(c) > 0 Then
											sTACT = mURD.IncludedTypeBefore(c)

											bFound = True
										End If

										Select Case c.ColumnType
											Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount, UserReportDefinition.ColumnTypes.ARAgingTotalDue, UserReportDefinition.ColumnTypes.ARAging30day, UserReportDefinition.ColumnTypes.ARAging60day, UserReportDefinition.ColumnTypes.ARAging90day, UserReportDefinition.ColumnTypes.ARAgingCurrentDue, UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal, UserReportDefinition.ColumnTypes.ARAgingOwner, UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
												html.Append("<td class=""Amount")
												html.Append(c.ColumnType.ToString())
												html.Append(""" align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(c.GetColumnValue(drw, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
												html.Append("</td>")
											Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
												html.Append("<td class=""Amount")
												html.Append(c.ColumnType.ToString())
												html.Append(""" align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(c.GetColumnValue(drw, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
												html.Append("</td>")
											Case Else
												html.Append("<td class=""")
												html.Append(lastColumnType.ToString())
												html.Append(""" align=""")
												html.Append(c.TextAlign)
												html.Append(""">")
												html.Append(c.GetColumnValue(drw, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
												html.Append("</td>")
										End Select
									End If
								Next
								html.Append("</tr>")
							End If
						End If

					Next
				Next
				html.Append("<tr><td>&nbsp;</td></tr>")
				'total row
				html.Append("<tr>")
				lastColumnType = UserReportDefinition.ColumnTypes.Blank
				For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
					If c.Include Then
						If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
							lastColumnType = c.ColumnType
						End If

						Select Case c.ColumnType
							Case UserReportDefinition.ColumnTypes.ARAging30day
								html.Append("<td class=""total")
								html.Append(c.ColumnType.ToString())
								html.Append("""align=""")
								html.Append(c.TextAlign)
								html.Append(""">")
								html.Append(FormatCurrency(m30Sum1, 2))
								html.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAging60day
								html.Append("<td class=""total")
								html.Append(c.ColumnType.ToString())
								html.Append("""align=""")
								html.Append(c.TextAlign)
								html.Append(""">")
								html.Append(FormatCurrency(m60Sum, 2))
								html.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAging90day
								html.Append("<td class=""total")
								html.Append(c.ColumnType.ToString())
								html.Append("""align=""")
								html.Append(c.TextAlign)
								html.Append(""">")
								html.Append(FormatCurrency(m90Sum, 2))
								html.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
								html.Append("<td class=""total")
								html.Append(c.ColumnType.ToString())
								html.Append("""align=""")
								html.Append(c.TextAlign)
								html.Append(""">")
								html.Append(FormatCurrency(mCurrSum, 2))
								html.Append("</td>")
							Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
								html.Append("<td class=""total")
								html.Append(c.ColumnType.ToString())
								html.Append(""" align=""")
								html.Append(c.TextAlign)
								html.Append(""">")
								html.Append(FormatCurrency(mTotalSum, 2))
								html.Append("</td>")
							Case Else
								html.Append("<td class=""total")
								html.Append(c.ColumnType.ToString())
								html.Append("""></td>")
						End Select
					End If
				Next
				html.Append("</tr>")
				If ShowCounts = False Then
					'total counts.
					html.Append("<tr>")
					lastColumnType = UserReportDefinition.ColumnTypes.Blank
					For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
						If c.Include Then
							If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								lastColumnType = c.ColumnType
							End If

							Select Case c.ColumnType
								Case UserReportDefinition.ColumnTypes.ARAging30day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(m30count)
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging60day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(m60count)
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging90day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(m90count)
									html.Append("</td>")

								Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(mCurrcount)
									html.Append("</td>")

								Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.TextAlign)
									html.Append(""">&nbsp;</td>")
								Case Else
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""></td>")
							End Select
						End If
					Next
					html.Append("</tr>")
				End If
				html.Append("<tr><td>&nbsp;</td></tr>")


				'Time to add the posting codes.
				Dim LatePCsTotals As New ArrayList
				For n As Integer = 0 To 4
					LatePCsTotals.Add(CDec(0))
				Next

				' The posting code section does not depend on groups: codes, rules and slot order
				' match the flat layout path.
				For Each p As PostingCodeTotals In mPostingCodeObjects
					If p.TotalSum > CDec(0) Then
						html.Append("<tr>")
						If mURD.ShowPostingCodeSummary = True Then
							lastColumnType = UserReportDefinition.ColumnTypes.Blank
							For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
								If c.Include Then
									If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
										lastColumnType = c.ColumnType
									End If
									Select Case c.ColumnType
										Case UserReportDefinition.ColumnTypes.ARAging30day
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append("""align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(FormatCurrency(p.Total30, 2))
											html.Append("</td>")
											LatePCsTotals(0) += p.Total30
										Case UserReportDefinition.ColumnTypes.ARAging60day
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append("""align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(FormatCurrency(p.Total60, 2))
											html.Append("</td>")
											LatePCsTotals(1) += p.Total60
										Case UserReportDefinition.ColumnTypes.ARAging90day
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append("""align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(FormatCurrency(p.Total90, 2))
											html.Append("</td>")
											LatePCsTotals(2) += p.Total90
										Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append("""align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(FormatCurrency(p.TotalCurrent, 2))
											html.Append("</td>")
											LatePCsTotals(3) += p.TotalCurrent
										Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append(""" align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(FormatCurrency(p.TotalSum, 2))
											html.Append("</td>")
											LatePCsTotals(4) += p.TotalSum
										' Same ordering rule as the flat variant: the amount
										' cases are tested before sTACT.
										Case sTACT
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append(""" align=""")
											html.Append(c.TextAlign)
											html.Append(""">")
											html.Append(p.PostingCode)
											html.Append("</td>")

										Case Else
											html.Append("<td class=""")
											html.Append(c.ColumnType.ToString())
											html.Append("""></td>")
									End Select
								End If
							Next

						End If
						html.Append("</tr>")
					End If
				Next
				If mURD.ShowPostingCodeSummary = True Then
					html.Append("<tr>")
					lastColumnType = UserReportDefinition.ColumnTypes.Blank
					For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
						If c.Include Then
							If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
								lastColumnType = c.ColumnType
							End If

							Select Case c.ColumnType
								Case UserReportDefinition.ColumnTypes.ARAging30day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(LatePCsTotals(0), 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging60day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(LatePCsTotals(1), 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAging90day
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(LatePCsTotals(2), 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append("""align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(LatePCsTotals(3), 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
									html.Append("<td class=""total")
									html.Append(c.ColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.TextAlign)
									html.Append(""">")
									html.Append(FormatCurrency(LatePCsTotals(4), 2))
									html.Append("</td>")
								Case UserReportDefinition.ColumnTypes.Blank
									html.Append("<td class=""")
									html.Append(lastColumnType.ToString())
									html.Append(""" align=""")
									html.Append(c.TextAlign)
									html.Append(""">&nbsp;</td>")
								Case Else
									html.Append("<td class=""")
									html.Append(c.ColumnType.ToString())
									html.Append("""></td>")
							End Select
						End If
					Next

					html.Append("</tr>")
				End If

				html.Append("</td></tr></table>")
				html.Append("</table>")
				html.Append(ControlChars.CrLf)
				If ShowCounts = True Then
					html.Append("</body>")

					html.Append("<script type=""text/javascript"" language=""javascript"">")
					html.Append("   if (window.sCur) sCur.innerText = ' (")
					html.Append(mCurrcount)
					html.Append(")';")
					html.Append("   if (window.s30) s30.innerText = ' (")
					html.Append(m30count)
					html.Append(")';")
					html.Append("   if (window.s60) s60.innerText = ' (")
					html.Append(m60count)
					html.Append(")';")
					html.Append("   if (window.s90) s90.innerText = ' (")
					html.Append(m90count)
					html.Append(")';")
					html.Append("</script>")
					html.Append("</html>")
				Else
					html.Append("</body></html>")
				End If
				mHTML = html.ToString()
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
		Else
			Try
				Dim html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
				html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				html.Append("<head><title>")
				html.Append(Me.ReportTitle)
				html.Append("</title>")
				html.Append("<script language=""javascript"" type=""text/javascript""> ")
				html.Append("function fPrint()")
				html.Append("{")
				html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
				html.Append(" document.all.lClose.style.visibility = ""hidden"";")
				html.Append(" window.print();")
				html.Append(" document.all.lPrint.style.visibility = ""visible"";")
				html.Append(" document.all.lClose.style.visibility = ""visible"";")
				html.Append("}")
				html.Append("</script> </head><body>")
				html.Append("<style type=""text/css"">")
				html.Append("table.bodyStyle {")
				html.Append(ControlChars.CrLf)
				html.Append("background-color: white;")
				html.Append(ControlChars.CrLf)
				html.Append("cellpadding:0;cellspacing:0;")
				html.Append("}")
				html.Append(ControlChars.CrLf)
				html.Append("table.bodyStyle th {")
				html.Append(ControlChars.CrLf)
				html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
				html.Append("cellpadding:0;cellspacing:0;")
				html.Append("border-style:groove;")
				html.Append(ControlChars.CrLf)
				html.Append("border-bottom-width:2px;")
				html.Append(ControlChars.CrLf)
				html.Append("border-top-width:0px;")
				html.Append(ControlChars.CrLf)
				html.Append("border-right-width:0px;")
				html.Append(ControlChars.CrLf)
				html.Append("border-left-width:0px;}")
				html.Append(ControlChars.CrLf)
				html.Append("table.bodyStyle td.header {")
				html.Append(ControlChars.CrLf)
				html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
				html.Append("}")
				html.Append(ControlChars.CrLf)
				html.Append("table.bodyStyle td {")
				html.Append(ControlChars.CrLf)
				html.Append("font-family:Arial;font-size:8pt;")
				html.Append("mso-number-format:\@;") ' format all values as text to prevent excel from displaying it weird
				html.Append(ControlChars.CrLf)
				html.Append("}")
				html.Append("table.bodyStyle td.total {")
				html.Append(ControlChars.CrLf)
				html.Append("font-family:Arial;font-size:8pt;")
				html.Append("cellpadding:0;")
				html.Append("border-style:groove;")
				html.Append(ControlChars.CrLf)
				html.Append("border-bottom-width:0px;")
				html.Append(ControlChars.CrLf)
				html.Append("border-top-width:1px;")
				html.Append(ControlChars.CrLf)
				html.Append("border-right-width:0px;")
				html.Append(ControlChars.CrLf)
				html.Append("border-left-width:0px;}")
				html.Append("@media print {")
				html.Append("thead {display: table-header-group;}")
				html.Append("}")
				html.Append(ControlChars.CrLf)
				html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
				html.Append("</style>")
				html.Append(ControlChars.CrLf)
				html.Append("<table width = ""100%"" border = ""0"">")
				html.Append(ControlChars.CrLf)
				'add the header
				html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
				html.Append("<thead>")
				html.Append("<tr><td class=""header"" colspan=""9"">")
				html.Append(Me.ClientName)
				html.Append("</td></tr>")
				html.Append("<tr><td class=""header"" colspan=""9"">")
				html.Append(Me.ReportTitle)
				html.Append("</td></tr>")
				html.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
				html.Append(mASOfDate.ToShortDateString())
				html.Append("</td></tr>")
				html.Append("<tr><td>&nbsp;</td></tr>") 'add a blank row
				html.Append("<tr>")
				'add the headers

				html.Append("<th align=""left"">Unit</th>")
				html.Append("<th align=""left"">Account Number</th>")
				html.Append("<th align=""left"">Account</th>")
				html.Append("<th align=""right"">Total Due</th>")
				html.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
				html.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
				html.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
				html.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")

				html.Append("</tr>")
				html.Append("</thead>")
				'add the body
				Dim counter As Integer = 0
				Dim bFirst As Boolean = True
				' The same balance-descending Select runs again for each group, so each group
				' scans an identical freshly sorted array.
				For Each groupRow As DataRow In mDS.Tables("groups").Rows
					bFirst = True
					Dim dr() As DataRow = mDS.Tables("total").Select("", "Balance DESC")
					For Each drw As DataRow In dr
						If AlmeVo.xNullFunctions.iNull(groupRow("GroupID"), 0, True) <> 0 And AlmeVo.xNullFunctions.iNull(groupRow("GroupID"), 0, True) = AlmeVo.xNullFunctions.iNull(drw("GroupID"), 0, True) Then
							If bFirst = True Then
								' The group header here spans nine columns, the same span as the
								' fixed title rows.
								html.Append("<tr><th colspan=""9"" align=""left"">")
								html.Append(AlmeVo.xNullFunctions.sNull(groupRow("GroupName"), 0, True))
								html.Append(" </th></tr>")
								html.Append(ControlChars.CrLf)
								bFirst = False
							End If
							If AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True) > 0 Then
								mTotalCount += 1
								counter += 1
								mTotalSum += AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True)
								mCurrSum += AlmeVo.xNullFunctions.decNull(drw("current"), 0, True)
								m30Sum1 += AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True)
								m60Sum += AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True)
								m90Sum += AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True)

								'Doing some extra counting to include in lines.
								If AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True) > 0 Then
									m30count += 1
								End If
								If AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True) > 0 Then
									m60count += 1
								End If
								If AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True) > 0 Then
									m90count += 1
								End If
								If AlmeVo.xNullFunctions.decNull(drw("current"), 0, True) > 0 Then
									mCurrcount += 1
								End If

								html.Append("<tr>")

								Dim sUnit As String = ""
								If AlmeVo.xNullFunctions.sNull(drw("UnitNumber"), 0, True) = "" Then
									sUnit = AlmeVo.xNullFunctions.sNull(drw("LotNumber"), 0, True)
								Else
									sUnit = AlmeVo.xNullFunctions.sNull(drw("UnitNumber"), 0, True)
								End If
								If sUnit = "0" Then
									sUnit = ""
								End If
								html.Append("<td>")
								html.Append(sUnit)
								html.Append("</td>")

								Dim sAcct As String = ""
								sAcct = AlmeVo.xNullFunctions.sNull(drw("AccountNumber"), 0, True)
								If drw.Table.Columns.Contains("PriorOwner") AndAlso AlmeVo.xNullFunctions.bNull(drw("PriorOwner"), 0, True) = True Then
									sAcct = " * " & AlmeVo.xNullFunctions.sNull(drw("AccountNumber"), 0, True)
								End If

								html.Append("<td>")
								html.Append(sAcct)
								html.Append("</td>")
								html.Append("<td align=""left"">")
								html.Append(AlmeVo.xNullFunctions.sNull(drw("TAcctName"), 0, True))
								html.Append("</td>")
								html.Append("<td align=""right"">")
								html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("balance"), 0, True), 2), ""))
								html.Append("</td>")
								html.Append("<td align=""right"">")
								html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("current"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("current"), 0, True), 2), ""))
								html.Append("</td>")
								html.Append("<td align=""right"">")
								html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("late30"), 0, True), 2), ""))
								html.Append("</td>")
								html.Append("<td align=""right"">")
								html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("late60"), 0, True), 2), ""))
								html.Append("</td>")
								html.Append("<td align=""right"">")
								html.Append(IIf(AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True) > 0, FormatCurrency(AlmeVo.xNullFunctions.decNull(drw("late90"), 0, True), 2), ""))
								html.Append("</td>")
								html.Append("</tr>")
							End If
						End If

					Next
				Next
				html.Append("<tr><td>&nbsp;</td></tr>")
				'total row
				html.Append("<tr>")

				html.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
				html.Append("<td class=""total"" align=""right"">")
				html.Append(FormatCurrency(mTotalSum, 2))
				html.Append("</td>")
				html.Append("<td class=""total"" align=""right"">")
				html.Append(FormatCurrency(mCurrSum, 2))
				html.Append("</td>")
				html.Append("<td class=""total"" align=""right"">")
				html.Append(FormatCurrency(m30Sum1, 2))
				html.Append("</td>")
				html.Append("<td class=""total"" align=""right"">")
				html.Append(FormatCurrency(m60Sum, 2))
				html.Append("</td>")
				html.Append("<td class=""total"" align=""right"">")
				html.Append(FormatCurrency(m90Sum, 2))
				html.Append("</td>")
				html.Append("</tr>")
				If ShowCounts = False Then
					'total counts.
					html.Append("<tr>")
					html.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(counter)
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(mCurrcount)
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(m30count)
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(m60count)
					html.Append("</td>")
					html.Append("<td class=""total"" align=""right"">")
					html.Append(m90count)
					html.Append("</td>")

					html.Append("</tr>")
				End If
				'Time to add the posting codes.
				html.Append("<tr><td>&nbsp;</td></tr>")
				Dim LatePCsTotals As New ArrayList
				For n As Integer = 0 To 4
					LatePCsTotals.Add(CDec(0))
				Next
				For Each p As PostingCodeTotals In mPostingCodeObjects
					' CBool turns any non-zero TotalSum into True, so negative totals print here
					' as they do in the flat fixed layout.
					If CBool(p.TotalSum) Then
						html.Append("<tr>")
						LatePCsTotals(0) += p.Total30
						LatePCsTotals(1) += p.Total60
						LatePCsTotals(2) += p.Total90
						LatePCsTotals(3) += p.TotalCurrent
						LatePCsTotals(4) += p.TotalSum

						html.Append("<td colspan=""3"" align=""right""><b>")
						html.Append(p.PostingCode)
						html.Append(":</b></td>")
						html.Append("<td align=""right"">")
						html.Append(FormatCurrency(p.TotalSum, 2))
						html.Append("</td>")
						html.Append("<td align=""right"">")
						html.Append(FormatCurrency(p.TotalCurrent, 2))
						html.Append("</td>")
						html.Append("<td align=""right"">")
						html.Append(FormatCurrency(p.Total30, 2))
						html.Append("</td>")
						html.Append("<td align=""right"">")
						html.Append(FormatCurrency(p.Total60, 2))
						html.Append("</td>")
						html.Append("<td align=""right"">")
						html.Append(FormatCurrency(p.Total90, 2))
						html.Append("</td>")
						html.Append("</tr>")
					End If
				Next
				html.Append("<tr>")
				html.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
				html.Append("<td align=""right"" class=""total"">")
				html.Append(FormatCurrency(LatePCsTotals(4), 2))
				html.Append("</td>")
				html.Append("<td align=""right"" class=""total"">")
				html.Append(FormatCurrency(LatePCsTotals(3), 2))
				html.Append("</td>")
				html.Append("<td align=""right"" class=""total"">")
				html.Append(FormatCurrency(LatePCsTotals(0), 2))
				html.Append("</td>")
				html.Append("<td align=""right"" class=""total"">")
				html.Append(FormatCurrency(LatePCsTotals(1), 2))
				html.Append("</td>")
				html.Append("<td align=""right"" class=""total"">")
				html.Append(FormatCurrency(LatePCsTotals(2), 2))
				html.Append("</td>")
				html.Append("</tr>")


				html.Append("</td></tr></table>")
				html.Append("</table>")
				html.Append(ControlChars.CrLf)
				If ShowCounts = True Then
					html.Append("</body>")

					html.Append("<script type=""text/javascript"" language=""javascript"">")
					html.Append("   sCur.innerText = ' (")
					html.Append(mCurrcount)
					html.Append(")';")
					html.Append("   s30.innerText = ' (")
					html.Append(m30count)
					html.Append(")';")
					html.Append("   s60.innerText = ' (")
					html.Append(m60count)
					html.Append(")';")
					html.Append("   s90.innerText = ' (")
					html.Append(m90count)
					html.Append(")';")
					html.Append("</script>")
					html.Append("</html>")
				Else
					html.Append("</body></html>")
				End If
				mHTML = html.ToString()
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
		End If


		Return True
	End Function

	''' <summary>
	''' Loads all data and then renders. In cost center mode the whole job goes to a new cost center
	''' report object. Otherwise the method fills "total", "PCtotal", "PCS", "Lates" and "PCLates",
	''' merges "Lates" into "total", builds the posting code totals, and calls the flat or rental
	''' renderer. Any load failure returns False with erMsg set by SelectFill.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim timer As Stopwatch = Stopwatch.StartNew()
		Try
			Try

				Dim sSQL As String = ""
				Dim bShowLastPayment As Boolean = False

				' The cost center report gets new connection parameters built from Globals.DT and
				' the global user. It also receives ShowCounts and the ID list, plus the
				' definition when one exists; its RunReport produces the page, which is copied
				' into mHTML.
				If mByCostCenter = True Then
					If mURD Is Nothing Then
						mARCC = New ARAgingReportByPostingCodeSelectionCC(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), Me.ClientID, Me.ReportTitle, Me.ClientName, mASOfDate, ShowCounts, mARPCIDS)
					Else
						mARCC = New ARAgingReportByPostingCodeSelectionCC(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), Me.ClientID, Me.ReportTitle, Me.ClientName, mASOfDate, mURD, ShowCounts, mARPCIDS)
					End If

					Dim success As Boolean = mARCC.RunReport(erMsg)
					mHTML = mARCC.ReportHTML
					Return success
				End If

				' bShowLastPayment becomes True if any column of the definition has a last payment
				' type, whether or not it is included. The flag is passed to the balance and range
				' procedures. Without a definition it stays False.
				If Not mURD Is Nothing Then
					For Each c As UserReportDefinition.URDCol In Me.mURD.URDColumns1
						If c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
							bShowLastPayment = True
							Exit For
						End If
					Next
				End If


				' Moves the through date to the last second of its day, so queries and window ends
				' include that whole day. Calling it again on an already adjusted date changes
				' nothing.
				mASOfDate = New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
				mDS = New DataSet
				' Zeroes every sum and count before loading, because the renderers only add to
				' them.
				mTotalCount = 0 : mCurrcount = 0 : m30count = 0 : m60count = 0 : m90count = 0
				mTotalSum = CDec(0) : mCurrSum = CDec(0) : m30Sum1 = CDec(0) : m60Sum = CDec(0) : m90Sum = CDec(0)

				' Fills "total" with the open balances. The arguments are, in order: client, prior
				' flag, current flag, end of the through day, last payment flag, and the posting
				' code list text. Values are concatenated into the EXEC text after formatting
				' through xNullFunctions.
				sSQL = "EXEC [GetLateClientOpenBalancesByPC] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 0, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & AlmeVo.xNullFunctions.dNull(New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & ", " & AlmeVo.xNullFunctions.bNull(bShowLastPayment, 1, True) & "," & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True)
				If Globals.DT.SelectFill(sSQL, "total", mDS, erMsg) = False Then
					Return False
				End If

				' Fills "PCtotal" with the same client, owner flags and date, but with no posting
				' code list.
				sSQL = "EXEC [GetLateClientOpenBalancesPCSummary] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 0, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & AlmeVo.xNullFunctions.dNull(New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)
				If Globals.DT.SelectFill(sSQL, "PCtotal", mDS, erMsg) = False Then
					Return False
				End If

				Dim D0 As DateTime
				Dim DD0 As DateTime
				Dim D30 As DateTime
				Dim DD30 As DateTime
				Dim D60 As DateTime
				Dim DD60 As DateTime
				Dim D90 As DateTime
				Dim DD90 As DateTime
				' The windows are contiguous, and each starts the day after the previous one ends.
				' With through day T: the 90 window runs from the fixed floor to the end of T-90,
				' the 60 window from the start of T-89 to the end of T-60, the 30 window from T-59
				' to T-30, and the current window from T-29 to the end of T.
				D90 = New DateTime(1800, 1, 1)
				DD90 = mASOfDate.AddDays(-90)
				DD90 = New DateTime(DD90.Year, DD90.Month, DD90.Day, 23, 59, 59)
				D60 = mASOfDate.AddDays(-89)
				D60 = New DateTime(D60.Year, D60.Month, D60.Day, 0, 0, 0)
				DD60 = mASOfDate.AddDays(-60)
				DD60 = New DateTime(DD60.Year, DD60.Month, DD60.Day, 23, 59, 59)
				D30 = mASOfDate.AddDays(-59)
				D30 = New DateTime(D30.Year, D30.Month, D30.Day, 0, 0, 0)
				DD30 = mASOfDate.AddDays(-30)
				DD30 = New DateTime(DD30.Year, DD30.Month, DD30.Day, 23, 59, 59)
				D0 = mASOfDate.AddDays(-29)
				D0 = New DateTime(D0.Year, D0.Month, D0.Day, 0, 0, 0)
				DD0 = mASOfDate
				DD0 = New DateTime(DD0.Year, DD0.Month, DD0.Day, 23, 59, 59)

				' Loads the client's posting codes into "PCS". Its order sets the order of
				' mPostingCodeObjects and so of the posting code rows.
				sSQL = "EXEC [LoadReportingPostingCodes] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True)
				If Globals.DT.SelectFill(sSQL, "PCS", mDS, erMsg) = False Then
					Return False
				End If

				' Fills "Lates" with aged amounts per UnitAccountID and TAcctID for the eight
				' window bounds, the through date, the last payment flag and the selected code
				' list. The merge below matches on those two ID columns.
				sSQL = "EXEC [GetLateClientOpenBalancesByRangeTAcctCombinedPC] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D90, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD90, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D60, 1, True) &
				"," & AlmeVo.xNullFunctions.dNull(DD60, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D30, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD30, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D0, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD0, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & "," & AlmeVo.xNullFunctions.bNull(bShowLastPayment, 1, True) &
				"," & AlmeVo.xNullFunctions.sNull(mPCIDS, 1, True) 'Totals for the above two.
				If Globals.DT.SelectFill(sSQL, "Lates", mDS, erMsg) = False Then
					Return False
				End If

				' Fills "PCLates" with per-code window sums for the same bounds and owner flags.
				' It has no code list, so the selection is applied in code against mARPCIDS.
				sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCombined] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D90, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD90, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D60, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD60, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D30, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD30, 1, True) & "," & AlmeVo.xNullFunctions.dNull(D0, 1, True) & "," & AlmeVo.xNullFunctions.dNull(DD0, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mASOfDate, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1, True) & "," & AlmeVo.xNullFunctions.bNull(mIncludeCurrent, 1, True)
				If Globals.DT.SelectFill(sSQL, "PCLates", mDS, erMsg) = False Then
					Return False
				End If

				' Adds the four bucket columns to "total". They start as DBNull and stay that way
				' for any row that gets no positive amount below.
				mDS.Tables("total").Columns.Add("current", GetType(Decimal))
				mDS.Tables("total").Columns.Add("late30", GetType(Decimal))
				mDS.Tables("total").Columns.Add("late60", GetType(Decimal))
				mDS.Tables("total").Columns.Add("late90", GetType(Decimal))
				For Each drTotal As DataRow In mDS.Tables("total").Rows
					Dim PriorOwner As Boolean = False
					If drTotal.Table.Columns.Contains("PriorOwner") Then
						PriorOwner = CBool(AlmeVo.xNullFunctions.bNull(drTotal("PriorOwner"), 0, True))
					End If
					' Operator precedence makes this (PriorOwner And mIncludePrior) Or Not
					' PriorOwner. Prior-owner rows receive bucket amounts only when prior owners
					' are included, and all other rows always do.
					If PriorOwner And mIncludePrior = True Or PriorOwner = False Then
						' Filters "Lates" to the rows of this account and transaction account.
						' Several matching rows are all added into the same "total" row.
						Dim dr() As DataRow = mDS.Tables("Lates").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(drTotal("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(drTotal("TAcctID"), 0, True))
						For Each drL90 As DataRow In dr
							' Only positive range amounts are added, so a negative late90 of -10
							' is ignored while 40 and 15 add up to 55. A DBNull cell is set to 0
							' first, because adding to DBNull would fail.
							If AlmeVo.xNullFunctions.decNull(drL90("Late90"), 0, True) > 0 Then
								If drTotal("late90") Is DBNull.Value Then
									drTotal("late90") = 0
								End If
								drTotal("late90") += drL90("Late90")
							End If
							If AlmeVo.xNullFunctions.decNull(drL90("Late60"), 0, True) > 0 Then
								If drTotal("late60") Is DBNull.Value Then
									drTotal("late60") = 0
								End If
								drTotal("late60") += drL90("Late60")
							End If
							If AlmeVo.xNullFunctions.decNull(drL90("Late30"), 0, True) > 0 Then
								If drTotal("late30") Is DBNull.Value Then
									drTotal("late30") = 0
								End If
								drTotal("late30") += drL90("Late30")
							End If
							If AlmeVo.xNullFunctions.decNull(drL90("current"), 0, True) > 0 Then
								If drTotal("current") Is DBNull.Value Then
									drTotal("current") = 0
								End If
								drTotal("current") += drL90("current")
							End If
						Next
					End If
				Next
				' "Lates" has been merged into "total" and nothing later reads it, so it is
				' removed from the set.
				mDS.Tables.Remove("Lates")

				mPostingCodeObjects = New ArrayList

				' Adds a Used text column to both summary tables. Only "PCLates" rows get a mark
				' below.
				mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
				mDS.Tables("PCLates").Columns.Add("Used", GetType(String))
				For Each f As DataRow In mDS.Tables("PCS").Rows
					' A code takes part only if its ID is in the constructor's list. Each selected
					' code then sums every matching "PCLates" row into its five totals.
					If mARPCIDS.Contains(AlmeVo.xNullFunctions.iNull(f("PostingCodeID"), 0, True)) Then
						Dim pc As New PostingCodeTotals
						pc.PostingCode = AlmeVo.xNullFunctions.sNull(f("PostingCode"), 0, True)
						pc.PostingCodeID = CInt(AlmeVo.xNullFunctions.iNull(f("PostingCodeID"), 0, True))
						mPostingCodeObjects.Add(pc)
						Dim dr() As DataRow = mDS.Tables("PCLates").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(pc.PostingCodeID, 1, True))
						For Each r90 As DataRow In dr
							pc.Total30 += AlmeVo.xNullFunctions.decNull(r90("PCLate30"), 0, True)
							pc.Total60 += AlmeVo.xNullFunctions.decNull(r90("PCLate60"), 0, True)
							pc.Total90 += AlmeVo.xNullFunctions.decNull(r90("PCLate90"), 0, True)
							pc.TotalCurrent += AlmeVo.xNullFunctions.decNull(r90("PCCurrent"), 0, True)
							pc.TotalSum += AlmeVo.xNullFunctions.decNull(r90("PCTotal"), 0, True)
							' Marks each "PCLates" row that was added into a code's totals.
							r90("Used") = "X"
						Next
					End If
				Next
				' Rental clients need the "groups" table before rendering. It is loaded into a
				' separate DataSet and copied in, because a DataTable can belong to only one
				' DataSet at a time. The rental renderer looks the table up by the name "groups".
				If mbRentalClient Then
					Dim ds As New DataSet
					sSQL = "EXEC  [LoadAllRentalGroupsFromClientIDForReports] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True)
					If Not Globals.DT.SelectFill(sSQL, "groups", ds, erMsg) Then Return False
					mDS.Tables.Add(ds.Tables(0).Copy())
					ds = New DataSet
					' The renderer's False result, with its erMsg, passes straight back to the
					' caller.
					If Not RunHTMLReportRental(erMsg) Then Return False
				Else
					If Not RunHTMLReport(erMsg) Then Return False
				End If
			Catch ex As Exception
				' Load and merge errors are returned as False with the exception message. They are
				' not rethrown, so the outer fault log sees only exceptions thrown outside this
				' block.
				erMsg = ex.Message
				Return False
			End Try

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			timer.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
	Private Function GetAddress(dr As DataRow) As String
		Dim sAddress As String = ""
		If AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then
			sAddress &= AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True)
		End If
		If AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then
			sAddress &= IIf(sAddress = "", "", " ") & AlmeVo.xNullFunctions.sNull(dr("Address1"), 0, True)
		End If
		Return sAddress
	End Function
#End Region

End Class
