' Produces an HTML activity report of homeowner unit accounts for one client over a date range,
' optionally narrowed to a cost center. A constructor records the client, dates,
' transaction-account list and cost center, and can also take a UserReportDefinition that controls
' columns, sorting and styles. RunReport fetches a summary table and a detail table for each
' transaction account, folds the summary tables into one row per UnitAccountID, resolves the cost
' center name and then hands off to RunHTMLReport. RunHTMLReport reads mDS and writes the finished
' page into mHTML, using a fixed eight-column layout when no definition was given and a
' definition-driven layout otherwise, so it must run after RunReport has rebuilt mDS.
Imports System.Text
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports System.Data.OleDb
Imports System.Net

Imports LoggingService

''' <summary>
''' Each instance serves one client and one cost center; the dates, account list and optional
''' definition are fixed by the constructor, and only RunReport later replaces mTAcctIDS (when it
''' was Nothing) and mDS (on every run).
''' </summary>
Public Class HomeownerActivityReportDetailCC
    Inherits ReportBase
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' When Nothing, RunReport replaces it with the client's distinct SystemTAcctID values; each
    ''' entry is later taken as an Integer by the For Each, so entries must convert to Integer.
    ''' </summary>
    Private mTAcctIDS As ArrayList 'We can pass in an arraylist full of TAcctIDs or a single acct in the constructor.
    Private mCostCenterID As Integer
    ''' <summary>
    ''' Shown after the report title in the second header row, HTML-encoded; for a non-zero cost
    ''' center RunReport overwrites it with the looked-up name.
    ''' </summary>
    Private mCostCenterName As String
    ''' <summary>
    ''' After a successful RunReport it holds exactly two tables, the merged summary at index 0 and
    ''' "DataDetail" at index 1; the definition-driven branch of RunHTMLReport adds an "Adj" column
    ''' to the first.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Nothing selects the fixed layout in RunHTMLReport; otherwise the definition supplies title,
    ''' visible columns, sort order and styles.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Builds a report with the fixed layout and a fixed title; pass Nothing for arTAcctIDs to
    ''' report on all of the client's transaction accounts, and an empty sCostCenterName to have a
    ''' non-zero cost center's name looked up.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientID As String, _
                    ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal arTAcctIDs As ArrayList, _
                    ByVal iCostCenterID As Integer, ByVal sCostCenterName As String)
        ' The report type passed here identifies this report to ReportBase.
        MyBase.New(_cp, Enums.ReportTypes.rptHomeownerActivityReportDetailCC)
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        mTAcctIDS = arTAcctIDs
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        ' Must follow the assignments of mCostCenterID and mCostCenterName, which it reads to
        ' decide whether a lookup is needed.
        CheckCostCenterName()
        ' The string parameter, not the numeric ID, becomes the client name printed in the first
        ' header row.
        ClientName = sClientID
        ' Fixed title; the constructor that takes a definition uses urd.ReportName instead.
        ReportTitle = "Homeowner Activity Report CC"
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but the title comes from the definition and the definition is
    ''' kept for RunHTMLReport; urd must not be Nothing because its ReportName is read before it is
    ''' stored.
    ''' </summary>
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientID As String, _
                   ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal arTAcctIDs As ArrayList, _
                   ByVal iCostCenterID As Integer, ByVal sCostCenterName As String, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.rptHomeownerActivityReportDetailCC)
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        mTAcctIDS = arTAcctIDs
        mCostCenterID = iCostCenterID
        mCostCenterName = sCostCenterName
        CheckCostCenterName()
        ClientName = sClientID
        ' This title becomes the second header row's text, followed by a colon and the cost center
        ' name.
        ReportTitle = urd.ReportName
        mURD = urd
    End Sub

    ''' <summary>
    ''' Fixed identifier for this report; it is separate from ReportTitle, which is what the page
    ''' heading shows.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "HomeownerActivityReportCC"
        End Get
    End Property


    ''' <summary>
    ''' Settles mCostCenterName at construction time: ID 0 gives "NONE"; a non-zero ID with an empty
    ''' name (VB's = also treats Nothing as empty) triggers a lookup; a non-zero ID with a supplied
    ''' name keeps that name.
    ''' </summary>
    Public Sub CheckCostCenterName()
        If mCostCenterID = 0 Then
            mCostCenterName = "NONE"
            Exit Sub
        Else
            If mCostCenterName = "" Then
                Dim arParams As New ArrayList
                ' The lookup takes the cost center ID as its only parameter.
                arParams.Add(BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID"))
                ' ToArray with a type argument yields an array typed as OleDbParameter, which is
                ' what the call expects.
                Dim objParamArray As System.Data.OleDb.OleDbParameter() = arParams.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                Dim sErMsg As String = ""
                ' mCostCenterName is handed to the call along with the parameters; on a False
                ' result the method simply ends and the message stays in the local sErMsg, so
                ' construction never fails over the name.
                If Not DT.ExecuteSPScalarObject("[GetCostCenterName]", objParamArray, mCostCenterName, sErMsg) Then
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills mDS and then renders it; returns False with erMsg set when a fetch fails or an
    ''' exception is thrown, otherwise returns whatever RunHTMLReport returns.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The Using block disposes the timer on every exit, including the early Return False
        ' paths.
        Using mos As New MethodTimeLogger(MethodInfo.GetCurrentMethod(), "Shared.Report Execution")
            Try
                Dim objParamArray As System.Data.OleDb.OleDbParameter()
                ' A new DataSet per run keeps tables from an earlier run out of the merge below,
                ' which walks every table in mDS.
                mDS = New DataSet
                Dim arParams As New ArrayList
                Dim sSQL As String = ""
                Dim drAcct As DataRow
                ' No account list from the caller, so the client's accounts are collected first;
                ' the list is stored back in mTAcctIDS, so a later run on the same instance reuses
                ' it without fetching again.
                If mTAcctIDS Is Nothing Then
                    mTAcctIDS = New ArrayList

                    ' ClientID passes through iNull with a second argument of 1 and is
                    ' concatenated into the EXEC text; the rows are then read from the table named
                    ' "TempTA" in mDS.
                    sSQL = "EXEC LoadClientTransactionAccounts " & iNull(ClientID, 1)
                    If Not DT.SelectFill(sSQL, "TempTA", mDS, erMsg) Then Return False
                    For Each drAcct In mDS.Tables("TempTA").Rows
                        ' Contains keeps the list distinct: rows with SystemTAcctID 7, 7 and 9
                        ' give [7, 9], so no account is queried twice.
                        If Not mTAcctIDS.Contains(iNull(drAcct!SystemTAcctID)) Then mTAcctIDS.Add(iNull(drAcct!SystemTAcctID))
                    Next
                    ' TempTA must go before the loop, because the merge step treats every table
                    ' left in mDS, and Tables(0) in particular, as a summary table.
                    mDS.Tables.Remove("TempTA")
                    ' With no accounts, a single 0 keeps the loop running once, so Tables(0) and
                    ' "DataDetail" still exist for the merge and for RunHTMLReport.
                    If mTAcctIDS.Count = 0 Then mTAcctIDS.Add(0)

                End If
                Dim iTAcctID As Integer
                ' Each account gets two fetches, a summary and a detail, with the same five
                ' parameters; across iterations only @TAcctID changes.
                For Each iTAcctID In mTAcctIDS
                    arParams = New ArrayList
                    arParams.Add(BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Integer, iTAcctID, "@TAcctID"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID"))

                    objParamArray = arParams.ToArray(GetType(System.Data.OleDb.OleDbParameter))

                    Dim dsData As DataSet = New DataSet
                    ' The table name passed is "Data" plus the account ID, for example "Data12",
                    ' so each account's summary has its own name in mDS; a copy is added because a
                    ' DataTable can belong to only one DataSet at a time.
                    If Not DT.ExecuteSPFill("[RPT_GetHomeownerActivityReportDataDetailSummCC]", objParamArray, "Data" & iTAcctID, dsData, erMsg) Then
                        Return False
                    Else
                        mDS.Tables.Add(dsData.Tables(0).Copy)
                    End If


                    ' A fresh parameter list and array are built for the detail call rather than
                    ' reusing those of the summary call.
                    arParams = New ArrayList
                    arParams.Add(BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Integer, iTAcctID, "@TAcctID"))
                    arParams.Add(BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID"))

                    objParamArray = arParams.ToArray(GetType(System.Data.OleDb.OleDbParameter))

                    Dim dsDataDetail As DataSet = New DataSet
                    ' All accounts' detail rows end up in one table: the first account's table is
                    ' copied in as "DataDetail" and later ones are merged into it.
                    If Not DT.ExecuteSPFill("[RPT_GetHomeownerActivityReportDataDetailCC]", objParamArray, "DataDetail", dsDataDetail, erMsg) Then
                        Return False
                    Else
                        If mDS.Tables.Contains("DataDetail") Then
                            ' DataTable.Merge appends the incoming rows; if the table had a
                            ' primary key, rows with matching keys would be updated instead of
                            ' added.
                            mDS.Tables("DataDetail").Merge(dsDataDetail.Tables(0))
                        Else
                            mDS.Tables.Add(dsDataDetail.Tables(0).Copy)
                        End If
                    End If
                Next

                ' Clone copies the schema and table name of the first summary table but no rows,
                ' so the final table is named like "Data12", not "Data"; RunHTMLReport finds it by
                ' index 0, not by name.
                Dim dtData As New DataTable("Data")
                dtData = mDS.Tables(0).Clone()
                ' DataDetail is taken out so the loop below sees only summary tables; the
                ' reference is kept and the table is added back afterwards.
                Dim dtDataDetail As DataTable = mDS.Tables("DataDetail")
                mDS.Tables.Remove(dtDataDetail)

                ' Folds every per-account summary into one row per UnitAccountID; duplicates
                ' within a single table are folded the same way. Example: unit 5 with Charges 100
                ' under account 12 and 40 under account 14 ends as one row with Charges 140.
                For Each dtTable As DataTable In mDS.Tables
                    For Each dr As DataRow In dtTable.Rows
                        If dtData.Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1)).Length = 0 Then
                            ' The first row for a unit is copied whole by ItemArray, which is
                            ' positional, so every summary table must have the same columns in the
                            ' same order as the clone of Tables(0).
                            dtData.Rows.Add(dr.ItemArray)
                        Else
                            'Merge into one row.
                            Dim drUpdates() As DataRow = dtData.Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1))
                            ' Rows are only added when no match exists, so normally exactly one
                            ' row matches here.
                            For i As Integer = 0 To drUpdates.Length - 1
                                Dim drUpdate As DataRow = drUpdates(i)
                                ' Only these six amounts are summed; text fields such as
                                ' AccountNumber, DisplayName and IsCurrent keep the values from
                                ' the unit's first row.
                                drUpdate("PriorBalance") += decNull(dr("PriorBalance"))
                                drUpdate("Charges") += decNull(dr("Charges"))
                                drUpdate("Payments") += decNull(dr("Payments"))
                                drUpdate("Balance") += decNull(dr("Balance"))
                                drUpdate("ChargeAdjustments") += decNull(dr("ChargeAdjustments"))
                                drUpdate("PaymentAdjustments") += decNull(dr("PaymentAdjustments"))
                            Next
                        End If
                    Next
                Next

                ' mDS now holds the merged summary at index 0 and DataDetail at index 1, the order
                ' RunHTMLReport relies on.
                mDS.Tables.Clear()
                mDS.Tables.Add(dtData)
                mDS.Tables.Add(dtDataDetail)

                ' Marks the summed values as unchanged.
                mDS.AcceptChanges()
                ' Resolves the name again, overwriting any name passed to the constructor for a
                ' non-zero ID; unlike CheckCostCenterName, a failed lookup here ends the run with
                ' False and the message in erMsg.
                If mCostCenterID = 0 Then
                    mCostCenterName = "NONE"
                Else
                    Dim arParamsCC As New ArrayList
                    arParamsCC.Add(BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID"))
                    Dim objParamArrayCC As System.Data.OleDb.OleDbParameter() = arParamsCC.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                    If Not DT.ExecuteSPScalarObject("[GetCostCenterName]", objParamArrayCC, mCostCenterName, erMsg) Then
                        Return False
                    End If
                End If
            Catch ex As Exception
                ' Any exception during fetching or merging becomes a False result carrying only
                ' the exception message.
                erMsg = ex.Message
                Return False
            End Try
            ' Reached only after a successful fetch; this call sits outside the Try, so exceptions
            ' thrown while rendering propagate to the caller.
            Return RunHTMLReport(erMsg)
        End Using
    End Function

    ''' <summary>
    ''' Renders mDS into mHTML and needs the merged summary at index 0 plus a "DataDetail" table, as
    ''' RunReport leaves them; it returns True whenever it finishes and does not set erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Timed the same way as RunReport; the logger is disposed when the method returns.
        Using mos As New MethodTimeLogger(MethodInfo.GetCurrentMethod(), "Shared.Report Execution")
            If mURD Is Nothing Then
                '******************************************************************
                ' If we don't have a URD then load up the standard version
                '******************************************************************
                Dim sbHTML As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbHTML.Append("<head><title>")
                sbHTML.Append("Homeowner Activity Report")
                sbHTML.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window and
                ' shows them again, so those controls stay off the printed page.
                sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sbHTML.Append("function fPrint()")
                sbHTML.Append("{")
                sbHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sbHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sbHTML.Append(" window.print();")
                sbHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sbHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sbHTML.Append("}")
                ' The body is opened here, and the style element that follows sits inside it.
                sbHTML.Append("</script> </head><body>")

                ' Classes defined here are used below: bodyStyle for the data tables, th.amount
                ' for right-aligned amount headings, td.header for centered title rows and
                ' td.total for the overlined totals.
                sbHTML.Append("<style type=""text/css"">")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.headerStyle {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("background-color: white;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("}")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.headerStyle th {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sbHTML.Append("}")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.headerStyle td {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                sbHTML.Append("}")

                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("background-color: white;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("}")

                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle th {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-bottom-width:2px;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-top-width:0px;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-left-width:0px;}")

                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle th.amount {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-bottom-width:2px;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-top-width:0px;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("border-left-width:0px;}")


                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle td {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family: Arial;font-size:8pt;")
                sbHTML.Append("cellpadding:0;cellspacing:0;")
                ' mso-number-format with \@ asks spreadsheet programs that open this HTML to keep
                ' the cell contents as text rather than converting them.
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("}")

                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle td.total {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family: Arial;font-size:8pt;font-weight:bold;text-align:right;text-decoration:overline;")
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("}")


                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle td.header {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sbHTML.Append("}")

                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("table.bodyStyle tf {")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("font-family: Arial;font-size:8pt; font-color:red;")
                sbHTML.Append("} ")

                sbHTML.Append(Chr(13) & Chr(10))
                ' When printed, the thead rows, holding titles and column headings, repeat at the
                ' top of each page.
                sbHTML.Append("@media print {")
                sbHTML.Append("thead {display: table-header-group;}")
                sbHTML.Append("}")

                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                sbHTML.Append("</style>")

                sbHTML.Append(Chr(13) & Chr(10))

                ' Outer one-column table: its thead row holds a nested table with the title rows
                ' and headings, and its body row holds a second nested table with the data.
                sbHTML.Append("<table width = ""100%"" border = ""0"">")
                sbHTML.Append(Chr(13) & Chr(10))

                sbHTML.Append("<thead>")

                sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                ' Eight columns: a blank lead column, Account Number, Owner and five amounts; the
                ' title rows span all of them.
                Dim iNonCostColumns As Integer = 8
                Dim iColumns As Integer = iNonCostColumns

                sbHTML.Append("<tr><td colspan=""")
                sbHTML.Append(iColumns.ToString)
                sbHTML.Append(""" class=""header"">")
                ' Client name, title and cost center name are HTML-encoded before being placed in
                ' the header.
                sbHTML.Append(WebUtility.HtmlEncode(ClientName))
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr><td colspan=""")
                sbHTML.Append(iColumns.ToString)
                sbHTML.Append(""" class=""header"">")
                sbHTML.Append(WebUtility.HtmlEncode(ReportTitle))
                sbHTML.Append(": ")
                sbHTML.Append(WebUtility.HtmlEncode(mCostCenterName))
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr><td colspan=""")
                sbHTML.Append(iColumns.ToString)
                sbHTML.Append(""" class=""header"">")
                ' Dates are printed in the current culture's short date format.
                sbHTML.Append(mStartDate.ToShortDateString)
                sbHTML.Append(" - ")
                sbHTML.Append(mEndDate.ToShortDateString)
                sbHTML.Append("</td></tr>")


                ' Headings in the same order as the data cells below: blank, account, owner, Prior
                ' Balance, Charges, Payments, Adj, Balance.
                sbHTML.Append("<tr>")
                sbHTML.Append("<th>&nbsp;</th>")
                sbHTML.Append("<th width=""18%"">Account Number</th>")
                sbHTML.Append("<th width=""29%"">Owner</th>")
                sbHTML.Append("<th class=""amount"" width=""11%"">Prior Balance</th>")
                sbHTML.Append("<th class=""amount"" width=""11%"">Charges</th>")
                sbHTML.Append("<th class=""amount"" width=""11%"">Payments</th>")
                sbHTML.Append("<th class=""amount"" width=""11%"">Adj</th>")
                sbHTML.Append("<th class=""amount"" width=""11%"">Balance</th>")
                sbHTML.Append("</tr>")
                sbHTML.Append("</table></td></tr>")
                sbHTML.Append("</thead>")

                ' Grand totals, summed only over rows that pass the inclusion check below.
                Dim decPriorBalanceTotal As Decimal = 0
                Dim decChargesTotal As Decimal = 0
                Dim decPaymentsTotal As Decimal = 0
                Dim decAdjustmentsTotal As Decimal = 0
                Dim decBalanceTotal As Decimal = 0
                sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
                ' Select with an empty filter returns every summary row, here sorted by
                ' AccountNumber ascending.
                For Each dr As DataRow In mDS.Tables(0).Select("", "AccountNumber")
                    Dim bInclude As Boolean = False
                    Dim sAcctNum As String = sNull(dr!AccountNumber)
                    ' A row whose IsCurrent is false gets a "*" before its account number and
                    ' shows only when Charges, Payments or PriorBalance is non-zero; Balance and
                    ' adjustments are not checked. Example: non-current with PriorBalance 0,
                    ' Charges 0, Payments 25 shows as "*1001"; those three at 0 with Balance 50 is
                    ' left out. Current rows always show.
                    If Not bNull(dr!IsCurrent) Then
                        If decNull(dr!Charges) <> 0 Or decNull(dr!Payments) <> 0 Or decNull(dr!PriorBalance) <> 0 Then
                            bInclude = True
                        End If
                        sAcctNum = "*" & sAcctNum
                    Else
                        bInclude = True
                    End If
                    If bInclude Then
                        sbHTML.Append("<tr>")
                        sbHTML.Append("<td></td>")
                        sbHTML.Append("<td width=""18%"" align=""left"">")
                        sbHTML.Append(WebUtility.HtmlEncode(sAcctNum))
                        sbHTML.Append("</td>")
                        sbHTML.Append("<td width=""29%"" align=""left"">")
                        sbHTML.Append(WebUtility.HtmlEncode(sNull(dr!DisplayName)))
                        sbHTML.Append("</td>")
                        sbHTML.Append("<td width=""11%"" align=""right"">")
                        sbHTML.Append(FormatCurrency(decNull(dr!PriorBalance), 2))
                        sbHTML.Append("</td>")
                        sbHTML.Append("<td width=""11%"" align=""right"">")
                        sbHTML.Append(FormatCurrency(decNull(dr!Charges), 2))
                        sbHTML.Append("</td>")
                        sbHTML.Append("<td width=""11%"" align=""right"">")
                        sbHTML.Append(FormatCurrency(decNull(dr!Payments), 2))
                        sbHTML.Append("</td>")
                        Dim decAdj As Decimal = 0
                        ' Adj column is payment adjustments minus charge adjustments, e.g. 30 - 10
                        ' = 20.
                        decAdj = decNull(dr!PaymentAdjustments) - decNull(dr!ChargeAdjustments)
                        sbHTML.Append("<td width=""11%"" align=""right"">")
                        sbHTML.Append(FormatCurrency(decAdj, 2))
                        sbHTML.Append("</td>")
                        sbHTML.Append("<td width=""11%"" align=""right"">")
                        sbHTML.Append(FormatCurrency(decNull(dr!Balance), 2))
                        sbHTML.Append("</td>")
                        sbHTML.Append("</tr>")
                        ' Totals use the same values printed in the row, so the totals row matches
                        ' the visible rows.
                        decPriorBalanceTotal += decNull(dr!PriorBalance)
                        decChargesTotal += decNull(dr!Charges)
                        decPaymentsTotal += decNull(dr!Payments)
                        decBalanceTotal += decNull(dr!Balance)
                        decAdjustmentsTotal += decAdj

                        ' Under each shown summary row come its detail lines for the same
                        ' UnitAccountID, oldest PostingDate first.
                        For Each drDetail As DataRow In mDS.Tables("DataDetail").Select("UnitAccountID = " & iNull(dr!UnitAccountID), "PostingDate ASC")
                            ' Negative Type values produce no line. Types 0 to 3 place the raw
                            ' Amount under Charges, Payments or Adj, with charge and payment
                            ' adjustments both in Adj as given, not as a difference; any other
                            ' non-negative type gets only the date, description and one trailing
                            ' blank cell.
                            If iNull(drDetail!Type) >= 0 Then
                                sbHTML.Append("<tr>")
                                sbHTML.Append("<td></td>")
                                sbHTML.Append("<td width=""18%"" align=""left"">&nbsp;</td>")
                                sbHTML.Append("<td width=""29%"" align=""left"">")
                                ' The date is converted through dNull and CDate and printed in
                                ' short format; only the description is HTML-encoded.
                                sbHTML.Append(CDate(dNull(drDetail!PostingDate)).ToShortDateString)
                                sbHTML.Append("-")
                                sbHTML.Append(WebUtility.HtmlEncode(sNull(drDetail!Description)))
                                sbHTML.Append("</td>")
                                ' Cell order after the description is Prior Balance, Charges,
                                ' Payments, Adj; each case fills the one slot for its type and
                                ' blanks the others.
                                Select Case iNull(drDetail!Type)
                                    Case 0
                                        'charge
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td width=""11%"" align=""right"">")
                                        sbHTML.Append(FormatCurrency(decNull(drDetail!Amount), 2))
                                        sbHTML.Append("</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                    Case 1
                                        'Payment
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td width=""11%"" align=""right"">")
                                        sbHTML.Append(FormatCurrency(decNull(drDetail!Amount), 2))
                                        sbHTML.Append("</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                    Case 2
                                        'Charge Adj
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td width=""11%"" align=""right"">")
                                        sbHTML.Append(FormatCurrency(decNull(drDetail!Amount), 2))
                                        sbHTML.Append("</td>")
                                    Case 3
                                        'Payment Adj
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td>&nbsp;</td>")
                                        sbHTML.Append("<td width=""11%"" align=""right"">")
                                        sbHTML.Append(FormatCurrency(decNull(drDetail!Amount), 2))
                                        sbHTML.Append("</td>")
                                    Case Else
                                End Select
                                ' Blank cell under Balance, completing eight cells for types 0 to
                                ' 3.
                                sbHTML.Append("<td>&nbsp;</td>")
                                sbHTML.Append("</tr>")
                            End If
                        Next

                    End If
                Next
                ' Totals row under the amount columns, styled with td.total.
                sbHTML.Append("<tr>")
                sbHTML.Append("<td></td>")
                sbHTML.Append("<td width=""18%"">&nbsp;</td>")
                sbHTML.Append("<td width=""29%"">&nbsp;</td>")
                sbHTML.Append("<td width=""11%"" class=""total"">")
                sbHTML.Append(FormatCurrency(decPriorBalanceTotal, 2))
                sbHTML.Append("</td>")
                sbHTML.Append("<td width=""11%"" class=""total"">")
                sbHTML.Append(FormatCurrency(decChargesTotal, 2))
                sbHTML.Append("</td>")
                sbHTML.Append("<td width=""11%"" class=""total"">")
                sbHTML.Append(FormatCurrency(decPaymentsTotal, 2))
                sbHTML.Append("</td>")
                sbHTML.Append("<td width=""11%"" class=""total"">")
                sbHTML.Append(FormatCurrency(decAdjustmentsTotal, 2))
                sbHTML.Append("</td>")
                sbHTML.Append("<td width=""11%"" class=""total"">")
                sbHTML.Append(FormatCurrency(decBalanceTotal, 2))
                sbHTML.Append("</td>")

                sbHTML.Append("</tr>")

                sbHTML.Append("</table></td></tr>")
                ' The fixed layout's page is stored here.
                mHTML = sbHTML.ToString
            Else
                '******************************************************************
                ' Use the URD to create the html
                '******************************************************************
                Dim sbHTML As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbHTML.Append("<head><title>")
                sbHTML.Append("Homeowner Activity Report")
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
                sbHTML.Append("</script> </head><body>")

                ' Styles come from Functions.BuildStyleSection for this definition; cells below
                ' are classed by ColumnTypes member names, such as "HomeownerActivityCharges".
                sbHTML.Append(Functions.BuildStyleSection(mURD, True))
                sbHTML.Append("<table width = ""100%"" border = ""0"">")
                sbHTML.Append(Chr(13) & Chr(10))

                sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                sbHTML.Append(Chr(13) & Chr(10))

                ' Title rows span as many columns as the definition marks visible.
                Dim iNonCostColumns As Integer = mURD.VisibleColumnCount
                Dim iColumns As Integer = iNonCostColumns

                sbHTML.Append("<tr><td colspan=""")
                sbHTML.Append(iColumns.ToString)
                sbHTML.Append(""" class=""header"">")
                sbHTML.Append(WebUtility.HtmlEncode(ClientName))
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr><td colspan=""")
                sbHTML.Append(iColumns.ToString)
                sbHTML.Append(""" class=""header"">")
                sbHTML.Append(WebUtility.HtmlEncode(ReportTitle))
                sbHTML.Append(": ")
                sbHTML.Append(WebUtility.HtmlEncode(mCostCenterName))
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr><td colspan=""")
                sbHTML.Append(iColumns.ToString)
                sbHTML.Append(""" class=""header"">")
                sbHTML.Append(mStartDate.ToShortDateString)
                sbHTML.Append(" - ")
                sbHTML.Append(mEndDate.ToShortDateString)
                sbHTML.Append("</td></tr>")
                ' In this layout the title table closes before the data table, so only the column
                ' headings sit in thead.
                sbHTML.Append("</table></td></tr>")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("<thead>")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("<tr>")
                sbHTML.Append(Chr(13) & Chr(10))

                'Column headers.
                Dim eCurrentColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                ' One heading per included column; a Blank column takes the CSS class of the
                ' nearest non-blank column before it and gets "&nbsp;" as its heading, while a
                ' leading Blank keeps class "Blank". Example: Charges then Blank gives two
                ' headings, both classed HomeownerActivityCharges.
                For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                    If ur.Include Then
                        If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            eCurrentColumnType = ur.ColumnType
                        Else
                            ' This writes into the definition's own column object, so the change
                            ' persists in mURD after the report.
                            ur.DisplayName = "&nbsp;"
                        End If
                        ' DisplayName is written without HTML encoding, which is why "&nbsp;"
                        ' renders as a space.
                        sbHTML.Append("<th class=""" & eCurrentColumnType.ToString & """>" & ur.DisplayName)
                        sbHTML.Append("</th>")
                        sbHTML.Append(Chr(13) & Chr(10))
                    End If
                Next
                sbHTML.Append("</tr>")
                sbHTML.Append(Chr(13) & Chr(10))
                sbHTML.Append("</thead>")
                sbHTML.Append(Chr(13) & Chr(10))

                ' Adj is added as a real column so it can be sorted on and read by GetColumnValue;
                ' the table must not already have it, which holds when RunReport has rebuilt mDS
                ' just before.
                mDS.Tables(0).Columns.Add("Adj", GetType(Decimal))
                For Each dr As DataRow In mDS.Tables(0).Rows
                    dr("Adj") = decNull(dr!PaymentAdjustments) - decNull(dr!ChargeAdjustments)
                Next
                mDS.AcceptChanges()
                Dim sSort As String = ""
                ' Maps the definition's sort column to a DataTable column name; UnitNumber and any
                ' unlisted type leave sSort empty, which keeps the table's existing row order.
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityAccountNumber
                        sSort = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                        sSort = "Adj"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                        sSort = "Balance"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
                        sSort = "Charges"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityLotNumber
                        sSort = "LotNumber"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingAddress
                        sSort = "MailingAddress"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityMailingUnitNumber
                        sSort = "MailingUnitNumber"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityOwner
                        sSort = "DisplayName"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
                        sSort = "Payments"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
                        sSort = "PriorBalance"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitAddress
                        sSort = "UnitAddress"
                    Case UserReportDefinition.ColumnTypes.HomeownerActivityUnitNumber
                        sSort = ""
                End Select
                ' A direction other than ASC or DESC leaves only the column name, which
                ' DataTable.Select sorts ascending.
                If sSort <> "" Then
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sSort &= " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sSort &= " DESC"
                    End If
                End If

                Dim decPriorBalanceTotal As Decimal = 0
                Dim decChargesTotal As Decimal = 0
                Dim decPaymentsTotal As Decimal = 0
                Dim decBalanceTotal As Decimal = 0
                Dim decAdjTotal As Decimal = 0
                ' Picks the column that shows each detail line's date and description: among
                ' included columns outside the five amount types, the first two are recorded in
                ' turn, so the second wins when there are two or more. Example: visible
                ' AccountNumber, Owner, LotNumber, Charges gives Owner; only AccountNumber gives
                ' AccountNumber; none leaves Owner. An included Blank column counts too.
                Dim eDetailLineType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.HomeownerActivityOwner
                Dim iCount As Integer = 0
                For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                    Select Case ur.ColumnType
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance, UserReportDefinition.ColumnTypes.HomeownerActivityCharges, _
                             UserReportDefinition.ColumnTypes.HomeownerActivityPayments, UserReportDefinition.ColumnTypes.HomeownerActivityAdj, _
                             UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                            'skip, find the first visible column that isn't one of these
                        Case Else
                            If ur.Include Then
                                If iCount < 2 Then
                                    eDetailLineType = ur.ColumnType
                                End If
                                iCount += 1
                            End If
                    End Select
                Next
                ' Same inclusion rule as the fixed layout: non-current rows need a non-zero
                ' Charges, Payments or PriorBalance to appear.
                For Each dr As DataRow In mDS.Tables(0).Select("", sSort)
                    Dim bInclude As Boolean = False
                    Dim sAcctNum As String = sNull(dr!AccountNumber)
                    If Not bNull(dr!IsCurrent) Then
                        If decNull(dr!Charges) <> 0 Or decNull(dr!Payments) <> 0 Or decNull(dr!PriorBalance) <> 0 Then
                            bInclude = True
                        End If
                        sAcctNum = "*" & sAcctNum
                    Else
                        bInclude = True
                    End If


                    If bInclude Then
                        sbHTML.Append("<tr>")
                        ' Reset for each row so a leading Blank column is classed "Blank".
                        eCurrentColumnType = UserReportDefinition.ColumnTypes.Blank
                        For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                            If ur.Include Then
                                If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    eCurrentColumnType = ur.ColumnType
                                End If
                                ' The cell text comes from the definition column itself; Nothing
                                ' or an empty string becomes "&nbsp;", and values are placed into
                                ' the HTML without encoding.
                                Dim sValue As String = ur.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)
                                If sValue Is Nothing Then sValue = "&nbsp;"
                                If sValue = "" Then
                                    sValue = "&nbsp;"
                                Else
                                    Select Case ur.ColumnType
                                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance, UserReportDefinition.ColumnTypes.HomeownerActivityCharges, _
                                                UserReportDefinition.ColumnTypes.HomeownerActivityPayments, UserReportDefinition.ColumnTypes.HomeownerActivityAdj, _
                                                UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                                            ' Amount text is converted by FormatCurrency, so it
                                            ' must parse as a number; "1234.5" becomes a currency
                                            ' string with two decimals.
                                            sValue = FormatCurrency(sValue, 2)
                                    End Select
                                End If
                                ' The class follows the effective column type, so Blank columns
                                ' share their neighbour's styling.
                                sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>" & sValue)
                                sbHTML.Append("</td>")
                                sbHTML.Append(Chr(13) & Chr(10))
                            End If
                        Next
                        sbHTML.Append("</tr>")

                        ' Totals come from the row fields regardless of which columns are visible;
                        ' decAdjTotal reads the Adj column added above.
                        decPriorBalanceTotal += decNull(dr!PriorBalance)
                        decChargesTotal += decNull(dr!Charges)
                        decPaymentsTotal += decNull(dr!Payments)
                        decBalanceTotal += decNull(dr!Balance)
                        decAdjTotal += decNull(dr!Adj)

                        ' Detail lines follow their summary row in PostingDate order; each type
                        ' walks the visible columns, filling one amount cell, the
                        ' date-and-description cell and blanks elsewhere.
                        For Each drDetail As DataRow In mDS.Tables("DataDetail").Select("UnitAccountID = " & iNull(dr!UnitAccountID), "PostingDate ASC")
                            If iNull(drDetail!Type) >= 0 Then
                                sbHTML.Append("<tr>")

                                ' The amount goes under Charges for 0, Payments for 1 and Adj for
                                ' both 2 and 3, matched on the effective column type.
                                Select Case iNull(drDetail!Type)
                                    Case 0
                                        'charge
                                        For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If Not ur.Include Then Continue For
                                            If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                eCurrentColumnType = ur.ColumnType
                                            End If
                                            Select Case eCurrentColumnType
                                                Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>" & FormatCurrency(decNull(drDetail!Amount), 2))
                                                    sbHTML.Append("</td>")
                                                ' Select Case accepts a variable here, so the detail
                                                ' text goes into whichever column type was chosen as
                                                ' eDetailLineType.
                                                Case eDetailLineType
                                                    sbHTML.Append("<td align=""left"">")
                                                    sbHTML.Append(CDate(dNull(drDetail!PostingDate)).ToShortDateString)
                                                    sbHTML.Append("-")
                                                    sbHTML.Append(WebUtility.HtmlEncode(sNull(drDetail!Description)))
                                                    sbHTML.Append("</td>")
                                                Case Else
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>&nbsp;</td>")
                                                    sbHTML.Append(Chr(13) & Chr(10))
                                            End Select
                                        Next
                                    Case 1
                                        'Payment
                                        For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If Not ur.Include Then Continue For
                                            If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                eCurrentColumnType = ur.ColumnType
                                            End If
                                            Select Case eCurrentColumnType
                                                Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>" & FormatCurrency(decNull(drDetail!Amount), 2))
                                                    sbHTML.Append("</td>")
                                                Case eDetailLineType
                                                    sbHTML.Append("<td align=""left"">")
                                                    sbHTML.Append(CDate(dNull(drDetail!PostingDate)).ToShortDateString)
                                                    sbHTML.Append("-")
                                                    sbHTML.Append(WebUtility.HtmlEncode(sNull(drDetail!Description)))
                                                    sbHTML.Append("</td>")
                                                Case Else
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>&nbsp;</td>")
                                                    sbHTML.Append(Chr(13) & Chr(10))
                                            End Select
                                        Next
                                    Case 2
                                        'Charge Adj
                                        For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If Not ur.Include Then Continue For
                                            If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                eCurrentColumnType = ur.ColumnType
                                            End If
                                            Select Case eCurrentColumnType
                                                Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>" & FormatCurrency(decNull(drDetail!Amount), 2))
                                                    sbHTML.Append("</td>")
                                                Case eDetailLineType
                                                    sbHTML.Append("<td align=""left"">")
                                                    sbHTML.Append(CDate(dNull(drDetail!PostingDate)).ToShortDateString)
                                                    sbHTML.Append("-")
                                                    sbHTML.Append(WebUtility.HtmlEncode(sNull(drDetail!Description)))
                                                    sbHTML.Append("</td>")
                                                Case Else
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>&nbsp;</td>")
                                                    sbHTML.Append(Chr(13) & Chr(10))
                                            End Select
                                        Next
                                    Case 3
                                        'Payment Adj
                                        For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If Not ur.Include Then Continue For
                                            If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                eCurrentColumnType = ur.ColumnType
                                            End If
                                            Select Case eCurrentColumnType
                                                Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>" & FormatCurrency(decNull(drDetail!Amount), 2))
                                                    sbHTML.Append("</td>")
                                                Case eDetailLineType
                                                    sbHTML.Append("<td align=""left"">")
                                                    sbHTML.Append(CDate(dNull(drDetail!PostingDate)).ToShortDateString)
                                                    sbHTML.Append("-")
                                                    sbHTML.Append(WebUtility.HtmlEncode(sNull(drDetail!Description)))
                                                    sbHTML.Append("</td>")
                                                Case Else
                                                    sbHTML.Append("<td class=""" & eCurrentColumnType.ToString & """>&nbsp;</td>")
                                                    sbHTML.Append(Chr(13) & Chr(10))
                                            End Select
                                        Next
                                    ' Other non-negative types produce an empty table row.
                                    Case Else
                                End Select
                                sbHTML.Append("</tr>")
                            End If
                        Next

                    End If
                Next
                ' Totals row: each amount column gets its total, and every other included column
                ' gets a blank cell.
                eCurrentColumnType = UserReportDefinition.ColumnTypes.Blank
                sbHTML.Append("<tr>")
                For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                    If Not ur.Include Then Continue For
                    If ur.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        eCurrentColumnType = ur.ColumnType
                    End If
                    Select Case ur.ColumnType
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPriorBalance
                            ' "total" and the type name are joined without a space, giving a
                            ' single class such as "totalHomeownerActivityPriorBalance".
                            sbHTML.Append("<td class=""total" & ur.ColumnType.ToString & """>")
                            sbHTML.Append(FormatCurrency(decPriorBalanceTotal, 2))
                            sbHTML.Append("</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityCharges
                            sbHTML.Append("<td class=""total" & ur.ColumnType.ToString & """>")
                            sbHTML.Append(FormatCurrency(decChargesTotal, 2))
                            sbHTML.Append("</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityPayments
                            sbHTML.Append("<td class=""total" & ur.ColumnType.ToString & """>")
                            sbHTML.Append(FormatCurrency(decPaymentsTotal, 2))
                            sbHTML.Append("</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityAdj
                            sbHTML.Append("<td class=""total" & ur.ColumnType.ToString & """>")
                            sbHTML.Append(FormatCurrency(decAdjTotal, 2))
                            sbHTML.Append("</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                        Case UserReportDefinition.ColumnTypes.HomeownerActivityBalance
                            sbHTML.Append("<td class=""total" & ur.ColumnType.ToString & """>")
                            sbHTML.Append(FormatCurrency(decBalanceTotal, 2))
                            sbHTML.Append("</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                        Case UserReportDefinition.ColumnTypes.Blank
                            ' Blank columns take the class from the last non-blank type seen,
                            ' matching their neighbour's total cell.
                            sbHTML.Append("<td class=""total" & eCurrentColumnType.ToString & """>&nbsp;</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                        Case Else
                            sbHTML.Append("<td class=""total" & eCurrentColumnType.ToString & """>&nbsp;</td>")
                            sbHTML.Append(Chr(13) & Chr(10))
                    End Select
                Next

                sbHTML.Append("</tr>")


                sbHTML.Append("</table></td></tr>")
                ' Closes the body and html elements before the page is stored.
                sbHTML.Append("</body></html>")
                mHTML = sbHTML.ToString
            End If
            ' No path here returns False; failures surface only as exceptions to RunReport's
            ' caller.
            Return True
        End Using
    End Function
End Class
