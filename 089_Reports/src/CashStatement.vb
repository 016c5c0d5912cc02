' Builds an HTML cash flow statement for one client over a date range, with one section per
' selected account. A constructor stores the client, the parallel lists of account IDs and names,
' and the range widened to whole days. RunReport loads the client's GL accounts, calls the
' RPT_CashStatement procedure once per account, and keeps each result as an IndividualAccount.
' ParseData sorts each account's Balances rows into receipt, disbursement and void tables, merging
' matching rows, and RunHTMLReport turns those tables into the page kept in mHTML. The steps must
' run in that order, because the HTML step reads only the tables that ParseData adds.
Imports System.Text
Imports iso = AlmeVo
Imports bs = CaliberData.SqlDatabase
Imports CaliberData
Imports CommonObjects
Imports AlmeVo
Public Class CashStatement
    Inherits CommonClasses.ReportBase
#Region "Application Scope Methods"
    ''' <summary>
    ''' Keeps the client, the account lists and the range for RunReport. The two ArrayLists are held
    ''' by reference, not copied, and must stay parallel: the name for mARAccountIDS(i) sits at
    ''' mARAccountNames(i).
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal arAccountNames As ArrayList, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String)
        MyBase.New(_cp, Enums.ReportTypes.CashStatement)
        ClientID = iClientID
        mARAccountIDS = arAccountIDS
        mARAccountNames = arAccountNames
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"
        'Make sure we capture all the account trans by bring first date to
        'day began and last date until the day ended
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        ' Example: a start at 15:30 on some day becomes 00:00:00 that day, and an end at 09:00
        ' becomes 23:59:59. The procedure and the day loop in ParseData then cover every day from
        ' start to end inclusive.
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub
    ''' <summary>
    ''' Same as the first constructor, plus a user report definition, which is not kept:
    ''' RunHTMLReport builds the same page without it.
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal araccountnames As ArrayList, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.CashStatement)
        ClientID = iClientID
        mARAccountIDS = arAccountIDS
        mARAccountNames = araccountnames
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"
        'Make sure we capture all the account trans by bring first date to
        'day began and last date until the day ended
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        ' Same whole-day widening as the first constructor, so both constructors give identical
        ' ranges for the same input.
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub
#End Region
#Region "Class Scope Property Declarations"
    ''' <summary>
    ''' Fixed key for this report type. It is separate from ReportTitle, which is the text the page
    ''' shows.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "CashStatement"
        End Get
    End Property
#End Region
#Region "Class Scope Field Declarations"
    ''' <summary>
    ''' Account IDs to report, in the order their sections appear on the page. RunReport finds each
    ''' ID's position here to pick its name from mARAccountNames.
    ''' </summary>
    Private mARAccountIDS As ArrayList = Nothing
    Private mARAccountNames As ArrayList = Nothing
    ''' <summary>
    ''' One entry per ID in mARAccountIDS. RunReport creates it anew on each call, and ParseData and
    ''' RunHTMLReport read it.
    ''' </summary>
    Private mARIndvAccounts As List(Of IndividualAccount)
    ''' <summary>
    ''' The client's GL accounts, filled by LoadGLAccounts. RunHTMLReport uses it only to find out
    ''' whether an account is inactive.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    ''' <summary>
    ''' Range bounds after the constructor widens them to whole days. They are passed to the
    ''' procedure and also bound ParseData's day loop.
    ''' </summary>
    Private mStartDate As Date
    Private mEndDate As Date
#End Region
#Region "Class Scope Method Declarations"
    ''' <summary>
    ''' Loads data for every selected account, sorts it with ParseData, then builds the page. It
    ''' returns False with erMsg set when GL loading, any procedure call or a later step fails. A
    ''' failure on any one account ends the whole run before the page is built.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The Enter call here and the log in Finally bracket the whole run, so elapsed time is
        ' recorded on success, on False and on a thrown exception alike.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim RUTL As New RptUtil
                ' This must come first, because mArAccounts is what RunHTMLReport checks for the
                ' inactive flag.
                If RUTL.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) = False Then Return False

                mARIndvAccounts = New List(Of IndividualAccount)
                'Build indv array list of datasets
                Dim iTotal As Decimal = 0
                For Each iAccountID As Integer In mARAccountIDS
                    ' Reset for each account, so an account whose procedure returns no second
                    ' result set starts at 0 rather than carrying over the previous account's
                    ' balance.
                    iTotal = 0
                    Dim dsTemp As New DataSet
                    ' All three parameters are inputs. The same widened range is sent for every
                    ' account, so N selected accounts mean N procedure calls.
                    Dim paramsList As ArrayList = New ArrayList From {
                        BuildParam(System.Data.OleDb.OleDbType.Integer, iAccountID, "@AccountID", System.Data.ParameterDirection.Input, 0),
                        BuildParam(System.Data.OleDb.OleDbType.Date, mStartDate, "@StartDate", System.Data.ParameterDirection.Input, 0),
                        BuildParam(System.Data.OleDb.OleDbType.Date, mEndDate, "@EndDate", System.Data.ParameterDirection.Input, 0)
                    }
                    Dim params() As System.Data.OleDb.OleDbParameter = CType(paramsList.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                    ' The first result set is filled into a table named Balances, the name
                    ' ParseData reads. A failure here returns False at once and ends the run
                    ' before ParseData is reached.
                    If Not DT.ExecuteSPFill("[RPT_CashStatement]", params, "Balances", dsTemp, erMsg) Then Return False
                    ' The beginning balance comes only from a second result set. When there are
                    ' not exactly two tables, or the second has no rows, the balance stays 0.
                    If dsTemp.Tables.Count = 2 Then
                        If dsTemp.Tables(1).Rows.Count > 0 Then
                            'Get begining balance from first row. It all are the same nothing happens, if not takes first value
                            iTotal = xNullFunctions.decNull(dsTemp.Tables(1).Rows(0)("BeginBalance"), 0, True, Nothing)
                        End If
                    End If
                    Dim ind As New IndividualAccount
                    ind.AccountID = iAccountID
                    ' IndexOf returns the first matching position, so a repeated ID always gets
                    ' the name at its first position. A names list shorter than the IDs list
                    ' throws, and the catch below turns that into erMsg.
                    ind.AccountName = CStr(mARAccountNames(mARAccountIDS.IndexOf(iAccountID)))
                    ' DataSet.Copy gives the account its own schema and rows. The tables ParseData
                    ' adds and the Used marks it sets therefore belong to this account only.
                    ind.ds = dsTemp.Copy
                    ind.BeginningBalance = iTotal
                    mARIndvAccounts.Add(ind)
                Next

                ' Must run before RunHTMLReport, which reads the CashRec, CashDisb and Voids
                ' tables that ParseData adds.
                ParseData()
                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                ' Any exception from loading, parsing or page building ends up here. Its message
                ' becomes erMsg and False is returned instead of the exception reaching the
                ' caller.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' For each account, sorts Balances rows into three new tables: CashDisb for rows whose Debit
    ''' is False, Voids for debit rows with Source 1, and CashRec for the other debit rows. It walks
    ''' the range one day at a time and takes each unmarked row posted that day. It marks that row
    ''' and adds to its amount the amounts of still-unmarked rows with the same Source, Debit and
    ''' Description, marking those too so no row is listed twice. Running it again on the same data
    ''' throws, because the Used column and the three tables already exist.
    ''' </summary>
    Private Sub ParseData()
        ' An exception anywhere in the loop ends parsing for this account and all later ones, and
        ' it is passed on to the caller, which reports it as the failure message.
        Try
            For Each ind As IndividualAccount In mARIndvAccounts
                Dim ds As DataSet = ind.ds
                'Add used column
                ds.Tables("Balances").Columns.Add("Used", GetType(String))
                'Create new temp tables to build the arrangement
                Dim DT As DataTable = ds.Tables("Balances").Clone()
                ' Each clone is taken after Used is added, so the three tables have the same
                ' columns as Balances and dr.ItemArray fits them directly. Cloning before adding
                ' Used would leave the copied value arrays one item too long.
                DT.TableName = "CashRec"
                ds.Tables.Add(DT)
                DT = ds.Tables("Balances").Clone()
                DT.TableName = "CashDisb"
                ds.Tables.Add(DT)
                DT = ds.Tables("Balances").Clone()
                DT.TableName = "Voids"
                ds.Tables.Add(DT)
                ' dDate starts at midnight of the first day, and the end is 23:59:59. A range from
                ' day 1 to day 3 visits days 1, 2 and 3, and the loop stops when dDate reaches
                ' midnight of day 4. A start later than the end visits no day and leaves all three
                ' tables empty.
                Dim dDate As DateTime = mStartDate
                Do While dDate < mEndDate
                    ' Select returns an array taken before the body runs, so rows that the body
                    ' merges into an earlier row are still in it; the Used check below skips them.
                    ' Only rows whose PostingDate equals this day's value are picked up.
                    For Each dr As DataRow In ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'")
                        If sNull(dr.Item("Used"), 0, True) = "" Then
                            'First move everything we need
                            dr.Item("Used") = "X"
                            ' Debit False means a disbursement and True a receipt, and each branch
                            ' then picks by Source. A row with a Source outside 0 to 5 is marked
                            ' Used but added to no table, so it does not appear on the page.
                            If bNull(dr.Item("Debit"), 0, True) = False Then
                                'Handle Disbursements
                                Select Case iNull(dr.Item("Source"), 0, True)
                                    Case 0
                                        'Old way of handling disbursements
                                        'Adding the void to the array since this would net out to 0, so void
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            ' The sum is written into the Balances row itself
                                            ' before its values are copied out, so the listed
                                            ' amount is the merged total.
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ' The merged row is redated to midnight of the end day, so
                                        ' on the page it sorts among the end day's rows instead of
                                        ' on its first posting day.
                                        dr.Item("PostingDate") = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0)
                                        ds.Tables("CashDisb").Rows.Add(dr.ItemArray)
                                    ' Source 1 disbursements are listed one by one with no
                                    ' merging. Other unmarked rows with the same description stay
                                    ' as separate lines.
                                    Case 1
                                        'Just adding it
                                        ds.Tables("CashDisb").Rows.Add(dr.ItemArray)
                                    Case 2
                                        'Handle Voids. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashDisb").Rows.Add(dr.ItemArray)
                                    Case 3
                                        'Handle Reversals. I.e. netting those reversals that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashDisb").Rows.Add(dr.ItemArray)
                                    Case 4
                                        'Handle Voids. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashDisb").Rows.Add(dr.ItemArray)
                                    Case 5
                                        'Handle ReCreate. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashDisb").Rows.Add(dr.ItemArray)
                                End Select

                            ElseIf bNull(dr.Item("Debit"), 0, True) = True Then
                                'Handle Receives
                                Select Case iNull(dr.Item("Source"), 0, True)
                                    Case 0
                                        'Old way of handling receives
                                        'Adding the void to the array since this would net out to 0, so void
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        dr.Item("PostingDate") = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0)
                                        ds.Tables("CashRec").Rows.Add(dr.ItemArray)
                                    Case 1
                                        ' Source 1 debit rows are merged the same-day way and then
                                        ' go to Voids, not CashRec. Their total is therefore added
                                        ' only after the first Ending Balance on the page.
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("Voids").Rows.Add(dr.ItemArray)
                                    Case 2
                                        'Handle Voids. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashRec").Rows.Add(dr.ItemArray)
                                    Case 3
                                        'Handle Voids. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashRec").Rows.Add(dr.ItemArray)
                                    Case 4
                                        'Handle Voids. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashRec").Rows.Add(dr.ItemArray)
                                    Case 5
                                        'Handle ReCreate. I.e. netting those voids that happened in the given month 
                                        'and taking it out
                                        Dim drs As DataRow() = ds.Tables("Balances").Select("PostingDate = '" & dNull(dDate, 0, True) & "'" & " AND Source = " & iNull(dr.Item("Source"), 0, True) & " AND Debit = " & bNull(dr.Item("Debit"), 0, True) & " AND Description  = " & sNull(dr.Item("Description"), 1, True) & " AND Used IS NULL")
                                        For Each drM As DataRow In drs
                                            dr.Item("Amount") += drM.Item("Amount")
                                            drM.Item("Used") = "X"
                                        Next
                                        ds.Tables("CashRec").Rows.Add(dr.ItemArray)
                                End Select
                            End If
                        End If
                    Next
                    ' Adding whole days keeps dDate at midnight, which is the value each day's
                    ' Select compares PostingDate against.
                    dDate = dDate.AddDays(1)
                Loop
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' The page is built whether or not a user report definition was given. mHTML is set only after the
    ''' whole page is built, so a failure part way leaves its earlier value.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If True Then
                Try
                    ' Builds the whole page in one StringBuilder: doctype, head, an inline style
                    ' block, a header block with client, title and range, then one section per
                    ' account in mARIndvAccounts order.
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    sb.Append("</head><body>")
                    ' The style block defines the classes used below. header and headerSec style
                    ' captions, title styles account names, and amount and total right-align
                    ' money, with total adding a thin top rule.
                    sb.Append("<style type=""text/css"">")
                    sb.Append("table.bodyStyle {")
                    sb.Append(vbCrLf)
                        sb.Append("background-color: white;")
                        sb.Append(vbCrLf)
                        sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle th {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("border-style:groove;")
                        sb.Append(vbCrLf)
                        sb.Append("border-bottom-width:2px;")
                        sb.Append(vbCrLf)
                        sb.Append("border-top-width:0px;")
                        sb.Append(vbCrLf)
                        sb.Append("border-right-width:0px;")
                        sb.Append(vbCrLf)
                        sb.Append("border-left-width:0px;}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.header {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td.headerSec {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.title {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.amount {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;text-align:right;")
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;text-align:right;")
                    sb.Append("cellpadding:0;")
                    sb.Append("border-collapse:collapse;")
                    sb.Append(vbCrLf)
                    sb.Append("border-style:groove;")
                        sb.Append(vbCrLf)
                        sb.Append("border-bottom-width:0px;")
                        sb.Append(vbCrLf)
                        sb.Append("border-top-width:1px;")
                        sb.Append(vbCrLf)
                        sb.Append("border-right-width:0px;")
                        sb.Append(vbCrLf)
                        sb.Append("border-left-width:0px;}")
                    ' When printed, thead is shown as a table header group, so it can repeat on
                    ' each printed page.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)
                    sb.Append("<thead>")
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    ' Ten columns: five spacer cells alternating with Check #, Posting Date,
                    ' Description, Amount and Balance. Every row below adds up to this count.
                    Dim iColCnt As Integer = 10
                    sb.Append("<tr><td colspan=""" & iColCnt.ToString & """ class=""header"">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""" & iColCnt.ToString & """ class=""header"">")
                    sb.Append(ReportTitle)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td colspan=""" & iColCnt.ToString & """ class=""header"">")
                    ' Uses short date form, so the 00:00:00 and 23:59:59 times set by the
                    ' constructor do not appear.
                    sb.Append(mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append("<tr>")
                    sb.Append(vbCrLf)
                    sb.Append("<th>&nbsp;</th>")
                    sb.Append("<th align=""left"">Check #</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th>&nbsp;</th>")
                    sb.Append("<th align=""center"">Posting Date</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th>&nbsp;</th>")
                    sb.Append("<th align=""left"">Description</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th>&nbsp;</th>")
                    sb.Append("<th align=""right"">Amount</th>")
                    sb.Append(vbCrLf)
                    sb.Append("<th>&nbsp;</th>")
                    sb.Append("<th align=""right"">Balance</th>")
                    sb.Append(vbCrLf)
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                    sb.Append("</thead>")
                    For Each ind As IndividualAccount In mARIndvAccounts
                        'Check whether the account is inactive
                        Dim inactiveAccount As Boolean = False
                        ' An account missing from mArAccounts is treated as active and shown
                        ' without strike-through.
                        Dim accountIndex As GLAccount = mArAccounts.Find(Function(ac As GLAccount) ac.AccountID = ind.AccountID)
                        If accountIndex IsNot Nothing Then
                            inactiveAccount = accountIndex.Inactive
                        End If
                        sb.Append("<tr><td class=""title"" colspan=""" & iColCnt.ToString & """>")
                        If inactiveAccount Then sb.Append("<s>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(ind.AccountName))
                        If inactiveAccount Then sb.Append("</s>")
                        sb.Append("</td></tr>")
                        ' Colspan 8, a spacer and the amount cell make ten columns, which puts the
                        ' beginning balance under Balance.
                        sb.Append("<tr><td class=""headerSec"" colspan=""" & (iColCnt - 2).ToString & """>Beginning Balance</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""amount"">")
                        ' Summary figures use two decimal places. Detail rows pass -1 instead,
                        ' which uses the regional default digit count.
                        sb.Append(FormatCurrency(ind.BeginningBalance, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        Dim Total1 As Decimal = 0
                        ' Select with an empty filter returns every row, here ordered by
                        ' PostingDate. Receipts never show a check number, so their Check # cell
                        ' is always blank.
                        For Each dr As DataRow In ind.ds.Tables("CashRec").Select("", "PostingDate ASC")
                            sb.Append("<tr>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""left"">&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""center"">")
                            sb.Append(CDate(dNull(dr.Item("PostingDate"), 0, True)).ToShortDateString)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr.Item("Description"), 0, True)))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True, Nothing), -1, , , ))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""right""></td>")
                            sb.Append(vbCrLf)
                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                            'Add to total
                            Total1 += decNull(dr.Item("Amount"), 0, True, Nothing)
                        Next
                        ' Colspan 6, a spacer and the total cell put the receipts total under
                        ' Amount, and the last two cells fill out the ten columns.
                        sb.Append("<tr><td class=""headerSec""  colspan=""" & (iColCnt - 4).ToString & """>Cash Flow Before Disbursements</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""total"">")
                        sb.Append(FormatCurrency(Total1, 2))
                        sb.Append("</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td></td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td class=""headerSec""  colspan=""" & (iColCnt - 2).ToString & """>Cash Available Before Disbursements</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""total"">")
                        ' Example: a beginning balance of 1,000.00 and receipts of 500.00 show
                        ' 1,500.00.
                        sb.Append(FormatCurrency(Decimal.Add(ind.BeginningBalance, Total1), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr><td class=""headerSec"" colspan=""" & iColCnt.ToString & """>Cash Disbursements</td>")
                        Dim Total2 As Decimal = 0
                        For Each dr As DataRow In ind.ds.Tables("CashDisb").Select("", "PostingDate ASC")
                            sb.Append("<tr>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            ' A check number of "0" is shown as a blank cell. Any other value is
                            ' HTML-encoded and fills the Check # column.
                            If sNull(dr.Item("CheckNumber"), 0, True) <> "0" Then
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr.Item("CheckNumber"), 0, True)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                            Else
                                sb.Append("<td>&nbsp;</td>")
                            End If
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""center"">")
                            sb.Append(CDate(dNull(dr.Item("PostingDate"), 0, True)).ToShortDateString)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr.Item("Description"), 0, True)))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True, Nothing), -1, , , ))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""right""></td>")
                            sb.Append(vbCrLf)
                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                            'Add to total
                            Total2 += decNull(dr.Item("Amount"), 0, True, Nothing)
                        Next
                        sb.Append("<tr><td class=""headerSec""  colspan=""" & (iColCnt - 4).ToString & """>Total Disbursements</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""total"">")
                        sb.Append(FormatCurrency(Total2, 2))
                        sb.Append("</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td></td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td class=""headerSec""  colspan=""" & (iColCnt - 2).ToString & """>Ending Balance</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""total"">")
                        ' Continuing the example, 1,500.00 less disbursements of 300.00 gives
                        ' 1,200.00. Disbursement amounts are subtracted as stored, so their sign
                        ' comes from the data.
                        sb.Append(FormatCurrency(Decimal.Subtract(Decimal.Add(ind.BeginningBalance, Total1), Total2), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr><td class=""headerSec"" colspan=""" & iColCnt.ToString & """>Voided Checks</td>")
                        Dim Total3 As Decimal = 0
                        ' Void rows come only from Source 1 debit rows in ParseData, and they are
                        ' sorted and shown the same way as disbursements.
                        For Each dr As DataRow In ind.ds.Tables("Voids").Select("", "PostingDate ASC")
                            sb.Append("<tr>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            If sNull(dr.Item("CheckNumber"), 0, True) <> "0" Then
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr.Item("CheckNumber"), 0, True)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                            Else
                                sb.Append("<td>&nbsp;</td>")
                            End If
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""center"">")
                            sb.Append(CDate(dNull(dr.Item("PostingDate"), 0, True)).ToShortDateString)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""left"">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr.Item("Description"), 0, True)))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True, Nothing), -1, , , ))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append("<td align=""right""></td>")
                            sb.Append(vbCrLf)
                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                            'Add to total
                            Total3 += decNull(dr.Item("Amount"), 0, True, Nothing)
                        Next
                        sb.Append("<tr><td class=""headerSec""  colspan=""" & (iColCnt - 4).ToString & """>Total Voids</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""total"">")
                        sb.Append(FormatCurrency(Total3, 2))
                        sb.Append("</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td></td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td class=""headerSec""  colspan=""" & (iColCnt - 2).ToString & """>Ending Balance</td>")
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td class=""total"">")
                        ' The second Ending Balance adds the void total back. With voids of 50.00,
                        ' the example gives 1,250.00.
                        sb.Append(FormatCurrency(Decimal.Add(Decimal.Subtract(Decimal.Add(ind.BeginningBalance, Total1), Total2), Total3), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                    Next
                    sb.Append("</table>")
                    sb.Append(vbCrLf)
                    sb.Append("</body></html>")
                    mHTML = sb.ToString
                Catch ex As Exception
                    ' Page-building errors come back as erMsg with False, the same contract
                    ' RunReport uses. In that case mHTML is not assigned.
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region
#Region "Internal Class IndividualAccount"
    ''' <summary>
    ''' Per-account record that RunReport fills and ParseData and RunHTMLReport read. The
    ''' constructor sets the name to empty and the ID and balance to 0, and ds stays unset until
    ''' RunReport assigns the copied DataSet.
    ''' </summary>
    Private Class IndividualAccount
        Public Sub New()
            AccountName = ""
            AccountID = 0
            BeginningBalance = 0
        End Sub
        Public Property AccountName As String
        Public Property AccountID As Integer
        ''' <summary>
        ''' Starts with the Balances table and any second result set from the procedure. ParseData
        ''' adds CashRec, CashDisb and Voids to it and a Used column to Balances.
        ''' </summary>
        Public Property ds As System.Data.DataSet
        Public Property BeginningBalance As Decimal
    End Class
#End Region
End Class
