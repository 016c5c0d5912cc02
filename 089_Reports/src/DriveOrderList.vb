' Produces a printable HTML list of units in drive order for one group. RunReport runs
' LoadDriveOrderData for the group into the table "DOL" of mDS and returns the result of
' RunHTMLReport only when that fill succeeds. RunHTMLReport writes a title and today's date, then
' a column header row and one row per returned record. It adds a Lot # column only when the result
' set contains a LotNumber column, and it stores the page in mHTML.
Imports CaliberData, AlmeVo
Imports System.Text
Imports System.Net
Imports LoggingService

''' <summary>
''' mDS is shared between the two overrides: RunReport creates and fills it, and RunHTMLReport only
''' reads it.
''' </summary>
Public Class DriveOrderList
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Passed as the only argument to LoadDriveOrderData.
    ''' </summary>
    Private mGroupID As Integer
    Private mDS As DataSet

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "DriveOrderList"
        End Get
    End Property

    ''' <summary>
    ''' The title comes from the caller; any " - " in it becomes a line break in the printed header.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, GroupID As Integer, sReportTitle As String)
        MyBase.New(_cp, Enums.ReportTypes.rptDriveOrderList)

        ClientID = iClientID
        mGroupID = GroupID
        ReportTitle = sReportTitle
    End Sub

    ''' <summary>
    ''' Needs mDS filled by RunReport. If the method is called alone, the mDS access throws and the
    ''' inner catch returns False with the exception message.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(GetType(DriveOrderList).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")

                ' The print helper hides the lPrint and lClose elements during window.print and
                ' shows them again afterward.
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
                sb.Append(vbNewLine)
                sb.Append("page-break-after:auto; ")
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
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' Marks cell content as text for Excel, so values such as lot numbers keep their
                ' exact form.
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
                ' Only the title and date rows sit inside thead, so only they repeat on each
                ' printed page; the column heading row does not.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' The lot column depends on the shape of the result set rather than on a setting:
                ' there are 6 columns when LotNumber is present and 5 when it is not, and iCols
                ' sets every header colspan.
                Dim ContainsLot As Boolean = mDS.Tables("DOL").Columns.Contains("LotNumber")
                Dim iCols As Integer = IIf(ContainsLot = True, 6, 5)
                'Header
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                ' Encoding runs before the replacement, so the inserted <br /> stays markup; e.g.
                ' "North Group - Route 2" prints as two lines, "North Group" and "Route 2".
                sb.Append(WebUtility.HtmlEncode(ReportTitle).Replace(" - ", "<br />"))
                sb.Append("</td></tr>")

                 sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(iCols.ToString)
                sb.Append(""">")
                ' Shows the day the report is run, not a date taken from the data.
                sb.Append(Today().ToShortDateString)
                sb.Append("</td></tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</thead>")

                sb.Append("<tr>")
                sb.Append("<th align=""center"">Drive Order</th>")
                ' This test must match the one in the row loop so that cells line up under their
                ' headings.
                If (ContainsLot = True) Then
                    sb.Append("<th align=""center"">Lot #</th>")
                End If
                sb.Append("<th align=""left"">Unit Address</th>")
                sb.Append("<th align=""left"">Owner</th>")
                sb.Append("<th align=""center"">Compliance</th>")
                sb.Append("<th align=""center"">Maintenance</th>")

                sb.Append("</tr>")

                ' Rows are written in the order the procedure returns them; nothing here sorts
                ' them by DriveOrder.
                For Each dr As DataRow In mDS.Tables("DOL").Rows
                    sb.Append("<tr>")
                    sb.Append("<td align=""center"">")
                    sb.Append(xNullFunctions.iNull(dr("DriveOrder"), 0, True))
                    sb.Append("</td>")
                    ' Uses the same test as the header, so each row has the same number of cells
                    ' as the heading row.
                    If (ContainsLot = True) Then
                        sb.Append("<td align=""center"">")
                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("LotNumber"), 0, True)))
                        sb.Append("</td>")
                    End If
                    sb.Append("<td align=""left"">")
                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td align=""left"">")
                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("DisplayName"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td align=""center"">")
                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Compliance"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td align=""center"">")
                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Maintenance"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                Next

                sb.Append("</td></tr></table>")
                sb.Append("</table>")

                sb.Append(vbNewLine)
                sb.Append("</body></html>")

                ' The page is stored in mHTML only after the whole document is built; an exception
                ' before this point leaves mHTML unassigned.
                mHTML = sb.ToString()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DriveOrderList).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(DriveOrderList).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Has no inner handler: an exception thrown during the fill is logged as a fault and rethrown
    ''' rather than turned into False.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(DriveOrderList).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' A new DataSet on each run, so a rerun does not mix in rows from an earlier call.
            mDS = New DataSet
            Dim sSQL As String = ""
            ' The group id is formatted by xNullFunctions.iNull and appended to the procedure call
            ' text.
            sSQL = "EXEC LoadDriveOrderData " & xNullFunctions.iNull(mGroupID, 1, True)
            ' Rendering happens only after a successful fill, and its True or False becomes this
            ' method's result; a failed fill returns False without rendering.
            If (DT.SelectFill(sSQL, "DOL", mDS, erMsg) = True) Then Return RunHTMLReport(erMsg)
            Return False
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DriveOrderList).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            ' Timing is logged in Finally, so it is recorded whether the method returns or throws.
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(DriveOrderList).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
