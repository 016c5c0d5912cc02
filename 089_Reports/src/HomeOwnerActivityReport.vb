' Builds an HTML homeowner activity report for one client over a date range. RunReport calls a
' stored procedure once per transaction account, which leaves one DataSet table per account. It
' then merges those tables into one table keyed by UnitAccountID, summing the money columns, and
' calls RunHTMLReport. RunHTMLReport renders that single table in one of two layouts and stores
' the markup in mHTML. It uses a fixed eight-column layout unless a UserReportDefinition was given
' to the constructor, in which case the columns and sort come from that definition. RunReport has
' to run first, because RunHTMLReport reads only the merged table it leaves in mDS.
Imports System.Net
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo

''' <summary>
''' Report class whose constructors fill the inherited ClientID, ClientName and ReportTitle that
''' both rendering layouts print in their header rows.
''' </summary>
Public Class HomeownerActivityReport
   Inherits ReportBase
   Dim mStartDate As Date
   Dim mEndDate As Date
   ''' <summary>
   ''' Transaction account IDs to query. When Nothing, RunReport fills it with the client's accounts
   ''' and assigns the list back to this field, so a later RunReport call reuses that list instead
   ''' of loading it again.
   ''' </summary>
   Dim mTAcctIDS As ArrayList
   ''' <summary>
   ''' Working DataSet. During RunReport it briefly holds one table per account, then exactly one
   ''' merged table, which is the only table RunHTMLReport reads, as Tables(0).
   ''' </summary>
   Dim mDS As DataSet
   ''' <summary>
   ''' Optional user layout. Nothing selects the fixed layout in RunHTMLReport; any other value
   ''' selects the configurable column, sort and prior-owner handling.
   ''' </summary>
   Dim mURD As UserReportDefinition = Nothing

   ''' <summary>
   ''' Builds a report with the fixed layout and the fixed title. Passing Nothing for arTAcctIDS
   ''' makes RunReport look up every transaction account for the client.
   ''' </summary>
   Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientID As String, dStartDate As Date, dEndDate As Date, arTAcctIDS As ArrayList)
      ' Registers this instance with the base class under the homeowner activity report type,
      ' before any of the instance fields are set.
      MyBase.New(_cp, AlmeVo.Enums.ReportTypes.HomeownerActivityReport)
      Me.ClientID = iClientID
      mStartDate = dStartDate
      mEndDate = dEndDate
      mTAcctIDS = arTAcctIDS
      ' The display name for the header comes from the string parameter, while the numeric
      ' ClientID is what the queries use.
      Me.ClientName = sClientID
      Me.ReportTitle = "Homeowner Activity Report"
   End Sub

   ''' <summary>
   ''' Builds a report driven by a user report definition. urd must not be Nothing, because its
   ''' ReportName is read for the title right away.
   ''' </summary>
   Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientID As String, dStartDate As Date, dEndDate As Date, arTAcctIDS As ArrayList, urd As UserReportDefinition)
      MyBase.New(_cp, AlmeVo.Enums.ReportTypes.HomeownerActivityReport)
      Me.ClientID = iClientID
      mStartDate = dStartDate
      mEndDate = dEndDate
      mTAcctIDS = arTAcctIDS
      Me.ClientName = sClientID
      ' The title printed in the header comes from the definition, so it can differ from the fixed
      ' text the other constructor uses.
      Me.ReportTitle = urd.ReportName
      ' Storing the definition is what makes RunHTMLReport choose the configurable branch.
      mURD = urd
   End Sub

   ''' <summary>
   ''' Fixed identifier for this report type. It stays the same whatever ReportTitle either
   ''' constructor sets.
   ''' </summary>
   Public Overrides ReadOnly Property ReportName As String
      Get
         Return "HomeownerActivityReport"
      End Get
   End Property


   ''' <summary>
   ''' Loads and merges the data, then returns whatever RunHTMLReport returns. Data errors set erMsg
   ''' to the exception message and return False. A stored-procedure failure returns False with the
   ''' message left by ExecuteSPFill. The Finally block logs elapsed time on every exit path,
   ''' including early returns.
   ''' </summary>
   Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
      LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
      Dim sw As Stopwatch = Stopwatch.StartNew()
      Try
         Dim iTAcctID As Integer
         Dim oParams() As OleDb.OleDbParameter
         Dim arParams As ArrayList
         Dim folder As String
         Dim sSQL As String
         Dim prevTAcctID As Integer
         Dim prevDate As Date
         Dim outdt As DataTable

         ' A new DataSet is created on each run, so tables from an earlier run never join the
         ' merge below.
         mDS = New DataSet
         arParams = New ArrayList
         folder = ""
         sSQL = ""


         prevTAcctID = 0
         prevDate = CDate("1/1/1800")
         Try

            ' Only runs when the caller gave no account list; an empty list that was passed in is
            ' used as it is.
            If mTAcctIDS Is Nothing Then
               mTAcctIDS = New ArrayList
               ' ClientID goes through iNull before being appended to the EXEC text, so the
               ' command always gets a value.
               sSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(ClientID, 1, True)
               DT.SelectFill(sSQL, "TempTA", mDS, erMsg)
               For Each dr As DataRow In mDS.Tables("TempTA").Rows()
                  ' The procedure can return the same SystemTAcctID more than once; the Contains
                  ' check keeps one entry per ID. For example, rows 3, 3, 8 give the list {3, 8}.
                  If Not mTAcctIDS.Contains(xNullFunctions.iNull(dr.Item("SystemTAcctID"), 0, True)) Then
                     mTAcctIDS.Add(xNullFunctions.iNull(dr.Item("SystemTAcctID"), 0, True))
                  End If
               Next
               ' The lookup table is dropped before the per-account queries run, so that Tables(0)
               ' later refers to the first account's data.
               mDS.Tables.Remove("TempTA")
               ' With no accounts found, a single 0 is queued so that the loop below still calls
               ' the procedure once and a data table exists for Clone and rendering.
               If mTAcctIDS.Count() = 0 Then
                  mTAcctIDS.Add(0)
               End If
            End If
            ' Each account ID gets its own call with the same client and date range. Its result
            ' lands in a table named "Data" plus the ID, for example "Data3" and "Data8", so no
            ' call overwrites another.
            For Each iTAcctID In mTAcctIDS
               ' The parameters are gathered in an ArrayList and converted to a typed
               ' OleDbParameter array. Their order matches the procedure's @ClientID, @StartDate,
               ' @EndDate and @TAcctID inputs.
               oParams = New ArrayList() From {
                     BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.ClientID, "@ClientID", ParameterDirection.Input, 0),
                     BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0),
                     BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0),
                     BuildParam.BuildParam(OleDb.OleDbType.Integer, iTAcctID, "@TAcctID", ParameterDirection.Input, 0)
                  }.ToArray(GetType(OleDb.OleDbParameter))

               ' Stops at the first failing account and returns False; tables already filled stay
               ' in mDS until the next run replaces it.
               If Not DT.ExecuteSPFill("[GetHomeownerActivityReportData]", oParams, "Data" & iTAcctID, mDS, erMsg) Then Return False
            Next

            'mDS now has all the data from multiple accounts
            'create a new datasource with the owners

            outdt = New DataTable("Data")
            ' Clone copies only the schema of the first per-account table, so outdt starts empty
            ' with the same columns and the rows are added by the loop below.
            outdt = mDS.Tables(0).Clone()

            ' Walks every per-account table, the first one included, and folds each row into outdt
            ' by UnitAccountID.
            For Each tbl As DataTable In mDS.Tables
               For Each dr As DataRow In tbl.Rows()
                  ' The first row seen for a UnitAccountID is copied whole. Its non-summed
                  ' columns, such as AccountNumber, DisplayName and IsCurrent, are the ones the
                  ' report shows.
                  If outdt.Select("UnitAccountID = " & xNullFunctions.iNull(dr.Item("UnitAccountID"), 1, True)).Length() = 0 Then
                     outdt.Rows.Add(dr.ItemArray)
                  Else
                     Dim tdr As DataRow()
                     ' A later row for a unit already in outdt is added into the existing row
                     ' rather than appended.
                     tdr = outdt.Select("UnitAccountID = " & xNullFunctions.iNull(dr.Item("UnitAccountID"), 1, True))
                     For rowcount = 0 To tdr.Length() - 1
                        Dim row As DataRow = tdr(rowcount)
                        ' Each of the six amount columns is summed, with nulls counted as 0. For
                        ' example, a unit with Charges 100 under one account and 40 under another
                        ' ends up with a single row showing Charges 140.
                        row.Item("PriorBalance") += xNullFunctions.decNull(dr.Item("PriorBalance"), 0, True, Nothing)
                        row.Item("Charges") += xNullFunctions.decNull(dr.Item("Charges"), 0, True, Nothing)
                        row.Item("Payments") += xNullFunctions.decNull(dr.Item("Payments"), 0, True, Nothing)
                        row.Item("Balance") += xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing)
                        row.Item("ChargeAdjustments") += xNullFunctions.decNull(dr.Item("ChargeAdjustments"), 0, True, Nothing)
                        row.Item("PaymentAdjustments") += xNullFunctions.decNull(dr.Item("PaymentAdjustments"), 0, True, Nothing)
                     Next
                  End If
               Next
            Next
            'outdt is the data table that has the distnct unit account rows. kill mDS and set mDS to a dataset with just outdt
            mDS.Tables.Clear()
            ' After the clear, mDS holds only outdt, so Tables(0) in RunHTMLReport is the merged
            ' data.
            mDS.Tables.Add(outdt)
            ' Commits the added and changed rows so the merged table has no pending row states.
            mDS.AcceptChanges()


         Catch ex As Exception
            ' Only the message text is kept here, unlike RunHTMLReport, which returns the full
            ' exception text.
            erMsg = ex.Message
            Return False
         End Try

         ' Rendering runs only after the merge succeeds; its result and erMsg pass straight back
         ' to the caller.
         Return Me.RunHTMLReport(erMsg)
      Catch ex As Exception
         ' Reached only by exceptions that escape the inner handler; they are logged as faults and
         ' then rethrown unchanged.
         LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
         Throw
      Finally
         sw.Stop()
         LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
      End Try
    End Function

   ''' <summary>
   ''' Writes the report markup to mHTML from mDS.Tables(0) and returns True. Any exception while
   ''' building sets erMsg and returns False. mURD picks the layout: Nothing gives the fixed
   ''' eight-column table, and a definition gives user-chosen columns and sort. Both layouts total
   ''' only the rows they actually show.
   ''' </summary>
   Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
      LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
      Dim sw As Stopwatch = Stopwatch.StartNew()
      Try
         Dim sb As Text.StringBuilder
         Dim iColumns As Integer
         Dim TotPriorBal As Decimal
         Dim TotCharge As Decimal
         Dim TotPayments As Decimal
         Dim TotAdj As Decimal
         Dim TotBal As Decimal
         Dim Rows() As System.Data.DataRow
         Dim iCurr As Integer
         Dim dr As System.Data.DataRow
         Dim lAddThis As Boolean
         Dim sAcctNumber As String

         Try
            ' No user definition: fixed columns, sorted by account number, with prior owners shown
            ' only when they have activity.
            If mURD Is Nothing Then


               sb = New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
               sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
               sb.Append("<head><title>")
               sb.Append("Homeowner Activity Report")
               sb.Append("</title>")
               ' The embedded fPrint script hides the elements with IDs lPrint and lClose while
               ' the browser prints, then shows them again.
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

               'do the styles
               sb.Append("<style type=""text/css"">")
               sb.Append(vbNewLine)
               sb.Append("table.headerStyle {")
               sb.Append(vbNewLine)
               sb.Append("background-color: white;")
               sb.Append(vbNewLine)
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.headerStyle th {")
               sb.Append(vbNewLine)
               sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.headerStyle td {")
               sb.Append(vbNewLine)
               sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.bodyStyle {")
               sb.Append(vbNewLine)
               sb.Append("background-color: white;")
               sb.Append(vbNewLine)
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.bodyStyle th {")
               sb.Append(vbNewLine)
               sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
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
               sb.Append("table.bodyStyle th.amount {")
               sb.Append(vbNewLine)
               sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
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
               sb.Append("table.bodyStyle td {")
               sb.Append(vbNewLine)
               sb.Append("font-family: Arial;font-size:8pt;")
               sb.Append("cellpadding:0;cellspacing:0;")
               ' The mso-number-format text style keeps spreadsheet programs that open the HTML
               ' from turning cell text into numbers.
               sb.Append("mso-number-format:\@;")
               sb.Append(vbNewLine)
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.bodyStyle td.total {")
               sb.Append(vbNewLine)
               sb.Append("font-family: Arial;font-size:8pt;font-weight:bold;text-align:right;text-decoration:overline;")
               sb.Append("mso-number-format:\@;")
               sb.Append(vbNewLine)
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.bodyStyle td.header {")
               sb.Append(vbNewLine)
               sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("table.bodyStyle tf {")
               sb.Append(vbNewLine)
               sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
               sb.Append("} ")
               sb.Append(vbNewLine)
               ' When printing, thead is set to display as a table header group, so the header
               ' rows repeat on each printed page.
               sb.Append("@media print {")
               sb.Append("thead {display: table-header-group;}")
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

               sb.Append("</style>")
               sb.Append(vbNewLine)


               sb.Append("<table width = ""100%"" border = ""0"">")
               sb.Append(vbNewLine)



               'add the table header row
               sb.Append("<thead>")
               sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")

               ' Matches the eight th cells written below (one blank, then seven labeled), so the
               ' title rows span the full width.
               iColumns = 8

               sb.Append("<tr><td colspan=""" & iColumns.ToString() & """ class=""header"">")
               ' The client name and title are HTML-encoded; the dates are written as they are, in
               ' the current culture's short date format.
               sb.Append(WebUtility.HtmlEncode(Me.ClientName))
               sb.Append("</td></tr>")
               sb.Append("<tr><td colspan=""" & iColumns.ToString() & """ class=""header"">")
               sb.Append(WebUtility.HtmlEncode(Me.ReportTitle))
               sb.Append("</td></tr>")
               sb.Append("<tr><td colspan=""" & iColumns.ToString() & """ class=""header"">")
               sb.Append(mStartDate.ToShortDateString())
               sb.Append(" - ")
               sb.Append(mEndDate.ToShortDateString())
               sb.Append("</td></tr>")

               sb.Append("<tr>")
               sb.Append("<th>&nbsp;</th>")
               sb.Append("<th width=""18%"">Account Number</th>")
               sb.Append("<th width=""29%"">Owner</th>")
               sb.Append("<th class=""amount"" width=""11%"">Prior Balance</th>")
               sb.Append("<th class=""amount"" width=""11%"">Charges</th>")
               sb.Append("<th class=""amount"" width=""11%"">Payments</th>")
               sb.Append("<th class=""amount"" width=""11%"">Adj</th>")
               sb.Append("<th class=""amount"" width=""11%"">Balance</th>")
               sb.Append("</tr>")
               sb.Append("</table></td></tr>")
               sb.Append("</thead>")
               'add the rows
               TotPriorBal = 0
               TotCharge = 0
               TotPayments = 0
               TotBal = 0
               TotAdj = 0

               sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")

               ' An empty filter returns every row, ordered by AccountNumber.
               Rows = mDS.Tables(0).Select("", "AccountNumber")
               For iCurr = 0 To Rows.Length - 1
                  dr = Rows(iCurr)
                  lAddThis = False
                  sAcctNumber = xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True)
                  ' For a row that is not the current owner's, the row is shown only if Charges,
                  ' Payments or PriorBalance is nonzero, and its account number gets a leading
                  ' "*". Current-owner rows are always shown.
                  If Not xNullFunctions.bNull(dr.Item("IsCurrent"), 0, True) Then
                     ' Only these three amounts decide whether a prior owner's row appears; a
                     ' prior owner with only adjustments or a balance is left out.
                     If xNullFunctions.decNull(dr.Item("Charges"), 0, True, Nothing) <> 0 Or xNullFunctions.decNull(dr.Item("Payments"), 0, True, Nothing) <> 0 Or xNullFunctions.decNull(dr.Item("PriorBalance"), 0, True, Nothing) <> 0 Then
                        lAddThis = True
                     End If
                     sAcctNumber = "*" & sAcctNumber
                  Else
                     lAddThis = True
                  End If
                  If lAddThis Then
                     sb.Append("<tr>")

                     sb.Append("<td></td>")

                     sb.Append("<td width=""18%"" align=""left"">")
                     sb.Append(WebUtility.HtmlEncode(sAcctNumber))
                     sb.Append("</td>")
                     sb.Append("<td width=""29%"" align=""left"">")
                     sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("DisplayName"), 0, True)))
                     sb.Append("</td>")
                     sb.Append("<td width=""11%"" align=""right"">")
                     ' FormatCurrency with 2 digits uses the current culture's currency symbol and
                     ' grouping, for example 1234.5 becoming "$1,234.50" under an en-US culture.
                     sb.Append(FormatCurrency(xNullFunctions.decNull(dr.Item("PriorBalance"), 0, True, Nothing), 2))
                     sb.Append("</td>")
                     sb.Append("<td width=""11%"" align=""right"">")
                     sb.Append(FormatCurrency(xNullFunctions.decNull(dr.Item("Charges"), 0, True, Nothing), 2))
                     sb.Append("</td>")
                     sb.Append("<td width=""11%"" align=""right"">")
                     sb.Append(FormatCurrency(xNullFunctions.decNull(dr.Item("Payments"), 0, True, Nothing), 2))
                     sb.Append("</td>")
                     Dim Adj As Decimal = 0
                     ' The Adj column is payment adjustments minus charge adjustments. For
                     ' example, 25 in payment adjustments and 10 in charge adjustments show as 15.
                     Adj = xNullFunctions.decNull(dr.Item("PaymentAdjustments"), 0, True, Nothing) - xNullFunctions.decNull(dr.Item("ChargeAdjustments"), 0, True, Nothing)
                     sb.Append("<td width=""11%"" align=""right"">")
                     sb.Append(FormatCurrency(Adj, 2))
                     sb.Append("</td>")
                     sb.Append("<td width=""11%"" align=""right"">")
                     sb.Append(FormatCurrency(xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing), 2))
                     sb.Append("</td>")
                     sb.Append("</tr>")
                     ' Each total adds the same null-to-zero values that were printed for the row,
                     ' so the footer matches the visible rows.
                     TotPriorBal += xNullFunctions.decNull(dr.Item("PriorBalance"), 0, True, Nothing)
                     TotCharge += xNullFunctions.decNull(dr.Item("Charges"), 0, True, Nothing)
                     TotPayments += xNullFunctions.decNull(dr.Item("Payments"), 0, True, Nothing)
                     TotBal += xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing)
                     TotAdj = TotAdj + Adj
                  End If

               Next
               ' The totals row keeps the same eight-cell structure as the data rows, with the
               ' first three cells left empty.
               sb.Append("<tr>")
               sb.Append("<td></td>")
               sb.Append("<td width=""18%"">&nbsp;</td>")
               sb.Append("<td width=""29%"">&nbsp;</td>")

               sb.Append("<td width=""11%"" class=""total"">")
               sb.Append(FormatCurrency(TotPriorBal, 2))
               sb.Append("</td>")
               sb.Append("<td width=""11%"" class=""total"">")
               sb.Append(FormatCurrency(TotCharge, 2))
               sb.Append("</td>")
               sb.Append("<td width=""11%"" class=""total"">")
               sb.Append(FormatCurrency(TotPayments, 2))
               sb.Append("</td>")
               sb.Append("<td width=""11%"" class=""total"">")
               sb.Append(FormatCurrency(TotAdj, 2))
               sb.Append("</td>")
               sb.Append("<td width=""11%"" class=""total"">")
               sb.Append(FormatCurrency(TotBal, 2))
               sb.Append("</td>")
               sb.Append("</tr>")
               sb.Append("</table></td></tr>")
               mHTML = sb.ToString()
            Else
               ' Sorting the definition's columns first fixes the left-to-right order used by the
               ' header, data and total loops alike.
               mURD.SortColumns()

               Dim ColumnType As UserReportDefinition.ColumnTypes
               sb = New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
               sb.Append(vbNewLine)
               sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
               sb.Append(vbNewLine)

               sb.Append("<head><title>")
               sb.Append("Homeowner Activity Report")
               sb.Append("</title>")
               sb.Append("<script language=""javascript"" type=""text/javascript""> ")
               sb.Append("function fPrint()")
               sb.Append("{")
               sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
               sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
               sb.Append(" window.print();")
               sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
               sb.Append(" document.all.lClose.style.visibility = ""visible"";")
               sb.Append("}")
               sb.Append(vbNewLine)
               sb.Append("</script> </head><body>")
               sb.Append(vbNewLine)

               'do the styles
               sb.Append(BuildStyleSection(mURD, True, 0))



               sb.Append("<table width = ""100%"" border = ""0"">")
               sb.Append(vbNewLine)

               'add the table header row
               sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
               sb.Append(vbNewLine)

               ' The header cells span as many columns as the definition reports as visible.
               iColumns = mURD.VisibleColumnCount()

               sb.Append("<tr><td colspan=""" & iColumns.ToString() & """ class=""header"">")
               sb.Append(WebUtility.HtmlEncode(Me.ClientName))
               sb.Append("</td></tr>")
               sb.Append(vbNewLine)
               sb.Append("<tr><td colspan=""" & iColumns.ToString() & """ class=""header"">")
               sb.Append(WebUtility.HtmlEncode(Me.ReportTitle))
               sb.Append("</td></tr>")
               sb.Append(vbNewLine)
               sb.Append("<tr><td colspan=""" & iColumns.ToString() & """ class=""header"">")
               sb.Append(mStartDate.ToShortDateString())
               sb.Append(" - ")
               sb.Append(mEndDate.ToShortDateString())
               sb.Append("</td></tr>")
               sb.Append(vbNewLine)
               sb.Append("</table></td></tr>")
               sb.Append(vbNewLine)
               sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
               sb.Append(vbNewLine)

               sb.Append("<thead>")
               sb.Append(vbNewLine)
               sb.Append("<tr>")
               sb.Append(vbNewLine)

               ' A Blank column has no type of its own, so it reuses the CSS class of the nearest
               ' non-blank column to its left. A Blank column placed first uses the class named
               ' Blank.
               ColumnType = UserReportDefinition.ColumnTypes.Blank
               For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                  If col.Include Then
                     If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        ColumnType = col.ColumnType
                     Else
                        ' DisplayName is written without encoding, so the &nbsp; entity placed
                        ' here renders as a space. This also changes the column object held by
                        ' mURD.
                        col.DisplayName = "&nbsp;"
                     End If
                     sb.Append("<th class=""" & ColumnType.ToString() & """>")
                     sb.Append(col.DisplayName)
                     sb.Append("</th>")
                     sb.Append(vbNewLine)
                  End If
               Next
               sb.Append("</tr>")
               sb.Append(vbNewLine)
               sb.Append("</thead>")
               sb.Append(vbNewLine)
               'add the rows
               mDS.Tables(0).Columns.Add("Adj", GetType(Decimal))
               For Each adjRow As DataRow In mDS.Tables(0).Rows()
                  adjRow.Item("Adj") = xNullFunctions.decNull(adjRow.Item("PaymentAdjustments"), 0, True, Nothing) - xNullFunctions.decNull(adjRow.Item("ChargeAdjustments"), 0, True, Nothing)
               Next

               ' Commits the newly computed Adj values before the rows are selected and sorted.
               mDS.AcceptChanges()

               'setup the sort order
               Dim sSortOrder As String = ""

               ' Maps the chosen sort column to a data column name. The unit number choice and any
               ' type not listed leave the string empty, which keeps the table's own row order.
               Select Case mURD.SortColumn
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityAccountNumber
                     sSortOrder = "AccountNumber"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                     sSortOrder = "Adj"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                     sSortOrder = "Balance"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
                     sSortOrder = "Charges"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityLotNumber
                     sSortOrder = "LotNumber"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingAddress
                     sSortOrder = "MailingAddress"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingUnitNumber
                     sSortOrder = "MailingUnitNumber"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityOwner
                     sSortOrder = "DisplayName"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
                     sSortOrder = "Payments"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
                     sSortOrder = "PriorBalance"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitAddress
                     sSortOrder = "UnitAddress"
                  Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitNumber
                     sSortOrder = ""
                  Case UserReportDefinition.ColumnTypes.ContactCAOptOut
                     sSortOrder = "OptOut"
               End Select
               ' The direction is appended only when one is set. For example, a Balance sort with
               ' DESC gives "Balance DESC", while a sort with no direction set sorts ascending by
               ' default.
               If sSortOrder <> "" Then
                  If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                     sSortOrder = sSortOrder & " ASC"
                  ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                     sSortOrder = sSortOrder & " DESC"
                  End If
               End If

               TotPriorBal = 0
               TotCharge = 0
               TotPayments = 0
               TotBal = 0
               TotAdj = 0


               ' The Select call runs with no filter, so every row comes back, in the order chosen
               ' above.
               Rows = mDS.Tables(0).Select("", (sSortOrder))
               For iCurr = 0 To Rows.Length - 1
                  dr = Rows(iCurr)
                  lAddThis = False
                  sAcctNumber = xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True)
                  If Not xNullFunctions.bNull(dr.Item("IsCurrent"), 0, True) Then
                     ' Prior owners appear only when the definition asks for them and they have
                     ' charges, payments or prior balance. Without IncludePriorOwners every
                     ' non-current row is skipped. Current-owner rows are always shown.
                     If mURD.IncludePriorOwners Then
                        If xNullFunctions.decNull(dr.Item("Charges"), 0, True, Nothing) <> 0 Or xNullFunctions.decNull(dr.Item("Payments"), 0, True, Nothing) <> 0 Or xNullFunctions.decNull(dr.Item("PriorBalance"), 0, True, Nothing) <> 0 Then
                           lAddThis = True
                        End If
                        sAcctNumber = "*" & sAcctNumber
                     End If
                  Else
                     lAddThis = True
                  End If
                  If lAddThis Then
                     sb.Append("<tr>")
                     sb.Append(vbNewLine)
                     ColumnType = UserReportDefinition.ColumnTypes.Blank
                     ' Each row is built by walking the definition's columns in the order set by
                     ' SortColumns, using the same class inheritance for Blank columns as the
                     ' header.
                     For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                           ColumnType = col.ColumnType
                        End If
                        ' HtmlEncode gives Nothing for a null value. Both Nothing and "" become
                        ' &nbsp; so that empty cells keep their height.
                        Dim sValue As String = WebUtility.HtmlEncode(col.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                        If sValue Is Nothing Then sValue = "&nbsp;"
                        If sValue = "" Then
                           sValue = "&nbsp;"
                        Else
                           'cleanup the currency fields
                           Select Case col.ColumnType
                              ' Only the five amount columns are re-formatted as currency with two
                              ' decimals; other non-empty values are written exactly as encoded.
                              Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj, UserReportDefinition.ColumnTypes.HomeownerActivityBalance, UserReportDefinition.ColumnTypes.HomeownerActivityCharges, UserReportDefinition.ColumnTypes.HomeownerActivityPayments, UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
                                 sValue = FormatCurrency(sValue, 2)
                           End Select
                        End If
                        sb.Append("<td class=""" & ColumnType.ToString() & """>")
                        sb.Append(sValue)
                        sb.Append("</td>")
                        sb.Append(vbNewLine)
                     Next
                     sb.Append("</tr>")
                     sb.Append(vbNewLine)
                     ' Totals are taken from the row's data fields, not from the rendered cells,
                     ' so they are accumulated even when the amount columns are not displayed.
                     TotPriorBal += xNullFunctions.decNull(dr.Item("PriorBalance"), 0, True, Nothing)
                     TotCharge += xNullFunctions.decNull(dr.Item("Charges"), 0, True, Nothing)
                     TotPayments += xNullFunctions.decNull(dr.Item("Payments"), 0, True, Nothing)
                     TotBal += xNullFunctions.decNull(dr.Item("Balance"), 0, True, Nothing)
                     ' The Adj total reads the computed column, so it uses the same
                     ' payment-minus-charge value the sort used.
                     TotAdj = TotAdj + xNullFunctions.decNull(dr.Item("Adj"), 0, True, Nothing)
                  End If
               Next
               ' A single-cell spacer row separates the data rows from the totals row.
               sb.Append("<tr><td>&nbsp;</td></tr>")
               sb.Append("<tr>")
               sb.Append(vbNewLine)

               ' The class inheritance for Blank columns is reset, so that the totals row assigns
               ' classes the same way the header did.
               ColumnType = UserReportDefinition.ColumnTypes.Blank
               For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                  If col.Include Then
                     If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        ColumnType = col.ColumnType
                     End If

                     ' The totals row's classes are "total" joined to the type name, for example
                     ' "totalHomeownerActivityBalance". Each amount column gets its total, and
                     ' every other column gets a non-breaking space using the class it inherits.
                     Select Case col.ColumnType
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
                           sb.Append("<td class=""total" & col.ColumnType.ToString() & """>")
                           sb.Append(FormatCurrency(TotPriorBal, 2))
                           sb.Append("</td>")
                           sb.Append(vbNewLine)
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
                           sb.Append("<td class=""total" & col.ColumnType.ToString() & """>")
                           sb.Append(FormatCurrency(TotCharge, 2))
                           sb.Append("</td>")
                           sb.Append(vbNewLine)
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
                           sb.Append("<td class=""total" & col.ColumnType.ToString() & """>")
                           sb.Append(FormatCurrency(TotPayments, 2))
                           sb.Append("</td>")
                           sb.Append(vbNewLine)
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                           sb.Append("<td class=""total" & col.ColumnType.ToString() & """>")
                           sb.Append(FormatCurrency(TotAdj, 2))
                           sb.Append("</td>")
                           sb.Append(vbNewLine)
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                           sb.Append("<td class=""total" & col.ColumnType.ToString() & """>")
                           sb.Append(FormatCurrency(TotBal, 2))
                           sb.Append("</td>")
                           sb.Append(vbNewLine)
                        Case UserReportDefinition.ColumnTypes.Blank
                           sb.Append("<td class=""total" & ColumnType.ToString() & """>&nbsp;</td>")
                           sb.Append(vbNewLine)
                        Case Else
                           sb.Append("<td class=""total" & ColumnType.ToString() & """>&nbsp;</td>")
                           sb.Append(vbNewLine)

                     End Select
                  End If
               Next
               sb.Append("</tr>")
               sb.Append(vbNewLine)
               sb.Append("</table></td></tr>")
               sb.Append(vbNewLine)
               sb.Append("</body></html>")
               sb.Append(vbNewLine)
               mHTML = sb.ToString()

            End If

         Catch ex As Exception
            ' Errors while building the HTML are reported through erMsg with the full
            ' exception text, and the method returns False.
            erMsg = ex.ToString()
            Return False
         End Try
         Return True
      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
         Throw
      Finally
         sw.Stop()
         LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
      End Try
   End Function

End Class
