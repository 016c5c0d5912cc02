' Builds an HTML rent-roll report for one client as of a given date. RunReport loads unit rows and
' billing-record rows from two stored procedures into mDS, writes each unit's recurring-charge
' total into its RecAmount column, and then calls RunHTMLReport, which stores the finished page in
' mHTML. When a user report definition is supplied, the page follows that definition's columns,
' sort and totals. Without one, a fixed ten-column layout lists each unit, the unit's billing
' records and a vacancy summary. GetBillingRecordSQFTObject caches the square-foot cost for each
' billing record and serves both the calculation in RunReport and the detail lines of the fixed
' layout.
Imports CommonClasses
Imports CommonClasses.Globals
Imports LoggingService

Imports Reports.UserReportDefinition
Imports CaliberData.DataSetOperations
Imports CaliberData
Imports System.Collections
Imports System.Text
Imports AlmeVo

Public Class RentRollDetailed
    Inherits ReportBase

    ''' <summary>
    ''' Cache entry for one billing record, holding its total billable square footage and the cost
    ''' per square foot derived from it. Instances are built only by GetBillingRecordSQFTObject and
    ''' kept in mARSQFTObjects.
    ''' </summary>
    Private Class BillingRecordSQFT

        Private mBillingRecordID As Integer = 0
        Private mTotalSQFt As Decimal = 0
        Private mCostPerSQFT As Decimal = 0

        Public Sub New()

        End Sub

        Public Property BillingRecordID() As Integer
            Get
                Return mBillingRecordID
            End Get
            Set(ByVal value As Integer)
                mBillingRecordID = value
            End Set
        End Property

        Public Property TotalSQFT() As Decimal
            Get
                Return mTotalSQFt
            End Get
            Set(ByVal value As Decimal)
                mTotalSQFt = value
            End Set
        End Property

        Public Property CostPerSQFT() As Decimal
            Get
                Return mCostPerSQFT
            End Get
            Set(ByVal value As Decimal)
                mCostPerSQFT = value
            End Set
        End Property

    End Class 'BillingRecordSQFT

    ''' <summary>
    ''' After RunReport, Tables(0) is the "data" table with one row per unit and Tables(1) is the
    ''' "det" table with one row per billing record per unit. The code reads them both by index and
    ''' by name, so the fill order in RunReport must stay as it is.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Report date. RunReport strips the time part to midnight before the date is used in SQL and
    ''' in the fixed-layout heading.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Created on first use. It is never cleared, so it keeps every square-foot cost computed
    ''' during the life of this instance, including across repeated RunReport calls.
    ''' </summary>
    Private mARSQFTObjects As ArrayList
    ''' <summary>
    ''' When this is Nothing, RunHTMLReport uses the fixed layout; otherwise it drives columns, sort
    ''' order and styles.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    Private mClientMainModule As AlmeVo.Enums.CaliberMainModules

    ''' <summary>
    ''' Constructor without a report definition, so the fixed HTML layout is used.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, _
                    ByVal iClientID As Integer, _
                    ByVal eClientMM As AlmeVo.Enums.CaliberMainModules, _
                    ByVal sReportName As String, _
                    ByVal sClientName As String, _
                    ByVal dAsOfDate As Date)


        MyBase.New(_cp, Enums.ReportTypes.rtRentRollDetailReport)

        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mASOfDate = dAsOfDate
        mClientMainModule = eClientMM

    End Sub

    ''' <summary>
    ''' Constructor with a report definition, so RunHTMLReport renders the definition's configurable
    ''' column layout.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, _
                    ByVal iClientID As Integer, _
                    ByVal eClientMM As AlmeVo.Enums.CaliberMainModules, _
                    ByVal sReportName As String, _
                    ByVal sClientName As String, _
                    ByVal dAsOfDate As Date, _
                    ByVal uURD As UserReportDefinition)


        MyBase.New(_cp, Enums.ReportTypes.rtRentRollDetailReport)

        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mASOfDate = dAsOfDate
        mClientMainModule = eClientMM
        mURD = uURD

    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "RentRollDetailed"
        End Get
    End Property

    ''' <summary>
    ''' Returns False with erMsg set when either data load fails or any step throws; otherwise
    ''' returns the result of RunHTMLReport. The Finally block logs the elapsed time on every exit
    ''' path, including the early False returns.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)

        Dim stw As Stopwatch = Stopwatch.StartNew()

        Try
            Try

                Dim sql As String = ""
                mDS = New DataSet()
                ' First day of the as-of month at midnight, passed to the load procedure as its
                ' third argument. For example, an as-of date of 17 Mar becomes 1 Mar.
                Dim lastofordate2 As New Date(mASOfDate.Year, mASOfDate.Month, 1, 0, 0, 0)
                Me.mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 0, 0, 0)

                ' The first procedure fills the "data" table, which becomes Tables(0) and supplies
                ' UnitID, BillableSQFT, Ownership, BillingValue and the display columns read
                ' later.
                sql = "EXEC [LoadRentRollDetailReportData] " & _
                      xNullFunctions.iNull(Me.ClientID) & ", " & _
                      xNullFunctions.dNull(mASOfDate, 1) & "," & _
                      xNullFunctions.dNull(lastofordate2, 1)

                If Not DT.SelectFillDataset(sql, "data", mDS, erMsg) Then
                    Return False
                End If

                ' The second procedure fills "det", which becomes Tables(1). It provides the
                ' billing records (ItemID, BillingRecordID, CalcType, Amount, BRName, dates) and,
                ' in its first row, the vacancy totals used by the fixed layout.
                sql = "EXEC [GetRentRollReportDetails] " & xNullFunctions.iNull(Me.ClientID, 1)

                If Not DT.SelectFillDataset(sql, "det", mDS, erMsg) Then
                    Return False
                End If

                ' Computes each unit's recurring amount by summing its billing records under the
                ' per-type rule below. The rendering code reads RecAmount, so this loop must run
                ' before RunHTMLReport.
                For Each dr As DataRow In mDS.Tables(0).Rows
                    ' Resets the value before accumulating, so the sum starts from zero whatever
                    ' the procedure returned.
                    dr("RecAmount") = 0.0F
                    Dim amt As Decimal = 0
                    Dim recamt As Decimal = 0
                    Dim costs As Decimal = 0
                    Dim brRows() As DataRow = Nothing

                    ' Billing-record rows attached to this unit, matched by ItemID against the
                    ' unit's UnitID. A unit with no billing records keeps a RecAmount of zero.
                    brRows = mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(dr("UnitID")))

                    For Each brDR As DataRow In brRows
                        Dim CalcType As Integer = xNullFunctions.iNull(brDR("CalcType"))
                        Dim BR_RecID As Integer = xNullFunctions.iNull(brDR("BillingRecordID"))
                        amt = xNullFunctions.decNull(brDR("Amount"))


                        ' Only square-foot records need a cost rate. The first call for a billing
                        ' record queries its total footage; later calls reuse the cached rate.
                        If CalcType = caCompSquareFeet Then
                            costs = GetBillingRecordSQFTObject(BR_RecID, amt).CostPerSQFT
                        Else

                        End If
                        Dim sqft As Integer = 0
                        ' Defaults to the raw amount. It stays at that value for the custom and
                        ' per-unit types and for a non-positive type.
                        recamt = amt
                        Select Case CalcType
                            Case caFlatRate

                                ' A flat rate is split evenly among every row in Tables(1) that
                                ' shares this BillingRecordID. For example, 300.00 shared by three
                                ' units gives 100.00 each.
                                recamt = Math.Round(amt / mDS.Tables(1).Select("BillingRecordID = " & xNullFunctions.iNull(BR_RecID, 1)).Length, 2)

                            Case caCompSquareFeet

                                ' Cost per square foot times the unit's billable footage. For
                                ' example, an amount of 1000 over 4000 total square feet gives
                                ' 0.25, and 1200 billable square feet gives 300.00.
                                recamt = Math.Round(costs * xNullFunctions.iNull(dr("BillableSQFT")), 2)
                                sqft = sqft + xNullFunctions.iNull(dr("BillableSQFT"))
                            Case caPercent
                                ' Amount times the unit's BillingValue. For example, 500 × 0.1
                                ' gives 50.00.
                                recamt = Math.Round(amt * xNullFunctions.decNull(dr("BillingValue")), 2)
                            Case caCustom

                            Case caPerUnit

                            Case Else
                                If CalcType > 0 Then
                                    ' Any other positive type is split by ownership percentage,
                                    ' rounded to eight decimals before the final rounding to
                                    ' cents. For example, Ownership 2.5 gives 0.025, and 1000 ×
                                    ' 0.025 gives 25.00.
                                    recamt = Math.Round(amt * Math.Round((xNullFunctions.decNull(dr("Ownership")) / 100), 8), 2)
                                End If
                        End Select
                        ' Adds up across all of the unit's billing records. For example, a flat
                        ' 100.00 plus a percent 50.00 gives a RecAmount of 150.00.
                        dr("RecAmount") += recamt
                    Next

                Next

                If Not Me.RunHTMLReport(erMsg) Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            stw.Stop()

            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stw.ElapsedMilliseconds, "Shared.Report Execution")

        End Try
    End Function


    ''' <summary>
    ''' Produces mHTML from the data already loaded into mDS, so RunReport must have filled it
    ''' first. Inner exceptions become a False return with erMsg set, and the elapsed time is logged
    ''' in every case.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)

        Dim stw As Stopwatch = Stopwatch.StartNew()
        Try


            If Not (mURD Is Nothing) Then
                Try
                    Dim hb As StringBuilder
                    Dim colType As ColumnTypes
                    Dim sortString As String
                    Dim bSortByAddress, bSortByUnitNumber, bSortByAccountNumber As Boolean

                    ' Puts the definition's columns into order before the header and body loops
                    ' walk URDColumns1. Both loops depend on that same order.
                    Me.mURD.SortColumns()

                    hb = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    hb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    hb.Append("<head><title>")
                    hb.Append(Me.ReportTitle)
                    hb.Append("</title>")

                    hb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    hb.Append("function fPrint()")
                    hb.Append("{")
                    hb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    hb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    hb.Append(" window.print();")
                    hb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    hb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    hb.Append("}")
                    hb.Append("</script> ")

                    hb.Append(Functions.BuildStyleSection(mURD, True))
                    hb.Append("</head><body>")
                    hb.Append("<table width = ""100%"" border = ""0"">")
                    hb.Append(vbCrLf)
                    hb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                    'makes the heading page
                    hb.Append("<thead>")
                    ' The title rows span as many cells as there are visible columns.
                    hb.Append("<tr><td class=""header"" colspan=""" & (Me.mURD.VisibleColumnCount * 1).ToString & """>")
                    hb.Append(Me.ClientName)
                    hb.Append("</td></tr>")
                    hb.Append("<tr><td class=""header"" colspan=""" & (Me.mURD.VisibleColumnCount * 1).ToString & """>")
                    hb.Append(Me.ReportTitle)
                    hb.Append("</td></tr>")
                    hb.Append("<tr><td>&nbsp;</td></tr>")
                    hb.Append("<tr>")

                    ' colType carries the most recent non-blank column type forward, so a blank
                    ' column takes the CSS class of the column before it. A blank column that
                    ' comes first gets the Blank class.
                    colType = ColumnTypes.Blank
                    '''Builds the header columns
                    For Each HomeownerCol As URDCol In mURD.URDColumns1

                        If HomeownerCol.Include Then

                            If HomeownerCol.ColumnType <> ColumnTypes.Blank Then
                                colType = HomeownerCol.ColumnType
                            Else
                                ' This changes the definition object itself: a blank column's
                                ' display name becomes a non-breaking space.
                                HomeownerCol.DisplayName = "&nbsp;"
                            End If

                            hb.Append("<th class=""" & colType.ToString & """ align=""" & HomeownerCol.HeaderAlign & """>")

                            hb.Append(HomeownerCol.DisplayName)
                            hb.Append("</th>")

                        End If
                    Next
                    hb.Append("</tr>")
                    hb.Append("</thead>")

                    sortString = ""
                    bSortByAddress = False
                    bSortByUnitNumber = False
                    bSortByAccountNumber = False

                    ' Turns the definition's sort column into a DataTable sort expression.
                    ' Address, unit number and account number leave the expression empty and set a
                    ' flag for a custom comparer instead. Recurring charges, lease status and last
                    ' payment date produce no sort, so rows keep their table order.
                    Select Case mURD.SortColumn
                        Case ColumnTypes.RentRollAccountNumber
                            sortString = "AccountNumber"

                            bSortByAccountNumber = True
                            sortString = ""
                        Case ColumnTypes.RentRollBalanceDue
                            sortString = "CurrentBalance"
                        Case ColumnTypes.RentRollChargesMTD
                            sortString = "MTDCharge"
                        Case ColumnTypes.RentRollAdjustmentsMTD
                            sortString = "MTDAdjustment"
                        Case ColumnTypes.RentRollDisplayName
                            sortString = "DisplayName"
                        Case ColumnTypes.RentRollLeaseEndDate
                            sortString = "RentalEndDate"
                        Case ColumnTypes.RentRollLeaseStartDate
                            sortString = "RentalStartDate"
                        Case ColumnTypes.RentRollPaymentsMTD
                            sortString = "MTDPayment"
                        Case ColumnTypes.RentRollPercentOwnership
                            sortString = "Ownership"
                        Case ColumnTypes.RentRollSecurityDeposit
                            sortString = "SecDepBalance"
                        Case ColumnTypes.RentRollSQFT
                            sortString = "BillableSQFT"
                        Case ColumnTypes.RentRollUnitAddress
                            bSortByAddress = True

                            sortString = ""
                        Case ColumnTypes.RentRollUnitNumber
                            bSortByUnitNumber = True

                            sortString = ""
                        Case ColumnTypes.RentRollRecurringCharges
                            ' nothing
                        Case ColumnTypes.RentRollLeaseStatus
                            ' nothing
                        Case ColumnTypes.RentRollLastPaymentDate
                            ' nothing
                    End Select

                    ' Appends the direction only for ASC or DESC. A bare column name sorts
                    ' ascending under DataTable rules.
                    If sortString <> "" Then
                        If mURD.SortOrder = UserReportDefinition.SortOrders.ASC Then
                            sortString = sortString & " ASC"
                        ElseIf mURD.SortOrder = UserReportDefinition.SortOrders.DESC Then
                            sortString = sortString & " DESC"

                        End If
                    End If
                    Dim drs() As DataRow

                    ' An empty filter returns every row of "data", ordered by sortString when one
                    ' was set.
                    drs = Me.mDS.Tables("data").Select("", sortString)

                    ' The comparer sorts run after the Select and reorder the whole array. Only
                    ' one flag can be set, because each comes from a single case of the Select
                    ' Case.
                    If bSortByAddress Then
                        Array.Sort(drs, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.sun_Addr, IIf(mURD.SortOrder = UserReportDefinition.SortOrders.ASC, DataCore.Units.Sorter.SortDirections.sdAsc, DataCore.Units.Sorter.SortDirections.sdDesc), False))
                    End If
                    If bSortByUnitNumber Then
                        Array.Sort(drs, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.sun_UnitNumber, IIf(mURD.SortOrder = UserReportDefinition.SortOrders.ASC, DataCore.Units.Sorter.SortDirections.sdAsc, DataCore.Units.Sorter.SortDirections.sdDesc), False))
                    End If

                    If bSortByAccountNumber Then
                        Array.Sort(drs, New HomeownerReport.AccountNumSorter(mURD.SortOrder))
                    End If
                    ' Holds one running total per column, found by the column's index in
                    ' URDColumns1. The list grows by one column count on each row, but IndexOf
                    ' returns only 0 to Count-1, so the sums build up in the first block of slots
                    ' and the footer reads those.
                    Dim rowAmounts As New ArrayList
                    Dim isFirstPass As Boolean = True

                    colType = ColumnTypes.Blank


                    ' isFirstPass is never set to False in this loop, so a table row is written
                    ' for every data row.
                    For Each dr As DataRow In drs
                        For i As Integer = 0 To mURD.URDColumns1.Count - 1
                            rowAmounts.Add(Decimal.Zero)
                        Next

                        'this loop writes out the given row	
                        If isFirstPass Then
                            hb.Append("<tr>")

                            For Each HomeownerCol As URDCol In mURD.URDColumns1
                                If HomeownerCol.Include Then

                                    If HomeownerCol.ColumnType <> ColumnTypes.Blank Then
                                        colType = HomeownerCol.ColumnType
                                    Else

                                    End If

                                    Dim align As String = HomeownerCol.TextAlign

                                    Dim isDollar As Boolean = False
                                    Dim isDate As Boolean = False

                                    ' Money columns are right-aligned, flagged for the Amount CSS
                                    ' class and added to their column total. Payments and
                                    ' adjustments are totaled as absolute values. For example,
                                    ' payments of -50 and -25 give a footer of 75.
                                    If HomeownerCol.ColumnType = ColumnTypes.RentRollBalanceDue Then

                                        align = "right"


                                        isDollar = True
                                        rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol)) += xNullFunctions.decNull(dr("CurrentBalance"))

                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollChargesMTD Then
                                        align = "right"

                                        isDollar = True
                                        rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol)) += xNullFunctions.decNull(dr("MTDCharge"))

                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollPaymentsMTD Then

                                        align = "right"
                                        isDollar = True
                                        rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol)) += Math.Abs(xNullFunctions.decNull(dr("MTDPayment")))

                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollAdjustmentsMTD Then

                                        align = "right"
                                        isDollar = True
                                        rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol)) += Math.Abs(xNullFunctions.decNull(dr("MTDAdjustment")))

                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollRecurringCharges Then

                                        align = "right"
                                        isDollar = True
                                        ' Recurring charges total the RecAmount values that
                                        ' RunReport computed.
                                        rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol)) += xNullFunctions.decNull(dr("RecAmount"))
                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollSecurityDeposit Then
                                        align = "right"
                                        isDollar = True
                                        rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol)) += xNullFunctions.decNull(dr("SecDepBalance"))
                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollLeaseStartDate Then

                                        align = "center"
                                        isDate = True
                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollLeaseEndDate Then

                                        align = "center"
                                        isDate = True
                                    ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollLastPaymentDate Then

                                        align = "center"
                                        isDate = True

                                    End If

                                    ' Each branch chooses only the cell wrapper and class. The
                                    ' text itself always comes from GetColumnValue, which receives
                                    ' the definition's PriorOwnerField.
                                    If isDollar Then
                                        hb.Append("<td class=""Amount" & colType.ToString & """ align=""" & align & """>")

                                        hb.Append(HomeownerCol.GetColumnValue(dr, Me.mURD.PriorOwnerField, ColumnTypes.Blank))
                                        hb.Append("</td>")
                                        hb.Append(vbCrLf)
                                    ElseIf isDate Then
                                        hb.Append("<td class=""" & colType.ToString & """ align=""" & align & """>")

                                        hb.Append("<div style=""text-align: center;"">")
                                        hb.Append(HomeownerCol.GetColumnValue(dr, Me.mURD.PriorOwnerField, ColumnTypes.Blank))
                                        hb.Append("</div>")

                                        hb.Append("</td>")
                                        hb.Append(vbCrLf)
                                    Else
                                        hb.Append("<td class=""" & colType.ToString & """ align=""" & align & """>")

                                        hb.Append(HomeownerCol.GetColumnValue(dr, Me.mURD.PriorOwnerField, ColumnTypes.Blank))
                                        hb.Append("</td>")
                                        hb.Append(vbCrLf)
                                    End If

                                End If

                            Next
                            hb.Append("</tr>")

                        End If
                    Next
                    ' The footer row repeats the header's column walk, so its cells line up with
                    ' the visible columns.
                    hb.Append("<tr>")

                    For Each HomeownerCol As URDCol In mURD.URDColumns1
                        If HomeownerCol.Include Then

                            If HomeownerCol.ColumnType <> ColumnTypes.Blank Then
                                colType = HomeownerCol.ColumnType
                            Else

                            End If

                            Dim align As String = HomeownerCol.TextAlign
                            ' Only the money columns get a formatted currency total; every other
                            ' column keeps a non-breaking space and the plain total class.
                            Dim Footer As String = "&nbsp;"
                            If HomeownerCol.ColumnType = ColumnTypes.RentRollBalanceDue Then

                                align = "right"
                                Footer = FormatCurrency(xNullFunctions.decNull(rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol))))

                            ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollChargesMTD Then

                                align = "right"
                                Footer = FormatCurrency(xNullFunctions.decNull(rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol))))

                            ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollPaymentsMTD Then

                                align = "right"
                                Footer = FormatCurrency(xNullFunctions.decNull(rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol))))

                            ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollAdjustmentsMTD Then

                                align = "right"
                                Footer = FormatCurrency(xNullFunctions.decNull(rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol))))

                            ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollRecurringCharges Then

                                align = "right"
                                Footer = FormatCurrency(xNullFunctions.decNull(rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol))))
                            ElseIf HomeownerCol.ColumnType = ColumnTypes.RentRollSecurityDeposit Then
                                align = "right"
                                Footer = FormatCurrency(xNullFunctions.decNull(rowAmounts(mURD.URDColumns1.IndexOf(HomeownerCol))))

                            End If
                            ' Comparing against the placeholder decides between the amounttotal
                            ' and total CSS classes.
                            If Footer <> "&nbsp;" Then
                                hb.Append("<td class=""amounttotal" & colType.ToString & """ align=""" & align & """>")
                                hb.Append(Footer)
                                hb.Append("</td>")
                            Else
                                hb.Append("<td class=""total" & colType.ToString & """ align=""" & align & """>")
                                hb.Append(Footer)
                                hb.Append("</td>")
                            End If
                        End If

                    Next
                    hb.Append("</tr>")
                    hb.Append("<tr><td>&nbsp;</td></tr>")
                    hb.Append("</td></tr></table>")

                    hb.Append("</table>")

                    hb.Append(vbCrLf)
                    hb.Append("</body></html>")
                    mHTML = hb.ToString

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            Else


                ' Fixed layout: inline styles, ten columns, a row per unit followed by its
                ' billing-record lines, a totals row and a vacancy summary from the first "det"
                ' row.
                Try
                    Dim hb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

                    hb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    hb.Append("<head><title>")
                    hb.Append(Me.ReportTitle)
                    hb.Append("</title>")

                    hb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    hb.Append("function fPrint()")
                    hb.Append("{")
                    hb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    hb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    hb.Append(" window.print();")
                    hb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    hb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    hb.Append("}")
                    hb.Append("</script> </head><body>")

                    ' These styles target the bodyStyle table. The th, footer and total classes
                    ' use grooved borders on one side only, separating the header and totals from
                    ' the body.
                    hb.Append("<style type=""text/css"">")
                    hb.Append("table.bodyStyle {")
                    hb.Append(vbCrLf)

                    hb.Append("background-color: white;")
                    hb.Append(vbCrLf)

                    hb.Append("cellpadding:0;cellspacing:0;")
                    hb.Append("}")
                    hb.Append(vbCrLf)

                    hb.Append("table.bodyStyle th {")
                    hb.Append(vbCrLf)

                    hb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    hb.Append("cellpadding:0;cellspacing:0;")
                    hb.Append("border-style:groove;")
                    hb.Append(vbCrLf)

                    hb.Append("border-bottom-width:2px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-top-width:0px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-right-width:0px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-left-width:0px;}")
                    hb.Append(vbCrLf)

                    hb.Append("table.bodyStyle td.footer {")
                    hb.Append(vbCrLf)

                    hb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    hb.Append("cellpadding:0;cellspacing:0;")
                    hb.Append("border-style:groove;")
                    hb.Append(vbCrLf)

                    hb.Append("border-bottom-width:0px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-top-width:2px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-right-width:0px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-left-width:0px;}")
                    hb.Append(vbCrLf)

                    hb.Append("table.bodyStyle td.header {")
                    hb.Append(vbCrLf)


                    hb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    hb.Append("}")
                    hb.Append(vbCrLf)

                    hb.Append("table.bodyStyle td {")
                    hb.Append(vbCrLf)

                    hb.Append("font-family:Arial;font-size:8pt;")
                    hb.Append("mso-number-format:\@;")
                    hb.Append(vbCrLf)

                    hb.Append("}")

                    hb.Append("table.bodyStyle td.total {")
                    hb.Append(vbCrLf)

                    hb.Append("font-family:Arial;font-size:8pt;")
                    hb.Append("cellpadding:0;")
                    hb.Append("border-style:groove;")
                    hb.Append(vbCrLf)

                    hb.Append("border-bottom-width:0px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-top-width:1px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-right-width:0px;")
                    hb.Append(vbCrLf)

                    hb.Append("border-left-width:0px;}")
                    ' Repeats the table header on each printed page.
                    hb.Append("@media print {")
                    hb.Append("thead {display: table-header-group;}")
                    hb.Append("}")

                    hb.Append(vbCrLf)

                    hb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    hb.Append("</style>")
                    hb.Append(vbCrLf)

                    hb.Append("<table width = ""100%"" border = ""0"">")
                    hb.Append(vbCrLf)

                    hb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    'makes the heading page
                    Dim iColspan As Integer = 10
                    hb.Append("<thead>")


                    ' iColspan matches the ten th cells below, so the title, client and date rows
                    ' stretch across the full width.
                    hb.Append("<tr><td class=""header"" colspan=""" & iColspan.ToString & """>")
                    hb.Append(Me.ReportTitle)
                    hb.Append("</td></tr>")
                    hb.Append("<tr><td class=""header"" colspan=""" & iColspan.ToString & """>")
                    hb.Append(Me.ClientName)
                    hb.Append("</td></tr>")
                    hb.Append("<tr><td class=""header"" colspan=""" & iColspan.ToString & """>")
                    hb.Append(mASOfDate.ToShortDateString)

                    hb.Append("</td></tr>")
                    hb.Append("<tr><td>&nbsp;</td></tr>")
                    hb.Append("<tr>")
                    hb.Append("<th align=""left"">" & "Unit #" & "</th>")
                    hb.Append("<th align=""left"">" & "Account #" & "</th>")
                    hb.Append("<th align=""left"">" & "Display Name" & "</th>")
                    hb.Append("<th align=""left"">" & "Unit Address" & "</th>")
                    hb.Append("<th align=""center"">" & "Ownership Date" & "</th>")
                    hb.Append("<th align=""center"">" & "Expiration" & "</th>")
                    hb.Append("<th align=""right"">" & "Ownership %" & "</th>")
                    hb.Append("<th align=""right"">" & "SQ FT" & "</th>")
                    hb.Append("<th align=""right"">" & "&nbsp;" & "</th>")
                    hb.Append("<th align=""right"">" & "Amount" & "</th>")


                    hb.Append("</tr>")
                    hb.Append("</thead>")

                    ' Finds the number of decimals shown for ownership: the position of the last
                    ' non-zero digit after the point, taken as the maximum over all units. For
                    ' example, "12.3400" gives 2 and "5.125" gives 3, so both rows use 3.
                    Dim dpOwn As Integer = 0
                    Try
                        For Each dr As DataRow In mDS.Tables(0).Rows

                            ' CStr fails on a DBNull value, and Integer.Parse fails on a non-digit
                            ' character. Either failure sends control to the Catch below.
                            Dim owlist() As String = CStr(dr("Ownership")).Split(".")
                            If owlist.Length = 2 Then
                                For i As Integer = 0 To owlist(1).Length - 1

                                    If Integer.Parse(owlist(1).ToCharArray()(i)) <> 0 Then
                                        If dpOwn < i + 1 Then dpOwn = i + 1

                                    End If
                                Next

                            End If
                        Next
                    Catch ex As Exception
                        ' Falls back to two decimals when any ownership value cannot be scanned.
                        dpOwn = 2
                    End Try
                    ' Running totals for the footer: ownership percentage, billable square feet
                    ' and recurring amount across all units.
                    Dim tamount As Decimal = 0
                    Dim tot_sqft As Integer = 0
                    Dim tot_rec_amt As Decimal = 0


                    For Each dr As DataRow In mDS.Tables(0).Rows
                        Dim amt As Decimal = 0
                        Dim recamt As Decimal = 0
                        Dim costs As Decimal = 0
                        Dim dStart As New Date(2000, 1, 1)
                        Dim dEnd As New Date(2000, 1, 1)


                        dStart = xNullFunctions.dNull(dr("StartDate"))
                        dEnd = xNullFunctions.dNull(dr("EndDate"))

                        Dim dStartString As String = ""
                        Dim dEndString As String = ""

                        ' Dates not later than 1 Jan 2000 print as empty cells.
                        If dStart > New Date(2000, 1, 1) Then
                            dStartString = dStart.ToShortDateString()
                        End If

                        If dEnd > New Date(2000, 1, 1) Then
                            dEndString = dEnd.ToShortDateString()
                        End If

                        hb.Append("<tr>")
                        ' Text fields are HTML-encoded before being written; numeric and date
                        ' cells are written as formatted.
                        hb.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitNumber"))) & "</td>")
                        hb.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))) & "</td>")
                        hb.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("DisplayName"))) & "</td>")
                        hb.Append("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"))) & "</td>")
                        hb.Append("<td align=""center"">" & dStartString & "</td>")
                        hb.Append("<td align=""center"">" & dEndString & "</td>")
                        ' Rounds ownership to dpOwn decimals, so every row and the total use the
                        ' same precision.
                        hb.Append("<td align=""right"">" & Math.Round((xNullFunctions.decNull(dr("Ownership"))), dpOwn))
                        hb.Append("</td>")
                        hb.Append("<td align=""right"">" & xNullFunctions.iNull(dr("BillableSQFT")))
                        hb.Append("</td>")
                        hb.Append("<td align=""right"">" & "&nbsp;" & "</td>")

                        hb.Append("<td align=""right"">" & FormatCurrency(xNullFunctions.decNull(dr("RecAmount"))) & "</td>")
                        hb.Append("</tr>")

                        ' The totals add the unrounded values; only the footer rounds them.
                        tamount += xNullFunctions.decNull(dr("Ownership"))

                        tot_rec_amt += xNullFunctions.decNull(dr("RecAmount"))

                        tot_sqft += xNullFunctions.iNull(dr("BillableSQFT"))

                        Dim brRows() As DataRow = Nothing

                        ' Looks up this unit's billing records again in order to print one
                        ' indented detail line per record under the unit row.
                        brRows = mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(dr("UnitID")))

                        ' Repeats the per-type calculation from RunReport, so the detail amounts
                        ' are the same rounded values that were summed into the unit's RecAmount.
                        ' As a result, the lines always add up exactly to the amount on the unit
                        ' row.
                        For Each brDR As DataRow In brRows
                            Dim CalcType As Integer = xNullFunctions.iNull(brDR("CalcType"))
                            Dim BR_RecID As Integer = xNullFunctions.iNull(brDR("BillingRecordID"))
                            amt = xNullFunctions.decNull(brDR("Amount"))

                            If CalcType = caCompSquareFeet Then
                                ' The cache filled during RunReport returns the same rate here
                                ' without another query.
                                costs = GetBillingRecordSQFTObject(BR_RecID, amt).CostPerSQFT
                            Else

                            End If

                            Dim sqft As Integer = 0
                            recamt = amt

                            Select Case CalcType

                                Case caFlatRate

                                    recamt = Math.Round(amt / mDS.Tables(1).Select("BillingRecordID = " & xNullFunctions.iNull(BR_RecID, 1)).Length, 2)
                                Case caCompSquareFeet

                                    recamt = Math.Round(costs * xNullFunctions.iNull(dr("BillableSQFT")), 2)
                                    sqft = sqft + xNullFunctions.iNull(dr("BillableSQFT"))
                                Case caPercent
                                    recamt = Math.Round(amt * xNullFunctions.decNull(dr("BillingValue")), 2)
                                Case caCustom

                                Case caPerUnit


                                Case Else
                                    If CalcType > 0 Then
                                        recamt = Math.Round(amt * Math.Round((xNullFunctions.decNull(dr("Ownership")) / 100), 8), 2)
                                    End If
                            End Select

                            ' Detail line: the billing record name sits under Display Name, its
                            ' dates sit under the ownership and expiration columns, and its amount
                            ' sits under Amount.
                            hb.Append("<tr>")
                            hb.Append("<td></td>")
                            hb.Append("<td align=""left""></td>")
                            hb.Append("<td align=""left"">" & "&nbsp;&nbsp;" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(brDR("BRName"))) & "</td>")
                            hb.Append("<td align=""left""></td>")
                            hb.Append("<td align=""center"">")
                            ' Unlike the unit dates, these dates are not checked against the 2000
                            ' cutoff, so whatever dNull returns is printed.
                            hb.Append(CDate(xNullFunctions.dNull(brDR("StartDate"))).ToShortDateString)

                            hb.Append("</td>")
                            hb.Append("<td align=""center"">")
                            hb.Append(CDate(xNullFunctions.dNull(brDR("EndDate"))).ToShortDateString)
                            hb.Append("</td>")
                            hb.Append("<td align=""right"">")
                            hb.Append("</td>")
                            hb.Append("<td align=""right"">")
                            hb.Append("</td>")
                            hb.Append("<td align=""right"">" & "&nbsp;" & "</td>")

                            hb.Append("<td align=""right"">" & FormatCurrency(xNullFunctions.decNull(recamt)) & "</td>")
                            hb.Append("</tr>")
                        Next

                        ' A blank spacer row follows each unit group.
                        hb.Append("<tr><td>&nbsp;</td></tr>")

                    Next

                    hb.Append("<tr>")
                    ' The label spans the first six columns, so the four value cells fall under
                    ' Ownership %, SQ FT, the blank column and Amount, filling all ten.
                    hb.Append("<td class=""footer"" align=""right"" colspan=""" & (iColspan - 4).ToString() & """>" & "Total: " & "</td>")
                    hb.Append("<td class=""footer"" align=""right"">" & Math.Round((xNullFunctions.decNull(tamount)), dpOwn) & "</td>")
                    hb.Append("<td class=""footer"" align=""right"">" & xNullFunctions.iNull(tot_sqft) & "</td>")
                    hb.Append("<td class=""footer"" align=""right"">" & "&nbsp;" & "</td>")
                    hb.Append("<td class=""footer"" align=""right"">" & FormatCurrency(xNullFunctions.decNull(tot_rec_amt)) & "</td>")
                    hb.Append("</tr>")
                    hb.Append("<tr><td>&nbsp;</td></tr>")

                    hb.Append("</td></tr></table>")

                    hb.Append("</td></tr>")
                    hb.Append("</td></tr></table>")

                    ' Vacancy summary table, built only when "det" has rows. Its figures come from
                    ' that table's first row.
                    hb.Append("<tr><td colspan=""4""><table class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    ' The table was added under the name "det". DataTableCollection matches names
                    ' case-insensitively when only one table fits, so "Det" finds it.
                    If mDS.Tables.Item("Det").Rows.Count > 0 Then
                        Dim dr As DataRow = mDS.Tables.Item("Det").Rows(0)

                        If dr IsNot Nothing Then
                            hb.Append("<tr>")
                            hb.Append("<th width=""24%"" align=""right""></th>")
                            hb.Append("<th width=""2%"" align=""right"">" & "&nbsp;" & "</th>")
                            hb.Append("<th width=""24%"" align=""right"">" & "Units" & "</th>")
                            hb.Append("<th width=""2%"" align=""right"">" & "&nbsp;" & "</th>")
                            hb.Append("<th width=""24%"" align=""right"">" & "SQ FT" & "</th>")
                            hb.Append("<th width=""2%"" align=""right"">" & "&nbsp;" & "</th>")
                            hb.Append("<th width=""24%"" align=""right"">" & "Ownership" & "</th>")
                            hb.Append("<th width=""2%"" align=""right"">" & "&nbsp;" & "</th>")

                            hb.Append("</tr>")


                            hb.Append("<tr>")
                            hb.Append("<td width=""24%"" align=""right"">" & "<b>Total:</b>" & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""24%"" align=""right"">" & xNullFunctions.iNull(dr("TotalUnitCount")) & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""24%"" align=""right"">" & xNullFunctions.iNull(dr("TotalSQFT")) & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            ' Math.Round without a digit count rounds to a whole number using
                            ' banker's rounding, so 12.5 shows as 12 and 13.5 as 14.
                            hb.Append("<td width=""24%"" align=""right"">" & Math.Round(xNullFunctions.decNull(dr("TotalOwnership"))) & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")


                            hb.Append("</tr>")

                            hb.Append("<tr>")
                            hb.Append("<td width=""24%"" align=""right"">" & "<b>Vacant:</b>" & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""24%"" align=""right"">" & xNullFunctions.iNull(dr("VacantUnitCount")) & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""24%"" align=""right"">" & xNullFunctions.iNull(dr("VacantSQFT")) & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""24%"" align=""right"">" & Math.Round(xNullFunctions.decNull(dr("VacantOwnership"))) & "</td>")
                            hb.Append("<td width=""2%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("</tr>")

                            ' The percentages stay at 0 when a total is zero. Integer division
                            ' gives NaN or Infinity, which fails the conversion to Decimal;
                            ' Decimal division by zero throws. In both cases the empty Catch
                            ' leaves the value at 0.
                            Dim percentVunits As Decimal = 0
                            Dim percentVSQFT As Decimal = 0
                            Dim percentVOwn As Decimal = 0
                            Try
                                ' For example, 3 vacant units out of 40 gives 0.075, which prints
                                ' as 7.5 percent.
                                percentVunits = xNullFunctions.iNull(dr("VacantUnitCount")) / xNullFunctions.iNull(dr("TotalUnitCount"))
                            Catch ex As Exception

                            End Try
                            Try
                                percentVSQFT = xNullFunctions.iNull(dr("VacantSQFT")) / xNullFunctions.iNull(dr("TotalSQFT"))
                            Catch ex As Exception

                            End Try
                            Try
                                percentVOwn = xNullFunctions.decNull(dr("VacantOwnership")) / xNullFunctions.decNull(dr("TotalOwnership"))
                            Catch ex As Exception

                            End Try
                            hb.Append("<tr>")
                            hb.Append("<td width=""22%"" align=""right"">" & "<b>Vacant %:</b>" & "</td>")
                            hb.Append("<td width=""4%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""22%"" align=""right"">" & FormatPercent(percentVunits) & "</td>")
                            hb.Append("<td width=""4%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""22%"" align=""right"">" & FormatPercent(percentVSQFT) & "</td>")
                            hb.Append("<td width=""4%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("<td width=""22%"" align=""right"">" & FormatPercent(percentVOwn) & "</td>")
                            hb.Append("<td width=""4%"" align=""right"">" & "&nbsp;" & "</td>")
                            hb.Append("</tr>")
                        End If
                    End If

                    hb.Append("</td><td colspan=""5"" width=""50%"">")
                    hb.Append("</table>")
                    hb.Append(vbCrLf)

                    hb.Append("</body></html>")
                    ' The page is stored in mHTML only when it was built completely; a thrown
                    ' exception leaves the earlier value in place.
                    mHTML = hb.ToString

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

            End If
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            stw.Stop()

            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stw.ElapsedMilliseconds, "Shared.Report Execution")

        End Try
    End Function


    ''' <summary>
    ''' Returns the cached entry for brID, or queries the total footage and creates one. The first
    ''' call for a billing record fixes its cost per square foot; later calls ignore the Amount they
    ''' pass.
    ''' </summary>
    Private Function GetBillingRecordSQFTObject(ByVal brID As Integer, ByVal Amount As Decimal) As BillingRecordSQFT
        Dim strSQL As String = ""

        If mARSQFTObjects Is Nothing Then
            mARSQFTObjects = New ArrayList
        End If


        ' Linear scan of the cache, matched by billing record id.
        For Each BReSQFT As BillingRecordSQFT In mARSQFTObjects
            If BReSQFT.BillingRecordID = brID Then
                Return BReSQFT
            End If
        Next

        Dim BSFT As New BillingRecordSQFT
        Dim TSQFT As Decimal = 0
        Dim CostPerSQFT As Decimal = 0

        ' Total square footage over which this billing record's amount is spread, looked up for
        ' the client and the record.
        strSQL = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(Me.ClientID, 1) & ", " &
                    xNullFunctions.iNull(brID, 1)


        ' A failed query or a zero total leaves the cost at 0, so square-foot charges for that
        ' record come out as 0.00. For example, 1000 over 4000 gives 0.25.
        If DT.SelectScalarInteger(strSQL, TSQFT) AndAlso TSQFT <> 0 Then
            CostPerSQFT = Amount / TSQFT
        End If

        BSFT.BillingRecordID = brID
        BSFT.CostPerSQFT = CostPerSQFT
        BSFT.TotalSQFT = TSQFT


        ' Failed and zero results are cached too, so the query is not repeated for that record.
        mARSQFTObjects.Add(BSFT)
        Return BSFT


    End Function


End Class 'RentRollDetailed
