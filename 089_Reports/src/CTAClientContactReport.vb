' Produces the CTA client contact report as an HTML table. The constructor stores the chosen
' client list and the all-clients flag. RunReport passes them to the GetCTAClientContactReport
' stored procedure, which fills mDs, and then calls RunHTMLReport, which turns the first result
' table into markup stored in mHTML. RunReport must run first, because RunHTMLReport reads only
' what is already in mDs. Both methods log entry, faults and elapsed time through
' LoggingService.MethodTimeLogger.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Text
Imports AlmeVo
Imports SharedObjects

Public Class CTAClientContactReport

    Inherits CommonClasses.ReportBase

    Private mClientIDS As List(Of SharedObjects.ComboObj) = Nothing
    Private mAllClients As Boolean
    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport; only Tables(0) is used. If it is still empty,
    ''' Tables(0) throws inside RunHTMLReport's inner Try, so that method returns False.
    ''' </summary>
    Private mDs As New DataSet
    ''' <summary>
    ''' RunHTMLReport builds HTML only while this is Nothing; any other value makes it return False
    ''' without touching mHTML.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "CTA Client Contact Report"
        End Get
    End Property

    Public Sub New(_cp As CaliberData.ConnectionParameters, clientIDS As List(Of SharedObjects.ComboObj), bAllClients As Boolean)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CTAClientContact)
        MyBase.ReportTitle = "CTA Client Contact Report"

        mAllClients = bAllClients
        mClientIDS = clientIDS

    End Sub

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        ' Looks up this overload by its ByRef String signature, so the logger gets the exact
        ' MethodBase to time and to name in fault entries.
        Dim method As MethodBase = GetType(CTAClientContactReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try turns any failure into a False result plus erMsg. The outer Catch
            ' therefore only logs and rethrows what escapes it, and the Finally logs the elapsed
            ' time on every exit, early returns included.
            Try
                Dim errMsg As String = String.Empty
                Dim tables As New Dictionary(Of String, DataTable)
                ' Table-valued input holding one Integer ID per selected client. An empty list
                ' still sends a table, but with zero rows.
                Dim dtIDs As New DataTable("ClientIDs")
                dtIDs.Columns.Add("ID", GetType(Integer))
                For Each client As SharedObjects.ComboObj In mClientIDS
                    dtIDs.Rows.Add(client.ID)
                Next
                tables.Add("@ClientIDs", dtIDs)

                Dim params(0) As OleDbParameter
                ' The all-clients flag travels beside the ID table, so the procedure receives both
                ' the explicit list and the flag.
                params(0) = BuildParam.BuildParam(OleDbType.Integer, mAllClients, "@IncludeAll", ParameterDirection.Input, 0)

                ' On failure a message box appears only when the data layer returned text, and
                ' erMsg is left unchanged. The caller then gets False, possibly with no message.
                If Not Globals.DT.ExecuteSPFillWithTableInputs(tables, params, "[GetCTAClientContactReport]", mDs, errMsg) Then
                    If errMsg <> "" Then
                        MsgBox("An error occurred while loading data. The error message was:  " & errMsg, MsgBoxStyle.Exclamation, "Error Loading data")
                    End If
                    Return False
                End If

                ' The HTML step's False result and erMsg pass straight through, so the caller sees
                ' either stage's failure the same way.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        Dim method As MethodBase = GetType(CTAClientContactReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Any value other than Nothing skips all building and leads to the Return False after
            ' this block.
            If mURD Is Nothing Then
                Try
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(MyBase.ReportTitle)
                    sb.Append("</title>")
                    sb.Append("</head>")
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
                    ' mso-number-format:\@ makes Excel treat the cell as text when it opens the
                    ' HTML. Values such as IDs are then kept as typed and not turned into numbers.
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.title {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.amount {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;text-align:right;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;text-align:right;")
                    sb.Append("cellpadding:0;")
                    sb.Append("border-collapse:collapse;")
                    sb.Append(vbCrLf)
                    sb.Append("border-style:groove;")
                    sb.Append(vbCrLf)
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-top-width:1px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-right-width:0px;")
                    sb.Append(vbCrLf)
                    sb.Append("border-left-width:0px;}")
                    ' With thead shown as a table header group, printed pages repeat the column
                    ' headings on each page.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)
                    sb.AppendLine("<body>")
                    sb.AppendLine("<table>")
                    sb.AppendLine("<thead>")
                    sb.AppendLine("<tr>")
                    ' The header names are fixed lowercase field names. Each data row below must
                    ' emit its cells in this same six-column order.
                    sb.AppendLine("<th align=""left"">reference_id</th>")
                    sb.AppendLine("<th align=""left"">business_file_number</th>")
                    sb.AppendLine("<th align=""left"">contact_email</th>")
                    sb.AppendLine("<th align=""left"">contact_name</th>")
                    sb.AppendLine("<th align=""left"">contact_fincen_id</th>")
                    sb.AppendLine("<th align=""left"">contact_reference_id</th>")
                    sb.AppendLine("</tr>")
                    sb.AppendLine("</thead>")

                    ' Each result row gives one table row. With zero rows the output holds only
                    ' the header.
                    For Each row As DataRow In mDs.Tables(0).Rows
                        sb.AppendLine("<tr>")
                        sb.Append("<td align=""left"">")
                        ' ClientID fills reference_id and is written without HTML encoding. The
                        ' next cell, business_file_number, is always emitted empty.
                        sb.Append(xNullFunctions.iNull(row("ClientID"), 0, True))
                        sb.AppendLine("</td>")
                        sb.AppendLine("<td align=""center""></td>")
                        sb.Append("<td align=""left"">")
                        ' Email and Name are HTML-encoded, so a value such as A&B is written as
                        ' A&amp;B and cannot break the markup.
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Email"), 0, True)))
                        sb.AppendLine("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Name"), 0, True)))
                        sb.AppendLine("</td>")
                        ' contact_fincen_id and contact_reference_id are always emitted as empty
                        ' cells, which keeps every row at six columns to match the header.
                        sb.AppendLine("<td align=""left""></td>")
                        sb.AppendLine("<td align=""left""></td>")
                        sb.AppendLine("</tr>")
                    Next

                    sb.AppendLine("</table>")
                    sb.Append("</body></html>")
                    ' The finished document is stored in mHTML and is not returned; the Boolean
                    ' only reports success.
                    mHTML = sb.ToString()
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

End Class
