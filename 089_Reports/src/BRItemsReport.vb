' Builds a two-column HTML listing of the items that belong to one billing record, showing each
' item's lot or unit and its address. RunReport runs a stored procedure for the record's ID and
' fills the shared DataSet mDS under the table name BRI. It then calls RunHTMLReport, which walks
' that table's rows and writes the finished page into the base class field mHTML. RunHTMLReport
' therefore depends on RunReport having filled mDS first. Both methods report failures through the
' ByRef erMsg and a False result, and both record their elapsed time with MethodTimeLogger.
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports System.Text
Imports LoggingService

Public Class BRItemsReport
    Inherits ReportBase

    ''' <summary>
    ''' Billing record whose ID is passed to the stored procedure in RunReport.
    ''' </summary>
    Private mBR As BillingRecord
    Private mNextPostDate As Date

    ''' <summary>
    ''' Holds the query result. RunReport replaces it on every run, and RunHTMLReport reads its BRI
    ''' table.
    ''' </summary>
    Private mDS As New DataSet

    ''' <summary>
    ''' Passes the connection parameters and the items-report type to ReportBase. The title and
    ''' client name set here become the page title and the two centred header rows.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, br As BillingRecord, ByVal sReportName As String, sClientName As String,
            dNextPostDate As Date)
        MyBase.New(_cp, Enums.ReportTypes.miscBRItemsReport)
        Me.mBR = br
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        mNextPostDate = dNextPostDate
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BRItemsReport"
        End Get
    End Property

    ''' <summary>
    ''' Renders the BRI table as XHTML and stores it in mHTML. The inner Catch turns any exception
    ''' into erMsg and a False result, so callers see failures as a return value. That includes the
    ''' null table lookup that occurs when RunReport has not filled mDS. The Finally logs the
    ''' elapsed time on every path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                Dim sHTML As StringBuilder
                sHTML = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" " & _
                        """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title>")
                sHTML.Append(System.Net.WebUtility.HtmlEncode(MyBase.ReportTitle))
                sHTML.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, then
                ' shows them again so those controls stay off the printed page.
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("function fPrint()")
                sHTML.Append("{")
                sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sHTML.Append(" window.print();")
                sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sHTML.Append("}")
                sHTML.Append("</script> </head><body>")
                sHTML.Append("<style type=""text/css"">")
                sHTML.Append("table.bodyStyle {")
                sHTML.Append(vbCrLf)
                sHTML.Append("background-color: white;")
                sHTML.Append(vbCrLf)
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle th {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sHTML.Append("cellpadding:0;cellspacing:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-top-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle td.header {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append(vbCrLf)
                sHTML.Append("table.bodyStyle td {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ tells Excel to treat cell contents as text when this HTML
                ' is opened there, so values such as lot numbers are not reformatted as numbers.
                sHTML.Append("mso-number-format:\@;")
                sHTML.Append(vbCrLf)
                sHTML.Append("}")
                sHTML.Append("table.bodyStyle td.total {")
                sHTML.Append(vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-bottom-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append(vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sHTML.Append("</style>")
                sHTML.Append(vbCrLf)

                sHTML.Append("<table width = ""100%"" border = ""0"">")
                sHTML.Append(vbCrLf)
                sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' Matches the two data columns, Lot/Unit and Address, so the client and title rows
                ' span the full table width. It has to change if a column is added.
                Dim iHeadersCount As Integer = 2 'default 2 headers

                sHTML.Append("<tr><td class=""header"" colspan=""" & iHeadersCount.ToString & """>" & System.Net.WebUtility.HtmlEncode(MyBase.ClientName) & "</td></tr>")
                sHTML.Append("<tr><td class=""header"" colspan=""" & iHeadersCount.ToString & """>" & System.Net.WebUtility.HtmlEncode(MyBase.ReportTitle) & "</td></tr>")

                'spacer
                sHTML.Append("<tr><td>&nbsp;</td></tr>")

                sHTML.Append("<tr>")
                sHTML.Append("<th align=""left"">Lot/Unit</th>")
                sHTML.Append("<th align=""left"">Address</th>")
                sHTML.Append("</tr>")

                ' Writes one output row per row of the BRI table. An empty result yields only the
                ' headers.
                For Each dr As DataRow In mDS.Tables("BRI").Rows
                    Dim sUnitAlias As String = ""
                    ' Prefers UnitNumber and shows LotNUmber only when UnitNumber comes back as an
                    ' empty string. For example, an empty UnitNumber and a LotNUmber of 12 gives
                    ' 12 in the cell.
                    sUnitAlias = AlmeVo.sNull(dr("UnitNumber"))
                    If sUnitAlias = "" Then sUnitAlias = AlmeVo.sNull(dr("LotNUmber"))

                    sHTML.Append("<tr>")
                    sHTML.Append("<td align=""left"">")
                    ' Values are HTML-encoded so characters such as < or & in unit or address text
                    ' don't break the markup.
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(sUnitAlias))
                    sHTML.Append("</td>")
                    sHTML.Append("<td align=""left"">")
                    sHTML.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(AlmeVo.sNull(dr("Address1")))))
                    sHTML.Append("</td>")
                    sHTML.Append("</tr>")
                Next

                sHTML.Append("</td></tr></table>")
                sHTML.Append("</table>")
                sHTML.Append(vbCrLf)
                sHTML.Append("</body></html>")

                ' mHTML is assigned only on success. On failure it keeps whatever value it held
                ' before.
                MyBase.mHTML = sHTML.ToString()
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exLog)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads the data, then renders it. Exceptions raised here are logged as faults and rethrown,
    ''' whereas RunHTMLReport converts its own into a False result.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' Creates a fresh DataSet per run so that RunHTMLReport reads only the table filled by
            ' this call.
            mDS = New DataSet
            Dim sSQLRead As String = ""

            ' For a BillingRecordID of 42 the command text is EXEC [LoadBillingRecordItemsVerbose]
            ' 42,0. The table name BRI given to SelectFill must be the one RunHTMLReport reads.
            sSQLRead = "EXEC [LoadBillingRecordItemsVerbose] " & iNull(mBR.BillingRecordID) & ",0"
            ' When SelectFill returns False, rendering is skipped and False is returned with the
            ' erMsg that was passed to it by reference.
            If Not DT.SelectFill(sSQLRead, "BRI", mDS, erMsg) Then
                Return False
            Else
                'run info report
                Return Me.RunHTMLReport(erMsg)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
