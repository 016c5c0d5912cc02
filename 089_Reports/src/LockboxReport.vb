' Builds one printable HTML lockbox report from a single DataTable of lockbox rows: a posted-items
' page for each client, then a client summary, grand totals, failed items and, when any qualify,
' delinquent or held accounts. RunReport drives the sequence by collecting distinct client IDs and
' calling RunHTMLReport once per client, with mCurClientID and mCurClientName set beforehand. Each
' of those calls leaves its fragment in mHTML and adds to running totals and to mDelinquentTable.
' The later sections read that shared state, so they only give complete figures once every client
' has been processed. All pieces are appended to one StringBuilder and handed to AddHTML at the
' end.
Option Explicit On

Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums

Public Class LockboxReport
  Inherits ReportBase
  ''' <summary>
  ''' Source rows for every section. Each row carries a ClientID and may carry a Failed flag, and
  ''' the sections read its other columns by name.
  ''' </summary>
  Private mDT As DataTable
  ''' <summary>
  ''' Client being rendered. RunReport sets it before each RunHTMLReport call, which filters mDT on
  ''' it and prints the name under the title.
  ''' </summary>
  Private mCurClientID As Integer = 0
  Private mCurClientName As String = ""
  ''' <summary>
  ''' Grand totals over the posted rows of all clients. Only these initializers set them to zero;
  ''' RunHTMLReport adds to them and RunTotalsSection prints them.
  ''' </summary>
  Private mTotPostAmount As Decimal = 0
  Private mTotPostCount As Integer = 0
  ''' <summary>
  ''' One ClientTotalObj per client, in the order the clients were first seen in mDT;
  ''' RunSummaryTotalsSection reads it.
  ''' </summary>
  Private mSummaryObjects As ArrayList
  ''' <summary>
  ''' Per-client absolute-value sum and row count. RunReport resets them before each client and
  ''' copies them into a ClientTotalObj afterwards.
  ''' </summary>
  Private mClientTotal As Decimal = 0
  Private mClientTotalTransCount As Integer = 0
  ''' <summary>
  ''' Has the same columns as mDT, because it is cloned from it on first use. It collects posted
  ''' rows flagged delinquent or on hold, across all clients.
  ''' </summary>
  Private mDelinquentTable As DataTable
  ''' <summary>
  ''' Leaves mDT unset. RunReport and the section builders read mDT, and the other constructor is
  ''' the one that assigns it in this class.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal ReportID As Integer)
    MyBase.New(_cp, ReportID, Enums.ReportTypes._Custom_Report, 0)
  End Sub

  ''' <summary>
  ''' Takes the rows to report on and uses the given name as the title printed at the top of every
  ''' section.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal dt As DataTable, sReportName As String)
    MyBase.New(_cp, Enums.ReportTypes._Custom_Report)
    mDT = dt
    ReportTitle = sReportName
  End Sub

  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "LockboxReport"
    End Get
  End Property

  ''' <summary>
  ''' Returns False as soon as any section does, with erMsg set by that section. Exceptions are
  ''' logged as faults and rethrown, and the Finally logs the elapsed time in every case, early
  ''' returns included.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    ' The Type array with a by-reference String selects this method's ByRef erMsg signature, so
    ' the timing logger gets the right MethodInfo.
    LoggingService.MethodTimeLogger.Enter(GetType(LockboxReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim swTimer As Stopwatch = Stopwatch.StartNew()
    Try
      Dim sReport As New System.Text.StringBuilder
      Dim alClients As New ArrayList
      Dim alClientNames As New ArrayList
      ' Collects distinct positive client IDs, keeping the name from the first row seen for each
      ' one. The two ArrayLists stay aligned by index. Rows whose ClientID comes back as zero or
      ' less get no client page, but a failed one still appears in the failed section.
      For Each row As DataRow In mDT.Rows
        If xNullFunctions.iNull(row("ClientID"), , True) > 0 AndAlso Not alClients.Contains(xNullFunctions.iNull(row("ClientID"), , True)) Then
          alClients.Add(xNullFunctions.iNull(row("ClientID"), , True))
          alClientNames.Add(xNullFunctions.sNull(row("Client"), , True))
        End If
      Next
      mSummaryObjects = New ArrayList
      ' The head, script and stylesheet go first, so every later fragment lands after the opening
      ' body tag.
      RunStyleSection(sReport)
      For Each ClientID As Integer In alClients
        mCurClientID = ClientID
        ' IndexOf finds the matching name position because alClients holds each ID only once.
        mCurClientName = CStr(alClientNames(alClients.IndexOf(ClientID)))
        mClientTotal = 0
        mClientTotalTransCount = 0
        ' The first client whose page fails stops the whole report, and erMsg carries that page's
        ' message.
        If Not RunHTMLReport(erMsg) Then Return False
        sReport.Append(mHTML)
        ' Puts a page break between clients but not after the last one. With three clients, breaks
        ' follow the first and second only; the break appended after the loop then separates the
        ' last client from the summary.
        If alClients.IndexOf(ClientID) <> alClients.Count - 1 Then
          sReport.Append("<p class=""break"">&nbsp;</p>")
        End If
        ' Taken after RunHTMLReport has added this client's rows, so the snapshot holds the
        ' finished per-client figures.
        Dim NewObj As New ClientTotalObj(mClientTotal, mCurClientName, mClientTotalTransCount)
        mSummaryObjects.Add(NewObj)
      Next
      ' The last client's fragment has already been copied into sReport.
      mHTML = ""
      sReport.Append("<p class=""break"">&nbsp;</p>")
      ' Summary, grand totals and failed items depend on state filled by the client loop, so they
      ' must come after it.
      If Not RunSummaryTotalsSection(erMsg, sReport) Then Return False
      sReport.Append("<p class=""break"">&nbsp;</p>")
      If Not RunTotalsSection(erMsg, sReport) Then Return False
      sReport.Append("<p class=""break"">&nbsp;</p>")
      If Not RunFailedSection(erMsg, sReport) Then Return False
      sReport.Append("<p class=""break"">&nbsp;</p>")
      ' mDelinquentTable stays Nothing when no client page was built, because RunHTMLReport is
      ' what creates it. The section is also skipped when no row qualified.
      If mDelinquentTable IsNot Nothing AndAlso mDelinquentTable.Rows.Count > 0 Then
        If Not RunDelinquentItemSection(erMsg, sReport) Then Return False
      End If

      sReport.Append("</body></html>")
      ' The whole document is handed to AddHTML before CloseStream is called.
      AddHTML = sReport.ToString
      CloseStream()
      Return True
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(LockboxReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
      Throw
    Finally
      swTimer.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(LockboxReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
    End Try

  End Function

  ''' <summary>
  ''' Writes the XHTML doctype, the head, a print helper script and the shared stylesheet. The
  ''' bodyStyle, header, rightalign and break classes that every section relies on are defined here.
  ''' </summary>
  Private Sub RunStyleSection(ByRef HTML As Text.StringBuilder)
    HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
    HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
    HTML.Append("<head><title>")
    HTML.Append("Lockbox Report")
    HTML.Append("</title>")
    ' fPrint hides the lPrint and lClose elements while window.print runs, then makes them visible
    ' again.
    HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
    HTML.Append("function fPrint()")
    HTML.Append("{")
    HTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
    HTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
    HTML.Append(" window.print();")
    HTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
    HTML.Append(" document.all.lClose.style.visibility = ""visible"";")
    HTML.Append("}")
    HTML.Append("</script></head><body>")
    HTML.Append("<style type=""text/css"">")
    HTML.Append(vbCrLf)
    HTML.Append("table.bodyStyle {")
    HTML.Append(vbCrLf)
    HTML.Append("background-color: white;")
    HTML.Append(vbCrLf)
    HTML.Append("cellspacing=8;")
    HTML.Append("}")
    HTML.Append(vbCrLf)
    HTML.Append("table.bodyStyle th {")
    HTML.Append(vbCrLf)
    HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
    HTML.Append("}")
    HTML.Append(vbCrLf)
    HTML.Append("table.bodyStyle th.rightalign {")
    HTML.Append(vbCrLf)
    HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
    HTML.Append("}")
    HTML.Append(vbCrLf)
    HTML.Append("table.bodyStyle td {")
    HTML.Append(vbCrLf)
    HTML.Append("font-family: Arial;font-size:8pt;")
    HTML.Append("mso-number-format:\@;")
    HTML.Append(vbCrLf)
    HTML.Append("}")
    HTML.Append(vbCrLf)
    HTML.Append("table.bodyStyle td.header {")
    HTML.Append(vbCrLf)
    HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
    HTML.Append("}")
    HTML.Append(vbCrLf)
    HTML.Append("table.bodyStyle tf {")
    HTML.Append(vbCrLf)
    HTML.Append("font-family: Arial;font-size:8pt; font-color:red;")
    HTML.Append("}")
    HTML.Append(vbCrLf)
    ' In print media the thead rows repeat at the top of each printed page, so a long client table
    ' keeps its title and column headings.
    HTML.Append("@media print {")
    HTML.Append("thead {display: table-header-group;}")
    HTML.Append("}")
    HTML.Append(vbCrLf)
    ' Every break paragraph that RunReport appends forces a new printed page.
    HTML.Append("p.break { page-break-after: always; }")
    HTML.Append(vbCrLf)
    HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
    HTML.Append("</style>")
    HTML.Append(vbCrLf)
  End Sub

  ''' <summary>
  ''' Renders the posted-item table for mCurClientID into mHTML. As side effects it adds to the
  ''' client and grand totals and to mDelinquentTable. Exceptions inside the inner Try come back as
  ''' False, with the message and stack trace in erMsg. Only failures outside it are logged and
  ''' rethrown.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(GetType(LockboxReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim swTimer As Stopwatch = Stopwatch.StartNew()
    Try
      ' Cloned once for the whole run and kept across clients, so rows from every client collect
      ' in one table. Its columns match mDT, which Rows.Add with an ItemArray needs.
      If mDelinquentTable Is Nothing Then mDelinquentTable = mDT.Clone()
      ' Nine columns: a leading spacer, six data columns, a blank column and Amount. The total row
      ' uses colspan 8 plus one amount cell to match.
      Dim IntColCount As Integer = 9

      Try
        Dim sReport As New Text.StringBuilder
        sReport.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
        sReport.Append("<thead>")
        sReport.Append("<tr><td colspan=""")
        sReport.Append(IntColCount.ToString)
        sReport.Append(""" class=""header"">")
        sReport.Append(ReportTitle)
        sReport.Append("</td></tr>")
        sReport.Append("<tr><td colspan=""")
        sReport.Append(IntColCount.ToString)
        sReport.Append(""" class=""header"">")
        sReport.Append(System.Net.WebUtility.HtmlEncode(mCurClientName))
        sReport.Append("</td></tr>")
        sReport.Append("<tr>")
        sReport.Append("<th colspan = """)
        sReport.Append(IntColCount.ToString)
        sReport.Append(""">Items Posted</th>")
        sReport.Append(vbCrLf)
        sReport.Append("</tr><tr>")
        sReport.Append("<th>&nbsp;</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""11%"">Client Bank ID</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""11%"">Posting Date</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""16%"">Account Number</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""16%"">Owner</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""13%"">Status</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""11%"">Ref Number</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""11%"">&nbsp</th>")
        sReport.Append(vbCrLf)
        sReport.Append("<th width=""11%"" class=""rightalign"">Amount</th>")
        sReport.Append(vbCrLf)
        sReport.Append("</tr>")
        sReport.Append(vbCrLf)
        sReport.Append("</thead>")
        'Details here.
        For Each row As DataRow In mDT.Select("ClientID = " & xNullFunctions.iNull(mCurClientID, 1, True) & " AND ISNULL(Failed, false) = false")
          sReport.Append("<tr>")
          sReport.Append(vbCrLf)
          sReport.Append("<td>&nbsp;</td>")
          ' Each optional column falls back to an empty cell. That keeps nine cells per row,
          ' aligned with the headings.
          If row.Table.Columns.Contains("Posting Code ID") Then
            sReport.Append("<td>")
            sReport.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Posting Code ID"), , True)))
            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If
          If row.Table.Columns.Contains("PostingDate") Then
            sReport.Append("<td>")
            ' Formatted with the current culture's short date pattern.
            sReport.Append(CDate(xNullFunctions.dNull(row("PostingDate"), , True)).ToShortDateString)
            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If
          If row.Table.Columns.Contains("Unit Account Number") Then
            sReport.Append("<td>")
            sReport.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Unit Account Number"), , True)))
            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If
          If row.Table.Columns.Contains("DisplayName") Then
            sReport.Append("<td>")
            sReport.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("DisplayName"), , True)))

            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If
          If row.Table.Columns.Contains("DelCode") Then
            sReport.Append("<td>")
            sReport.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("DelCode"), , True))) 'If there is not a delinquent account status, some systems hold in accounting.  
            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If

          If row.Table.Columns.Contains("RefNumber") Then
            sReport.Append("<td>")
            sReport.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("RefNumber"), , True)))

            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If
          sReport.Append("<td>&nbsp;</td>")
          sReport.Append(vbCrLf)
          If row.Table.Columns.Contains("CreditAmount") Then
            sReport.Append("<td align=""right"">")
            ' With digits omitted and TriState.UseDefault everywhere, the regional settings decide
            ' the decimals, leading zero, negative display and grouping.
            sReport.Append(FormatCurrency(xNullFunctions.decNull(row("CreditAmount"), , True), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            sReport.Append("</td>")
            sReport.Append(vbCrLf)
          Else
            sReport.Append("<td></td>")
            sReport.Append(vbCrLf)
          End If
          sReport.Append("</tr>")
          sReport.Append(vbCrLf)
          ' Totals add the absolute amount. Rows of 100.00 and -25.00 give a client total of
          ' 125.00, while the detail line still shows the negative amount. Without a CreditAmount
          ' column the row is still counted but adds nothing.
          If row.Table.Columns.Contains("CreditAmount") Then
            mTotPostAmount += Math.Abs(xNullFunctions.decNull(row("CreditAmount"), , True))
            mClientTotal += Math.Abs(xNullFunctions.decNull(row("CreditAmount"), , True))
          End If
          mTotPostCount += 1
          mClientTotalTransCount += 1
          ' A posted row is copied when it has a non-empty DelCode or AccountingHold is true. Both
          ' columns must exist, or no row of the client is copied.
          If row.Table.Columns.Contains("DelCode") And row.Table.Columns.Contains("AccountingHold") Then
            If xNullFunctions.sNull(row("DelCode"), , True) <> "" Or xNullFunctions.bNull(row("AccountingHold"), , True) Then
              mDelinquentTable.Rows.Add(row.ItemArray) ' This needs to go in to add all columns from mDT
            End If
          End If

        Next
        ' The label spans the first eight columns, so the client total sits under the Amount
        ' heading.
        sReport.Append("<tr>")
        sReport.Append(vbCrLf)
        sReport.Append("<td colspan=""")
        sReport.Append((IntColCount - 1).ToString)
        sReport.Append(""" align=""right""><b>Total:</b></td>")
        sReport.Append(vbCrLf)
        sReport.Append("<td align=""right""><b>")
        sReport.Append(FormatCurrency(mClientTotal, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
        sReport.Append("</b></td>")
        sReport.Append(vbCrLf)
        sReport.Append("</tr>")
        sReport.Append(vbCrLf)
        sReport.Append("</table></td></tr>")
        sReport.Append(vbCrLf)
        mHTML = sReport.ToString
      Catch ex As Exception
        ' The stack trace is included so that the caller's message points to the failing step.
        erMsg = "Lockbox Report Error: " & ex.Message & vbCrLf & ex.StackTrace
        Return False
      End Try
      Return True
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(LockboxReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
      Throw
    Finally
      swTimer.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(LockboxReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
    End Try

  End Function

  ''' <summary>
  ''' Lists each client's item count and amount from mSummaryObjects, in the order clients were
  ''' processed. It reads no rows itself and returns True on every path.
  ''' </summary>
  Public Function RunSummaryTotalsSection(ByRef erMsg As String, ByRef HTML As Text.StringBuilder) As Boolean
    ' Eight-column grid: labels span seven columns and the value takes the last one.
    Dim IntColCount As Integer = 8
    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
    HTML.Append("<thead>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">")
    HTML.Append(ReportTitle)
    HTML.Append("</td></tr>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">Client Summary</td></tr>")
    HTML.Append("</thead>")

    For Each obj As ClientTotalObj In mSummaryObjects
      HTML.Append("<tr><td>&nbsp;</td></tr>")
      HTML.Append("<tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<td colspan=""")
      HTML.Append(IntColCount.ToString)
      HTML.Append("""><b>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(obj.ClientName))
      HTML.Append("</b></td>")
      HTML.Append(vbCrLf)
      HTML.Append("</tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<td colspan=""")
      HTML.Append((IntColCount - 1).ToString)
      HTML.Append(""" align=""right"">Total Items Posted:</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td align=""right"">")
      HTML.Append(obj.TransactionCount)
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("</tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<td colspan=""")
      HTML.Append((IntColCount - 1).ToString)
      HTML.Append(""" align=""right"">Total Amount Posted:</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td align=""right"">")
      ' Here two decimal places are fixed explicitly, while the other amounts use the regional
      ' default.
      HTML.Append(FormatCurrency(obj.Total, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("</tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<tr><td>&nbsp;</td></tr>")
    Next

    HTML.Append("<tr><td>&nbsp;</td></tr>")
    HTML.Append("</table></td></tr>")
    HTML.Append(vbCrLf)
    Return True
  End Function

  ''' <summary>
  ''' Prints the grand totals built up across all RunHTMLReport calls. Failed rows are not in them
  ''' because the client pages filter those rows out.
  ''' </summary>
  Public Function RunTotalsSection(ByRef erMsg As String, ByRef HTML As Text.StringBuilder) As Boolean
    Dim IntColCount As Integer = 8
    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
    HTML.Append("<thead>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">")
    HTML.Append(ReportTitle)
    HTML.Append("</td></tr>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">Posted Item Summary</td></tr>")
    HTML.Append("</thead>")

    HTML.Append("<tr><td>&nbsp;</td></tr>")
    HTML.Append("<tr>")
    HTML.Append(vbCrLf)
    HTML.Append("<td colspan=""")
    HTML.Append((IntColCount - 1).ToString)
    HTML.Append(""" align=""right"">Total Amount Posted:</td>")
    HTML.Append(vbCrLf)
    HTML.Append("<td align=""right"">")
    HTML.Append(FormatCurrency(mTotPostAmount, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
    HTML.Append("</td>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr>")
    HTML.Append(vbCrLf)
    HTML.Append("<tr>")
    HTML.Append(vbCrLf)
    HTML.Append("<td colspan=""")
    HTML.Append((IntColCount - 1).ToString)
    HTML.Append(""" align=""right"">Total Items Posted:</td>")
    HTML.Append(vbCrLf)
    HTML.Append("<td align=""right"">")
    HTML.Append(mTotPostCount)
    HTML.Append("</td>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr>")
    HTML.Append(vbCrLf)

    HTML.Append("<tr><td>&nbsp;</td></tr>")
    HTML.Append("<tr><td>&nbsp;</td></tr>")
    HTML.Append("</table></td></tr>")
    HTML.Append(vbCrLf)
    Return True
  End Function

  ''' <summary>
  ''' Lists every failed row in mDT regardless of client and totals them locally. It reads Posting
  ''' Code ID, PostingDate, Unit Account Number, RefNumber, FailedReason and CreditAmount without
  ''' checking that the columns exist, so mDT has to contain all of them.
  ''' </summary>
  Public Function RunFailedSection(ByRef erMsg As String, ByRef HTML As Text.StringBuilder) As Boolean
    Dim IntColCount As Integer = 8
    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
    HTML.Append("<thead>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">")
    HTML.Append(ReportTitle)
    HTML.Append("</td></tr>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">Failed Item Summary</td></tr>")
    HTML.Append("<tr>")
    HTML.Append("<th colspan = """)
    HTML.Append(IntColCount.ToString)
    HTML.Append(""">Items Failed</th>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr><tr>")
    HTML.Append("<th width=""1%"">&nbsp;</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""11%"">Client Bank ID</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""12%"">Posting Date</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""12%"">Account Number</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""12%"">Ref Number</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""39%"">Failure Reason</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""12%"" class=""rightalign"">Amount</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th width=""1%"">&nbsp;</th>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr>")
    HTML.Append(vbCrLf)
    HTML.Append("</thead>")
    'Details here.
    Dim TotFailedAmount As Decimal = 0
    Dim TotFailedCount As Integer = 0
    ' Keeps only rows whose Failed is true; a null Failed is treated as false and so left out.
    For Each row As DataRow In mDT.Select("ISNULL(Failed, false) = true")
      HTML.Append("<tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>&nbsp;</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Posting Code ID"), , True)))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(CDate(xNullFunctions.dNull(row("PostingDate"), , True)).ToShortDateString)
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Unit Account Number"), , True)))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("RefNumber"), , True)))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("FailedReason"), , True)))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(xNullFunctions.decNull(row("CreditAmount"), , True), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>&nbsp;</td>")
      HTML.Append(vbCrLf)
      HTML.Append("</tr>")
      HTML.Append(vbCrLf)
      ' Absolute value, as in the posted totals: a failed item of -40.00 adds 40.00 to the failed
      ' total.
      TotFailedAmount += Math.Abs(xNullFunctions.decNull(row("CreditAmount"), , True))
      TotFailedCount += 1
    Next
    HTML.Append("<tr><td>&nbsp;</td></tr>")
    HTML.Append("<tr>")
    HTML.Append(vbCrLf)
    HTML.Append("<td colspan=""")
    HTML.Append((IntColCount - 1).ToString)
    HTML.Append(""" align=""right"">Total Amount Failed:</td>")
    HTML.Append(vbCrLf)
    HTML.Append("<td align=""right"">")
    HTML.Append(FormatCurrency(TotFailedAmount, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
    HTML.Append("</td>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr>")
    HTML.Append(vbCrLf)
    HTML.Append("<tr>")
    HTML.Append(vbCrLf)
    HTML.Append("<td colspan=""")
    HTML.Append((IntColCount - 1).ToString)
    HTML.Append(""" align=""right"">Total Items Failed:</td>")
    HTML.Append(vbCrLf)
    HTML.Append("<td align=""right"">")
    HTML.Append(TotFailedCount)
    HTML.Append("</td>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr>")
    HTML.Append(vbCrLf)
    HTML.Append("</table></td></tr>")
    HTML.Append(vbCrLf)
    Return True
  End Function
  ''' <summary>
  ''' Renders the rows that RunHTMLReport collected into mDelinquentTable; RunReport calls it only
  ''' when that table has rows. The columns are read by name without checks, so they have to exist
  ''' in mDT, whose schema the table copies.
  ''' </summary>
  Public Function RunDelinquentItemSection(ByRef erMsg As String, ByRef HTML As Text.StringBuilder) As Boolean
    Dim IntColCount As Integer = 8
    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
    HTML.Append("<thead>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">")
    HTML.Append(ReportTitle)
    HTML.Append("</td></tr>")
    HTML.Append("<tr><td colspan=""")
    HTML.Append(IntColCount.ToString)
    HTML.Append(""" class=""header"">Delinquent Account Summary</td></tr>")
    HTML.Append("<tr></tr>")
    HTML.Append("<tr>")
    HTML.Append("<th>&nbsp;</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th>Client</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th>Posting Date</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th>Account Number</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th>Owner</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th>Status</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th>&nbsp;</th>")
    HTML.Append(vbCrLf)
    HTML.Append("<th class=""rightalign"">Amount</th>")
    HTML.Append(vbCrLf)
    HTML.Append("</tr>")
    HTML.Append(vbCrLf)
    HTML.Append("</thead>")


    ' No filter, and the sort is by client then by account number, so each client's held accounts
    ' appear together.
    For Each row As DataRow In mDelinquentTable.Select("", "Client, Unit Account Number")
      HTML.Append("<tr>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>&nbsp;</td>")
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Client"), , True)))
      HTML.Append("</td>")
      HTML.Append("<td>")
      HTML.Append(CDate(xNullFunctions.dNull(row("PostingDate"), , True)).ToShortDateString)
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("Unit Account Number"), , True)))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      HTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(row("DisplayName"), , True)))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>")
      ' An empty DelCode means the row qualified only through AccountingHold, so it is labelled
      ' Accounting Hold instead.
      HTML.Append(System.Net.WebUtility.HtmlEncode(CStr(IIf(xNullFunctions.sNull(row("DelCode"), , True) = "", "Accounting Hold", xNullFunctions.sNull(row("DelCode"), , True)))))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td>&nbsp;</td>")
      HTML.Append(vbCrLf)
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(xNullFunctions.decNull(row("CreditAmount"), , True), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
      HTML.Append("</td>")
      HTML.Append(vbCrLf)
      HTML.Append("</tr>")
      HTML.Append(vbCrLf)
    Next
    HTML.Append("<tr><td>&nbsp;</td></tr>")
    HTML.Append("</table></td></tr>")
    HTML.Append(vbCrLf)
    Return True
  End Function

  ''' <summary>
  ''' Snapshot of one client's total, name and item count, taken by RunReport after that client's
  ''' page is built. RunSummaryTotalsSection only reads it.
  ''' </summary>
  Private Class ClientTotalObj
    Private mTotal As Decimal = 0
    Private mClientName As String = ""
    Private mTotTransCount As Integer = 0
    Public Sub New(ByVal dTotal As Decimal, ByVal sClientName As String, ByVal transCount As Integer)
      mTotal = dTotal
      mClientName = sClientName
      mTotTransCount = transCount
    End Sub

    Public Property TransactionCount As Integer
      Get
        Return mTotTransCount
      End Get
      Set(ByVal value As Integer)
        mTotTransCount = value
      End Set
    End Property

    Public Property Total As Decimal
      Get
        Return mTotal
      End Get
      Set(ByVal value As Decimal)
        mTotal = value
      End Set
    End Property



    Public Property ClientName As String
      Get
        Return mClientName
      End Get
      Set(ByVal value As String)
        mClientName = value
      End Set
    End Property

  End Class
End Class
