' Builds an HTML report of prepaid credits for one T-account as of a chosen date. RunReport calls
' two stored procedures that fill mDS with a "total" table of account balances and a
' refund-balance table, then calls RunHTMLReport, which reads those tables and leaves the finished
' page in mHTML. RunHTMLReport has two layouts: a configurable one driven by a
' UserReportDefinition when one was supplied, and a fixed six-column one otherwise. In both
' layouts only accounts with a negative balance are listed, shown as positive amounts, and any
' open refund balance for the T-account is added to the grand total. RunHTMLReport depends on mDS,
' so it can only work after RunReport has filled it.
Option Strict Off
Option Explicit On 
Imports AlmeVo
Imports CommonClasses
Imports CommonObjects
Imports CaliberData
Imports StaticObjects
Imports LoggingService
Imports System.Text

Public Class PrepaidByTAcct
	Inherits ReportBase

	''' <summary>
	''' Filled by RunReport with the tables "total" and "refundbalance", and read by RunHTMLReport;
	''' it is replaced with a new DataSet on each RunReport call.
	''' </summary>
	Private mDS As DataSet
    Private mASOfDate As Date
    ''' <summary>
    ''' Both owner flags are passed to both stored procedures. They start as True and are only
    ''' overridden by the constructor that takes a UserReportDefinition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    ''' <summary>
    ''' Running totals. RunHTMLReport resets them at the start of each call.
    ''' </summary>
    Private mTotalCount As Integer = 0
    Private mTotalSum As Decimal = 0
    ''' <summary>
    ''' Stays Nothing when the first constructor is used, and RunHTMLReport then falls back to its
    ''' fixed layout.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Sent as the last argument of the balances procedure, and also used in RunHTMLReport to pick
    ''' the matching rows out of the refund-balance table.
    ''' </summary>
    Private mTAcctID As Integer = 0

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "PrepaidByTAcct"
        End Get
    End Property
    ''' <summary>
    ''' Takes no report definition, so mURD stays Nothing and the report renders with the fixed
    ''' layout, including both current and prior owners.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, dAsOfDate As Date, iTAcctID As Integer)
        MyBase.New(_cp, Enums.ReportTypes.PrepaidByTAcct)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mASOfDate = dAsOfDate
        mTAcctID = iTAcctID
    End Sub
    ''' <summary>
    ''' Reads the owner flags from udr, so udr must not be Nothing; storing it in mURD selects the
    ''' configurable layout in RunHTMLReport.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, dAsOfDate As Date, udr As UserReportDefinition, iTAcctID As Integer)
        MyBase.New(_cp, Enums.ReportTypes.PrepaidByTAcct)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
        mTAcctID = iTAcctID
    End Sub

    ''' <summary>
    ''' Returns False with erMsg set when a fill or the rendering fails. Success means both tables
    ''' are loaded and mHTML holds the page.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(
    System.Reflection.MethodInfo.GetCurrentMethod(),
    "Shared.Report Execution", True)
        Dim sql As String
        ' The Finally block logs the elapsed time on every exit, including the early Return False
        ' paths.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                sql = ""
                mDS = New DataSet

                ' The as-of date is pushed to the last second of its day so that rows dated
                ' anywhere on that day are included; for example, 3/15 at 10:30 is sent as 3/15
                ' 23:59:59.
                sql = "EXEC  [GetPrepaidAccountBalancesByTAcct] " & xNullFunctions.iNull(ClientID, 0, True) & ", " & xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & ", " & xNullFunctions.iNull(mTAcctID, 1, True)


                ' A failed fill stops the run at once, so RunHTMLReport is not called and mHTML
                ' keeps whatever it held before.
                If Not DT.SelectFill(sql, "total", mDS, erMsg) Then
                    Return False

                End If
                ' This procedure gets no T-account argument; RunHTMLReport narrows its rows to
                ' mTAcctID with a DataTable filter instead.
                sql = "EXEC [GetPrepaidRefundBalance] " & xNullFunctions.iNull(ClientID, 0, True) & ", " & xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)

                If Not DT.SelectFill(sql, "refundbalance", mDS, erMsg) Then
                    Return False

                End If
                ' Rendering runs only after both tables are present, because RunHTMLReport indexes
                ' both of them by name.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

            Catch ex As Exception
                ' The inner handler turns any failure into a False result with the exception
                ' message, so the outer handler only logs and rethrows what escapes from here.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(
System.Reflection.MethodInfo.GetCurrentMethod(),
ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
            System.Reflection.MethodInfo.GetCurrentMethod(),
            sw.ElapsedMilliseconds,
            "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds mHTML from the tables already in mDS. The layout is chosen by whether mURD is set,
    ''' and any exception while building is reported through erMsg with a False result.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(
System.Reflection.MethodInfo.GetCurrentMethod(),
"Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            mTotalCount = 0
            mTotalSum = 0
            ' A supplied definition drives the headings, the column set, the cell classes, the
            ' alignment and the sort order; without one, the fixed layout further down is used.
            If Not mURD Is Nothing Then
                Try
                    mURD.SortColumns()
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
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
                    ' In this branch the styling comes from BuildStyleSection for the definition,
                    ' not from the inline style block that the fixed layout writes.
                    sb.Append(BuildStyleSection(mURD, True, 0))
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append("<thead>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    ' One more than the visible columns, because every row starts with an empty
                    ' leading cell.
                    sb.Append((mURD.VisibleColumnCount + 1).ToString)
                    sb.Append(""">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount + 1).ToString)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount + 1).ToString)
                    sb.Append(""">Period Through: ")
                    sb.Append(mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append((mURD.VisibleColumnCount + 1).ToString)
                    sb.Append(""">&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    sb.Append("<th>&nbsp;</th>")
                    ' c1 carries the type of the most recent non-blank column, so a blank spacer
                    ' column takes the class of the column before it. For example, with
                    ' AccountNumber, Blank, Balance the classes are PrepaidAccountNumber,
                    ' PrepaidAccountNumber, PrepaidBalance; a blank column that comes first stays
                    ' Blank.
                    Dim c1 As UserReportDefinition.ColumnTypes
                    c1 = UserReportDefinition.ColumnTypes.Blank
                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                        If c.Include Then
                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                c1 = c.ColumnType
                            Else
                                ' This changes the column object held by the definition itself, so
                                ' the spacer's heading stays as a non-breaking space after this
                                ' call.
                                c.DisplayName = "&nbsp;"
                            End If
                            sb.Append("<th class=""")
                            sb.Append(c1.ToString)
                            sb.Append(""" align=""")
                            sb.Append(c.HeaderAlign)
                            sb.Append(""">")
                            sb.Append(c.DisplayName)
                            sb.Append("</th>")
                        End If
                    Next c
                    sb.Append("</tr>")
                    sb.Append("</thead>")
                    ' Maps the definition's sort column to the names of the columns in the "total"
                    ' table; any other sort column leaves the sort key unset here.
                    Dim sSort As String = ""
                    'Set sort column
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.PrepaidAccountNumber
                            sSort = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.PrepaidBalance
                            sSort = "Balance"
                        Case UserReportDefinition.ColumnTypes.PrepaidDisplayName
                            sSort = "displayname"
                        Case UserReportDefinition.ColumnTypes.PrepaidOwnerLastName1
                            sSort = "lastname1, entity"
                        Case UserReportDefinition.ColumnTypes.PrepaidUnitNumber
                            sSort = "lotnumber,unitnumber"
                        Case UserReportDefinition.ColumnTypes.PrepaidAddress
                            sSort = "address1"
                    End Select

                    'Set Sort order
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sSort &= " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sSort &= " DESC"
                    End If

                    ' An empty filter returns every row of "total", ordered by the sort key built
                    ' above.
                    Dim dra() As DataRow = mDS.Tables("total").Select("", sSort)



                    For Each dr As DataRow In dra
                        ' Only credit balances are listed and counted. A balance of -125.50 adds 1
                        ' to the count and 125.50 to the running sum; rows at zero or above are
                        ' skipped completely.
                        If xNullFunctions.decNull(dr("balance"), 0, True, Nothing) < 0 Then
                            mTotalCount += 1
                            mTotalSum += xNullFunctions.decNull(dr("balance"), 0, True, Nothing) * -1

                            sb.Append("<tr>")
                            sb.Append("<td>&nbsp;</td>")

                            c1 = UserReportDefinition.ColumnTypes.Blank
                            For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                If c.Include Then
                                    If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        c1 = c.ColumnType
                                    End If
                                    ' The balance cell is negated in the same way as the running
                                    ' sum, so each listed amount matches what it added to the
                                    ' total.
                                    If c.ColumnType = UserReportDefinition.ColumnTypes.PrepaidBalance Then
                                        sb.Append("<td class=""")
                                        sb.Append(c1.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(c.TextAlign)
                                        sb.Append(""">")
                                        sb.Append(FormatCurrency(xNullFunctions.decNull(c.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank), 0, True, Nothing) * -1, 2))
                                        sb.Append("</td>")
                                    Else
                                        sb.Append("<td class=""")
                                        sb.Append(c1.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(c.TextAlign)
                                        sb.Append(""">")
                                        ' Other columns get their text from the column definition,
                                        ' which receives the row and the definition's prior-owner
                                        ' field.
                                        sb.Append(c.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                        sb.Append("</td>")
                                    End If

                                End If
                            Next
                            sb.Append("</tr>")

                        End If

                    Next
                    sb.Append("<tr><td colspan=""")
                    sb.Append(mURD.VisibleColumnCount.ToString)
                    sb.Append(""">&nbsp;</td></tr>")

                    Dim decRefundTotal As Decimal = 0
                    ' The table was filled under the name "refundbalance"; DataSet table lookup by
                    ' name falls back to a case-insensitive match, so this finds it. Only rows for
                    ' the report's T-account are summed.
                    Dim drRefundBalances() As DataRow = mDS.Tables("RefundBalance").Select("TAcctID = " & xNullFunctions.iNull(mTAcctID, 1, True))
                    For Each dr As DataRow In drRefundBalances
                        decRefundTotal += xNullFunctions.decNull(dr("Balance"), 0, True, Nothing)
                    Next dr

                    ' The refund line and the spacer after it are written only when the summed
                    ' refund balance is non-zero.
                    If decRefundTotal <> 0 Then

                        sb.Append("<tr>")
                        sb.Append("<td colspan=""")
                        sb.Append(mURD.VisibleColumnCount.ToString)
                        sb.Append(""" align=""right""><b>Open Refund Balance:</b></td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decRefundTotal, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        ' The refund is added without a sign change. Credits of 125.50 and 74.50
                        ' plus a refund balance of 30.00 give a grand total of 230.00.
                        mTotalSum += decRefundTotal
                        sb.Append("<tr><td colspan=""")
                        sb.Append(mURD.VisibleColumnCount.ToString)
                        sb.Append(""">&nbsp;</td></tr>")
                    End If
                    sb.Append("<tr>")
                    sb.Append("<td>&nbsp;</td>")
                    c1 = UserReportDefinition.ColumnTypes.Blank
                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                        If c.Include Then
                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                c1 = c.ColumnType
                            End If
                            ' Builds the totals row: the grand total appears only under the
                            ' balance column, and every other included column gets an empty
                            ' total-styled cell.
                            Select Case c.ColumnType
                                Case UserReportDefinition.ColumnTypes.PrepaidBalance
                                    sb.Append("<td class=""total")
                                    sb.Append(c.ColumnType.ToString)
                                    sb.Append("""align=""")
                                    sb.Append(c.TextAlign)
                                    sb.Append(""">")
                                    sb.Append(FormatCurrency(mTotalSum, 2))
                                    sb.Append("</td>")
                                Case Else
                                    sb.Append("<td class=""total")
                                    sb.Append(c.ColumnType.ToString)
                                    sb.Append(""">&nbsp;</td>")

                            End Select
                        End If

                    Next c
                    sb.Append("</tr>")

                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")
                    ' mHTML is assigned only after the whole page has been built, so a failure
                    ' part-way through leaves the previous content in place.
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

                Return True

            Else


                Try
                    ' The fixed layout has no sorting and no column configuration; rows appear in
                    ' the order the procedure returned them.
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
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
                    ' This is the Excel text number format, so values such as account numbers stay
                    ' as text when the page is opened in Excel.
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
                    ' Makes the heading rows repeat at the top of each printed page.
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
                    ' Used only for the colspan of the three heading rows.
                    Dim iColumnCount As Integer = 9


                    sb.Append("<thead>")

                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iColumnCount.ToString)
                    sb.Append(""">")
                    sb.Append(ClientName)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iColumnCount.ToString)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(iColumnCount.ToString)
                    sb.Append(""">Period Through: ")
                    sb.Append(mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")

                    '1 blank line
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    ' The first row in "total" without a unit number makes the heading "Lot". With
                    ' no rows, the heading is "Unit".
                    Dim blnHasLots As Boolean = False
                    For Each dr As DataRow In mDS.Tables("total").Rows
                        If xNullFunctions.sNull(dr.Item("UnitNumber"), 0, True) = "" Then
                            blnHasLots = True
                            Exit For
                        End If
                    Next

                    sb.Append("<tr>")
                    sb.Append("<th></th>")
                    sb.Append("<th align=""left"">")
                    sb.Append(IIf(blnHasLots, "Lot", "Unit"))
                    sb.Append("</th>")
                    sb.Append("<th align=""left"">Account Number</th>")
                    sb.Append("<th align=""left"">Homeowner</th>")
                    sb.Append("<th align=""left"">Address</th>")
                    sb.Append("<th align=""right"">Balance</th>")
                    sb.Append("</tr>")
                    sb.Append("</thead>")
                    ' Uses the same credit-only rule and the same running totals as the
                    ' configurable layout.
                    For Each dr As DataRow In mDS.Tables("total").Rows

                        If xNullFunctions.decNull(dr("balance"), 0, True, Nothing) < 0 Then
                            mTotalCount += 1
                            mTotalSum += xNullFunctions.decNull(dr("balance"), 0, True, Nothing) * -1

                            'build detail lines
                            sb.Append("<tr>")

                            Dim sUnit As String = ""
                            ' A row with no unit number shows its lot number instead, which
                            ' matches the rule that switches the heading to "Lot".
                            If xNullFunctions.sNull(dr.Item("UnitNumber"), 0, True) = "" Then
                                sUnit = xNullFunctions.sNull(dr("LotNumber"), 0, True)
                            Else
                                sUnit = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                            End If
                            ' A unit or lot value of "0" is shown as an empty cell.
                            If sUnit = "0" Then
                                sUnit = ""
                            End If
                            sb.Append("<td></td>")
                            sb.Append("<td>")
                            sb.Append(sUnit)
                            sb.Append("</td>")

                            Dim strAcctNo As String = ""
                            strAcctNo = xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True)

                            ' The column check lets the procedure return a table without a
                            ' PriorOwner column; when the column exists and is true, the account
                            ' number is marked with " * ".
                            If dr.Table.Columns.Contains("PriorOwner") AndAlso xNullFunctions.bNull(dr.Item("PriorOwner"), 0, True) = True Then
                                strAcctNo = " * " & xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                            End If

                            sb.Append("<td>")
                            sb.Append(strAcctNo)
                            sb.Append("</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(xNullFunctions.sNull(dr("DisplayName"), 0, True))
                            sb.Append("</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(xNullFunctions.sNull(dr("Address1"), 0, True))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            ' Inside this block the balance is always negative, so the cell always
                            ' shows the negated amount formatted as currency.
                            sb.Append(IIf(xNullFunctions.decNull(dr.Item("balance"), 0, True, Nothing) < 0, FormatCurrency(xNullFunctions.decNull(dr.Item("balance"), 0, True, Nothing) * -1, 2), ""))
                            sb.Append("</td>")

                            sb.Append("</tr>")
                        End If


                    Next
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    Dim decRefundTotal As Decimal = 0
                    ' Filters and sums the refund rows in the same way as the configurable layout.
                    Dim drRefundBalances() As DataRow = mDS.Tables("RefundBalance").Select("TAcctID = " & xNullFunctions.iNull(mTAcctID, 1, True))
                    For Each dr As DataRow In drRefundBalances
                        decRefundTotal += xNullFunctions.decNull(dr("Balance"), 0, True, Nothing)
                    Next dr

                    If decRefundTotal <> 0 Then

                        sb.Append("<tr>")
                        sb.Append("<td colspan=""5"" align=""right""><b>Open Refund Balance:</b></td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(decRefundTotal, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        mTotalSum += decRefundTotal
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                    End If

                    sb.Append("<tr>")
                    ' Spanning five columns puts the label under the first five cells, so the
                    ' total sits in the sixth column, under the Balance heading.
                    sb.Append("<td colspan=""5"" align=""right""><b>Totals:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(mTotalSum, 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")

                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(
    System.Reflection.MethodInfo.GetCurrentMethod(),
    ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
            System.Reflection.MethodInfo.GetCurrentMethod(),
            sw.ElapsedMilliseconds,
            "Shared.Report Execution")
        End Try
    End Function


    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAddress As String = ""
        If xNullFunctions.sNull(dr.Item("Address1"), 0, True) <> "" Then
            sAddress &= xNullFunctions.sNull(dr.Item("Address1"), 0, True)
        End If

        If xNullFunctions.sNull(dr.Item("Address1"), 0, True) <> "" Then
            sAddress = sAddress & IIf(sAddress = "", "", " ") & xNullFunctions.sNull(dr.Item("Address1"), 0, True)
        End If
        Return sAddress


    End Function

End Class
