' Builds an HTML report of prepaid account balances for one client as of a given day, or hands the
' whole job to PrePaidReportbyCC when the by-CC flag is set. RunReport runs two stored procedures
' into the "total" and "refundbalance" tables of mDS and then calls RunHTMLReport, which reads
' those tables, so RunHTMLReport needs RunReport to have filled mDS first. The layout comes from
' the UserReportDefinition when one was given to the constructor, otherwise from a fixed
' six-column layout. Only rows with a negative balance are listed, shown as positive amounts.
' Their sum plus any nonzero open refund balance makes the total, and the finished page is left in
' mHTML.
Imports System.Net
Imports System.Text
Imports AlmeVo

Public Class PrePaidReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' RunReport fills this with the "total" and "refundbalance" tables, and RunHTMLReport reads
    ''' them. It stays Nothing on the by-CC path.
    ''' </summary>
    Private mDS As DataSet
    Private mASOfDate As Date
    ''' <summary>
    ''' Sent to both stored procedures as include flags. The first constructor leaves both flags
    ''' True, and the second copies them from the report definition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    ''' <summary>
    ''' Running count and sum, added to while rows are rendered. mTotalSum also takes the open
    ''' refund balance and is printed as the report total.
    ''' </summary>
    Private mTotalCount As Integer = 0
    Private mTotalSum As Decimal = 0
    ''' <summary>
    ''' Picks the layout: when Nothing, RunHTMLReport writes the fixed column set; otherwise the
    ''' definition's columns, sort and styles drive the output.
    ''' </summary>
    Private mURD As UserReportDefinition
    Private mByCC As Boolean = False
    ''' <summary>
    ''' Set only on the by-CC path of RunReport. Its HTML is copied into mHTML.
    ''' </summary>
    Private mPPCC As PrePaidReportbyCC
    Private cp As CaliberData.ConnectionParameters

    ''' <summary>
    ''' Constructor without a report definition. mURD stays Nothing, so the fixed HTML layout is
    ''' used, and both owner filters stay True.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, _
                   ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal byCC As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.PrepaidBalance)
        cp = _cp
        ClientID = iClientID
        Me.ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mASOfDate = dAsOfDate
        mByCC = byCC
    End Sub
    ''' <summary>
    ''' Constructor with a report definition. udr must not be Nothing, because its owner-include
    ''' flags are read here right away.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, _
                  ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition, ByVal byCC As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.PrepaidBalance)
        cp = _cp
        ClientID = iClientID
        Me.ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
        mByCC = byCC
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "PrePaidReport"
        End Get
    End Property

    ''' <summary>
    ''' Produces the report HTML into mHTML and returns True on success. On failure it returns
    ''' False, with erMsg set by the failing step or by the caught exception.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The Using block disposes the timer on every exit, including the early returns below.
        Using _MTL As New LoggingService.MethodTimeLogger(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution")

            ' The by-CC report is built entirely by PrePaidReportbyCC, which gets the same inputs
            ' plus the definition when there is one. Its result and HTML are passed straight
            ' through, and mDS is not filled.
            If mByCC Then
                If mURD Is Nothing Then
                    mPPCC = New PrePaidReportbyCC(cp, ClientID, ReportTitle, ClientName, mASOfDate)
                Else
                    mPPCC = New PrePaidReportbyCC(cp, ClientID, ReportTitle, ClientName, mASOfDate, mURD)

                End If
                Dim ccResult As Boolean = mPPCC.RunReport(erMsg)
                mHTML = mPPCC.ReportHTML
                Return ccResult
            End If
            Try

                Dim builtSQL As String = ""
                mDS = New DataSet
                ' The as-of day is sent as 23:59:59 of that day rather than its midnight, so the
                ' whole last day falls within the cut-off the procedure receives. Both procedures
                ' get the same client, owner flags and cut-off.
                builtSQL = "EXEC  [GetPrepaidAccountBalances] " & iNull(ClientID) & ", " & bNull(mIncludeCurrent, 1) & "," _
                    & bNull(mIncludePrior, 1) & "," & dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1)

                ' A False result ends the run with False. erMsg is passed by reference so the fill
                ' can report why.
                If DT.SelectFill(builtSQL, "total", mDS, erMsg) = False Then
                    Return False
                End If

                ' Fills the refund table that RunHTMLReport sums into the "Open Refund Balance"
                ' line.
                builtSQL = "EXEC [GetPrepaidRefundBalance] " & iNull(ClientID) & ", " & bNull(mIncludeCurrent, 1) & "," _
                    & bNull(mIncludePrior, 1) & "," & dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1)

                If DT.SelectFill(builtSQL, "refundbalance", mDS, erMsg) = False Then
                    Return False
                End If

                ' Rendering comes only after both tables are filled, because RunHTMLReport reads
                ' both.
                If RunHTMLReport(erMsg) = False Then
                    Return False
                End If
            Catch ex As Exception
                ' Exceptions become a False result with the exception's message in erMsg, matching
                ' the error contract of the other steps.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function
    ''' <summary>
    ''' Renders mDS into mHTML in one of two layouts and returns False with erMsg on any exception.
    ''' mDS must already hold the "total" and refund tables, or the exception path is taken.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using _MTL As New LoggingService.MethodTimeLogger(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution")

            If mURD IsNot Nothing Then
                Try
                    mURD.SortColumns()
                    ' The page script hides the elements with ids lPrint and lClose, calls
                    ' window.print, then makes them visible again.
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

                    sb.Append(BuildStyleSection(mURD, True, 0))

                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    sb.Append("<thead>")
                    sb.Append("<tr><td class=""header"" colspan=""")
                    ' Header cells span the visible columns plus one, to cover the empty leading
                    ' column that every row starts with.
                    sb.Append(mURD.VisibleColumnCount + 1)
                    sb.Append(""">")
                    ' The client name is HTML-encoded, while ReportTitle and the column display
                    ' names are written as given.
                    sb.Append(WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.VisibleColumnCount + 1)
                    sb.Append(""">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.VisibleColumnCount + 1)
                    sb.Append(""">Period Through: ")
                    sb.Append(mASOfDate.ToShortDateString)
                    sb.Append("</td></tr>")

                    sb.Append("<tr><td class=""header"" colspan=""")
                    sb.Append(mURD.VisibleColumnCount + 1)
                    sb.Append(""">&nbsp;</td></tr>")

                    sb.Append("<tr>")
                    sb.Append("<th>&nbsp;</th>")

                    ' An included Blank column takes the CSS class of the nearest non-blank column
                    ' before it, or "Blank" if none comes before it. For example, AccountNumber,
                    ' Blank, Balance gives the classes PrepaidAccountNumber, PrepaidAccountNumber,
                    ' PrepaidBalance.
                    Dim lastColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        If col.Include Then
                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastColType = col.ColumnType
                            Else
                                ' This overwrites the column object's DisplayName, so the change
                                ' outlasts this call. Because display names are not encoded, the
                                ' entity shows as a space.
                                col.DisplayName = "&nbsp;"
                            End If
                            sb.Append("<th class=""")
                            sb.Append(lastColType.ToString)
                            sb.Append(""" align=""")
                            sb.Append(col.HeaderAlign)
                            sb.Append(""">")
                            sb.Append(col.DisplayName)
                            sb.Append("</th>")
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append("</thead>")

                    'get the drows
                    Dim sortstr As String = ""
                    Dim lotSort As Boolean = False
                    ' Maps the chosen sort column to data-table column names. A sort column not
                    ' listed here leaves sortstr empty, so rows keep the table's order.
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.PrepaidAccountNumber
                            sortstr = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.PrepaidBalance
                            sortstr = "Balance"
                        Case UserReportDefinition.ColumnTypes.PrepaidDisplayName
                            sortstr = "displayname"
                        Case UserReportDefinition.ColumnTypes.PrepaidOwnerLastName1
                            sortstr = "lastname1, entity"
                        Case UserReportDefinition.ColumnTypes.PrepaidUnitNumber
                            ' Unit numbers are sorted below with UnitLotNumberSorter rather than
                            ' by a column sort string.
                            lotSort = True
                            sortstr = ""
                        Case UserReportDefinition.ColumnTypes.PrepaidAddress
                            sortstr = "address1"
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            sortstr = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            sortstr = "GroupName"
                    End Select

                    ' A direction is appended only for ASC or DESC. For example, Balance with DESC
                    ' gives "Balance DESC". With neither set, the data table sorts ascending by
                    ' default.
                    If sortstr <> "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            sortstr = sortstr & " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            sortstr = sortstr & " DESC"
                        End If
                    End If

                    ' An empty filter selects every row, and an empty sort string keeps the table
                    ' order.
                    Dim drows() As DataRow = mDS.Tables("total").Select("", sortstr)

                    If lotSort Then
                        ' The sorter gets True for ascending and False for any other sort order.
                        Array.Sort(drows, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    End If

                    For Each drow As DataRow In drows
                        ' Only negative balances are listed. A balance of -125.50 is counted and
                        ' adds 125.50 to the total, while a balance of 40.00 is skipped entirely.
                        If decNull(drow("balance")) < 0 Then
                            mTotalCount += 1
                            mTotalSum += (decNull(drow("balance")) * -1)

                            sb.Append("<tr>")
                            sb.Append("<td>&nbsp;</td>")

                            ' Body cells use the same Blank-inherits-previous-class rule as the
                            ' header row, so cell classes line up with their headers.
                            Dim currColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                If col.Include Then
                                    If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        currColType = col.ColumnType
                                    End If

                                    If col.ColumnType = UserReportDefinition.ColumnTypes.PrepaidBalance Then
                                        sb.Append("<td class=""")
                                        sb.Append(col.ColumnType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.TextAlign)
                                        sb.Append(""">")
                                        ' The balance cell is negated back to a positive currency
                                        ' amount with two decimals, so -125.50 shows as 125.50 in
                                        ' the local currency format.
                                        sb.Append(FormatCurrency(decNull(col.GetColumnValue(drow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)) * -1, 2))
                                        sb.Append("</td>")
                                    Else
                                        sb.Append("<td class=""")
                                        sb.Append(currColType.ToString)
                                        sb.Append(""" align=""")
                                        sb.Append(col.TextAlign)
                                        sb.Append(""">")
                                        ' Every other column is converted to a string and
                                        ' HTML-encoded. The definition's prior-owner field is
                                        ' passed so the column can pick its value.
                                        sb.Append(WebUtility.HtmlEncode(Convert.ToString(col.GetColumnValue(drow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))))
                                        sb.Append("</td>")
                                    End If
                                End If
                            Next
                            sb.Append("</tr>")

                        End If
                    Next

                    ' Spacer row between the account rows and the totals.
                    sb.Append("<tr><td colspan=""")
                    sb.Append(mURD.VisibleColumnCount)
                    sb.Append("""")
                    sb.Append(">&nbsp;</td></tr>")

                    Dim openRefundBalance As Decimal = 0
                    ' DataSet table lookup ignores case when only one table matches, so
                    ' "RefundBalance" finds the table filled as "refundbalance". The same holds
                    ' for "Balance" and "balance" column lookups.
                    For Each dr As DataRow In mDS.Tables("RefundBalance").Rows
                        openRefundBalance += decNull(dr("Balance"))
                    Next
                    ' The refund line appears only when the summed refund balance is nonzero. It
                    ' is added to the total as is, without negation. For example, listed balances
                    ' of -100 and -25.50 with refund rows of 10 and 5 give 15 and a total of
                    ' 140.50.
                    If openRefundBalance <> 0 Then
                        sb.Append("<tr>")
                        sb.Append("<td colspan=""")
                        sb.Append(mURD.VisibleColumnCount)
                        sb.Append(""" align=""right""><b>Open Refund Balance:</b></td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(openRefundBalance, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        mTotalSum += openRefundBalance
                    End If

                    sb.Append("<tr>")
                    sb.Append("<td>&nbsp;</td>")

                    ' Resets the carried class for the totals row. It follows the same per-column
                    ' walk as the header so the cells align.
                    lastColType = UserReportDefinition.ColumnTypes.Blank

                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        If col.Include Then
                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastColType = col.ColumnType
                            End If
                            ' Only the balance column shows the grand total. Every other included
                            ' column gets an empty cell styled "total" plus its column type.
                            If col.ColumnType = UserReportDefinition.ColumnTypes.PrepaidBalance Then
                                sb.Append("<td class=""total")
                                sb.Append(col.ColumnType.ToString)
                                sb.Append("""align=""")
                                sb.Append(col.TextAlign)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(mTotalSum, 2))
                                sb.Append("</td>")
                            Else
                                sb.Append("<td class=""total")
                                sb.Append(col.ColumnType.ToString)
                                sb.Append(""">&nbsp;</td>")
                            End If

                        End If

                    Next
                    sb.Append("</tr>")

                    sb.Append("</td></tr></table>")

                    sb.Append("</table>")

                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")
                    ' mHTML holds the page only when the whole build succeeds. If an exception is
                    ' thrown first, mHTML is not assigned here.
                    mHTML = sb.ToString

                Catch ex As Exception
                    ' On failure the method returns before reaching the fixed-layout branch below.
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
            'if userreportdef object is nothing, use this below.
            Try
                ' Fixed layout, used when no report definition was supplied. Its styles are
                ' written inline instead of coming from BuildStyleSection.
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
                sb.Append("@media print {")
                ' Under print media, rendering thead as a table header group repeats the report
                ' header on each printed page.
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                sb.Append("</style>")
                sb.Append(vbCrLf)

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' The title rows in the fixed layout span this many columns.
                Dim iColCount = 9

                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iColCount.ToString)
                sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iColCount.ToString)
                sb.Append(""">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iColCount.ToString)
                sb.Append(""">Period Through: ")

                sb.Append(mASOfDate.ToShortDateString)
                sb.Append("</td></tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")

                ' If any row has an empty UnitNumber, the column is headed "Lot" instead of
                ' "Unit".
                Dim bShowLot As Boolean = False
                For Each row As DataRow In mDS.Tables("total").Rows
                    If sNull(row("UnitNumber")) = "" Then
                        bShowLot = True
                        Exit For
                    End If
                Next

                sb.Append("<tr>")
                sb.Append("<th></th>")
                sb.Append("<th align=""left"">")
                sb.Append(IIf(bShowLot, "Lot", "Unit"))

                sb.Append("</th>")

                sb.Append("<th align=""left"">Account Number</th>")

                sb.Append("<th align=""left"">Homeowner</th>")
                sb.Append("<th align=""left"">Address</th>")

                sb.Append("<th align=""right"">Balance</th>")
                sb.Append("</tr>")

                sb.Append("</thead>")

                ' Rows are listed in the order the procedure returned them. As in the definition
                ' layout, only negative balances are counted, summed as positive amounts and
                ' shown.
                For Each row As DataRow In mDS.Tables("total").Rows
                    If decNull(row("balance")) < 0 Then
                        mTotalCount += 1
                        mTotalSum += (decNull(row("balance")) * -1)

                        sb.Append("<tr>")

                        Dim unitlotnumber As String = ""
                        ' Each row shows its UnitNumber, or its LotNumber when the unit is empty.
                        ' A value of "0" is shown blank.
                        If sNull(row("UnitNumber")) = "" Then
                            unitlotnumber = sNull(row("LotNumber"))
                        Else
                            unitlotnumber = sNull(row("UnitNumber"))
                        End If

                        If unitlotnumber = "0" Then unitlotnumber = ""

                        sb.Append("<td></td>")
                        sb.Append("<td>")
                        sb.Append(WebUtility.HtmlEncode(unitlotnumber))
                        sb.Append("</td>")

                        Dim strReceivable As String = ""
                        strReceivable = sNull(row("AccountNumber"))
                        ' When the result has a PriorOwner column and it is true, the account
                        ' number is prefixed with " * " to mark a prior owner's account.
                        If row.Table.Columns.Contains("PriorOwner") Then
                            If bNull(row("PriorOwner")) = True Then
                                strReceivable = " * " & sNull(row("AccountNumber"))
                            End If
                        End If

                        sb.Append("<td>")
                        sb.Append(WebUtility.HtmlEncode(strReceivable))
                        sb.Append("</td>")

                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(sNull(row("DisplayName"))))

                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(sNull(row("Address1"))))
                        sb.Append("</td>")

                        sb.Append("<td align=""right"">")
                        ' Inside this branch the balance is always negative, so the cell always
                        ' shows the negated amount.
                        sb.Append(IIf(decNull(row("balance")) < 0, FormatCurrency(decNull(row("balance")) * -1, 2), ""))
                        sb.Append("</td>")

                        sb.Append("</tr>")
                    End If
                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")

                Dim openRefundBalance As Decimal = 0
                ' Refund rows are summed the same way as in the definition layout, shown only when
                ' nonzero, and added to the total.
                For Each dr As DataRow In mDS.Tables("RefundBalance").Rows
                    openRefundBalance += decNull(dr("Balance"))
                Next
                If openRefundBalance <> 0 Then
                    sb.Append("<tr>")
                    ' The label spans the five columns before Balance, so the amount lands under
                    ' the Balance header.
                    sb.Append("<td colspan=""5"" align=""right""><b>Open Refund Balance:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(openRefundBalance, 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    mTotalSum += openRefundBalance
                End If

                sb.Append("<tr>")
                ' The total is the sum of the negated negative balances plus any open refund
                ' balance.
                sb.Append("<td colspan=""5"" align=""right""><b>Totals:</b></td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(mTotalSum, 2))
                sb.Append("</td>")
                sb.Append("</tr>")

                sb.Append("</td></tr></table>")

                sb.Append("</table>")

                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' Set only after the whole page is built. On an exception the catch returns False
                ' and mHTML is not assigned here.
                mHTML = sb.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using

    End Function
    Private Function GetAddress(ByVal dr As DataRow) As String

        Dim address As String = ""
        If sNull(dr("Address1")) <> "" Then
            address = address & sNull(dr("Address1"))
        End If

        If sNull(dr("Address1")) <> "" Then
            address = address & IIf(address = "", "", " ") & sNull(dr("Address1"))
        End If

        Return address

    End Function

End Class
