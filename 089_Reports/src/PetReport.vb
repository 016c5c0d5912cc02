' Builds a printable HTML pet listing for one client id: RunReport runs the GetPetData procedure
' into a "Pets" table, then RunHTMLReport renders it. Rows are grouped by ClientID, and each group
' gets a name header, column headings, detail rows and a count line written by
' AppendClientCountLine. A page break separates the groups. RunHTMLReport depends on mDS, which
' only RunReport fills, so RunReport is the entry point that must come first.
Imports System.Reflection
Imports SharedObjects.Account
Imports SharedObjects.Functions
Imports SharedObjects.Data
Imports SharedObjects.DBNames
Imports AlmeVo
Imports CaliberData.DataTier
Imports CommonClasses
Imports SharedObjects.AcctNumberCalculations
Imports StaticObjects
Imports LoggingService
Imports CaliberData

''' <summary>
''' Unlike reports that receive a ready DataSet, this report fetches its own data through DT in
''' RunReport.
''' </summary>
Public Class PetReport
    Inherits ReportBase

    ''' <summary>
    ''' Stores the client id used as the GetPetData argument and the title shown in the browser tab
    ''' and the page header.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportTitle As String)
        MyBase.New(_cp, Enums.ReportTypes.Pets)
        ClientID = iClientID
        ReportTitle = sReportTitle
    End Sub
    ''' <summary>
    ''' Created and filled by RunReport. Until then it is Nothing, and RunHTMLReport would fail and
    ''' return False with the exception message in erMsg.
    ''' </summary>
    Dim mDS As DataSet

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "PetReport"
        End Get
    End Property

    ''' <summary>
    ''' Same layout and error handling as the other table reports: the page is built in one
    ''' StringBuilder and assigned to mHTML. Rendering exceptions become a False result with erMsg
    ''' set, and the time taken is always logged.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Const MethodName As String = "PetReport.RunHTMLReport"
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution")
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim mText As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">")
                mText.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                mText.Append("<head><title>")
                ' The title is HTML-encoded here, so any markup characters in ReportTitle appear
                ' as text in the tab.
                mText.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                mText.Append("</title>")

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
                mText.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Ten columns, one per pet field, with no spacer columns, so every colspan below
                ' is 10.
                Dim colSpan As Integer = 10
                mText.Append("<thead>")
                mText.Append("<tr><td class=""header"" colspan=""")
                mText.Append(colSpan.ToString)
                mText.Append(""">")
                ' Encoding comes first and " - " survives it unchanged, so each " - " becomes a
                ' line break. For example, "Pets - North" renders as "Pets" over "North".
                mText.Append(System.Net.WebUtility.HtmlEncode(ReportTitle).Replace(" - ", "<br />"))
                mText.Append("</td></tr>")
                mText.Append("<tr><td class=""header"" colspan=""")
                mText.Append(colSpan.ToString)
                mText.Append(""">")
                mText.Append(Today.ToShortDateString)
                mText.Append("</td></tr>")
                mText.Append("<tr><td>&nbsp;</td></tr>")
                mText.Append("</thead>")
                ' Grouping state: curClientID = 0 means no block is open yet. rowCount is a
                ' running total across all clients.
                Dim curClientID As Integer = 0
                Dim curClient As String = ""
                Dim clientRowCount As Integer = 0
                Dim rowCount As Integer = 0
                ' Rows are expected to be grouped by ClientID. If one client's rows are split,
                ' that client gets two blocks, each with its own count.
                For Each dr As DataRow In mDS.Tables("Pets").Rows
                    ' A null ClientID is read as 0. Rows like that, before any block is open, are
                    ' written with no client header.
                    If xNullFunctions.iNull(dr("ClientID"), 0) <> curClientID Then
                        If curClientID <> 0 Then

                            ' Ends the previous client's block with its count before closing the
                            ' tables and starting a new page.
                            AppendClientCountLine(mText, colSpan, curClient, clientRowCount)
                            mText.Append("</td></tr></table>")
                            mText.Append("</table>")
                            mText.Append(vbCrLf)
                            ' The break paragraph sits between complete tables, so each later
                            ' client starts on a new printed page.
                            mText.Append("<p class=""break"">&nbsp;</p>")
                            mText.Append("<table width = ""100%"" border = ""0"">")
                            mText.Append(vbCrLf)
                            mText.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                            mText.Append("<tr><td colspan=""")
                            mText.Append(colSpan.ToString)
                            mText.Append(""">&nbsp;</td></tr>")
                        End If
                        mText.Append("<tr>")

                        mText.Append("<th colspan=""")
                        mText.Append(colSpan.ToString)
                        mText.Append(""" align=""left"">")
                        ' The client name comes from the Pets row itself rather than from a
                        ' separate lookup table.
                        mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("ClientName"))))
                        mText.Append("</th>")
                        mText.Append("</tr>")
                        mText.Append("<tr>")

                        mText.Append("<th align=""left"">Owner</th>")
                        mText.Append("<th align=""left"">Unit Address</th>")
                        mText.Append("<th align=""left"">Unit #</th>")
                        mText.Append("<th align=""left"">Account #</th>")
                        mText.Append("<th align=""left"">Type</th>")
                        mText.Append("<th align=""left"">Name</th>")
                        mText.Append("<th align=""left"">Breed</th>")
                        mText.Append("<th align=""left"">Size</th>")
                        mText.Append("<th align=""left"">License #</th>")
                        mText.Append("<th align=""left"">Notes</th>")
                        mText.Append("</tr>")
                        ' The grouping state is taken from the same row that triggered the break,
                        ' so the next row of this client stays in the block.
                        curClientID = xNullFunctions.iNull(dr("ClientID"))
                        curClient = xNullFunctions.sNull(dr("ClientName"))
                        clientRowCount = 0
                    End If
                    ' Each detail row has exactly ten cells, matching the ten headings. Null
                    ' fields become strings through sNull and are then HTML-encoded.
                    mText.Append("<tr>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Owner"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("UnitNumber"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Type"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Name"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Breed"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Size"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("LicenseNumber"))))
                    mText.Append("</td>")
                    mText.Append("<td align=""left"">")
                    mText.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Notes"))))
                    mText.Append("</td>")
                    mText.Append("</tr>")
                    clientRowCount += 1
                    rowCount += 1
                Next
                ' After the last row the last client's count line is written and the tables are
                ' closed.
                If curClientID <> 0 Then
                    ' The guard skips the count line when no row with a non-zero ClientID was
                    ' seen, for example an empty result set.
                    AppendClientCountLine(mText, colSpan, curClient, clientRowCount)
                End If
                ' The closing tags are written even when there were no rows, so the page still
                ' ends with </body></html>.
                mText.Append("</td></tr></table>")
                mText.Append("</table>")
                mText.Append(vbCrLf)
                mText.Append("</body></html>")
                ' mHTML is assigned only after the whole page has been built without an exception.
                mHTML = mText.ToString
            Catch ex As Exception
                ' Any rendering exception becomes a False result with its message in erMsg and is
                ' not logged as a fault.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes a client's count line, which closes that client's block.
    ''' </summary>
    Private Shared Sub AppendClientCountLine(mText As System.Text.StringBuilder, colSpan As Integer, curClient As String, clientRowCount As Integer)
        ' The count line spans all colSpan columns in a single cell and reads "<client>:  <n>
        ' change(s)".
        mText.Append("<tr>")
        mText.Append("<td align=""left"" colspan=""")
        mText.Append(colSpan.ToString)
        mText.Append(""" height=""22"">")
        mText.Append(System.Net.WebUtility.HtmlEncode(curClient))
        mText.Append(":&nbsp;&nbsp;")
        mText.Append(clientRowCount.ToString)
        mText.Append(" change")
        ' Singular for exactly one row, plural otherwise: 1 gives "1 change", while 0 or 3 give "0
        ' changes" or "3 changes".
        mText.Append(IIf(clientRowCount = 1, "", "s"))
        mText.Append("</td>")
        mText.Append("</tr>")
    End Sub

    ''' <summary>
    ''' Entry point: loads the data, then renders. Rendering happens only if the load succeeded, and
    ''' both steps report failure through erMsg and a False result.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Const MethodName As String = "PetReport.RunReport"
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution")
        Dim sw = Stopwatch.StartNew()
        Try
            ' A new DataSet on every run means a second call never sees rows left over from the
            ' previous one.
            mDS = New DataSet
            Dim sSQL As String = ""
            ' ClientID is formatted directly into the EXEC text as the single argument to
            ' GetPetData.
            sSQL = "EXEC GetPetData " & xNullFunctions.iNull(ClientID, 1)

            ' SelectFill fills the "Pets" table that RunHTMLReport reads, and it receives erMsg by
            ' reference.
            If _
                DT.SelectFill(sSQL, "Pets", mDS, erMsg) _
            Then
                Return _
                    RunHTMLReport(erMsg)
            Else
                ' When the load fails, no HTML is built and mHTML is not assigned by this call.
                Return False
            End If
        Catch ex As Exception
            ' Exceptions from either the load or the render wrapper are logged as faults and
            ' rethrown; timing is still logged in Finally.
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
