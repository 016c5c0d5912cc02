' Builds a printable HTML listing of each unit's parking spaces with homeowner and tenant contact
' details for one client. RunReport is the entry point: it fills the shared mDS dataset with a
' "Contacts" table from a stored procedure keyed on ClientID, then calls RunHTMLReport, which
' turns that table into markup held in the inherited mHTML field. RunHTMLReport therefore relies
' on RunReport having filled mDS first. Each method reports handled failures through erMsg and a
' False result, logs its entry and elapsed time, and logs and rethrows from its outer handler.
Imports System.Data.SqlClient
Imports CommonClasses
Imports CommonObjects.Delinquency
Imports AlmeVo

Public Class ParkingReport
  Inherits CommonClasses.ReportBase

  ''' <summary>
  ''' Dataset shared by the two methods. RunReport replaces it on every run and RunHTMLReport reads
  ''' its "Contacts" table; if it is still Nothing, the read throws inside RunHTMLReport's handler,
  ''' which returns False with the exception message.
  ''' </summary>
  Private mDS As DataSet


  ''' <summary>
  ''' Passes the Parking report type to the base and stores the title, client name and client ID
  ''' that the page header and the data query use later.
  ''' </summary>
  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
       ByVal sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Parking)
    MyBase.ReportTitle = sReportName
    MyBase.ClientName = sClientName
    MyBase.ClientID = iClientID
  End Sub

  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "ParkingReport"
    End Get
  End Property

  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    ' The method is looked up by reflection with a ByRef String parameter list so the lookup
    ' matches the ByRef erMsg signature; the same lookup is repeated for the Fault and Log calls.
    LoggingService.MethodTimeLogger.Enter(GetType(ParkingReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim s As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        ' The whole page is built in one StringBuilder, and the title, client name and every data
        ' value go through HtmlEncode so text from the database cannot alter the markup.
        Dim sbHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sbHTML.Append("<head><title>")
        sbHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sbHTML.Append("</title>")
        sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
        sbHTML.Append("function fPrint()")
        sbHTML.Append("{")
        sbHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sbHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sbHTML.Append(" window.print();")
        sbHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sbHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
        sbHTML.Append("}")
        sbHTML.Append("</script> ")

        sbHTML.Append("<style type=""text/css"">")
        sbHTML.Append("table.bodyStyle {")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("background-color: white;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("cellpadding:0;cellspacing:0;")
        sbHTML.Append("}")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("table.bodyStyle th {")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
        sbHTML.Append("cellpadding:0;cellspacing:0;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-bottom-width:2px;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-top-width:0px;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-right-width:0px;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-left-width:0px;}")

        sbHTML.Append(vbNewLine)
        sbHTML.Append("table.bodyStyle td.header {")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
        sbHTML.Append("}")

        sbHTML.Append(vbNewLine)
        sbHTML.Append("table.bodyStyle td.headerSec {")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
        sbHTML.Append("}")

        sbHTML.Append(vbNewLine)
        sbHTML.Append("table.bodyStyle td {")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("font-family:Arial;font-size:8pt;")
        ' Tells Excel to read every data cell as text when the page is opened there, so unit
        ' numbers and phone numbers keep leading zeros and are not reformatted.
        sbHTML.Append("mso-number-format:\@;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("}")
        sbHTML.Append("table.bodyStyle td.total {")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("font-family:Arial;font-size:8pt;")
        sbHTML.Append("cellpadding:0;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-bottom-width:0px;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-top-width:1px;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-right-width:0px;")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("border-left-width:0px;}")
        ' When printed, the thead rows (client name, title, spacer and column headings) repeat at
        ' the top of each page.
        sbHTML.Append("@media print {")
        sbHTML.Append("thead {display: table-header-group;}")
        sbHTML.Append("}")


        sbHTML.Append(vbNewLine)
        sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sbHTML.Append("</style>")

        sbHTML.Append(vbNewLine)
        sbHTML.Append("</head><body>")

        sbHTML.Append("<table width = ""100%"" border = ""0"">")
        sbHTML.Append(vbNewLine)
        sbHTML.Append("<tr><td>")
        sbHTML.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")

        ' Must equal the number of th headings below (eight), since the client-name and title rows
        ' span this many columns; adding or removing a column means changing both.
        Dim iColumnSpan As Integer = 8

        sbHTML.Append("<thead>")
        sbHTML.Append("<tr><td class=""header"" colspan=""")
        sbHTML.Append(iColumnSpan.ToString)
        sbHTML.Append(""">")
        sbHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
        sbHTML.Append("</td></tr>")

        sbHTML.Append("<tr><td class=""header"" colspan=""")
        sbHTML.Append(iColumnSpan.ToString)
        sbHTML.Append(""">")
        sbHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sbHTML.Append("</td></tr>")

        sbHTML.Append("<tr><td>&nbsp;</td></tr>")
        'Contact Information Header begin
        sbHTML.Append("<tr>")

        sbHTML.Append("<th align=""left"">Unit #</th>")
        sbHTML.Append("<th align=""left"">Parking Spaces</th>")

        sbHTML.Append("<th align=""left"">Homeowner</th>")
        sbHTML.Append("<th align=""left"">Homeowner Phone</th>")
        sbHTML.Append("<th align=""left"">Homeowner Cell</th>")

        sbHTML.Append("<th align=""left"">Tenant</th>")
        sbHTML.Append("<th align=""left"">Tenant Phone</th>")
        sbHTML.Append("<th align=""left"">Tenant Cell</th>")

        sbHTML.Append("</tr>")
        sbHTML.Append("</thead>")
        Dim dr As DataRow

        ' Select with an empty filter returns every row of the table. With no rows, the page has
        ' only the headings and the closing spacer row.
        For Each dr In mDS.Tables("Contacts").Select("")
          sbHTML.Append("<tr>")

          sbHTML.Append("<td>")
          ' Cells are written in the same order as the headings, so a new column needs a matching
          ' th and td in the same position.
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))))
          sbHTML.Append("</td>")

          sbHTML.Append("<td>")
          ' Semicolon-separated spaces are shown as a comma list, for example "A1;A2" becomes "A1,
          ' A2".
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("ParkingSpaces")).Replace(";", ", ")))
          sbHTML.Append("</td>")

          sbHTML.Append("<td>")
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("DisplayName"))))
          sbHTML.Append("</td>")

          sbHTML.Append("<td>")
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("HomePhone"))))
          sbHTML.Append("</td>")


          sbHTML.Append("<td>")
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("CellPhone"))))
          sbHTML.Append("</td>")

          sbHTML.Append("<td>")
          ' The renter columns fill the three Tenant headings.
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("RenterDisplayName"))))
          sbHTML.Append("</td>")

          sbHTML.Append("<td>")
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("RenterHomePhone"))))
          sbHTML.Append("</td>")

          sbHTML.Append("<td>")
          sbHTML.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr("RenterCellPhone"))))
          sbHTML.Append("</td>")

          sbHTML.Append("</tr>")
        Next
        sbHTML.Append("<tr><td>&nbsp;</td></tr>")

        sbHTML.Append("</td></tr></table>")
        sbHTML.Append("</table>")
        sbHTML.Append(vbNewLine)

        sbHTML.Append("</body></html>")

        ' mHTML is set only when the whole page was built; on an exception it keeps its earlier
        ' value.
        Me.mHTML = sbHTML.ToString
      Catch ex As Exception
        ' Any exception while building the page becomes a False result with its message in erMsg
        ' instead of propagating to the caller.
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch exFault As Exception
      ' Logs the fault against this method and rethrows it unchanged.
      LoggingService.MethodTimeLogger.Fault(GetType(ParkingReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exFault)
      Throw
    Finally
      ' Runs on success, on a False return and on a rethrow, so every call logs its elapsed
      ' milliseconds.
      s.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(ParkingReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), s.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function


  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(GetType(ParkingReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim s As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        ' A fresh dataset on each run keeps rows from an earlier client or run out of the page.
        mDS = New DataSet
        ' The client ID is appended to the EXEC text, and the procedure's result is loaded under
        ' the name "Contacts", which RunHTMLReport reads. When SelectFill returns False, its erMsg
        ' is passed back as is.
        If Not DT.SelectFill("EXEC [LoadParkingReportData] " &
                                     AlmeVo.xNullFunctions.iNull(ClientID), "Contacts", mDS, erMsg) Then
          Return False
        End If

        ' The page is built only after the data loaded, and any error text it sets is passed
        ' through in erMsg.
        If Not RunHTMLReport(erMsg) Then
          Return False
        End If

      Catch ex As Exception
        ' An exception during loading or page building becomes a False result here, so the outer
        ' handler below is reached only by exceptions thrown from this handler.
        erMsg = ex.Message
        Return False
      End Try
      ' Reached only when both the data load and the page build returned True.
      Return True
    Catch exFault As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(ParkingReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exFault)
      Throw
    Finally
      s.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(ParkingReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), s.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function


End Class
