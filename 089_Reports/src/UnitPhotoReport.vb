' Builds a printable HTML table of a client's units from one stored-procedure result. RunReport is
' the entry point. It fills mDS with a "Units" table and then calls RunHTMLReport, which reads
' that table and leaves the finished page in the inherited mHTML. RunHTMLReport therefore depends
' on RunReport having run first; called on its own, mDS is Nothing and the resulting exception
' comes back as False with its message in erMsg. Both methods report ordinary failures through the
' Boolean result and erMsg, and each logs its own timing under the same category.
Option Explicit On
Imports System.Text
Imports AlmeVo
Imports CommonClasses
Imports LoggingService

Public Class UnitPhotoReport
  Inherits ReportBase

  ''' <summary>
  ''' Carries the result set from RunReport, which replaces it with a new DataSet on each run, to
  ''' RunHTMLReport, which reads its "Units" table.
  ''' </summary>
  Private mDS As DataSet
  ''' <summary>
  ''' Sent to the stored procedure as its second argument; the constructor always overwrites this
  ''' True default.
  ''' </summary>
  Private mShowAllUnits As Boolean = True

  ''' <summary>
  ''' The report type passed to the base constructor marks this instance as the unit-photo kind, and
  ''' the title, client name and ID are stored on the base class.
  ''' </summary>
  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer, ByVal bShowAll As Boolean)
    MyBase.New(_cp, Enums.ReportTypes.UnitPhoto)
    ReportTitle = sReportName
    ClientName = sClientName
    ClientID = iClientID
    mShowAllUnits = bShowAll
  End Sub
  Public Overrides ReadOnly Property ReportName As String
    Get
      Return "UnitPhotoReport"
    End Get

  End Property
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    ' The parameter-type array holds a by-reference String, so reflection matches the overload
    ' whose erMsg is ByRef; a plain GetType(String) would not match and GetMethod would return
    ' Nothing.
    MethodTimeLogger.Enter(GetType(UnitPhotoReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim swReport As Stopwatch = Stopwatch.StartNew()

    Try
      ' Any exception while building the page becomes a False result with the message in erMsg, so
      ' callers see build failures the same way as data-load failures.
      Try
        Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        Dim iColCnt As Integer
        sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sb.Append("<head><title>")
        sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sb.Append("</title>")
        ' fPrint hides the elements with ids lPrint and lClose, prints, then shows them again, so
        ' those controls stay off the printed page.
        sb.Append("<script language=""javascript"" type=""text/javascript""> ")
        sb.Append("function fPrint()")
        sb.Append("{")
        sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sb.Append(" window.print();")
        sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sb.Append(" document.all.lClose.style.visibility = ""visible"";")
        sb.Append("}")
        sb.Append("</script> ")
        sb.Append("<style type=""text/css"">")
        sb.Append("table.bodyStyle {")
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
        sb.Append("table.bodyStyle td.headerSec {")
        sb.Append(vbNewLine)
        sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
        sb.Append("}")
        sb.Append(vbNewLine)
        sb.Append("table.bodyStyle td {")
        sb.Append(vbNewLine)
        sb.Append("font-family:Arial;font-size:8pt;")
        ' mso-number-format:\@ is the Office text format, so a spreadsheet opening this page keeps
        ' cell values as text instead of converting them to numbers.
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
        ' Rows inside thead repeat at the top of each printed page, which is why the client, title
        ' and column headings are all placed in thead.
        sb.Append("@media print {")
        sb.Append("thead {display: table-header-group;}")
        sb.Append("}")
        sb.Append(vbNewLine)
        sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sb.Append("</style>")
        sb.Append(vbNewLine)
        sb.Append("</head><body>")
        sb.Append("<table width = ""100%"" border = ""0"">")
        sb.Append(vbNewLine)
        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
        ' Must equal the number of th cells written below (five) so the client and title rows span
        ' the full width; adding a column means raising this as well.
        iColCnt = 5
        sb.Append("<thead>")
        sb.Append("<tr><td class=""header"" colspan=""")
        sb.Append(iColCnt.ToString)
        sb.Append(""">")
        sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
        sb.Append("</td></tr>")
        sb.Append("<tr><td class=""header"" colspan=""")
        sb.Append(iColCnt.ToString)
        sb.Append(""">")
        sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sb.Append("</td></tr>")
        sb.Append("<tr><td>&nbsp;</td></tr>")
        sb.Append("<tr>")
        sb.Append("<th align=""left"">Address 1</th>")
        sb.Append("<th align=""left"">Address 2</th>")
        sb.Append("<th align=""left"">Unit #</th>")
        sb.Append("<th align=""left"">Lot #</th>")
        sb.Append("<th align=""center"">Count</th>")
        sb.Append("</tr>")
        sb.Append("</thead>")

        ' An empty filter returns every row of the table, and each field is passed through sNull
        ' and then HTML-encoded before it is written.
        For Each dr As DataRow In mDS.Tables("Units").Select("")
          sb.Append("<tr>")
          sb.Append("<td>")
          sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Address1"), 0, True)))
          sb.Append("</td>")
          sb.Append("<td>")
          ' Semicolon-separated parts of the second address line are shown comma-separated, so
          ' "Bldg 2;Rear" becomes "Bldg 2, Rear". The replace runs before encoding.
          sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Address2"), 0, True).Replace(";", ", ")))
          sb.Append("</td>")
          sb.Append("<td>")
          sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("UnitNumber"), 0, True)))
          sb.Append("</td>")
          sb.Append("<td>")
          sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("LotNumber"), 0, True)))
          sb.Append("</td>")
          sb.Append("<td align=""center"">")
          sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Count"), 0, True)))
          sb.Append("</td>")
          sb.Append("</tr>")
        Next

        sb.Append("<tr><td>&nbsp;</td></tr>")

        sb.Append("</td></tr></table>") 'main table
        sb.Append("</table>")
        sb.Append(vbNewLine)
        sb.Append("</body></html>")

        ' mHTML is replaced only once the whole page is built; an exception earlier leaves its
        ' previous value in place.
        mHTML = sb.ToString
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch exFault As Exception
      MethodTimeLogger.Fault(GetType(UnitPhotoReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exFault)
      Throw
    Finally
      ' Runs on every exit, including the early False returns, so elapsed time is always logged.
      swReport.Stop()
      MethodTimeLogger.Log(GetType(UnitPhotoReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), swReport.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(UnitPhotoReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim swReport As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        ' A fresh DataSet on each run means RunHTMLReport sees only this run's rows.
        mDS = New DataSet
        ' The call text puts the client ID first and the show-all flag second, each passed through
        ' its converter. A False result returns at once, with erMsg as that call left it, and no
        ' HTML is built.
        If Not DT.SelectFill("EXEC [RPT_UnitPhotoReport] " & iNull(ClientID, 1, True) & ", " & bNull(mShowAllUnits, 1, True), "Units", mDS, erMsg) Then Return False
        If Not RunHTMLReport(erMsg) Then Return False
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
      Return True
    Catch exFault As Exception
      MethodTimeLogger.Fault(GetType(UnitPhotoReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exFault)
      Throw
    Finally
      swReport.Stop()
      MethodTimeLogger.Log(GetType(UnitPhotoReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), swReport.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function


End Class
