''' <summary>
''' Builds an HTML client activity report for one account over a date range. The constructor stores
''' the account, dates and connection parameters, and moves the end date to the last second of its
''' day. RunReport passes these and the user's RefID to the stored procedure
''' LoadHomeLevelReportingClientAccountActivity, asking for a table named Accounts in a fresh
''' DataSet. It calls RunHTMLReport only if that call succeeds, and RunHTMLReport writes one row per
''' Accounts record into mHTML. Both methods report failure by returning False with text in erMsg
''' rather than throwing, so callers must check the result before reading mHTML.
''' </summary>
Public Class HomeLevelClientActivityReport
    Inherits CommonClasses.ReportBase

    Private mAccountNumber As String = ""

    Private mEndDate As Date
    Private mStartDate As Date
    Private mDS As DataSet
    Private cp As CaliberData.ConnectionParameters
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal AccountNumber As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ClientActivity)
        cp = _cp
        mAccountNumber = AccountNumber
        ' Only the date part of this value survives: for example, 31 Mar 14:05 becomes 31 Mar
        ' 23:59:59 below.
        mEndDate = dEndDate
        ' The start date keeps whatever time of day the caller passed, unlike the end date, so a
        ' start of 1 Mar 09:00 stays 09:00 when it reaches the procedure.
        mStartDate = dStartDate
        ' The caller's name is used both as the page title and as the first header row, while
        ' ReportName stays fixed.
        Me.ReportTitle = sReportName
        ' Now force the End Date to the last second of the day
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "HomeLevelClientActivityReport"
        End Get
    End Property

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        'build our query here
        'put in our parameter
        Try
            ' A new DataSet on every run keeps rows from an earlier run out of this one.
            mDS = New DataSet
            Dim args As New ArrayList

            ' OleDb matches parameters by position rather than by name, so the order of these Add
            ' calls must follow the procedure's parameter list.
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAccountNumber, "@AccountNumber", ParameterDirection.Input, 50))
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input))
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input))
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, cp.User.RefID, "@UserID", ParameterDirection.Input))
            ' On a False result, erMsg keeps whatever that call put there, no HTML is built and
            ' mHTML keeps its previous value.
            If Not Globals.DT.ExecuteSPFill("[LoadHomeLevelReportingClientAccountActivity]", args.ToArray(GetType(OleDb.OleDbParameter)), "Accounts", mDS, erMsg) Then Return False


            'build the HTML
            If Not RunHTMLReport(erMsg) Then Return False
        Catch ex As Exception
            ' RunHTMLReport catches its own exceptions, so this handler covers building the
            ' parameters, converting the list to an OleDbParameter array, and the fill call.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Needs mDS to hold an Accounts table. If RunReport has not run, or the table is absent, the
    ''' resulting exception is caught and reported through erMsg. Being public, it can also rebuild
    ''' mHTML from the current mDS without querying again.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        Try
            'Assume at this point that mDS has the pos.
            'build the HTML here...that code is just moved down.
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(Me.ReportTitle)
            sb.Append("</title>")
            sb.Append("</head><body>")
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
            sb.Append("table.bodyStyle td.headerSec {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("}")

            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' The mso-number-format value @ marks cells as text for spreadsheet programs that read
            ' this property, so the formatted amounts are kept as typed rather than re-parsed.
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

            ' Repeating the thead on each printed page keeps the title, date range and column
            ' headings on every sheet of a long report.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")

            sb.Append(vbCrLf)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(vbCrLf)
            ' Eight matches the eight th cells below, which are a blank column, six data columns
            ' and a blank column. Adding or removing a column means changing this so the title
            ' rows still span the table.
            Dim nColSpan As Integer = 8

            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
            sb.Append("<thead>")
            sb.Append("<tr><td colspan=""" & nColSpan.ToString & """ class=""header"">")
            sb.Append(Me.ReportTitle)
            sb.Append("</td></tr>")
            sb.Append("<tr><td colspan=""" & nColSpan.ToString & """ class=""header"">")
            ' Both dates print in the current culture's short format without times, so the end
            ' date's 23:59:59 does not appear.
            sb.Append(mStartDate.ToShortDateString & "-" & mEndDate.ToShortDateString)
            sb.Append("</td></tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr>")
            sb.Append("<th align=""left"">&nbsp;</th>")
            sb.Append("<th align=""left"">Client Name</th>")
            sb.Append("<th align=""right"">Begin Balance</th>")
            sb.Append("<th align=""right"">Debit</th>")
            sb.Append("<th align=""right"">Credit</th>")
            sb.Append("<th align=""right"">End Balance</th>")
            sb.Append("<th align=""right"">Net Change</th>")
            sb.Append("<th align=""left"">&nbsp;</th>")
            sb.Append("</tr>")
            sb.Append("</thead>")
            Dim drr As DataRow
            ' An empty Accounts table produces a page with only the header rows.
            For Each drr In mDS.Tables("Accounts").Rows
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>")
                ' Encoding makes characters such as < or & in a client name display as text
                ' instead of being read as markup.
                sb.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drr.Item("ClientName"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                ' FormatCurrency uses the current culture's currency symbol, separators and two
                ' decimal places, so 1234.5 shows as $1,234.50 under en-US settings.
                sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drr.Item("BeginBalance"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drr.Item("TotalDebit"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drr.Item("TotalCredit"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drr.Item("Balance"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                ' Net change is taken as returned in its own column rather than computed here from
                ' the begin and end balances.
                sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drr.Item("NetChange"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
            Next

            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</body></html>")
            ' mHTML is assigned only after the whole page is built, so an exception partway
            ' through leaves the previous HTML in place.
            mHTML = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function


End Class
