' Produces a bank-account listing for one bank as of a given day. RunReport extends the date to
' the last second of that day and runs a stored procedure with the bank ID and that date. It then
' calls RunHTMLReport, which renders the returned rows as an XHTML page in mHTML. The constructors
' only store the bank ID, the date and a title built from the bank name; all database work happens
' in RunReport. The two run methods handle errors differently: RunReport logs and rethrows, while
' RunHTMLReport converts exceptions into erMsg and False. Both log their elapsed time in a
' Finally.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.xNullFunctions
Imports System.Text
Public Class HomeBankInfoReport
    Inherits ReportBase

    ''' <summary>
    ''' Receives the procedure's rows in RunReport and is read in RunHTMLReport. It is replaced on
    ''' every run.
    ''' </summary>
    Private mDS As DataSet
    Private mBankID As Integer
    ''' <summary>
    ''' Adjusted by RunReport to 23:59:59 of the same day, and then shown as a short date in the
    ''' page header.
    ''' </summary>
    Private mReportDate As Date
    ''' <summary>
    ''' Only the second constructor sets this; with the first it remains Nothing.
    ''' </summary>
    Private mURD As UserReportDefinition
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Bank Account Info"
        End Get
    End Property
    ''' <summary>
    ''' Sets ReportTitle to the report name followed by a dash and the bank name, for example "Bank
    ''' Account Info - First Bank". That title appears in the page header row.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal dReportDAte As Date, ByVal iBankID As Integer, ByVal sBankName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.HomeBanktInfoReport)
        ReportTitle = ReportName & " - " & sBankName
        mBankID = iBankID
        mReportDate = dReportDAte
    End Sub
    ''' <summary>
    ''' Same as the other constructor, except that it also keeps the given UserReportDefinition.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal dReportDate As Date, ByVal iBankID As Integer, ByVal sBankName As String, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.HomeBanktInfoReport)
        ReportTitle = ReportName & " - " & sBankName
        mBankID = iBankID
        mReportDate = dReportDate
        mURD = urd
    End Sub

    ''' <summary>
    ''' This method has a single Try, so an exception from SelectFill or the date handling is logged
    ''' as a fault and rethrown instead of being returned as False. Only a False from SelectFill or
    ''' RunHTMLReport reaches the caller as a normal failure.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim sbStart As New System.Diagnostics.Stopwatch()
        sbStart.Start()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Try
            Dim SQl As String = ""
            mDS = New DataSet()
            ' Keeps the calendar day but moves the time to 23:59:59, so a date carrying 08:30
            ' becomes that same day at 23:59:59. The value passed to the procedure therefore
            ' reaches the end of the chosen day. Running again leaves the value the same.
            mReportDate = New Date(mReportDate.Year, mReportDate.Month, mReportDate.Day, 23, 59, 59)
            ' Bank ID and date are passed through iNull and dNull and joined with a comma as the
            ' procedure's two arguments, in that order.
            SQl = "EXEC [REPORT_HomeBankInfo] " & iNull(mBankID, 1, True) & "," & dNull(mReportDate, 1, True)

            If Not DT.SelectFill(SQl, "BankINfo", mDS, erMsg) Then
                Return False
            End If
            ' Runs only after the fill succeeded. erMsg is shared ByRef, so a build failure's
            ' message reaches the caller unchanged.
            If Not RunHTMLReport(erMsg) Then
                Return False
            End If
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
    ''' Reads mDS, so RunReport must have filled it first. Any exception while building is caught by
    ''' the inner block and returned as False, and mHTML is assigned only once the page is complete.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim sbStart As New System.Diagnostics.Stopwatch()
        sbStart.Start()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Try
            Try
                Dim iColumnCount As Integer
                Dim bShowLast4Digits As Boolean

                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                ' The browser title is this fixed text; the report title and bank name appear in
                ' the header rows instead.
                sb.Append("Balance Sheet")
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, opens the print dialog,
                ' then makes them visible again, so those controls stay off the printout.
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

                'Define the CSS style sheet 

                sb.Append("<style type=""text/css"">")
                sb.Append(vbNewLine)
                sb.Append("table.headerStyle {")
                sb.Append(vbNewLine)
                sb.Append("background-color: white;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.headerStyle th {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.headerStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle {")
                sb.Append(vbNewLine)
                sb.Append("background-color: white;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family: Arial;font-size:8pt;")
                ' Office-specific property that makes Excel keep cell contents as text, so account
                ' and routing numbers are not turned into numbers when the page is opened there.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbNewLine)
                sb.Append("font-family: Arial;font-size:8pt;")
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:2px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("text-decoration: none;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle tf {")
                sb.Append(vbNewLine)
                sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
                sb.Append("}")
                sb.Append(vbNewLine)
                ' While printing, the thead rows repeat at the top of each printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)

                'Insert the header
                iColumnCount = 6
                ' A single table holds the title rows, the column headers and the data rows. Six
                ' is the number of th cells below, so each title row spans every column.
                sb.Append("<table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                sb.Append("<thead>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnCount)
                sb.Append(""" class=""header"">")
                ' ClientName is not assigned in this class; it comes from the base.
                sb.Append(ClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnCount)
                sb.Append(""" class=""header"">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnCount)
                sb.Append(""" class=""header"">")
                ' Shows only the day part, so the 23:59:59 time set in RunReport does not appear.
                sb.Append(mReportDate.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<th>&nbsp;</th>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""left"">Account</th>")
                sb.Append("<th align=""left"">Bank Account#</th>")
                sb.Append("<th align=""left"">Routing#</th>")
                sb.Append("<th align=""right"">Balance</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' The flag is read once before the loop, so every row's account and routing
                ' numbers are handled with the same setting.
                bShowLast4Digits = GetOnlyShowLast4Digits()

                ' The table was filled under the name "BankINfo". DataTableCollection name lookup
                ' falls back to a case-insensitive match when only one table matches, so this
                ' lookup finds it. No rows yields a page with headers only.
                For Each dr As DataRow In mDS.Tables("BankInfo").Rows
                    sb.Append("<tr>")
                    sb.Append("<td>&nbsp;</td>")
                    sb.Append("<td>")
                    sb.Append(sNull(dr("ClientName"), 0, True))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    sb.Append(sNull(dr("Account"), 0, True))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    ' The flag and the string from sNull are handed to ValidateToShowLast4Digits,
                    ' and its result is written as the cell text. The routing number below goes
                    ' through the same call.
                    sb.Append(ValidateToShowLast4Digits(bShowLast4Digits, sNull(dr("BankAccountNumber"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    sb.Append(ValidateToShowLast4Digits(bShowLast4Digits, sNull(dr("RoutingNumber"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"">")
                    ' decNull supplies the Decimal, and FormatCurrency renders it using the
                    ' current culture's currency format.
                    sb.Append(FormatCurrency(decNull(dr("Balance"), 0, True, Nothing)))
                    sb.Append("</td>")
                    sb.Append("</tr>")

                Next
                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")
                ' The page is assigned here only after every row has been appended.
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
