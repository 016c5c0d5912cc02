' Builds a cash flow statement as an HTML page for one client and date range. RunReport loads the
' client's GL accounts and calls the GetCashFlowAccountBalances stored procedure once per
' requested account ID. It merges each result into a single Balances table in mDS and then calls
' RunHTMLReport. RunHTMLReport reads that shared table, totals beginning and ending cash, writes
' one row per account with its net change, and stores the page in mHTML. RunHTMLReport therefore
' needs RunReport to have filled mDS first, and both report failure by returning False with erMsg
' set.
Imports System.Text
Imports System.Reflection
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses
Imports AlmeVo.StringFormatting


Public Class CashFlowStatement
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Accounts filled by RptUtil.LoadGLAccounts in RunReport. RunHTMLReport searches them by
    ''' AccountID only to decide whether an account row is struck through as inactive.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    ''' <summary>
    ''' Account IDs from the caller, held by reference, so adding the 0 placeholder in RunReport
    ''' also changes the caller's list. Each entry produces one stored procedure call and one set of
    ''' merged rows.
    ''' </summary>
    Private mArAccountIDs As ArrayList

    ''' <summary>
    ''' Period bounds, widened by the constructors to whole days: the start at 00:00:00 and the end
    ''' at 23:59:59.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date

    ''' <summary>
    ''' Holds the merged Balances table that RunReport builds and RunHTMLReport reads.
    ''' </summary>
    Private mDS As DataSet

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "CashFlowStatement"
        End Get
    End Property
    ''' <summary>
    ''' Stores the report inputs and widens the dates to whole days. ReportTitle is first set from
    ''' sReportName and then replaced, so the title always ends up as "Cash Flow Statement".
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList,
                    ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal sReportName As String, ByVal sClientName As String)

        MyBase.New(_cp, Enums.ReportTypes.CashFlowStatement)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS

        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"

        ' Drill into data and assign times so data capture whole days
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        ' Example: an end value at 14:05 becomes 23:59:59 on the same day, so entries made later
        ' that day still fall inside the range.
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub
    ''' <summary>
    ''' Does the same setup as the first constructor. The UserReportDefinition argument is accepted
    ''' but not stored, so it has no effect on the output.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList,
                   ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal sReportName As String, ByVal sClientName As String, ByVal urd As UserReportDefinition)

        MyBase.New(_cp, Enums.ReportTypes.CashFlowStatement)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS

        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"

        ' Drill into data and assign times so data capture whole days
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub
    ''' <summary>
    ''' Loads accounts, fetches balances per account into mDS, then renders the HTML. Any failure
    ''' returns False with erMsg set.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim sw = Stopwatch.StartNew()
        Try
            Try
                mDS = New DataSet
                Dim dsTmp As New DataSet
                Dim oRptUtil As New RptUtil

                ' When the ID list contains -1, the list is passed to LoadGLAccounts as its
                ' filter. Otherwise Nothing is passed in its place. In both cases a failed load
                ' stops the report, leaving erMsg as the loader set it.
                If mArAccountIDs.Contains(-1) Then
                    If Not oRptUtil.LoadGLAccounts(ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then
                        Return False
                    End If
                Else
                    If Not oRptUtil.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then
                        Return False
                    End If
                End If
                ' This guarantees at least one pass of the loop below, so the Balances table
                ' exists whenever every call succeeds. The 0 is sent to the stored procedure as
                ' @AccountID.
                If mArAccountIDs.Count = 0 Then mArAccountIDs.Add(0)

                For Each ID As Integer In mArAccountIDs
                    ' OleDb binds parameters by position rather than by name, so this order
                    ' (client, account, start, end) must match the stored procedure's parameter
                    ' order.
                    Dim oParams As OleDb.OleDbParameter() = (New ArrayList From {
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, Nothing),
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, ID, "@AccountID", ParameterDirection.Input, Nothing),
                    BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, Nothing),
                    BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, Nothing)
                }).ToArray(GetType(OleDb.OleDbParameter))
                    ' A fresh DataSet on each pass keeps one account's fill from adding to the
                    ' previous account's rows.
                    dsTmp = New DataSet
                    ' A failed call ends the whole report with False. Rows merged from earlier
                    ' accounts stay in mDS, but no HTML is built.
                    If Not DT.ExecuteSPFill("[GetCashFlowAccountBalances]", oParams, "Balances", dsTmp, erMsg) Then
                        Return False
                    Else
                        If mDS.Tables.Contains("Balances") Then
                            ' Rows from later accounts are appended to the table created on the
                            ' first pass.
                            mDS.Tables("Balances").Merge(dsTmp.Tables("Balances").Copy())
                        Else
                            ' Copy is needed because a DataTable can belong to only one DataSet,
                            ' and Tables.Add throws if the table still belongs to dsTmp.
                            mDS.Tables.Add(dsTmp.Tables("Balances").Copy())
                        End If
                    End If

                Next


                ' Rendering starts only after every account has been merged, because it reads the
                ' finished mDS.
                If Not Me.RunHTMLReport(erMsg) Then
                    Return False
                End If


            Catch ex As Exception
                ' Exceptions from loading, filling or rendering become erMsg and a False result
                ' instead of propagating to the caller.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit, including the early Return False paths, so elapsed time is
            ' logged each time.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Renders the Balances table in mDS as an XHTML page and stores it in mHTML. If RunReport has
    ''' not filled mDS, reading the table's rows throws, and the inner handler returns False with
    ''' the exception message in erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' HTML is built whether or not a UserReportDefinition was given; the definition does not
            ' change the layout.
            If True Then

                Try

                    Dim sbHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sbHTML.Append("<head><title>")
                    sbHTML.Append(ReportTitle)
                    sbHTML.Append("</title>")
                    sbHTML.Append("</head><body>")

                    sbHTML.Append("<style type=""text/css"">")
                    sbHTML.Append("table.bodyStyle {")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("background-color: white;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("cellpadding:0;cellspacing:0;")
                    sbHTML.Append("}")

                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("table.bodyStyle th {")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sbHTML.Append("cellpadding:0;cellspacing:0;")
                    sbHTML.Append("border-style:groove;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-bottom-width:2px;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-top-width:0px;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-right-width:0px;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-left-width:0px;}")

                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("table.bodyStyle td.header {")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sbHTML.Append("}")


                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("table.bodyStyle td.headerSec {")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sbHTML.Append("}")

                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("table.bodyStyle td {")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("font-family:Arial;font-size:8pt;")
                    sbHTML.Append("mso-number-format:\@;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("}")
                    sbHTML.Append("table.bodyStyle td.total {")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("font-family:Arial;font-size:8pt;")
                    sbHTML.Append("cellpadding:0;")
                    sbHTML.Append("border-style:groove;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-bottom-width:0px;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-top-width:1px;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-right-width:0px;")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("border-left-width:0px;}")
                    ' When printed, the thead section (titles, opening cash total and column
                    ' headings) repeats at the top of each page.
                    sbHTML.Append("@media print {")
                    sbHTML.Append("thead {display: table-header-group;}")
                    sbHTML.Append("}")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sbHTML.Append("</style>")
                    sbHTML.Append(vbCrLf)
                    ' The thead opened here wraps the titles, the opening cash row and the column
                    ' headings. It closes right after the heading row, so account rows follow
                    ' outside it.
                    sbHTML.Append("<thead>")
                    sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    ' Six matches the six column headings. Total rows span the first five columns
                    ' so that their amounts line up under Net Change.
                    Dim i_TotalColCount As Integer = 6

                    sbHTML.Append("<tr><td colspan=""")
                    sbHTML.Append(i_TotalColCount.ToString)
                    sbHTML.Append(""" class=""header"">")
                    sbHTML.Append(ClientName)
                    sbHTML.Append("</td></tr>")

                    sbHTML.Append("<tr><td colspan=""")
                    sbHTML.Append(i_TotalColCount.ToString)
                    sbHTML.Append(""" class=""header"">")
                    sbHTML.Append(ReportTitle)
                    sbHTML.Append("</td></tr>")

                    sbHTML.Append("<tr><td colspan=""")
                    sbHTML.Append(i_TotalColCount.ToString)
                    sbHTML.Append(""" class=""header"">")
                    sbHTML.Append(mStartDate.ToShortDateString)
                    sbHTML.Append(" - ")
                    sbHTML.Append(mEndDate.ToShortDateString)
                    sbHTML.Append("</td></tr>")

                    sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sbHTML.Append(vbCrLf)

                    ' Cash on hand at the start and end of the period
                    Dim decTotalBeginBal, decTotalEndBal As Decimal
                    ' Both cash totals are summed over all rows before any row is written, because
                    ' the opening total appears above the table. Example: beginning balances of
                    ' 1000 and 250 give an opening total of 1250.
                    For Each dr As DataRow In mDS.Tables("Balances").Rows
                        decTotalBeginBal += xNullFunctions.decNull(dr("BeginningBalance"))
                        decTotalEndBal += xNullFunctions.decNull(dr("EndingBalance"))
                    Next

                    ' The opening cash row is labelled with the start date and shows the summed
                    ' beginning balances in the last column.
                    sbHTML.Append("<tr><td colspan=""")
                    sbHTML.Append((i_TotalColCount - 1).ToString)
                    sbHTML.Append(""" align=""right""><b>Total Cash on Hand ")
                    sbHTML.Append(mStartDate.ToShortDateString)
                    sbHTML.Append(":</b></td>")

                    sbHTML.Append("<td align=""right""><b>")
                    sbHTML.Append(FormatCurrency(decTotalBeginBal))
                    sbHTML.Append("</b></td>")

                    sbHTML.Append("</tr>")
                    sbHTML.Append("<tr><td>&nbsp;</td></tr>")

                    sbHTML.Append("<tr>")
                    sbHTML.Append(vbCrLf)
                    ' The Increase and Decrease headings sit over the DebitAmount and CreditAmount
                    ' values written in each account row.
                    sbHTML.Append("<th align=""left"">Account</th>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<th align=""right"">Beginning Balance</th>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<th align=""right"">Increase</th>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<th align=""right"">Decrease</th>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<th align=""right"">Ending Balance</th>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<th align=""right"">Net Change</th>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("</tr>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("</thead>")
                    ' Running sum of each row's net change, printed later in the Total Net Change
                    ' row.
                    Dim decGrandTotalNet As Decimal
                    For Each dr As DataRow In mDS.Tables("Balances").Rows
                        Dim bIsInactive As Boolean = False

                        ' An account is struck through only when a GLAccount with the same
                        ' AccountID is found and marked Inactive. Rows with no matching account
                        ' are shown normally.
                        Dim oGLAcct As GLAccount = mArAccounts.Find(Function(ac) ac.AccountID = xNullFunctions.iNull(dr("AccountID")))
                        If oGLAcct IsNot Nothing Then
                            bIsInactive = oGLAcct.Inactive
                        End If

                        ' Net change is debit minus credit, taken from the period amounts rather
                        ' than from the balance columns. Example: debit 500 and credit 200 give
                        ' 300; debit 100 and credit 400 give -300.
                        Dim decNet As Decimal = xNullFunctions.decNull(dr("DebitAmount")) - xNullFunctions.decNull(dr("CreditAmount"))
                        decGrandTotalNet += decNet

                        sbHTML.Append("<tr>")
                        sbHTML.Append(vbCrLf)

                        sbHTML.Append("<td align=""left"">")
                        If bIsInactive Then sbHTML.Append("<s>")
                        ' The label is the account number and name joined by " - ". The strike
                        ' tags wrap both parts together.
                        sbHTML.Append(xNullFunctions.sNull(dr("AccountNumber")))
                        sbHTML.Append(" - ")
                        sbHTML.Append(xNullFunctions.sNull(dr("AccountName")))
                        If bIsInactive Then sbHTML.Append("</s>")
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)


                        ' Columns are written in the same order as the headings: beginning
                        ' balance, debit, credit, ending balance, net change.
                        sbHTML.Append("<td align=""right"">")
                        sbHTML.Append(FormatCurrency(xNullFunctions.decNull(dr("BeginningBalance"))))
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)
                        sbHTML.Append("<td align=""right"">")
                        sbHTML.Append(FormatCurrency(xNullFunctions.decNull(dr("DebitAmount"))))
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)
                        sbHTML.Append("<td align=""right"">")
                        sbHTML.Append(FormatCurrency(xNullFunctions.decNull(dr("CreditAmount"))))
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)
                        sbHTML.Append("<td align=""right"">")
                        sbHTML.Append(FormatCurrency(xNullFunctions.decNull(dr("EndingBalance"))))
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)
                        sbHTML.Append("<td align=""right"">")
                        sbHTML.Append(FormatCurrency(decNet))
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)
                        sbHTML.Append("</tr>")
                        sbHTML.Append(vbCrLf)
                    Next

                    sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' The Total Net Change row is labelled with both period dates and shows
                    ' decGrandTotalNet under the Net Change column.
                    sbHTML.Append("<tr><td colspan=""")
                    sbHTML.Append((i_TotalColCount - 1).ToString)
                    sbHTML.Append(""" align=""right""><b>Total Net Change ")
                    sbHTML.Append(mStartDate.ToShortDateString)
                    sbHTML.Append(" - ")
                    sbHTML.Append(mEndDate.ToShortDateString)
                    sbHTML.Append(":</b></td>")
                    sbHTML.Append("<td align=""right""><b>")
                    sbHTML.Append(FormatCurrency(decGrandTotalNet))
                    sbHTML.Append("</b></td>")
                    sbHTML.Append("</tr>")

                    sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' Closing cash uses the ending balance sum from the first loop, not beginning
                    ' cash plus net change, so these two figures are printed independently of each
                    ' other.
                    sbHTML.Append("<tr><td colspan=""")
                    sbHTML.Append((i_TotalColCount - 1).ToString)
                    sbHTML.Append(""" align=""right""><b>Total Cash on Hand ")
                    sbHTML.Append(mEndDate.ToShortDateString)
                    sbHTML.Append(":</b></td>")
                    sbHTML.Append("<td align=""right""><b>")
                    sbHTML.Append(FormatCurrency(decTotalEndBal))
                    sbHTML.Append("</b></td>")
                    sbHTML.Append("</tr>")

                    sbHTML.Append("</table>")
                    sbHTML.Append(vbCrLf)

                    sbHTML.Append("</body></html>")
                    ' The finished page is kept in mHTML. The method's return value reports only
                    ' success or failure.
                    mHTML = sbHTML.ToString()
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

                Return True
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
