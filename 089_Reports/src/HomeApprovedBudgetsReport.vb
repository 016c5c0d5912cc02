' Produces the approved-budget report for one year. RunReport runs a stored procedure for the year
' and loads its rows into a DataSet table named Budgets, then calls RunHTMLReport, which turns
' that table into an XHTML page stored in mHTML. The year comes in through the constructor and is
' the only input the query takes. Both methods share one pattern: a stopwatch and a method-timer
' entry, an inner Try that turns any exception into erMsg plus a False return, and a Finally that
' logs the elapsed time on every exit. RunHTMLReport reads mDS, so the query step must come first.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.xNullFunctions
Imports System.Text

Public Class HomeApprovedBudgetsReport
    Inherits ReportBase

    ''' <summary>
    ''' Passes the connection and this report's type to the base. The year argument is the value
    ''' that ends up stored, because it replaces the current-year value assigned just before it.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iYear As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.HomeApprovedBudgetReport)
        mBudgetYear = System.DateTime.Today.Year
        mURD = Nothing

        mBudgetYear = iYear
    End Sub

    ''' <summary>
    ''' Year sent to the stored procedure and printed as the second centered header line of the
    ''' page.
    ''' </summary>
    Private mBudgetYear As Integer
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport. Each run creates a new DataSet, so rows from
    ''' an earlier run never carry over.
    ''' </summary>
    Private mDS As DataSet

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Approved Budget Report"
        End Get
    End Property
    ''' <summary>
    ''' Anything raised inside the inner block is caught there, so callers normally get False and a
    ''' message instead of an exception. The outer handler logs a fault and rethrows only what
    ''' escapes that inner catch.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim sbStart As New System.Diagnostics.Stopwatch()
        sbStart.Start()
        ' Enter here and Log in the Finally bracket the whole call, so the time is recorded even
        ' after an early Return False or a rethrow.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Try
            Try

                mDS = New DataSet()
                Dim SQl As String = ""

                ' The year passes through iNull before it is concatenated into the EXEC text. The
                ' procedure's result set is the only data the page shows.
                SQl = "EXEC [RPT_GetApprovedBudgetsByYear] " & iNull(mBudgetYear, 1, True)
                ' erMsg is passed ByRef, so whatever message SelectFill leaves in it is what the
                ' caller receives when False is returned here.
                If Not DT.SelectFill(SQl, "Budgets", mDS, erMsg) Then
                    Return False
                End If
                ' Runs only once the Budgets table exists. Without it, reading mDS in the HTML
                ' step would throw, and the exception would come back as False with its message.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

                'close file stream if needed
                CloseStream()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try


            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sbStart.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sbStart.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Builds the whole page in one StringBuilder and assigns mHTML only at the very end. A failure
    ''' part way through leaves mHTML unchanged and returns False with the exception text.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim sbStart As New System.Diagnostics.Stopwatch()
        sbStart.Start()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Try
            Try
                Dim sb As New StringBuilder


                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                ' ReportTitle is not set anywhere in this class, so the browser title is whatever
                ' value the base class holds.
                sb.Append(ReportTitle)
                sb.Append("</title>")
                sb.Append("</head><body>")

                'Define the CSS style sheet 
                Dim iColumnCount As Integer

                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbNewLine)
                sb.Append("background-color: white;")
                sb.Append(vbNewLine)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.headerSec {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' This Office-specific property asks Excel to treat each cell as text when the
                ' HTML is opened there, so values are not reformatted as numbers or dates.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:1px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")
                ' When printing, thead is shown as a table-header group, so the title and column
                ' header rows repeat on every printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)

                'Start off with the table that contains the data
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)

                'Insert the header
                sb.Append("<thead>")
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' Four is the number of th cells written below (spacer, Client, Budget Name,
                ' Approved/Locked Budget), so the title rows span the full width.
                iColumnCount = 4
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnCount.ToString)
                sb.Append(""" class=""header"">Client Budget Status</td></tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnCount.ToString)
                sb.Append(""" class=""header"">")
                sb.Append(mBudgetYear.ToString)
                sb.Append("</td></tr>")
                ' Empty spacer row that separates the title lines from the column headers.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)
                sb.Append("</table></td></tr>")
                sb.Append(vbNewLine)

                'Place the column headers
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<th>&nbsp;</th>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""33%"" align=""left"">Client</th>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""33%"" align=""left"">Budget Name</th>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""30%"">Approved/Locked Budget</th>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)
                sb.Append("</thead>")

                'LIST
                For Each dr As DataRow In mDS.Tables("Budgets").Rows
                    sb.Append("<tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<td>&nbsp;</td>")
                    sb.Append(vbNewLine)
                    sb.Append("<td width=""33%"">")
                    sb.Append(sNull(dr("ClientName"), 0, True))
                    sb.Append("</td>")
                    sb.Append(vbNewLine)
                    sb.Append("<td width=""33%"">")
                    sb.Append(sNull(dr("BudgetName"), 0, True))
                    sb.Append("</td>")
                    sb.Append(vbNewLine)
                    sb.Append("<td align=""center"">")
                    ' An X is shown when bNull reports the HasBudget value as true, otherwise the
                    ' cell is left blank. IIf evaluates both arms, which is harmless here because
                    ' both are constants.
                    sb.Append(IIf(bNull(dr("HasBudget"), 0, True), "X", ""))
                    sb.Append("</td>")
                    sb.Append(vbNewLine)
                    sb.Append("</tr>")
                    sb.Append(vbNewLine)

                Next


                ' Closes the inner table opened for the column headers, then the outer row and the
                ' outer table.
                sb.Append("</table></td></tr>")
                sb.Append(vbNewLine)
                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")
                mHTML = sb.ToString()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sbStart.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sbStart.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
