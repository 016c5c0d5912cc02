''' <summary>
''' Builds an HTML report of client balances for one account as of a single end date. The
''' constructor stores the account, end date and connection parameters, and moves the date to the
''' last second of its day. RunReport sends these with the user's RefID to
''' LoadHomeLevelReportingClientGLAccountBalances, which fills an Accounts table in a fresh DataSet.
''' It then calls RunHTMLReport, which lists each client name with its balance in mHTML. Failures in
''' either step return False with the message in erMsg instead of throwing.
''' </summary>
Public Class HomeLevelClientGLBalanceReport
    Inherits CommonClasses.ReportBase

    Private mAccountNumber As String = ""

    Private mEndDate As Date
    Private mDS As DataSet
    Private cp As CaliberData.ConnectionParameters
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal AccountNumber As String, ByVal dEndDate As Date, ByVal sReportName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ClientGLBalance)
        cp = _cp
        mAccountNumber = AccountNumber
        ' Any time of day passed in is discarded below: 30 Jun 08:30 becomes 30 Jun 23:59:59, so
        ' the bound covers the whole end day up to its last whole second.
        mEndDate = dEndDate
        Me.ReportTitle = sReportName
        ' Now force the End Date to the last second of the day
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' Fixed identifier, independent of the caller-supplied title stored in ReportTitle.
            Return "HomeLevelClientGLBalanceReport"
        End Get
    End Property

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        'build our query here
        'put in our parameter
        Try
            ' Replacing the DataSet on each run prevents rows from a previous call from being
            ' listed again.
            mDS = New DataSet
            Dim args As New ArrayList

            ' OleDb binds by position, so these three parameters must stay in the procedure's
            ' declared order, and there is no start date here.
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAccountNumber, "@AccountNumber", ParameterDirection.Input, 50))
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input))
            args.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, cp.User.RefID, "@UserID", ParameterDirection.Input))
            ' On a False result, erMsg carries that call's message and RunHTMLReport is not
            ' reached.
            If Not Globals.DT.ExecuteSPFill("[LoadHomeLevelReportingClientGLAccountBalances]", args.ToArray(GetType(OleDb.OleDbParameter)), "Accounts", mDS, erMsg) Then Return False


            'build the HTML
            If Not RunHTMLReport(erMsg) Then Return False
        Catch ex As Exception
            ' Covers exceptions from parameter building and the fill, because RunHTMLReport
            ' handles its own.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Reads mDS.Tables("Accounts"). A missing DataSet or table raises an exception that is caught
    ''' and returned as False with its message.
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
            ' Text format for spreadsheet programs that honour mso-number-format keeps the
            ' currency strings as they were written.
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

            ' Makes the header rows repeat at the top of each printed page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")

            sb.Append(vbCrLf)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(vbCrLf)
            ' Four equals the th cells below, so the title and date rows span the full width. The
            ' widths 10, 60, 20 and 10 percent add to 100 and need adjusting together.
            Dim nColSpan As Integer = 4

            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
            sb.Append("<thead>")
            sb.Append("<tr><td colspan=""" & nColSpan.ToString & """ class=""header"">")
            sb.Append(Me.ReportTitle)
            sb.Append("</td></tr>")
            sb.Append("<tr><td colspan=""" & nColSpan.ToString & """ class=""header"">")
            ' Only the date of the as-of bound prints, in the current culture's short format.
            sb.Append(mEndDate.ToShortDateString)
            sb.Append("</td></tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr>")
            sb.Append("<th width=""10%"" align=""left"">&nbsp;</th>")
            sb.Append("<th width=""60%"" align=""left"">Client Name</th>")
            sb.Append("<th width=""20%"" align=""right"">Balance</th>")
            sb.Append("<th width=""10%"" align=""left"">&nbsp;</th>")
            sb.Append("</tr>")
            sb.Append("</thead>")
            Dim drr As DataRow
            ' With no rows returned, the output contains the headings and nothing else.
            For Each drr In mDS.Tables("Accounts").Rows
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>")
                ' Client names are HTML-encoded so that < or & show literally.
                sb.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drr.Item("ClientName"))))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                ' Balance is shown with FormatCurrency in the current culture, for example 2500 as
                ' $2,500.00 under en-US.
                sb.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(drr.Item("Balance"))))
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
            ' Set only on full success, so a failure leaves any earlier mHTML unchanged.
            mHTML = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

End Class
