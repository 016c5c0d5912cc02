' Renders a three-column HTML table of account number, username and decrypted password for each
' row returned by the RPT_GetWebUIDPWDs stored procedure. RunReport replaces mDS, fills its "UID"
' table and then calls RunHTMLReport, which reads that table and stores the page in mHTML. Calling
' RunHTMLReport alone on a new instance returns False, because mDS is still Nothing. Failures come
' back as False with erMsg set, and both methods log entry, faults and elapsed time under
' "Shared.Report Execution". The page head, print script and styles are the same text as in
' CaliberWebMailingReport; the columns and the procedure are what differ.
Imports System.Text				'Used for String Builder
Imports AlmeVo.xNullFunctions
Public Class CaliberWebUserNameReport
    Inherits CommonClasses.ReportBase

#Region "Variables"

    ''' <summary>
    ''' Set fresh by each RunReport; only its "UID" table is read when rendering.
    ''' </summary>
    Private mDS As DataSet

#End Region

#Region "Public Members"
    ''' <summary>
    ''' The parameter type is written with its full name because this file does not import
    ''' CaliberData.
    ''' </summary>
    Public Sub New(_CP As CaliberData.ConnectionParameters)
        MyBase.New(_CP, AlmeVo.Enums.ReportTypes.ImplementationDocuments)

        ReportTitle = "Web Usernames and Passwords"
    End Sub

    ''' <summary>
    ''' Differs from ReportTitle, unlike the mailing report, where both read "Web Usernames and
    ''' Passwords".
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "CaliberWebUserNameReport"
        End Get
    End Property

    ''' <summary>
    ''' The page is collected in a local builder and copied to mHTML only after the last row, so an
    ''' exception part way leaves mHTML unchanged. The inner handler converts such exceptions to
    ''' False plus erMsg. The outer one logs a fault and rethrows anything that still escapes.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim method = DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo)
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim MyHTML As StringBuilder
                ' Starting the builder with a line break and then appending another puts two line
                ' breaks ahead of the DOCTYPE.
                MyHTML = New StringBuilder(ControlChars.NewLine)

                ' ** Build the report
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("<head><title>")
                MyHTML.Append("Usernames & Passwords")
                MyHTML.Append("</title>")
                MyHTML.Append(ControlChars.NewLine)
                ' fPrint hides lPrint and lClose, calls window.print, then makes both visible
                ' again, so they are absent only from the printed output.
                MyHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("function fPrint()")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("{")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append(" window.print();")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("}")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("</script> </head><body>")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("<style type=""text/css"">")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("table.bodyStyle {")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("page-break-after:auto; ")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("background-color: white;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("cellpadding:0;cellspacing:0;")
                MyHTML.Append("}")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("table.bodyStyle th {")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                MyHTML.Append("cellpadding:0;cellspacing:0;")
                MyHTML.Append("border-style:groove;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-bottom-width:2px;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-top-width:0px;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-right-width:0px;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-left-width:0px;}")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("table.bodyStyle td.header {")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                MyHTML.Append("}")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("table.bodyStyle td {")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("font-family:Arial;font-size:8pt;")
                ' Excel treats cells styled with mso-number-format:\@ as text, so an account
                ' number such as 007123 keeps its leading zeros when the page is opened there.
                MyHTML.Append("mso-number-format:\@;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("}")
                MyHTML.Append("table.bodyStyle td.total {")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("font-family:Arial;font-size:8pt;")
                MyHTML.Append("cellpadding:0;")
                MyHTML.Append("border-style:groove;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-bottom-width:0px;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-top-width:1px;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-right-width:0px;")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("border-left-width:0px;}")
                MyHTML.Append("@media print {")
                MyHTML.Append("thead {display: table-header-group;}")
                MyHTML.Append("}")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("p.break { page-break-before: always; }")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                MyHTML.Append("</style>")
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("<table width = ""100%"" border = ""0"">")
                MyHTML.Append(ControlChars.NewLine)

                ' The three headers must stay in the same order as the three cells written per row
                ' in the loop below.
                MyHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""20"" border=""0"">")
                MyHTML.Append("<tr>")
                MyHTML.Append("<th align=""left"">Account #</th>")
                MyHTML.Append("<th align=""left"">User Name</th>")
                MyHTML.Append("<th align=""left"">Password</th>")
                MyHTML.Append("</tr>")
                ' Each returned row becomes one table row; with no rows the table holds only its
                ' header and the method still returns True.
                For Each row As DataRow In mDS.Tables("UID").Rows
                    MyHTML.Append("<tr>")
                    MyHTML.Append("<td align=""left"">")
                    ' A missing AccountNumber column makes row.Item throw, which the inner handler
                    ' turns into False, and no page is stored.
                    MyHTML.Append(System.Net.WebUtility.HtmlEncode(sNull(row.Item("AccountNumber"))))
                    MyHTML.Append("</td>")
                    MyHTML.Append("<td align=""left"">")
                    MyHTML.Append(System.Net.WebUtility.HtmlEncode(sNull(row.Item("UserName"))))
                    MyHTML.Append("</td>")
                    MyHTML.Append("<td align=""left"">")
                    ' The page shows what SharedObjects.Functions.DECRYPT64 returns for the stored
                    ' value, HTML-encoded like the other cells.
                    MyHTML.Append(System.Net.WebUtility.HtmlEncode(SharedObjects.Functions.DECRYPT64(sNull(row.Item("Password")))))
                    MyHTML.Append("</td>")
                    MyHTML.Append("</tr>")
                Next
                MyHTML.Append("</td></tr></table>")
                MyHTML.Append("</table>")
                ' This extra line break before the closing tags is the only markup outside the
                ' columns that differs from the mailing report.
                MyHTML.Append(ControlChars.NewLine)
                MyHTML.Append("</body></html>")

                mHTML = MyHTML.ToString
            Catch ex As Exception
                ' Hands back just ex.Message; this path writes no fault log entry.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            ' Stops the timer and logs the duration on every exit, whether True, False or an
            ' exception.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Runs the query and then the rendering; the return value is False on a failed fill, otherwise
    ''' RunHTMLReport's result.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method = DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo)
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' A fresh DataSet keeps rows from a previous call out of this run.
            mDS = New DataSet
            'Get the Credentials data
            Dim Sql As String = ""
            ' No parameters are passed, so the report covers every row the procedure returns.
            Sql = "EXEC [RPT_GetWebUIDPWDs]"
            ' On a failed fill, erMsg stays as the call set it and rendering is skipped, leaving
            ' mHTML as before.
            If Not DT.SelectFill(Sql, "UID", mDS, erMsg) Then Return False

            Return (RunHTMLReport(erMsg))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region

End Class
