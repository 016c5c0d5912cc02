' Produces an HTML page that lists bank balances per cost center for one account as of an end
' date, followed by a grand total. The constructor only stores the account, the chosen cost center
' IDs and the end date. RunReport then runs the GetBankBalanceReportData procedure into table "RD"
' of mDS, takes the client name from the first row, and calls RunHTMLReport, which reads the same
' table to build the page into mHTML. RunHTMLReport therefore depends on RunReport having filled
' mDS first. Both methods report failure through erMsg and a False result, and both log their
' elapsed time.
Imports AlmeVo
Imports CommonClasses
Imports CaliberData

Public Class BankBalanceSummaryByCostCenter
  Inherits ReportBase

  ''' <summary>
  ''' Filled by RunReport with the procedure result as table "RD". If RunHTMLReport runs while this
  ''' is Nothing or lacks that table, the exception it raises is caught there and becomes a False
  ''' result.
  ''' </summary>
  Private mDS As DataSet
  Private mAccountID As Integer = 0
  ''' <summary>
  ''' Cost center IDs to include. Rows whose CostCenterID is not in this list are left out of both
  ''' the body rows and the total, so an empty list yields a page with no data rows and a total of
  ''' zero.
  ''' </summary>
  Private mCostCenterIDS As ArrayList
  ''' <summary>
  ''' Passed to the procedure and also printed in the header with ToShortDateString, so the printed
  ''' date format follows the current culture.
  ''' </summary>
  Private mReportEndDate As Date
  ''' <summary>
  ''' RunHTMLReport builds the page only while this is Nothing. When it is set, that method leaves
  ''' mHTML as it was and still returns True.
  ''' </summary>
  Private mURD As UserReportDefinition = Nothing


  ''' <summary>
  ''' Only stores the inputs, and no data is read until RunReport runs. The client ID goes to the
  ''' base class property, the report type goes to the base constructor, and the title is fixed.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal iAccountID As Integer, ByVal arCostCenterIDS As ArrayList, ByVal reportEndDate As Date)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BankBalanceSummaryByCostCenter)
    ClientID = iClientID
    mAccountID = iAccountID
    mCostCenterIDS = arCostCenterIDS
    mReportEndDate = reportEndDate
    ReportTitle = "Bank Balance Summary"
  End Sub

  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "BankBalanceSummaryByCostCenter"
    End Get
  End Property

  ''' <summary>
  ''' Fetches the data, then renders it. Any exception in these steps is caught by the inner
  ''' handler, which puts its message in erMsg and returns False, while the Finally block logs
  ''' elapsed time on every exit.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    Const loggingKey = "Shared.Report Execution"
    ' Looks up this exact overload, the one taking a ByRef String, so the timing logger receives
    ' the matching MethodBase.
    Dim method As System.Reflection.MethodBase = GetType(BankBalanceSummaryByCostCenter).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
    LoggingService.MethodTimeLogger.Enter(method, loggingKey, True)
    Dim sw = Stopwatch.StartNew()

    Try
      Try
        Dim mSql As String = ""
        ' Builds the procedure call from the account ID and the end date, each passed through the
        ' xNullFunctions helpers before being joined into the SQL text.
        mSql = "EXEC [GetBankBalanceReportData] " & AlmeVo.xNullFunctions.iNull(mAccountID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mReportEndDate, 1, True)
        ' A fresh DataSet on each run, so rows from an earlier call are not mixed into this one.
        mDS = New DataSet()
        ' On a False result the method stops before rendering, and erMsg is whatever SelectFill
        ' passed back.
        If Not DT.SelectFill(mSql, "RD", mDS, erMsg) Then
          Return False
        End If

        ' Reads LegalName from the first row only and then exits. With no rows, ClientName keeps
        ' its prior value, and the page header shows that value.
        For Each RR As DataRow In mDS.Tables("RD").Rows
          ClientName = AlmeVo.xNullFunctions.sNull(RR("LegalName"), 0, True)
          Exit For
        Next
        ' Rendering reads the same mDS, so it must come after the fill above.
        If Not RunHTMLReport(erMsg) Then
          Return False
        End If
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
      Return True
    Catch fault As Exception
      ' Logs and rethrows anything that escapes the inner handler, and the bare Throw keeps the
      ' original stack trace.
      LoggingService.MethodTimeLogger.Fault(method, fault)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, loggingKey)
    End Try
  End Function

  ''' <summary>
  ''' Renders table "RD" of mDS into one HTML string stored in mHTML. The head holds the styles and
  ''' a print script, the thead holds the client name, title, end date and column captions, and then
  ''' come one row per selected cost center and a total row.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    Const loggingKey = "Shared.Report Execution"
    Dim method As System.Reflection.MethodBase = GetType(BankBalanceSummaryByCostCenter).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
    LoggingService.MethodTimeLogger.Enter(method, loggingKey, True)
    Dim sw = Stopwatch.StartNew()

    Try
      Try

        If (Me.mURD Is Nothing) Then
          ' XHTML Transitional doctype and namespace. Chr(34) supplies each double quote inside
          ' the string literals.
          Dim sbM As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">")
          sbM.Append("<html xmlns=" & Chr(34) & "http://www.w3.org/1999/xhtml" & Chr(34) & ">")
          sbM.Append("<head><title>")
          sbM.Append(Me.ReportTitle)
          sbM.Append("</title>")
          sbM.Append("<script language=" & Chr(34) & "javascript" & Chr(34) & " type=" & Chr(34) & "text/javascript" & Chr(34) & "> ")
          ' fPrint hides the elements with ids lPrint and lClose, opens the print dialog, then
          ' shows them again, so those controls do not appear on paper.
          sbM.Append("function fPrint()")
          sbM.Append("{")
          sbM.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
          sbM.Append(" document.all.lClose.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
          sbM.Append(" window.print();")
          sbM.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
          sbM.Append(" document.all.lClose.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
          sbM.Append("}")
          sbM.Append("</script> </head><body>")
          sbM.Append("<style type=" & Chr(34) & "text/css" & Chr(34) & ">")
          sbM.Append(vbCrLf)
          sbM.Append("table.headerStyle {")
          sbM.Append(vbCrLf)
          sbM.Append("background-color: white;")
          sbM.Append(vbCrLf)
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.headerStyle th {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.headerStyle td {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle {")
          sbM.Append(vbCrLf)
          sbM.Append("background-color: white;")
          sbM.Append(vbCrLf)
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle th {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family: Arial;font-size:8pt;")
          ' mso-number-format:\@ makes Excel read these cells as text when the page is opened
          ' there, so their values are not reformatted.
          sbM.Append("mso-number-format:\@;")
          sbM.Append(vbCrLf)
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td.total {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family: Arial;font-size:8pt;")
          sbM.Append("mso-number-format:\@;")
          sbM.Append(vbCrLf)
          sbM.Append("border-style:groove;")
          sbM.Append(vbCrLf)
          sbM.Append("border-bottom-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-top-width:2px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-right-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-left-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("text-decoration: none;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td.colheader {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family: Arial;font-size:8.5pt;bold;")
          sbM.Append("mso-number-format:\@;")
          sbM.Append(vbCrLf)
          sbM.Append("border-style:solid;")
          sbM.Append(vbCrLf)
          sbM.Append("border-color:black;")
          sbM.Append(vbCrLf)
          sbM.Append("border-bottom-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-top-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-right-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-left-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("text-decoration: none;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td.bottomb {")
          sbM.Append(vbCrLf)
          sbM.Append("border-style:solid;")
          sbM.Append(vbCrLf)
          sbM.Append("border-color:black;")
          sbM.Append(vbCrLf)
          sbM.Append("border-bottom-width:2px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-top-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-right-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-left-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td.topb {")
          sbM.Append(vbCrLf)
          sbM.Append("border-style:solid;")
          sbM.Append(vbCrLf)
          sbM.Append("border-color:black;")
          sbM.Append(vbCrLf)
          sbM.Append("border-bottom-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-top-width:2px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-right-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("border-left-width:0px;")
          sbM.Append(vbCrLf)
          sbM.Append("height:4px;")
          sbM.Append(vbCrLf)
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td.header {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle td.reportheader {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("table.bodyStyle tf {")
          sbM.Append(vbCrLf)
          sbM.Append("font-family: Arial;font-size:8pt; font-color:red;")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          ' Repeats the thead rows at the top of every printed page.
          sbM.Append("@media print {")
          sbM.Append("thead {display: table-header-group;}")
          sbM.Append("}")
          sbM.Append(vbCrLf)
          sbM.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
          sbM.Append("</style>")
          sbM.Append(vbCrLf)
          ' An outer full-width table holds the bodyStyle table that carries all the report rows.
          sbM.Append("<table width = " & Chr(34) & "100%" & Chr(34) & " border = " & Chr(34) & "0" & Chr(34) & ">")
          sbM.Append(vbCrLf)
          sbM.Append("<tr><td><table width=" & Chr(34) & "100%" & Chr(34) & " class=" & Chr(34) & "bodyStyle" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & ">")

          ' cnt is the number of report columns (four), so the header and spacer rows span all of
          ' them. Changing the column count means changing cnt and the literal "4" colspans below
          ' together.
          Dim cnt As Integer = 4
          ' A blank full-width spacer row, placed between the data rows and the total.
          Dim sbh As String = "<tr><td colspan=" & Chr(34) & cnt.ToString & Chr(34) & ">&nbsp;</td></tr>"

          ''''' THEAD - start
          sbM.Append("<thead>")
          sbM.Append("<tr>")
          sbM.Append("<td colspan=" & Chr(34))
          sbM.Append(cnt)
          sbM.Append(Chr(34) & " class=" & Chr(34) & "reportheader" & Chr(34) & ">")
          ' The client name is HTML-encoded so characters such as < or & in it show as text.
          sbM.Append(System.Net.WebUtility.HtmlEncode(Me.ClientName))
          sbM.Append("</td>")
          sbM.Append("</tr>")

          sbM.Append("<tr>")
          sbM.Append("<td colspan=" & Chr(34))
          sbM.Append(cnt)
          sbM.Append(Chr(34) & " class=" & Chr(34) & "reportheader" & Chr(34) & ">Bank Balance Summary by Cost Center</td>")
          sbM.Append("</tr>")

          sbM.Append("<tr>")
          sbM.Append("<td colspan=" & Chr(34))
          sbM.Append(cnt)
          sbM.Append(Chr(34) & " class=" & Chr(34) & "reportheader" & Chr(34) & ">")
          sbM.Append(Me.mReportEndDate.ToShortDateString)
          sbM.Append("</td>")
          sbM.Append("</tr>")

          ' Spacer row whose bottom border draws a rule under the header block.
          sbM.Append("<tr><td colspan=" & Chr(34) & "4" & Chr(34) & " class=" & Chr(34) & "bottomb" & Chr(34) & ">&nbsp;</td></tr>")

          sbM.Append("<tr>")
          sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & " class=colheader>Cost Center #</td>")
          sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & " class=colheader>Cost Center</td>")
          sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & " class=colheader>Description</td>")
          sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & " class=colheader>Balance</td>")
          sbM.Append("</tr>")

          ' Thin row with a top border that separates the column captions from the data.
          sbM.Append("<tr ><td colspan=" & Chr(34) & "4" & Chr(34) & " class=" & Chr(34) & "topb" & Chr(34) & " height=" & Chr(34) & "4px" & Chr(34) & ">&nbsp;</td></tr>")
          sbM.Append("</thead>")

          ' Running sum of the balances of the rows actually shown. For two selected rows with
          ' balances 100.50 and -20.25 it ends at 80.25, and rows for unselected cost centers add
          ' nothing.
          Dim totBalance As Decimal = 0
          ' Rows appear in the order the procedure returns them, and each row's CostCenterID goes
          ' through iNull before it is looked up in mCostCenterIDS.
          For Each dr As DataRow In Me.mDS.Tables("RD").Rows
            'Only append selected cost centers
            If Me.mCostCenterIDS.Contains(AlmeVo.xNullFunctions.iNull(dr.Item("CostCenterID"), 0, True)) Then
              sbM.Append("<tr>")
              sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & ">")
              sbM.Append(AlmeVo.xNullFunctions.sNull(dr.Item("CostCenterNumber"), 0, True))
              sbM.Append("</td>")
              sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & ">")
              sbM.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr.Item("CostCenterName"), 0, True)))
              sbM.Append("</td>")
              sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & ">")
              sbM.Append(System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dr.Item("Description"), 0, True)))
              sbM.Append("</td>")
              sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
              ' The balance goes through decNull before formatting, and FormatCurrency uses the
              ' current culture's currency format.
              sbM.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing)))
              sbM.Append("</td>")
              sbM.Append("</tr>")
              'Add balance to current total
              totBalance += AlmeVo.xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing)
            End If
          Next
          sbM.Append(sbh)

          'Total
          sbM.Append("<tr>")
          ' The label spans the first three columns so the total lines up under Balance.
          sbM.Append("<td colspan=" & Chr(34) & "3" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">Total:</td>")
          sbM.Append("<td colspan=" & Chr(34) & "1" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
          ' With no selected rows the total row still appears and shows zero.
          sbM.Append(FormatCurrency(totBalance))
          sbM.Append("</td>")
          sbM.Append("</tr>")

          sbM.Append("</td></tr></table>") ' accounts table
          sbM.Append("</table>")
          sbM.Append(vbCrLf)
          sbM.Append("</body></html>")
          ' The finished page is only stored here, and this method writes nothing out.
          mHTML = sbM.ToString
        End If

      Catch ex As Exception
        ' Any failure while building becomes a False result carrying the exception message, for
        ' example a missing "RD" table when RunReport has not filled mDS.
        erMsg = ex.Message
        Return False
      End Try
      Return True
    Catch fault As Exception
      LoggingService.MethodTimeLogger.Fault(method, fault)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, loggingKey)
    End Try
  End Function

End Class
