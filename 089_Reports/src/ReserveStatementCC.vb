' Builds an HTML reserve statement for one client and cost center, with one row per account
' showing period allocation and disbursement next to begin balance, YTD allocation, YTD
' disbursement and balance. RunReport runs two stored procedures into the shared DataSet mDS as
' tables "total" and "period". It copies each account's period amounts onto its "total" row by
' AccountID, then calls RunHTMLReport, which reads only mDS and writes the finished page into
' mHTML. RunHTMLReport therefore needs RunReport to have filled mDS and added the period columns
' first. Only accounts whose IDs are in the list given to the constructor are shown or counted in
' the totals.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports CommonCLasses.DateFunctions
Imports AlmeVo
Imports CommonCLasses
Imports ToolTips

''' <summary>
''' Report object for one client, cost center and date range; the constructors only store their
''' arguments, and nothing is queried until RunReport is called.
''' </summary>
Public Class ReserveStatementCC
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Holds the "total" and "period" result tables; RunReport fills it and RunHTMLReport reads it,
    ''' so it is Nothing until RunReport has run.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' End of the range. It is queried as 23:59:59 on that day, so activity late on the last day
    ''' still counts.
    ''' </summary>
    Dim mASOfDate As Date
    ''' <summary>
    ''' Start of the range, queried as 00:00:00, so the first day is included in full.
    ''' </summary>
    Dim mStartDate As Date
    ''' <summary>
    ''' Passed as the last argument of both stored procedures.
    ''' </summary>
    Dim mCostCenterID As Integer = 0
    Dim mCostCenterName As String = ""
    ''' <summary>
    ''' Set only by the second constructor; after the first constructor it stays Nothing.
    ''' </summary>
    Dim mURD As UserReportDefinition
    ''' <summary>
    ''' Account IDs to print. Rows are matched with ArrayList.Contains against the value iNull
    ''' returns, so entries must be of that same boxed type, because boxed numbers of different
    ''' types are not Equal.
    ''' </summary>
    Dim mARAccounts As ArrayList

    ''' <summary>
    ''' Constructor without a user report definition; mURD stays Nothing.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dEndDate As Date, dStartDate As Date, arAccounts As ArrayList, CostCenterID As Integer, CostCenterName As String)
        ' The base class is told the report type before the client and title properties are set.
        MyBase.new(_cp, Enums.ReportTypes.ReserveStatementCC)

        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dEndDate
        mStartDate = dStartDate
        mARAccounts = arAccounts
        mCostCenterID = CostCenterID
        mCostCenterName = CostCenterName
    End Sub

    ''' <summary>
    ''' Same as the first constructor, but also keeps the given UserReportDefinition.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dEndDate As Date, dStartDate As Date, arAccounts As ArrayList, udr As UserReportDefinition, CostCenterID As Integer, CostCenterName As String)
        MyBase.new(_cp, Enums.ReportTypes.ReserveStatementCC)

        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dEndDate
        mStartDate = dStartDate
        mURD = udr
        mARAccounts = arAccounts
        mCostCenterID = CostCenterID
        mCostCenterName = CostCenterName
    End Sub

    ''' <summary>
    ''' Fixed identifier for this report type, separate from the user-visible ReportTitle.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ReserveStatementCC"
        End Get
    End Property

    ''' <summary>
    ''' Fetches and merges the data, then renders. Returns False with erMsg set if either query
    ''' fails or anything throws, and True only after RunHTMLReport succeeds.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Times the whole method; the Using disposes the timer on every exit, including the early
        ' Return False paths.
        Using tmr = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sPL As String = ""
            Dim sSQL As String

            Try
                ' Get Data sets
                mDS = New DataSet
                ' Per-account figures up to the end of the as-of day, for example an end date of
                ' 3/31 becomes 3/31 23:59:59.
                sSQL = "EXEC  [GetReportingReserveStatementDataCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & "," & xNullFunctions.iNull(mCostCenterID, 1)
                ' erMsg is passed by reference so a failed fill reaches the caller; the method
                ' stops before any merge or rendering.
                If Not Globals.DT.SelectFill(sSQL, "total", mDS, erMsg) Then Return False
                ' Period figures between the start day at midnight and the end day at 23:59:59, so
                ' both days are inclusive.
                sSQL = "EXEC  [GetReportingReserveStatementDataByPeriodCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0), 1) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1) & "," & xNullFunctions.iNull(mCostCenterID, 1)
                If Not Globals.DT.SelectFill(sSQL, "period", mDS, erMsg) Then Return False

                ' The period figures are copied into new columns on the total rows, so rendering
                ' needs only one table; a row with no period match keeps DBNull here.
                mDS.Tables("total").Columns.Add("PeriodAllocation", GetType(Decimal))
                mDS.Tables("total").Columns.Add("PeriodDisbursement", GetType(Decimal))
                ' "Total" finds the "total" table because DataSet table lookup falls back to a
                ' case-insensitive match.
                For Each dr As DataRow In mDS.Tables("Total").Rows
                    ' The filter is built from the account's ID as an integer, for example
                    ' "AccountID = 42".
                    Dim drArray() As DataRow = mDS.Tables("period").Select("AccountID = " & xNullFunctions.iNull(dr("AccountID")))
                    ' If several period rows share an AccountID, each overwrites the last, so the
                    ' final match wins.
                    For Each drTemp As DataRow In drArray
                        dr("PeriodAllocation") = drTemp("PeriodAllocation")
                        dr("PeriodDisbursement") = drTemp("PeriodDisbursement")
                    Next
                Next
                ' Rendering runs only after every total row has its period values.
                If Not Me.RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Writes the statement as one XHTML string into mHTML. It reads mDS, so it relies on RunReport
    ''' having built the "total" table with the period columns.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        Using tmr = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sb As System.Text.StringBuilder
            ' Running totals for the Total row, summed only over the accounts that are printed.
            Dim AllocationBeginTotal As Decimal = 0.0
            Dim AllocationYTDTotal As Decimal = 0.0
            Dim AllocationPeriodTotal As Decimal = 0.0
            Dim AllocationBalanceTotal As Decimal = 0.0
            Dim DisbursementYTDTotal As Decimal = 0.0
            Dim DisbursementPeriodTotal As Decimal = 0.0
            ' Row height in pixels, applied to the Begin Bal cell of each data row; the Total row
            ' uses 18px instead.
            Dim iHeight As Integer = 19 'minimum height = 18
            Try

                sb = New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(Me.ReportTitle)
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, and
                ' then shows them again.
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

                'write style for report-----------------------------------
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
                sb.Append("table.bodyStyle th.border {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:2px;}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ makes Excel treat the cell contents as text when this HTML
                ' is opened there.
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
                ' When printing, the thead part repeats at the top of every page, so the title and
                ' column headings appear on each sheet.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)

                'write top of page
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                ' The title lines and headings sit in this table's thead so that the print rule
                ' above repeats them.
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb.Append("<thead>")
                ' colspan 7 spans all seven data columns.
                sb.Append("<tr><td class=""header"" colspan=""7"">")
                sb.Append(Me.ClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""7"">")
                sb.Append(Me.ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""7"">")
                sb.Append(Me.mStartDate.ToShortDateString)
                sb.Append(" - ")
                sb.Append(Me.mASOfDate.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                'write page column headings
                sb.Append("<tr>")
                ' Upper heading row: a blank cell over Account, the date range over the two period
                ' columns, a blank cell over Begin Bal, "YTD" over the YTD pair and a blank cell
                ' over Balance.
                sb.Append("<th></th>")
                sb.Append("<th class=""border"" colspan=""2"" align=""center"">")
                sb.Append(Me.mStartDate.ToShortDateString)
                sb.Append(" - ")
                sb.Append(Me.mASOfDate.ToShortDateString)
                sb.Append("</th>")
                sb.Append("<th></th>")
                sb.Append("<th class=""border"" colspan=""2"" align=""center"">YTD</th>")
                sb.Append("<th></th>")
                sb.Append("</tr>")
                sb.Append("<tr>")
                ' Column order here must match the order in which each data row and the Total row
                ' write their cells.
                sb.Append("<th align=""left"" width=""20%"">Account</th>")
                sb.Append("<th align=""right"" width=""13%"">Allocation</th>")
                sb.Append("<th align=""right"" width=""13%"">Disbursement</th>")
                sb.Append("<th align=""right"" width=""13%"">Begin Bal</th>")
                sb.Append("<th align=""right"" width=""13%"">Allocation</th>")
                sb.Append("<th align=""right"" width=""13%"">Disbursement</th>")
                sb.Append("<th align=""right"" width=""13%"">Balance</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                'write all data rows
                For Each dR As DataRow In mDS.Tables("total").Rows
                    ' Rows for accounts not in the selected list are skipped entirely and do not
                    ' add to the totals.
                    If mARAccounts.Contains(xNullFunctions.iNull(dR("AccountID"))) Then
                        sb.Append("<tr>")
                        Dim sAcctNo As String = ""
                        ' Label is the account number, two spaces, then the account name.
                        sAcctNo = xNullFunctions.sNull(dR("AccountNumber")) & "  " & xNullFunctions.sNull(dR("AccountName"))
                        sb.Append("<td>")
                        sb.Append(sAcctNo)
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        ' FormatCurrency with 2 digits uses the current culture's currency format.
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dR("PeriodAllocation")), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dR("PeriodDisbursement")), 2))
                        sb.Append("</td>")
                        ' Setting the height on one cell sets the height of the whole row.
                        sb.Append("<td align=""right"" height=""")
                        sb.Append(iHeight.ToString)
                        sb.Append("px"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dR("BeginBalance")), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dR("YTDAllocation")), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dR("YTDDisbursement")), 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dR("Balance")), 2))
                        sb.Append("</td>")

                        ' Totals add the same decNull values that were printed, so each total
                        ' equals the sum of its column.
                        AllocationBeginTotal += xNullFunctions.decNull(dR("BeginBalance"))
                        AllocationYTDTotal += xNullFunctions.decNull(dR("YTDAllocation"))
                        DisbursementYTDTotal += xNullFunctions.decNull(dR("YTDDisbursement"))
                        AllocationBalanceTotal += xNullFunctions.decNull(dR("Balance"))
                        AllocationPeriodTotal += xNullFunctions.decNull(dR("PeriodAllocation"))
                        DisbursementPeriodTotal += xNullFunctions.decNull(dR("PeriodDisbursement"))

                        sb.Append("</tr>")
                    End If
                Next
                ' Total row; its cells follow the heading order and use the total class, which
                ' draws a 1px top border.
                sb.Append("<tr>")
                sb.Append("<td class=""total"" align=""right"">Total:</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(AllocationPeriodTotal, 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(DisbursementPeriodTotal, 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" height=""18px"" class=""total"">")
                sb.Append(FormatCurrency(AllocationBeginTotal, 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(AllocationYTDTotal, 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(DisbursementYTDTotal, 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(AllocationBalanceTotal, 2))
                sb.Append("</td>")
                sb.Append("</tr>")


                sb.Append("<tr><td>&nbsp;</td></tr>")

                'write end of page
                sb.Append("<tr>")

                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' mHTML is set only when the whole page was built; on an exception it keeps its
                ' earlier value.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Joins Address1 and Address2 with one space, skipping blank parts. For example, "12 Main St"
    ''' and "Suite 4" give "12 Main St Suite 4", Address2 alone gives "Suite 4" with no leading
    ''' space, and two blanks give "".
    ''' </summary>
    Private Function GetAddress(ByVal dr As DataRow) As String
        Dim sAdd As String = ""
        If xNullFunctions.sNull(dr("Address1")) <> "" Then sAdd &= xNullFunctions.sNull(dr("Address1"))
        If xNullFunctions.sNull(dr("Address2")) <> "" Then sAdd &= IIf(sAdd = "", "", " ") & xNullFunctions.sNull(dr("Address2"))
        Return sAdd
    End Function

End Class
