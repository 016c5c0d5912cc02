' Builds a reserve statement as an HTML page. RunReport loads two result sets from stored
' procedures into mDS and copies each account's period figures onto its cumulative row by
' AccountID. It then calls RunHTMLReport, which writes one row per selected account and a totals
' row into mHTML. The constructors only store the client, title, date range and account list, and
' nothing is fetched until RunReport runs. Both methods report failure through erMsg and a False
' return.
Imports System.Drawing.Printing
Imports AlmeVo
Imports ZalnoTia
Imports System.Text

Public Class ReserveStatement
  Inherits CommonClasses.ReportBase

  ''' <summary>
  ''' Holds the "total" table (one cumulative row per account) and the "period" table; RunReport
  ''' fills it and RunHTMLReport reads it, so rendering needs the data load to have run first.
  ''' </summary>
  Private mDS As DataSet
  ''' <summary>
  ''' End of the reporting range; only its date part is used, and both queries extend it to 23:59:59
  ''' so the whole last day counts.
  ''' </summary>
  Private mASOfDate As DateTime
  ''' <summary>
  ''' Start of the period range; only its date part is used, taken from midnight.
  ''' </summary>
  Private mStartDate As DateTime
  Private mURD As UserReportDefinition
  ''' <summary>
  ''' Account IDs to show; rows of "total" whose AccountID is not in this list are left out of both
  ''' the body and the totals, and a Nothing list makes RunHTMLReport fail through its error path.
  ''' </summary>
  Private mARAccounts As ArrayList

  Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dEndDate As DateTime, dStartDate As DateTime, arAccounts As ArrayList)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ReserveStatement)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mASOfDate = dEndDate
    mStartDate = dStartDate
    mARAccounts = arAccounts
  End Sub

  ''' <summary>
  ''' Same as the first constructor, but also keeps a user report definition in mURD.
  ''' </summary>
  Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dEndDate As DateTime, dStartDate As DateTime, arAccounts As ArrayList, udr As UserReportDefinition)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ReserveStatement)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mASOfDate = dEndDate
    mStartDate = dStartDate
    mURD = udr
    mARAccounts = arAccounts
  End Sub

  Public Overrides ReadOnly Property ReportName As String
    Get
      Return "ReserveStatement"
    End Get
  End Property

  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    Const method = "RunReport"
    ' The parameter type is built with MakeByRefType because erMsg is ByRef, so GetMethod finds
    ' this overload and not a lookup for a plain String parameter.
    LoggingService.MethodTimeLogger.Enter(GetType(ReserveStatement).GetMethod(method, New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
      Try
        Dim sSQL As String = ""
        mDS = New DataSet
        ' Cumulative figures up to the end of the as-of day; an end date of 3/15 at 14:30 is sent
        ' as 3/15 23:59:59, so late entries on that day are still included.
        sSQL = "EXEC  [GetReportingReserveStatementData] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)
        If Not DT.SelectFill(sSQL, "total", mDS, erMsg) Then Return False
        ' Period figures bounded on both sides, from the start day at 00:00:00 to the end day at
        ' 23:59:59.
        sSQL = "EXEC  [GetReportingReserveStatementDataByPeriod] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0), 1, True) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)
        If Not DT.SelectFill(sSQL, "period", mDS, erMsg) Then Return False
        ' The period columns are added to "total" so one row carries every figure RunHTMLReport
        ' prints.
        mDS.Tables("total").Columns.Add("PeriodAllocation", GetType(Decimal))
        mDS.Tables("total").Columns.Add("PeriodDisbursement", GetType(Decimal))
        For Each drTot As DataRow In mDS.Tables("Total").Rows
          ' Finds the period rows for this account; when several match, the last one's values
          ' stay, and when none match the two added columns stay DBNull.
          Dim drAr() As DataRow = mDS.Tables("period").Select("AccountID = " & xNullFunctions.iNull(drTot("AccountID"), 0, True))
          For Each dr As DataRow In drAr
            drTot("PeriodAllocation") = dr("PeriodAllocation")
            drTot("PeriodDisbursement") = dr("PeriodDisbursement")
          Next
        Next

        ' Rendering runs only after both tables are loaded and merged, and its False and erMsg
        ' pass straight through.
        If Not RunHTMLReport(erMsg) Then Return False

      Catch ex As Exception
        ' Any error from loading or merging becomes a message and a False return rather than an
        ' exception to the caller.
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(ReserveStatement).GetMethod(method, New Type() {GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      ' Runs on every exit, including the early Return False paths, so the elapsed time is always
      ' logged.
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(ReserveStatement).GetMethod(method, New Type() {GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    Const method = "RunHTMLReport"
    LoggingService.MethodTimeLogger.Enter(GetType(ReserveStatement).GetMethod(method, New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        ' Only the final .mHTML assignment uses the With block; everything else refers to the
        ' builder.
        With Me
          Dim builder As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          builder.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          builder.Append("<head><title>")
          builder.Append(ReportTitle)
          builder.Append("</title>")
          builder.Append("<script language=""javascript"" type=""text/javascript""> ")
          builder.Append("function fPrint()")
          builder.Append("{")
          ' The print script hides the elements with ids lPrint and lClose while window.print
          ' runs, then shows them again.
          builder.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          builder.Append(" document.all.lClose.style.visibility = ""hidden"";")
          builder.Append(" window.print();")
          builder.Append(" document.all.lPrint.style.visibility = ""visible"";")
          builder.Append(" document.all.lClose.style.visibility = ""visible"";")
          builder.Append("}")
          builder.Append("</script> </head><body>")
          builder.Append("<style type=""text/css"">")
          builder.Append("table.bodyStyle {")
          builder.Append(vbCrLf)
          builder.Append("background-color: white;")
          builder.Append(vbCrLf)
          builder.Append("cellpadding:0;cellspacing:0;")
          builder.Append("}")
          builder.Append(vbCrLf)
          builder.Append("table.bodyStyle th {")
          builder.Append(vbCrLf)
          builder.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
          builder.Append("cellpadding:0;cellspacing:0;")
          builder.Append("border-style:groove;")
          builder.Append(vbCrLf)
          builder.Append("border-bottom-width:2px;")
          builder.Append(vbCrLf)
          builder.Append("border-top-width:0px;")
          builder.Append(vbCrLf)
          builder.Append("border-right-width:0px;")
          builder.Append(vbCrLf)
          builder.Append("border-left-width:0px;}")
          builder.Append(vbCrLf)
          builder.Append("table.bodyStyle th.border {")
          builder.Append(vbCrLf)
          builder.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
          builder.Append("cellpadding:0;cellspacing:0;")
          builder.Append("border-style:groove;")
          builder.Append(vbCrLf)
          builder.Append("border-bottom-width:2px;")
          builder.Append(vbCrLf)
          builder.Append("border-top-width:2px;")
          builder.Append(vbCrLf)
          builder.Append("border-right-width:2px;")
          builder.Append(vbCrLf)
          builder.Append("border-left-width:2px;}")
          builder.Append(vbCrLf)
          builder.Append("table.bodyStyle td.header {")
          builder.Append(vbCrLf)
          builder.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
          builder.Append("}")
          builder.Append(vbCrLf)
          builder.Append("table.bodyStyle td {")
          builder.Append(vbCrLf)
          builder.Append("font-family:Arial;font-size:8pt;")
          ' The Excel-specific mso-number-format of text keeps cell values as typed when the page
          ' is opened in Excel.
          builder.Append("mso-number-format:\@;")
          builder.Append(vbCrLf)
          builder.Append("}")
          builder.Append("table.bodyStyle td.total {")
          builder.Append(vbCrLf)
          builder.Append("font-family:Arial;font-size:8pt;")
          builder.Append("cellpadding:0;")
          builder.Append("border-style:groove;")
          builder.Append(vbCrLf)
          builder.Append("border-bottom-width:0px;")
          builder.Append(vbCrLf)
          builder.Append("border-top-width:1px;")
          builder.Append(vbCrLf)
          builder.Append("border-right-width:0px;")
          builder.Append(vbCrLf)
          builder.Append("border-left-width:0px;}")

          ' In print, the thead rows repeat at the top of each printed page, so the client, title
          ' and column headings appear on every sheet.
          builder.Append("@media print {")
          builder.Append("thead {display: table-header-group;}")
          builder.Append("}")

          builder.Append(vbCrLf)
          builder.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
          builder.Append("</style>")
          builder.Append(vbCrLf)
          builder.Append("<table width = ""100%"" border = ""0"">")
          builder.Append(vbCrLf)

          builder.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
          builder.Append("<thead>")
          ' The body table has seven columns (account, two period, begin balance, two YTD,
          ' balance), so each title row spans all seven.
          builder.Append("<tr><td class=""header"" colspan=""7"">")
          builder.Append(ClientName)
          builder.Append("</td></tr>")
          builder.Append("<tr><td class=""header"" colspan=""7"">")
          builder.Append(ReportTitle)
          builder.Append("</td></tr>")
          builder.Append("<tr><td class=""header"" colspan=""7"">")
          builder.Append(mStartDate.ToShortDateString())
          builder.Append(" - ")
          builder.Append(mASOfDate.ToShortDateString())
          builder.Append("</td></tr>")
          builder.Append("<tr><td>&nbsp;</td></tr>")

          ' Group header row: a blank over Account, the date range over the two period columns, a
          ' blank over Begin Bal, YTD over the YTD pair, and a blank over Balance, which adds up
          ' to seven columns.
          builder.Append("<tr>")
          builder.Append("<th></th>")
          builder.Append("<th class=""border"" colspan=""2"" align=""center"">")
          builder.Append(mStartDate.ToShortDateString())
          builder.Append(" - ")
          builder.Append(mASOfDate.ToShortDateString())
          builder.Append("</th>")
          builder.Append("<th></th>")
          builder.Append("<th class=""border"" colspan=""2"" align=""center"">YTD</th>")
          builder.Append("<th></th>")
          builder.Append("</tr>")
          builder.Append("<tr>")
          builder.Append("<th align=""left"" width=""20%"">Account</th>")
          builder.Append("<th align=""right"" width=""13%"">Allocation</th>")
          builder.Append("<th align=""right"" width=""13%"">Disbursement</th>")
          builder.Append("<th align=""right"" width=""13%"">Begin Bal</th>")
          builder.Append("<th align=""right"" width=""13%"">Allocation</th>")
          builder.Append("<th align=""right"" width=""13%"">Disbursement</th>")
          builder.Append("<th align=""right"" width=""13%"">Balance</th>")
          builder.Append("</tr>")
          builder.Append("</thead>")

          ' Running totals gather only the accounts that pass the filter below, so the totals row
          ' always matches the rows shown.
          Dim bTotal As Decimal = 0
          Dim aTotal As Decimal = 0
          Dim dTotal As Decimal = 0
          Dim bbTotal As Decimal = 0
          Dim ATotalPeriod As Decimal = 0
          Dim DTotalPeriod As Decimal = 0
          Dim iRowHeight As Integer = 19
          For Each dr As DataRow In mDS.Tables("total").Rows
            ' AccountID is converted before the lookup, so only accounts listed in mARAccounts
            ' produce a row.
            If mARAccounts.Contains(xNullFunctions.iNull(dr("AccountID"), 0, True)) Then
              builder.Append("<tr>")
              Dim sAcct As String = ""
              ' Shown as the account number, two spaces, then the account name.
              sAcct = xNullFunctions.sNull(dr("AccountNumber"), 0, True) & "  " & xNullFunctions.sNull(dr("AccountName"), 0, True)

              builder.Append("<td>")
              builder.Append(sAcct)
              builder.Append("</td>")
              builder.Append("<td align=""right"">")
              builder.Append(FormatCurrency(xNullFunctions.decNull(dr("PeriodAllocation"), 0, True, Nothing), 2))
              builder.Append("</td>")
              builder.Append("<td align=""right"">")
              builder.Append(FormatCurrency(xNullFunctions.decNull(dr("PeriodDisbursement"), 0, True, Nothing), 2))
              builder.Append("</td>")

              ' Only the Begin Bal cell gets the fixed 19px height, which sets the height of the
              ' whole row.
              builder.Append("<td align=""right"" height=""" & iRowHeight.ToString & "px" & """>")
              builder.Append(FormatCurrency(xNullFunctions.decNull(dr("BeginBalance"), 0, True, Nothing), 2))
              builder.Append("</td>")


              builder.Append("<td align=""right"">")
              builder.Append(FormatCurrency(xNullFunctions.decNull(dr("YTDAllocation"), 0, True, Nothing), 2))
              builder.Append("</td>")

              builder.Append("<td align=""right"">")
              builder.Append(FormatCurrency(xNullFunctions.decNull(dr("YTDDisbursement"), 0, True, Nothing), 2))
              builder.Append("</td>")

              builder.Append("<td align=""right"">")
              builder.Append(FormatCurrency(xNullFunctions.decNull(dr("Balance"), 0, True, Nothing), 2))
              builder.Append("</td>")

              ' Each total adds the same value shown in its column; with begin balances of 100.00
              ' and 50.00 on two shown accounts, bbTotal ends at 150.00.
              bbTotal = bbTotal + xNullFunctions.decNull(dr("BeginBalance"), 0, True, Nothing)
              aTotal = aTotal + xNullFunctions.decNull(dr("YTDAllocation"), 0, True, Nothing)
              dTotal = dTotal + xNullFunctions.decNull(dr("YTDDisbursement"), 0, True, Nothing)
              bTotal = bTotal + xNullFunctions.decNull(dr("Balance"), 0, True, Nothing)
              ATotalPeriod = ATotalPeriod + xNullFunctions.decNull(dr("PeriodAllocation"), 0, True, Nothing)
              DTotalPeriod = DTotalPeriod + xNullFunctions.decNull(dr("PeriodDisbursement"), 0, True, Nothing)
              builder.Append("</tr>")
            End If
          Next
          ' Totals follow the body column order: label, period allocation and disbursement, begin
          ' balance, YTD allocation and disbursement, balance.
          builder.Append("<tr>")
          builder.Append("<td class=""total"" align=""right"">Total:</td>")
          builder.Append("<td align=""right"" class=""total"">")
          builder.Append(FormatCurrency(ATotalPeriod, 2))
          builder.Append("</td>")
          builder.Append("<td align=""right"" class=""total"">")
          builder.Append(FormatCurrency(DTotalPeriod, 2))
          builder.Append("</td>")
          builder.Append("<td align=""right"" height=""18px"" class=""total"">")
          builder.Append(FormatCurrency(bbTotal, 2))
          builder.Append("</td>")
          builder.Append("<td align=""right"" class=""total"">")
          builder.Append(FormatCurrency(aTotal, 2))
          builder.Append("</td>")
          builder.Append("<td align=""right"" class=""total"">")
          builder.Append(FormatCurrency(dTotal, 2))
          builder.Append("</td>")
          builder.Append("<td align=""right"" class=""total"">")
          builder.Append(FormatCurrency(bTotal, 2))
          builder.Append("</td>")
          builder.Append("</tr>")
          builder.Append("<tr><td>&nbsp;</td></tr>")
          builder.Append("</table>")
          builder.Append("</td></tr>")
          builder.Append("</table>")
          builder.Append(vbCrLf)
          builder.Append("</body></html>")

          ' The finished markup goes into mHTML, which is this method's output besides its return
          ' value.
          .mHTML = builder.ToString

        End With
      Catch ex As Exception
        ' An error while building the page leaves mHTML unchanged and returns the message through
        ' erMsg.
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(ReserveStatement).GetMethod(method, New Type() {GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(ReserveStatement).GetMethod(method, New Type() {GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Joins Address1 and Address2 with one space only when both are non-empty; "12 Main" and "Suite
  ''' 4" give "12 Main Suite 4", while only "Suite 4" gives "Suite 4" with no leading space.
  ''' </summary>
  Private Function GetAddress(dr As DataRow) As String
    Dim address As String = ""
    If xNullFunctions.sNull(dr("Address1"), 0, True) <> "" Then address &= xNullFunctions.sNull(dr("Address1"), 0, True)
    If xNullFunctions.sNull(dr("Address2"), 0, True) <> "" Then address = address & IIf(address = "", "", " ") & xNullFunctions.sNull(dr("Address2"), 0, True)
    Return address
  End Function

End Class
