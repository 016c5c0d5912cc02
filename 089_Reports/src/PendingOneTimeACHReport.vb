' Renders a printable HTML list of pending one-time ACH items, grouped by client, from a DataSet
' the caller supplies through the constructor. RunReport only wraps RunHTMLReport in timing and
' fault logging. RunHTMLReport walks the "PPUnits" rows in order and looks up each new client's
' display name in the "Clients" table. It writes one table block per client, each ending in a row
' count and followed by a page break. The finished page is stored in mHTML, and success or failure
' is reported through the Boolean result and erMsg.
Imports System.Data.SqlClient
Imports System.Reflection
Imports CaliberData.DataTier
Imports CommonClasses
Imports ControlsLib
Imports DataCore.Caliber.WebService
Imports DataCore.Caliber.WebServices
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects.AcctNumberCalculations
Imports SharedObjects.Account
Imports SharedObjects.CaliberLoggers
Imports SharedObjects.Data
Imports SharedObjects.DBNames
Imports SharedObjects.Functions
Imports StaticObjects
Imports ThemeTools.Helper
Imports ThemeTools.Resources
Imports Common_Objects
Imports Account_Collection = SharedObjects.Account.Account_Collection
Imports Account_Object = SharedObjects.Account.Account_Object
Imports CaliberData
Imports LoggingService
Imports DataCore.Caliber.PostingObjects
Imports IntegrationServices
''' <summary>
''' Presentation-only report: it never queries the database, so the DataSet passed to the
''' constructor must already hold both the "PPUnits" and "Clients" tables before RunReport is
''' called.
''' </summary>
Public Class PendingOneTimeACHReport
    Inherits ReportBase
    ''' <summary>
    ''' Holds the caller's dsClients DataSet; RunHTMLReport reads its "PPUnits" rows and resolves
    ''' client names from its "Clients" table.
    ''' </summary>
    Dim mDS As DataSet
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "PendingOneTimeACHReport"
        End Get
    End Property

    ''' <summary>
    ''' Of all the parameters, only _cp and dsClients affect this object: the connection parameters
    ''' go to the base class and dsClients becomes mDS.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, ByRef erMsg As String, ByRef fp As String, ByRef dsClients As DataSet, ByRef curBank As Common_Objects.Bank,
                      achEndDate As Date, ACHDescription As String, EntryDate As Date, OneTimeEntries As Boolean, bAutomated As Boolean, bInputFileName As String)
        ' Registers the connection parameters and the PendingOneTimeACH report type with
        ' ReportBase.
        MyBase.New(_cp, ReportTypes.PendingOneTimeACH)
        mDS = dsClients
    End Sub


    ''' <summary>
    ''' Builds the whole page in one StringBuilder and assigns it to mHTML. Rendering errors are
    ''' turned into a False result with erMsg set. Exceptions escaping the outer block are logged as
    ''' faults and rethrown, and elapsed time is logged whatever the outcome.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Const MethodName As String = "PendingOneTimeACHReport.RunHTMLReport"
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "ACH.View Pending One-time ACH Items")
        Dim sw = Stopwatch.StartNew()
        Try
            ' The inner Try catches any exception raised while building the HTML, including a
            ' missing table or column in mDS, and reports it through erMsg instead of throwing.
            Try
                Dim mText As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">")
                mText.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                mText.Append("<head><title>")
                mText.Append("Pending One Time ACH Report")
                mText.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, then
                ' makes them visible again, so those elements stay off the printed page.
                mText.Append("<script language=""javascript"" type=""text/javascript""> ")
                mText.Append("function fPrint()")
                mText.Append("{")
                mText.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                mText.Append(" document.all.lClose.style.visibility = ""hidden"";")
                mText.Append(" window.print();")
                mText.Append(" document.all.lPrint.style.visibility = ""visible"";")
                mText.Append(" document.all.lClose.style.visibility = ""visible"";")
                mText.Append("}")
                mText.Append("</script> </head><body>")
                mText.Append("<style type=""text/css"">")
                mText.Append("table.bodyStyle {")
                mText.Append(vbCrLf)
                mText.Append("page-break-after:auto; ")
                mText.Append(vbCrLf)
                mText.Append("background-color: white;")
                mText.Append(vbCrLf)
                mText.Append("cellpadding:0;cellspacing:0;")
                mText.Append("}")
                mText.Append(vbCrLf)
                mText.Append("table.bodyStyle th {")
                mText.Append(vbCrLf)
                mText.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                mText.Append("cellpadding:0;cellspacing:0;")
                mText.Append("border-style:groove;")
                mText.Append(vbCrLf)
                mText.Append("border-bottom-width:2px;")
                mText.Append(vbCrLf)
                mText.Append("border-top-width:0px;")
                mText.Append(vbCrLf)
                mText.Append("border-right-width:0px;")
                mText.Append(vbCrLf)
                mText.Append("border-left-width:0px;}")
                mText.Append(vbCrLf)
                mText.Append("table.bodyStyle td.header {")
                mText.Append(vbCrLf)
                mText.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                mText.Append("}")
                mText.Append(vbCrLf)
                mText.Append("table.bodyStyle td {")
                mText.Append(vbCrLf)
                mText.Append("font-family:Arial;font-size:8pt;")
                ' The mso-number-format text setting makes Excel treat cells as text when the HTML
                ' is opened there, so account and routing numbers keep their leading zeros.
                mText.Append("mso-number-format:\@;")
                mText.Append(vbCrLf)
                mText.Append("}")
                mText.Append("table.bodyStyle td.total {")
                mText.Append(vbCrLf)
                mText.Append("font-family:Arial;font-size:8pt;")
                mText.Append("cellpadding:0;")
                mText.Append("border-style:groove;")
                mText.Append(vbCrLf)
                mText.Append("border-bottom-width:0px;")
                mText.Append(vbCrLf)
                mText.Append("border-top-width:1px;")
                mText.Append(vbCrLf)
                mText.Append("border-right-width:0px;")
                mText.Append(vbCrLf)
                mText.Append("border-left-width:0px;}")
                ' When printed, the thead rows (title and date) repeat at the top of every page.
                mText.Append("@media print {")
                mText.Append("thead {display: table-header-group;}")
                mText.Append("}")
                mText.Append(vbCrLf)
                mText.Append("p.break { page-break-before: always; }")
                mText.Append(vbCrLf)
                mText.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                mText.Append("</style>")
                mText.Append(vbCrLf)
                mText.Append("<table width = ""100%"" border = ""0"">")
                mText.Append(vbCrLf)
                mText.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")
                ' The table is 14 columns wide: seven data columns, each followed by a blank
                ' spacer column. Every colspan below is derived from this value.
                Dim colSpan As Integer = 14
                mText.Append("<thead>")
                mText.Append("<tr><td class=""header"" colspan=""")
                mText.Append(colSpan.ToString)
                mText.Append(""">")
                mText.Append("Pending One Time ACH Report")
                mText.Append("</td></tr>")
                mText.Append("<tr><td class=""header"" colspan=""")
                mText.Append(colSpan.ToString)
                mText.Append(""">")
                mText.Append(Date.Today.ToShortDateString)
                mText.Append("</td></tr>")
                mText.Append("<tr><td>&nbsp;</td></tr>")
                mText.Append("</thead>")
                ' Grouping state. curClientID = 0 means no client block is open yet, curClient is
                ' the name shown in the count line, and clientRowCount counts the detail rows in
                ' the current block.
                Dim curClientID As Integer = 0
                Dim curClient As String = ""
                Dim clientRowCount As Integer = 0

                ' Rows must already be ordered, or at least grouped, by ClientID: a client whose
                ' rows are not contiguous gets a second block with its own header and count.
                For Each dr As DataRow In mDS.Tables("PPUnits").Rows
                    ' A null ClientID is read as 0. Before any block is open, such a row matches
                    ' curClientID = 0 and is written with no client header.
                    If xNullFunctions.iNull(dr("ClientID"), 0) <> curClientID Then
                        ' Closes the previous client's block before opening the next one. This is
                        ' skipped for the first client because nothing is open yet.
                        If curClientID <> 0 Then
                            mText.Append("<tr>")
                            mText.Append("<td align=""right"" colspan=""")
                            ' The label cell spans 14 - 3 = 11 columns and the count cell spans 3,
                            ' which fills all 14 columns.
                            mText.Append(colSpan - 3)
                            mText.Append(""" height=""22"">")
                            mText.Append(System.Net.WebUtility.HtmlEncode(curClient))
                            mText.Append(" Count: ")
                            mText.Append("</td>")
                            mText.Append("<td align=""left"" colspan=""3"">&nbsp;&nbsp;")
                            mText.Append(clientRowCount.ToString)
                            mText.Append("</td>")
                            mText.Append("</tr>")
                            mText.Append("</td></tr></table>")
                            mText.Append("</table>")
                            mText.Append(vbCrLf)
                            ' The break paragraph sits between two complete tables, so each client
                            ' after the first starts on a new printed page.
                            mText.Append("<p class=""break"">&nbsp;</p>")
                            mText.Append("<table width = ""100%"" border = ""0"">")
                            mText.Append(vbCrLf)
                            mText.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")
                            mText.Append("<tr><td colspan=""")
                            mText.Append(colSpan.ToString)
                            mText.Append(""">&nbsp;</td></tr>")
                        End If
                        mText.Append("<tr>")
                        ' The name lookup uses a null ClientID as 1 here, whereas the comparison
                        ' above uses 0.
                        Dim rowsClient() As System.Data.DataRow = mDS.Tables("Clients").Select("ClientID = " & xNullFunctions.iNull(dr("ClientID"), 1))
                        For Each drClient As DataRow In rowsClient
                            mText.Append("<th colspan=""")
                            mText.Append(colSpan.ToString)
                            mText.Append(""" align=""left"">")
                            mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drClient("ClientName"))))
                            mText.Append("</th>")
                            ' The grouping state is updated only when Clients has a matching row.
                            ' With no match, curClientID keeps its old value and the next row of
                            ' the same client takes this branch again.
                            curClientID = xNullFunctions.iNull(drClient("ClientID"))
                            curClient = xNullFunctions.sNull(drClient("ClientName"))

                            ' Only the first matching Clients row is used, so duplicate ClientID
                            ' entries produce a single header.
                            Exit For
                        Next
                        mText.Append("</tr>")
                        ' The column header row is repeated for each client block. Its 14 cells
                        ' line up with the 14 cells written for each data row below.
                        mText.Append("<tr>")
                        mText.Append("<th align=""left"">Account #</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("<th align=""left"">Owner</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("<th align=""left"">Name</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("<th align=""left"">Unit Address</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("<th align=""left"">Routing #</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("<th align=""left"">Account #</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("<th align=""right"">Amount</th>")
                        mText.Append("<th align=""left"">&nbsp;</th>")
                        mText.Append("</tr>")
                        ' The count restarts for the new block. For example, ClientIDs 5, 5, 7
                        ' give "… Count: 2" for client 5, then a page break, then a block for 7
                        ' that ends with count 1.
                        clientRowCount = 0
                    End If
                    mText.Append("<tr>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitAccountNumber"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Name"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("PPName"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitAddress1"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")
                    mText.Append("<td align=""left"">")
                    ' The stored routing number, and the bank account number below, are passed
                    ' through DECRYPT64 and the result is HTML-encoded before it is written into
                    ' the cell.
                    mText.Append(System.Net.WebUtility.HtmlEncode(DECRYPT64(xNullFunctions.sNull(dr("RoutingNumber")))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")

                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(DECRYPT64(xNullFunctions.sNull(dr("BankAccountNumber")))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")

                    mText.Append("<td align=""right"">")
                    ' A null ManualAmount becomes a decimal via decNull, and FormatCurrency then
                    ' formats it using the current culture's currency settings.
                    mText.Append(FormatCurrency(xNullFunctions.decNull(dr("ManualAmount"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">&nbsp;</td>")
                    mText.Append("</tr>")
                    clientRowCount += 1

                Next
                ' After the loop, the last open block's count line is written and the tables are
                ' closed. This runs even when there were no rows, giving an empty client name and
                ' a count of 0.
                mText.Append("<tr>")
                mText.Append("<td align=""right"" colspan=""")
                mText.Append(colSpan - 3)
                mText.Append(""" height=""22"">")
                mText.Append(System.Net.WebUtility.HtmlEncode(curClient))
                mText.Append(" Count: ")
                mText.Append("</td>")
                mText.Append("<td align=""left"" colspan=""3"">&nbsp;&nbsp;")
                mText.Append(clientRowCount.ToString)
                mText.Append("</td>")
                mText.Append("</tr>")
                mText.Append("</td></tr></table>")
                mText.Append("</table>")
                mText.Append(vbCrLf)
                mText.Append("</body></html>")
                ' mHTML is the only output of the report, and it is assigned only when the whole
                ' page was built without an exception.
                mHTML = mText.ToString

            Catch ex As Exception
                ' Returning False here bypasses the outer Catch, so rendering errors are reported
                ' through erMsg but are not logged as faults.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Only exceptions raised outside the inner Try reach this point; they are logged as
            ' faults and then rethrown unchanged.
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Elapsed milliseconds are logged on success, on a False result and on a rethrown
            ' exception alike.
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.View Pending One-time ACH Items")
        End Try
    End Function


    ''' <summary>
    ''' Loads nothing itself. It relies on mDS from the constructor, delegates straight to
    ''' RunHTMLReport, and adds its own timing and fault logging around that call.
    ''' </summary>
    Public overrides Function RunReport(ByRef erMsg As String) As Boolean
        Const MethodName As String = "PendingOneTimeACHReport.RunReport"
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "ACH.View Pending One-time ACH Items")
        Dim sw = Stopwatch.StartNew()
        Try
            Return _
              RunHTMLReport(erMsg)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.View Pending One-time ACH Items")
        End Try
    End Function
End Class
