' Produces a general-ledger detail report as HTML, handed to the base class piece by piece through
' AddHTML and finished with CloseStream. A caller builds the object with one of two constructors
' and then calls RunReport. RunReport writes the style section, reads the client's fiscal-year
' start month and retained-earnings account IDs, and runs stored procedures with table-valued
' account and cost-center lists. Only then does it call RunHTMLReport, which reads the tables left
' in mDS. Whether a report definition was supplied decides both the style section and which of two
' body layouts is written. Helper failures come back as False with erMsg, and exceptions reaching
' the outer handlers are logged and rethrown.
Imports System.Text
Imports CaliberData
Imports AlmeVo
Imports SharedObjects


''' <summary>
''' Builds an HTML general-ledger detail report for one client, by account and cost center.
''' RunReport loads balance forwards and entries into mDS and filters out voids and unselected
''' sources. RunHTMLReport then writes one block per pair that passes the show test. mDS holds the
''' Accounts table, with one row per pair, and the GLE table, with the entries returned by the
''' stored procedure.
''' </summary>
Public Class GLReportByCC
    Inherits CommonClasses.ReportBase


    Private mArAccountIDs As ArrayList
    ''' <summary>
    ''' Filled by RptUtil.LoadGLAccounts during RunReport, then searched by AccountID once for every
    ''' pair that RunHTMLReport examines.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    Private mARCostCenterIDS As ArrayList
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Report definition from the second constructor. While it is Nothing, the fixed style block
    ''' and the fixed column layout are used.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Created afresh on each RunReport call. RunHTMLReport reads its Accounts and GLE tables, so
    ''' it relies on RunReport having filled them first, which RunReport does before calling it.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When True, the retained-earnings IDs and amounts are loaded, and account types that are not
    ''' balance-sheet items open from the fiscal-year balance forward instead of the period one.
    ''' </summary>
    Private mZeroBalances As Boolean = False
    ''' <summary>
    ''' Stays 0 unless zero balances are on. Each account ID is compared with it to decide where the
    ''' operating retained-earnings amount goes.
    ''' </summary>
    Private mREOperatingGLAccountID As Integer = 0
    Private mREReserveGLAccountID As Integer = 0
    ''' <summary>
    ''' The amount last read from the lists below for the pair being written.
    ''' </summary>
    Private mCalculatedOperatingREAmount2 As Decimal = 0
    ''' <summary>
    ''' Reserve counterpart of the amount above, read from mCalculatedReserveREAmounts. Like the
    ''' operating field, it is assigned only when an entry's ID matches the cost center, so
    ''' otherwise it holds the value from the last match.
    ''' </summary>
    Private mCalculatedReserveREAmount2 As Decimal = 0
    ''' <summary>
    ''' Per-cost-center retained-earnings amounts as ComboObj items, with the cost center in ID and
    ''' the amount in Tag. They are filled only with zero balances on.
    ''' </summary>
    Private mCalculatedOperatingREAmounts As ArrayList
    ''' <summary>
    ''' Reserve list with the same shape as the operating one, built from the same row positions of
    ''' the second procedure's results.
    ''' </summary>
    Private mCalculatedReserveREAmounts As ArrayList

    ''' <summary>
    ''' When True, RunReport removes each voiding GLE row and the rows it voids before the body is
    ''' written.
    ''' </summary>
    Private mRemoveVoids As Boolean = False

    ''' <summary>
    ''' Source codes whose GLE rows are kept; RunReport drops every other row. An empty list drops
    ''' every row, so no pair has entries and nothing is printed in the body.
    ''' </summary>
    Private mARSources As ArrayList


    ''' <summary>
    ''' When True, each cost center gets its own outer table, its name in the title, and a
    ''' page-break paragraph before the next one.
    ''' </summary>
    Private mbPageBreakByCostCenter As Boolean = False

    ''' <summary>
    ''' Adds a GLID column to the fixed layout only. The report-definition layout never reads it.
    ''' </summary>
    Private mShowGLIDS As Boolean = False

    ''' <summary>
    ''' Builds a report with no report definition, so mURD stays Nothing and RunHTMLReport uses the
    ''' fixed layout. This is the only constructor that can turn GLID on.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, arAccountIDS As ArrayList, dStartDate As Date, dEndDate As Date, sReportName As String, sClientName As String, ZeroBalances As Boolean, arCC As ArrayList, bRemoveVoids As Boolean, arSources As ArrayList, bPageBreakbyCC As Boolean, bShowGLIDs As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.GLReportByCC)
        Me.ClientID = iClientID
        Me.mArAccountIDs = arAccountIDS
        Me.mARCostCenterIDS = arCC
        Me.mStartDate = dStartDate
        Me.mEndDate = dEndDate
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mZeroBalances = ZeroBalances
        ' Widens the range to whole days, from 00:00:00 on the start date to 23:59:59 on the end
        ' date, so entries posted at any time on either date fall inside.
        Me.mStartDate = New Date(Me.mStartDate.Year, Me.mStartDate.Month, Me.mStartDate.Day, 0, 0, 0)
        Me.mEndDate = New Date(Me.mEndDate.Year, Me.mEndDate.Month, Me.mEndDate.Day, 23, 59, 59)
        Me.mRemoveVoids = bRemoveVoids
        Me.mARSources = arSources
        Me.mbPageBreakByCostCenter = bPageBreakbyCC
        Me.mShowGLIDS = bShowGLIDs
    End Sub

    ''' <summary>
    ''' Builds a report driven by a user report definition, which supplies the styles and decides
    ''' the columns. Passing Nothing for urd gives the fixed layout with GLID off.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, arAccountIDS As ArrayList, dStartDate As Date, dEndDate As Date, sReportName As String, sClientName As String, urd As UserReportDefinition, ZeroBalances As Boolean, arcc As ArrayList, bRemoveVoids As Boolean, arSources As ArrayList, bPageBreakbyCC As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.GLReportByCC)
        Me.mURD = urd
        Me.ClientID = iClientID
        Me.mArAccountIDs = arAccountIDS
        Me.mARCostCenterIDS = arcc
        Me.mStartDate = dStartDate
        Me.mEndDate = dEndDate
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        Me.mZeroBalances = ZeroBalances
        ' The same whole-day widening as the first constructor, applied after the raw dates are
        ' stored.
        Me.mStartDate = New Date(Me.mStartDate.Year, Me.mStartDate.Month, Me.mStartDate.Day, 0, 0, 0)
        Me.mEndDate = New Date(Me.mEndDate.Year, Me.mEndDate.Month, Me.mEndDate.Day, 23, 59, 59)
        Me.mRemoveVoids = bRemoveVoids
        Me.mARSources = arSources
        Me.mbPageBreakByCostCenter = bPageBreakbyCC
        ' This overload never sets mShowGLIDS. With a report definition, a GLID column appears
        ' only when the definition includes one.
        Me.mShowGLIDS = False
    End Sub


    ''' <summary>
    ''' Returns the fixed name GLReportByCC whatever title the caller passed in sReportName.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "GLReportByCC"
        End Get
    End Property
    ''' <summary>
    ''' Runs the whole report in a fixed order: styles, client settings, data loading, filtering,
    ''' body, then closing tags. It returns False as soon as any helper fails, without calling
    ''' CloseStream. It returns True only after CloseStream has run.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The method is looked up with a ByRef String parameter to match RunReport(ByRef erMsg).
        ' Without MakeByRefType, GetMethod would return Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(GLReportByCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        ' The stopwatch runs until the Finally block, so the logged time covers early False
        ' returns and exceptions as well as success.
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Reused as the SQL text for each scalar query below.
            Dim sMsg As String = ""
            ' The doctype, head and styles go out first. Everything else is added after them in
            ' document order, ending with </body></html> and CloseStream.
            If (Not Me.RunHTMLStyleSection(erMsg)) Then Return False
            ' A new DataSet on every run, so tables from an earlier call are never mixed into this
            ' one.
            mDS = New DataSet
            'StartBal
            Dim iFYStartMonth As Integer = 0
            ' The client ID goes into the SQL text as the integer iNull returns, and
            ' SelectScalarInteger writes the result into iFYStartMonth. A False result ends the
            ' report with the helper's erMsg.
            sMsg = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
            If (Not Globals.DT.SelectScalarInteger(sMsg, iFYStartMonth, erMsg)) Then Return False

            ' The retained-earnings account IDs are read only with zero balances on. Otherwise
            ' they stay 0, and every retained-earnings branch below is skipped because each one
            ' also tests mZeroBalances.
            If mZeroBalances Then
                sMsg = "SELECT RetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
                If (Not Globals.DT.SelectScalarInteger(sMsg, mREOperatingGLAccountID, erMsg)) Then Return False
            End If
            If mZeroBalances Then
                sMsg = "SELECT ReserveRetainedEarningsGLAccountID FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
                If (Not Globals.DT.SelectScalarInteger(sMsg, mREReserveGLAccountID, erMsg)) Then Return False
            End If

            ' Local fiscal-year start date. It is sent as @FYStartDate both to the two
            ' retained-earnings procedures and to the entries procedure.
            Dim mFYSD As Date
            ' Finds the fiscal-year start on or before the report start. Example: with
            ' FYStartMonth 7, a start of 15 Mar 2024 gives 1 Jul 2023 and a start of 10 Sep 2024
            ' gives 1 Jul 2024. FYStartMonth must be 1 to 12, or the Date constructor throws.
            If mStartDate.Month >= iFYStartMonth Then
                mFYSD = New Date(mStartDate.Year, iFYStartMonth, 1)
            Else
                ' AddYears(-1) is used only for its year, because the month and day are replaced
                ' on the next line. A 29 February start, which AddYears moves to 28 February,
                ' therefore still gives the first of the fiscal month.
                mFYSD = mStartDate.AddYears(-1)
                mFYSD = New Date(mFYSD.Year, iFYStartMonth, 1)
            End If

            ' Helper that loads the client's accounts into mArAccounts.
            Dim ru As New RptUtil
            ' mArAccounts is read only to mark inactive accounts. When -1 is in mArAccountIDs the
            ' ID list is passed to LoadGLAccounts; otherwise Nothing is passed.
            If mArAccountIDs.Contains(-1) Then
                ' The same erMsg is passed through, and a False result from LoadGLAccounts ends
                ' the report.
                If Not ru.LoadGLAccounts(ClientID, False, mArAccountIDs, mArAccounts, erMsg) Then
                    Return False
                End If
            Else
                If Not ru.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then
                    Return False
                End If
            End If

            ' load all beginning balances for each account to work with
            mCalculatedOperatingREAmounts = New ArrayList
            mCalculatedReserveREAmounts = New ArrayList
            Dim sSortItem As String = String.Empty
            ' Table-valued inputs are passed as dictionaries from parameter name to DataTable, and
            ' each table has a single Integer ID column.
            Dim paramsv As New Dictionary(Of String, DataTable)
            Dim paramsh As New Dictionary(Of String, DataTable)
            Dim dtAccts As New DataTable("Accounts")
            dtAccts.Columns.Add("ID", GetType(Integer))
            Dim dtCC As New DataTable("CostCenters")
            dtCC.Columns.Add("ID", GetType(Integer))
            ' mArAccountIDs must hold Integers and mARCostCenterIDS ComboObj items. For Each casts
            ' each element and throws on any other type.
            For Each iAcc As Integer In mArAccountIDs
                dtAccts.Rows.Add(iAcc)
            Next
            For Each cc As ComboObj In mARCostCenterIDS
                dtCC.Rows.Add(cc.ID)
            Next
            ' paramsv passes both accounts and cost centers, while paramsh passes only cost
            ' centers. Both dictionaries share the same dtCC table.
            paramsv.Add("@AccountIDs", dtAccts)
            paramsv.Add("@CostCenterIDs", dtCC)
            paramsh.Add("@CostCenterIDs", dtCC)
            ' Both retained-earnings procedures get the same client and fiscal-year start
            ' parameters and only the cost-center list, not the accounts.
            If mZeroBalances Then
                Dim REAmountParams(1) As OleDb.OleDbParameter
                REAmountParams(0) = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.ClientID, "@ClientID")
                REAmountParams(1) = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mFYSD, "@FYStartDate")

                Dim ds As New DataSet
                Dim ds2 As New DataSet
                ' These calls take sSortItem where the entries call takes erMsg, so a False return
                ' here also ends the report without setting an error message.
                If (Not Globals.DT.ExecuteSPFillWithTableInputs(paramsh, REAmountParams, "[GetRetainedEarningsAmountCC_New]", ds, sSortItem)) Then Return False
                If (Not Globals.DT.ExecuteSPFillWithTableInputs(paramsh, REAmountParams, "[GetReserveRetainedEarningsAmountCC_New]", ds2, sSortItem)) Then Return False
                ' Each procedure's rows are read from a table named results. If a DataSet has no
                ' such table, Tables returns Nothing and reading Rows throws; the outer handler
                ' logs and rethrows that.
                Dim dt1 As DataTable = ds.Tables("results")
                Dim dt2 As DataTable = ds2.Tables("results")

                ' Rows of the two results are paired by position, not by CostCenterID. Each list
                ' keeps its own row's CostCenterID, with the amount in Tag. Differing row counts
                ' end the report with False and leave erMsg unchanged.
                If dt1.Rows.Count <> dt2.Rows.Count Then
                    Return False
                Else
                    For i As Integer = 0 To dt1.Rows.Count - 1
                        Dim dr1 As DataRow = dt1.Rows(i)
                        Dim dr2 As DataRow = dt2.Rows(i)
                        ' A null CostCenterID becomes 0 and a null Amount becomes 0, so such a row
                        ' still adds an entry, and that entry matches cost center 0.
                        mCalculatedOperatingREAmounts.Add(New ComboObj(AlmeVo.xNullFunctions.iNull(dr1("CostCenterID"), 0, True), "", AlmeVo.xNullFunctions.decNull(dr1("Amount"), 0, True)))
                        mCalculatedReserveREAmounts.Add(New ComboObj(AlmeVo.xNullFunctions.iNull(dr2("CostCenterID"), 0, True), "", AlmeVo.xNullFunctions.decNull(dr2("Amount"), 0, True)))
                    Next
                End If
            End If
            ' This is the table RunHTMLReport reads as Accounts. dtAccts above has the same name,
            ' but it is only a procedure input and never joins mDS.
            Dim tbl As New DataTable("Accounts")
            tbl.Columns.Add("AccountID", GetType(Integer))
            tbl.Columns.Add("BalForward", GetType(Decimal))
            tbl.Columns.Add("FYBalForward", GetType(Decimal))
            tbl.Columns.Add("AccountType", GetType(String))
            tbl.Columns.Add("CostCenterID", GetType(Integer))
            tbl.Columns.Add("CostCenterName", GetType(String))
            mDS.Tables.Add(tbl)

            ' Parameters for the entries procedure: the client, the widened period and the
            ' fiscal-year start found above.
            Dim params As New ArrayList
            params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"))
            params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"))
            params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate"))
            params.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mFYSD, "@FYStartDate"))
            Dim p As OleDb.OleDbParameter() = params.ToArray(GetType(OleDb.OleDbParameter))
            ' Fills the GLE table. The code that follows reads it by name, depending on layout,
            ' for AccountID, CostCenterID, BalanceForward, FYBalanceForward, AccountType,
            ' VoidGLTransactionID, TransactionID, Source, Amount, Debit, PostingDate, Description,
            ' LongDescription, CostCenterName, GLID, AccountNumber, AccountName and
            ' AccountCategory. A missing column throws when it is first used.
            If (Not Globals.DT.ExecuteSPFillWithTableInputs(paramsv, p, "[GetGLReportEntriesCCWRE]", "GLE", mDS, erMsg)) Then Return False

            ' Builds one Accounts row per account and cost center; for example, 3 accounts and 2
            ' cost centers give 6 rows. Balances default to 0, and AccountType stays null when the
            ' pair has no GLE row. Only the first matching GLE row is read, so its balance columns
            ' stand for the whole pair.
            For Each iAcc As Integer In mArAccountIDs
                For Each cc As ComboObj In mARCostCenterIDS
                    Dim drA As DataRow = mDS.Tables("Accounts").NewRow
                    drA("AccountID") = iAcc
                    drA("BalForward") = 0
                    drA("FYBalForward") = 0
                    drA("CostCenterID") = cc.ID
                    drA("CostCenterName") = cc.ToString
                    For Each dr As DataRow In mDS.Tables("GLE").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(iAcc, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(cc.ID, 1, True))
                        drA("BalForward") = AlmeVo.xNullFunctions.decNull(dr("BalanceForward"), 0, True)
                        drA("FYBalForward") = AlmeVo.xNullFunctions.decNull(dr("FYBalanceForward"), 0, True)
                        ' AccountType is copied as it stands, so it stays DBNull when the entry
                        ' row has none. Later it is passed through sNull before IsBalanceSheetItem
                        ' sees it.
                        drA("AccountType") = dr("AccountType")
                        Exit For
                    Next
                    mDS.Tables("Accounts").Rows.Add(drA)
                Next
            Next

            ' Collects each voiding row (VoidGLTransactionID > 0) together with the rows whose
            ' TransactionID it names. Select returns an array, so the table can be changed after
            ' the loop; removing rows while looping over Rows would throw.
            Dim drsVoids As New ArrayList
            ' This GLE check guards only the void pass; the source pass below has its own check.
            If mRemoveVoids AndAlso (mDS.Tables("GLE") IsNot Nothing) Then
                For Each dr As DataRow In mDS.Tables("GLE").Select("VoidGLTransactionID > 0") 'only manually will have voids
                    drsVoids.Add(dr)
                    ' Finds the voided rows by matching their TransactionID to this row's
                    ' VoidGLTransactionID. Every matching row is collected, so a voided
                    ' transaction spread over several rows is removed whole.
                    For Each drVoid As DataRow In mDS.Tables("GLE").Select("TransactionID = " & AlmeVo.xNullFunctions.iNull(dr("VoidGLTransactionID"), 1, True))
                        drsVoids.Add(drVoid)
                    Next
                Next
                For Each dr1 As DataRow In drsVoids
                    ' Removing a row that was collected twice, or is already gone, throws. The
                    ' empty Catch skips that row so the rest are still removed.
                    Try
                        mDS.Tables("GLE").Rows.Remove(dr1)
                    Catch ex As Exception
                    End Try
                Next
                ' Commits the table after the removals, so later Select calls work on a table with
                ' no pending changes.
                mDS.Tables("GLE").AcceptChanges()
            End If
            ' The same list is reused to collect the rows for the source filter.
            drsVoids = New ArrayList
            ' Drops every row whose Source is not in mARSources; a null Source counts as 0.
            ' ArrayList.Contains compares with Equals, so mARSources must hold Integer values to
            ' match. Rows are collected first and removed afterwards, because removing while
            ' iterating Rows throws.
            If (mDS.Tables("GLE") IsNot Nothing) Then
                ' Rows are only collected here; nothing is removed while Rows is being enumerated.
                For Each dr As DataRow In mDS.Tables("GLE").Rows
                    If Not Me.mARSources.Contains(AlmeVo.xNullFunctions.iNull(dr.Item("Source"), 0, True)) Then drsVoids.Add(dr)
                Next
            End If
            For Each dr1 As DataRow In drsVoids
                Try
                    mDS.Tables("GLE").Rows.Remove(dr1)
                Catch ex As Exception
                End Try
            Next
            ' Commits the source removals before RunHTMLReport selects from the table.
            mDS.Tables("GLE").AcceptChanges()

            ' RunHTMLReport writes its tables inside this outer table.
            Me.AddHTML = "<table width = ""100%"" border = ""0"">" & vbCrLf
            If Not Me.RunHTMLReport(erMsg) Then Return False
            ' Closes the outer table once the whole body has been added.
            Me.AddHTML = "</table>"


            ' Closing tags go in last, then CloseStream ends the output. A False return from any
            ' earlier step skips both.
            Me.AddHTML = "</body></html>"
            Me.CloseStream()
            Return True
        Catch ex As Exception
            ' Logs the fault against this method, then rethrows with Throw, which keeps the
            ' original stack trace for the caller.
            LoggingService.MethodTimeLogger.Fault(GetType(GLReportByCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            swTimer.Stop()
            ' Logs the elapsed milliseconds on every exit, including False returns and rethrown
            ' exceptions.
            LoggingService.MethodTimeLogger.Log(GetType(GLReportByCC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the doctype, head and styles. A report definition supplies its styles through
    ''' BuildStyleSection. Without one, the fixed styles below define bodyStyle, header, headerSec,
    ''' total and break. Only the fixed branch turns an exception into a False return.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        Dim sb As New System.Text.StringBuilder
        If mURD IsNot Nothing Then
            ' Sorts the definition's columns before its style section is built and before
            ' RunHTMLReport walks URDColumns1.
            mURD.SortColumns()
            ' Append returns the same builder, so this assignment leaves sb pointing at the same
            ' object.
            sb = sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(Me.ReportTitle)
            sb.Append("</title>")
            sb.Append("</head><body>")
            ' The definition's style section follows the opening body tag, just as the fixed style
            ' block does in the other branch.
            sb.Append(Functions.BuildStyleSection(mURD, True, 1))
            Me.AddHTML = sb.ToString
        Else
            Try


                ' The same doctype and head as the definition branch; only the style block that
                ' follows differs.
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(Me.ReportTitle)
                sb.Append("</title>")
                sb.Append("</head><body>")
                sb.Append("<style type=""text/css"">")
                ' bodyStyle is the class given to every inner table in the fixed layout. The rules
                ' below style its header cells, heading cells, data cells and total cells.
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
                sb.Append("border-color:black;border-style:solid;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)
                ' header centres the client, title and date lines of each page heading. headerSec,
                ' defined next, left-aligns the account heading lines.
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
                ' Excel reads mso-number-format when it opens HTML; \@ marks the cells as text, so
                ' amounts and dates are not reparsed.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                ' total draws a 1px top rule over the account-total cells of the fixed layout.
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-color:black;border-style:solid;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:1px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                ' When printed, each table's thead repeats on every page, carrying the client,
                ' title and date range.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold;}")
                ' Used by the break paragraph written between cost centers when page breaks are
                ' on.
                sb.Append("p.break { page-break-after: always; }")
                sb.Append(vbCrLf)
                sb.Append("</style>")
                sb.Append(vbCrLf)
                ' The whole style block is added in one call, after all of it has been built.
                Me.AddHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        ' Reached after either branch. The definition branch always gets here unless something in
        ' it throws.
        Return True
    End Function

    ''' <summary>
    ''' Writes one of two layouts. With a report definition, its included columns set the layout;
    ''' otherwise a fixed eight-column layout is used, plus GLID when mShowGLIDS is set. Each pass
    ''' of the While loop writes one table. Any exception inside either branch returns False with
    ''' its message.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Entry, fault and timing are logged the same way as RunReport, against this method's
        ' ByRef signature.
        LoggingService.MethodTimeLogger.Enter(GetType(GLReportByCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sb As New System.Text.StringBuilder
            ' Both tables come from RunReport. dtJE is the same object as mDS's GLE table, so rows
            ' the fixed layout deletes also disappear from mDS.
            Dim dtAccounts As DataTable = mDS.Tables("Accounts")
            Dim dtJE As DataTable = mDS.Tables("GLE")
            If mURD IsNot Nothing Then
                Try
                    ' ccArray holds the cost centers for the current pass, cc is the index of the
                    ' last one placed in it, and bCC keeps the While loop running.
                    Dim ccArray As New ArrayList
                    Dim cc As Integer = 0
                    Dim bCC As Boolean = True
                    ' With page breaks on, ccArray holds one cost center per pass of the While
                    ' loop and cc is its index. With them off, ccArray is the member list itself
                    ' and cc starts at the last index, so the loop runs once. If page breaks are
                    ' on and the cost-center list is empty, mARCostCenterIDS(0) throws and the
                    ' Catch below returns False with that message.
                    If mbPageBreakByCostCenter Then 'Only one CC at a time.
                        ccArray.Add(mARCostCenterIDS(cc))
                    Else
                        ccArray = mARCostCenterIDS
                        cc = mARCostCenterIDS.Count - 1 '0 based arrayList
                    End If
                    ' Each pass writes one complete outer table: its heading inside thead, then a
                    ' block for each pair that passes the show test.
                    While bCC
                        sb.Append("<table width = ""100%"" border = ""0"">")
                        sb.Append(vbCrLf)

                        sb.Append("<thead>")
                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(mURD.VisibleColumnCount)
                        sb.Append(""">")
                        sb.Append(Me.ClientName)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(mURD.VisibleColumnCount)
                        sb.Append(""">")
                        sb.Append(Me.ReportTitle)
                        ' The title carries the cost center name only when page breaks are on.
                        If mbPageBreakByCostCenter And ccArray.Count > 0 Then sb.Append(" - " & xNullFunctions.sNull(ccArray.Item(0).ToString))
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td class=""header"" colspan=""")
                        sb.Append(mURD.VisibleColumnCount)
                        sb.Append(""">")
                        ' Dates are formatted with ToShortDateString, so the format follows the
                        ' current culture.
                        sb.Append(Me.mStartDate.ToShortDateString)
                        sb.Append(" - ")
                        sb.Append(Me.mEndDate.ToShortDateString)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td colspan=""")
                        sb.Append(mURD.VisibleColumnCount)
                        sb.Append(""">&nbsp;</td></tr>")
                        sb.Append(vbCrLf)
                        sb.Append("</table></td></tr>")
                        sb.Append(vbCrLf)
                        sb.Append("</thead>")
                        ' Accounts form the outer loop and cost centers the inner one. Without
                        ' page breaks, each account lists all its cost centers one after another.
                        ' With page breaks, each table lists every account for a single cost
                        ' center.
                        For Each iAcc As Integer In mArAccountIDs
                            For i As Integer = 0 To ccArray.Count - 1
                                Dim ithcc As ComboObj = ccArray.Item(i)
                                Dim iCostCenterID As Integer = ithcc.ID
                                ' Totals, balances and the show flag start again at zero for every
                                ' pair.
                                Dim beginningBalance As Decimal = 0.0
                                Dim totdebits As Decimal = 0.0
                                Dim totcredits As Decimal = 0.0
                                Dim endingBalance As Decimal = 0.0
                                Dim bShow As Boolean = False

                                ' Selects the pair's Accounts row. RunReport created one per pair
                                ' unless the account or cost-center lists repeat an ID.
                                Dim drA() As DataRow = dtAccounts.Select("AccountID = " & AlmeVo.xNullFunctions.iNull(iAcc, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(iCostCenterID, 1, True))
                                ' Selects the pair's entries that survived the void and source
                                ' filters, sorted by AccountNumber.
                                Dim drGLE() As DataRow = dtJE.Select("AccountID = " & AlmeVo.xNullFunctions.iNull(iAcc, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(iCostCenterID, 1, True), "AccountNumber ASC")
                                Dim drGLECount As Integer = drGLE.Length
                                Dim bAccountInactive As Boolean = False
                                ' Inactive accounts are struck through in the heading. An account
                                ' missing from mArAccounts is shown as active.
                                Dim objGLAcc As GLAccount = Me.mArAccounts.Find(Function(ac) ac.AccountID = iAcc)
                                If (objGLAcc IsNot Nothing) Then bAccountInactive = objGLAcc.Inactive
                                ' A pair with exactly one row prints only when a balance forward,
                                ' a retained-earnings amount or the row's Amount is non-zero. Two
                                ' or more rows always print. A pair with no GLE rows never prints,
                                ' whatever its balance forward.
                                If drGLECount = 1 Then
                                    ' only proceed with this account if a non-bs item OR a bs item that does not have a 0 balance
                                    For Each dr As DataRow In drA
                                        Dim bIsRE As Boolean = False
                                        ' Only types that are not balance-sheet items use the
                                        ' fiscal-year balance forward, and only when zero balances
                                        ' is on.
                                        bIsRE = Not Me.IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType")))

                                        ' With zero balances on, the pair's retained-earnings
                                        ' amount is looked up by cost center, and a non-zero
                                        ' amount alone is enough to make the pair print.
                                        If iAcc = mREOperatingGLAccountID And mZeroBalances Then
                                            ' The first entry whose ID matches the cost center
                                            ' wins.
                                            For Each o As ComboObj In mCalculatedOperatingREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedOperatingREAmount2 = o.Tag
                                                    Exit For
                                                End If
                                            Next
                                            ' When no entry matches the cost center, the field
                                            ' still holds the amount from the last match, and that
                                            ' value is the one tested here.
                                            If mCalculatedOperatingREAmount2 <> 0 Then bShow = True
                                        End If
                                        If iAcc = mREReserveGLAccountID And mZeroBalances Then
                                            For Each o As ComboObj In mCalculatedReserveREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedReserveREAmount2 = o.Tag
                                                    Exit For
                                                End If
                                            Next
                                            If mCalculatedReserveREAmount2 <> 0 Then bShow = True
                                        End If
                                        ' With zero balances off, BalForward decides for every
                                        ' type. With them on, types that are not balance-sheet
                                        ' items are judged by FYBalForward instead.
                                        If mZeroBalances Then
                                            If bIsRE Then
                                                If xNullFunctions.decNull(dr("FYBalForward"), 0, True) <> 0 Then bShow = True
                                            Else
                                                If xNullFunctions.decNull(dr("BalForward"), 0, True) <> 0 Then bShow = True
                                            End If
                                        Else
                                            If xNullFunctions.decNull(dr("BalForward"), 0, True) <> 0 Then bShow = True
                                        End If
                                    Next
                                    If Not bShow Then
                                        ' Reached only when no balance made the pair show. Any
                                        ' non-zero Amount among the pair's rows then makes it
                                        ' print.
                                        For Each dr As DataRow In drGLE
                                            If xNullFunctions.decNull(dr("Amount"), 0, True) <> 0 Then bShow = True
                                        Next
                                    End If
                                ElseIf drGLECount > 1 Then
                                    bShow = True
                                End If
                                If bShow Then
                                    ' Only the first row is read, for the account heading; the
                                    ' loop exits after it.
                                    For Each drGLENames As DataRow In drGLE
                                        ' Account heading: client and category on the first line,
                                        ' account and type on the second, and the cost center on
                                        ' the third.
                                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4"" border=""0"">")
                                        sb.Append(vbCrLf)
                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" width=""33%"">Client: ")
                                        sb.Append(Me.ClientName)
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" colspan=""")
                                        ' The Client cell takes one column, so the next cell spans
                                        ' the remaining visible columns.
                                        sb.Append(mURD.VisibleColumnCount - 1)
                                        sb.Append(""">Account Category: ")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountCategory")))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" width=""33%"">Account: ")
                                        ' A struck-through account number and name mark an
                                        ' inactive account.
                                        If bAccountInactive Then sb.Append("<s>")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountNumber")))
                                        sb.Append(" - ")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountName")))
                                        If bAccountInactive Then sb.Append("</s>")
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" colspan=""")
                                        sb.Append(mURD.VisibleColumnCount - 1)
                                        sb.Append(""">Account Type: ")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountType")))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" colspan=""")
                                        sb.Append(mURD.VisibleColumnCount)
                                        sb.Append(""">" & "<b>" & ithcc.Text & "</b></td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</table></td></tr>")
                                        sb.Append(vbCrLf)
                                        Exit For
                                    Next
                                    ' BeginningBalance ' activity , with an ending balance after each entry and at the end of the account print total debits, total credits and ending balance
                                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4"" border=""0"">")
                                    sb.Append(vbCrLf)

                                    Dim colType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)
                                    ' A Blank column takes the class of the nearest non-blank
                                    ' column to its left; a leading Blank column gets the class
                                    ' Blank. The DisplayName of a Blank column is overwritten on
                                    ' the report definition's own column object.
                                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If c.Include Then
                                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                colType = c.ColumnType
                                            Else
                                                c.DisplayName = "&nbsp;"
                                            End If

                                            sb.Append("<th class=""" & colType.ToString & """>")
                                            sb.Append(c.DisplayName)
                                            sb.Append("</th>")
                                            sb.Append(vbCrLf)
                                        End If
                                    Next
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)

                                    ' drA normally holds the pair's single Accounts row, so one
                                    ' beginning-balance row is written.
                                    For Each dr As DataRow In drA
                                        Dim dBegBal As Decimal = 0
                                        Dim bIsRE As Boolean = False
                                        ' With zero balances on, a type that is not a
                                        ' balance-sheet item starts from FYBalForward, the figure
                                        ' loaded with mFYSD. Balance-sheet types always start from
                                        ' BalForward.
                                        bIsRE = Not Me.IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType")))

                                        If Me.mZeroBalances And bIsRE Then
                                            dBegBal = xNullFunctions.decNull(dr("FYBalForward"), 0, True)
                                        Else
                                            dBegBal = xNullFunctions.decNull(dr("BalForward"), 0, True)
                                        End If
                                        ' With zero balances on, the cost center's
                                        ' retained-earnings amount is added to the opening figure
                                        ' of the matching account. Example: a balance forward of
                                        ' 1,000.00 and an amount of 250.00 give a beginning
                                        ' balance of 1,250.00. In this layout the amount is added
                                        ' for every pair of that account.
                                        If iAcc = mREOperatingGLAccountID And mZeroBalances Then
                                            For Each o As ComboObj In mCalculatedOperatingREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedOperatingREAmount2 = o.Tag
                                                    Exit For
                                                End If
                                            Next
                                            dBegBal += mCalculatedOperatingREAmount2
                                        End If
                                        ' The reserve amount is added the same way for the reserve
                                        ' account. If one account ID is both, both amounts are
                                        ' added.
                                        If iAcc = mREReserveGLAccountID And mZeroBalances Then
                                            For Each o As ComboObj In mCalculatedReserveREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedReserveREAmount2 = o.Tag
                                                    Exit For
                                                End If
                                            Next
                                            dBegBal += mCalculatedReserveREAmount2
                                        End If



                                        ' From here on, beginningBalance carries the running
                                        ' balance and endingBalance keeps the opening figure. The
                                        ' summary rows print them as the balance and as the
                                        ' beginning balance. drA holds one row per pair, because
                                        ' the Accounts table gets one row for each account and
                                        ' cost center.
                                        beginningBalance += dBegBal
                                        endingBalance = dBegBal


                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)

                                        ' colType is reset for each row, so Blank cells take their
                                        ' class only from columns to their left in that same row.
                                        colType = UserReportDefinition.ColumnTypes.Blank
                                        ' The beginning-balance row fills only the posting-date
                                        ' and balance columns; every other included column gets an
                                        ' empty cell, so the row keeps the header's column count.
                                        For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If c.Include Then
                                                If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                    colType = c.ColumnType
                                                End If
                                                If c.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                    sb.Append("<td class=""" & c.ColumnType.ToString & """><b>Beginning Balance</b></td>")
                                                    sb.Append(vbCrLf)
                                                ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                    sb.Append("<td class=""" & c.ColumnType.ToString & """>")
                                                    sb.Append(FormatCurrency(dBegBal, 2))
                                                    sb.Append("</td>")
                                                    sb.Append(vbCrLf)
                                                ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                    sb.Append("<td class=""" & colType.ToString & """>&nbsp;</td>")
                                                    sb.Append(vbCrLf)
                                                Else
                                                    sb.Append("<td>&nbsp;</td>")
                                                    sb.Append(vbCrLf)
                                                End If
                                            End If
                                        Next
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)

                                    Next
                                    ' Zero-amount rows are neither printed nor totalled. Debits
                                    ' add to the running balance and credits subtract from it.
                                    ' Example: opening 100.00, a debit of 50.00 and a credit of
                                    ' 30.00 give balances of 150.00 and 120.00, totals of 50.00
                                    ' and 30.00, and a net change of 20.00.
                                    For Each drGLENames As DataRow In drGLE
                                        If xNullFunctions.decNull(drGLENames("Amount"), 0, True) <> 0 Then
                                            ' The Debit flag picks between the amount and its
                                            ' negation. Both are computed, because IIf evaluates
                                            ' both of its arguments.
                                            beginningBalance += IIf(xNullFunctions.bNull(drGLENames("Debit"), 0, True), xNullFunctions.decNull(drGLENames("Amount")), (xNullFunctions.decNull(drGLENames("Amount")) * -1))
                                            ' The same flag sends the amount to either the debit
                                            ' or the credit total, so each printed row adds to
                                            ' exactly one total.
                                            If xNullFunctions.bNull(drGLENames("Debit"), 0, True) Then
                                                totdebits += xNullFunctions.decNull(drGLENames("Amount"))
                                            Else
                                                totcredits += xNullFunctions.decNull(drGLENames("Amount"))
                                            End If


                                            sb.Append("<tr>")
                                            sb.Append(vbCrLf)

                                            colType = UserReportDefinition.ColumnTypes.Blank
                                            For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If c.Include Then
                                                    If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                        colType = c.ColumnType
                                                    End If
                                                    ' Each column type below maps to one field of the
                                                    ' GLE row or to the running balance.
                                                    If c.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        ' PostingDate passes through dNull and CDate before
                                                        ' it is shown as a short date.
                                                        sb.Append(CDate(xNullFunctions.dNull((drGLENames("PostingDate")))).ToShortDateString)
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLSource Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        ' Source 0, 1, 2 and 3 show AR, AP, GL and blank.
                                                        ' Choose returns Nothing for an index outside 1 to
                                                        ' 4, so any other source prints an empty cell.
                                                        sb.Append(Choose(xNullFunctions.iNull(drGLENames("Source")) + 1, "AR", "AP", "GL", ""))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLDescription Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        sb.Append(xNullFunctions.sNull(drGLENames("Description")))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLDescriptionLong Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        sb.Append(xNullFunctions.sNull(drGLENames("LongDescription")))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLCostCenter Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        ' CostCenterName comes from the GLE row itself, not
                                                        ' from the Accounts table or the ComboObj.
                                                        sb.Append(xNullFunctions.sNull(drGLENames("CostCenterName")))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        ' A debit row shows its amount under Debit and a
                                                        ' non-breaking space under Credit; a credit row does
                                                        ' the reverse.
                                                        sb.Append(IIf(xNullFunctions.bNull(drGLENames("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(drGLENames("Amount")), 2), "&nbsp;"))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        sb.Append(IIf(xNullFunctions.bNull(drGLENames("Debit"), 0, True), "&nbsp;", FormatCurrency(xNullFunctions.decNull(drGLENames("Amount")), 2)))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        ' Shows the running balance after this entry.
                                                        sb.Append(FormatCurrency(beginningBalance, 2))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLID Then
                                                        sb.Append("<td class=""")
                                                        sb.Append(c.ColumnType.ToString)
                                                        sb.Append(""">")
                                                        sb.Append(xNullFunctions.iNull(drGLENames("GLID")))
                                                        sb.Append("</td>")
                                                        sb.Append(vbCrLf)
                                                    ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                        sb.Append("<td class=""" & colType.ToString & """>&nbsp;</td>")
                                                        sb.Append(vbCrLf)
                                                    End If
                                                End If
                                            Next
                                            sb.Append("</tr>")
                                            sb.Append(vbCrLf)
                                        End If
                                    Next

                                    ' Account-total row: a label under the posting date, and the
                                    ' debit and credit totals and the closing balance in their own
                                    ' columns.
                                    colType = UserReportDefinition.ColumnTypes.Blank
                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)
                                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If c.Include Then
                                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                colType = c.ColumnType
                                            End If
                                            If c.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                ' Class names are built as "total" or "totalNB" plus
                                                ' the column type name, for example totalGLDebit.
                                                ' These cells are styled only where the style
                                                ' section from BuildStyleSection defines those
                                                ' classes.
                                                sb.Append("<td class=""" & "total" & c.ColumnType.ToString & """>Account Total</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLDebit Then
                                                sb.Append("<td  class=""" & "total" & c.ColumnType.ToString & """>")
                                                sb.Append(FormatCurrency(totdebits, 2))
                                                sb.Append("</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLCredit Then
                                                sb.Append("<td  class=""" & "total" & c.ColumnType.ToString & """>")
                                                sb.Append(FormatCurrency(totcredits, 2))
                                                sb.Append("</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                sb.Append("<td  class=""" & "total" & c.ColumnType.ToString & """>")
                                                ' The closing balance equals the balance on the last
                                                ' printed entry, or the opening figure when no entry
                                                ' printed.
                                                sb.Append(FormatCurrency(beginningBalance, 2))
                                                sb.Append("</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                sb.Append("<td  class=""" & "total" & colType.ToString & """>&nbsp;</td>")
                                                sb.Append(vbCrLf)
                                            Else
                                                sb.Append("<td class=""" & "total" & """>&nbsp;</td>")
                                                sb.Append(vbCrLf)
                                            End If
                                        End If
                                    Next
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)

                                    ' The second summary row shows the opening figure under the
                                    ' balance column.
                                    colType = UserReportDefinition.ColumnTypes.Blank
                                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If c.Include Then
                                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                colType = c.ColumnType
                                            End If
                                            If c.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                ' This row shows the opening figure kept in
                                                ' endingBalance.
                                                sb.Append("<td class=""" & "totalNB" & c.ColumnType.ToString & """>Beginning Balance</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                sb.Append("<td class=""" & "totalNB" & c.ColumnType.ToString & """>")
                                                sb.Append(FormatCurrency(endingBalance, 2))
                                                sb.Append("</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                sb.Append("<td  class=""" & "totalNB" & colType.ToString & """>&nbsp;</td>")
                                                sb.Append(vbCrLf)
                                            Else
                                                sb.Append("<td>&nbsp;</td>")
                                                sb.Append(vbCrLf)
                                            End If
                                        End If
                                    Next
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)

                                    ' The third summary row shows the net change for the period
                                    ' under the balance column.
                                    colType = UserReportDefinition.ColumnTypes.Blank
                                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If c.Include Then
                                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                colType = c.ColumnType
                                            End If
                                            If c.ColumnType = UserReportDefinition.ColumnTypes.GLPostingDate Then
                                                sb.Append("<td class=""" & "totalNB" & c.ColumnType.ToString & """>Net Change</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.GLBalance Then
                                                sb.Append("<td class=""" & "totalNB" & c.ColumnType.ToString & """>")
                                                ' Net change is the running balance minus the
                                                ' opening figure; for example, 120.00 - 100.00 =
                                                ' 20.00.
                                                sb.Append(FormatCurrency(beginningBalance - endingBalance, 2))
                                                sb.Append("</td>")
                                                sb.Append(vbCrLf)
                                            ElseIf c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                                sb.Append("<td  class=""" & "totalNB" & colType.ToString & """>&nbsp;</td>")
                                                sb.Append(vbCrLf)
                                            Else
                                                sb.Append("<td>&nbsp;</td>")
                                                sb.Append(vbCrLf)
                                            End If
                                        End If
                                    Next
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)


                                    ' Two blank rows separate this pair's block from the next one.
                                    sb.Append("<tr><td colspan=""")
                                    sb.Append(mURD.VisibleColumnCount)
                                    sb.Append(""">&nbsp;</td></tr>")
                                    sb.Append(vbCrLf)


                                    sb.Append("<tr><td colspan=""")
                                    sb.Append(mURD.VisibleColumnCount)
                                    sb.Append(""">&nbsp;</td></tr>")
                                    sb.Append(vbCrLf)
                                    sb.Append("</table></td></tr>")
                                    sb.Append(vbCrLf)
                                End If
                            Next
                        Next
                        ' Closes the outer table of this pass.
                        sb.Append("</table>")
                        sb.Append(vbCrLf)

                        ' Writes a page break and moves to the next cost center. In non-break mode
                        ' cc already equals the last index, so this branch is never reached there.
                        ' Because ccArray is the same list as mARCostCenterIDS in that mode, the
                        ' Clear would otherwise empty the member list.
                        If cc < mARCostCenterIDS.Count - 1 Then
                            sb.Append("<p class=""break"">&nbsp;</p>")
                            cc += 1
                            ccArray.Clear()
                            ccArray.Add(mARCostCenterIDS(cc))
                        Else
                            bCC = False
                        End If
                    End While
                    ' The body is built in one StringBuilder and added in a single call after the
                    ' last pass, so an exception during any pass leaves none of the body added.
                    Me.AddHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            Else
                Try
                    ' Fixed layout. Its paging works the same way, but its headings and columns
                    ' are written directly instead of from a definition.
                    Dim ccArray As New ArrayList
                    Dim cc As Integer = 0
                    Dim bCC As Boolean = True
                    ' Same cost-center paging as the report-definition layout: one cost center per
                    ' pass with page breaks, all of them in a single pass without.
                    If mbPageBreakByCostCenter Then 'Only one CC at a time.
                        ccArray.Add(mARCostCenterIDS(cc))
                    Else
                        ccArray = mARCostCenterIDS
                        cc = mARCostCenterIDS.Count - 1 '0 based arrayList
                    End If

                    While bCC
                        sb.Append("<table width = ""100%"" border=""0"">")
                        sb.Append(vbCrLf)

                        ' header
                        sb.Append("<thead>")
                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                        ' Fixed-layout heading rows span eight columns, whatever mShowGLIDS is set
                        ' to.
                        sb.Append("<tr><td colspan=""8"" class=""header"">")
                        sb.Append(Me.ClientName)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td colspan=""8"" class=""header"">")
                        sb.Append(Me.ReportTitle)
                        ' The title uses the cost center's ToString, while the account heading
                        ' below uses its Text.
                        If mbPageBreakByCostCenter And ccArray.Count > 0 Then sb.Append(" - " & xNullFunctions.sNull(ccArray.Item(0).ToString))

                        sb.Append("</td></tr>")
                        sb.Append("<tr><td colspan=""8"" class=""header"">")
                        sb.Append(Me.mStartDate.ToShortDateString)
                        sb.Append(" - ")
                        sb.Append(Me.mEndDate.ToShortDateString)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append(vbCrLf)
                        sb.Append("</table></td></tr>")
                        sb.Append(vbCrLf)
                        sb.Append("</thead>")

                        ' Holds the rows of the pair just written, so they can be deleted at the
                        ' start of the next pair.
                        Dim arList As New ArrayList
                        ' Set once the operating retained-earnings amount has been added for the
                        ' current pair.
                        Dim bMarkREObalance As Boolean = False
                        For Each iAcc As Integer In mArAccountIDs
                            For i As Integer = 0 To ccArray.Count - 1
                                Dim ithcc As ComboObj = ccArray.Item(i)
                                Dim iCostCenterID As Integer = ithcc.ID
                                bMarkREObalance = False
                                ' Before each pair is selected, the previous pair's rows are
                                ' deleted from GLE and the deletions are committed. The table
                                ' shrinks as the report proceeds, and when the method ends only
                                ' the last pair's rows and unprinted pairs' rows are left. Pairs
                                ' never share rows, since each Select filters on both account and
                                ' cost center.
                                If arList IsNot Nothing Then
                                    For Each dr As DataRow In arList
                                        dr.Delete()
                                    Next
                                    mDS.Tables("GLE").AcceptChanges()
                                    arList = New ArrayList
                                End If
                                Dim beginningBalance As Decimal = 0.0
                                Dim totdebits As Decimal = 0.0
                                Dim totcredits As Decimal = 0.0
                                Dim endingBalance As Decimal = 0.0
                                Dim bShow As Boolean = False

                                Dim drA() As DataRow = dtAccounts.Select("AccountID = " & AlmeVo.xNullFunctions.iNull(iAcc, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(iCostCenterID, 1, True))
                                Dim drGLE() As DataRow = dtJE.Select("AccountID = " & AlmeVo.xNullFunctions.iNull(iAcc, 1, True) & " AND CostCenterID = " & AlmeVo.xNullFunctions.iNull(iCostCenterID, 1, True), "AccountNumber ASC")
                                Dim drGLECount As Integer = drGLE.Length
                                Dim bAccountInactive As Boolean = False
                                Dim objGLAcc As GLAccount = Me.mArAccounts.Find(Function(ac) ac.AccountID = iAcc)
                                If (objGLAcc IsNot Nothing) Then bAccountInactive = objGLAcc.Inactive
                                ' Each If below has an Else that sets bShow. A single-row pair
                                ' therefore prints whenever its Accounts row exists, unless zero
                                ' balances are on and the account is both the operating and the
                                ' reserve retained-earnings account; only then do the amounts and
                                ' balance forwards decide. Amount is never tested in this layout.
                                If drGLECount = 1 Then
                                    For Each dr As DataRow In drA
                                        Dim bIsRE As Boolean = False
                                        bIsRE = Not Me.IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType")))

                                        If iAcc = mREOperatingGLAccountID And mZeroBalances Then
                                            ' There is no Exit For here, unlike the
                                            ' report-definition layout, so the last matching entry
                                            ' is the one kept.
                                            For Each o As ComboObj In mCalculatedOperatingREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedOperatingREAmount2 = o.Tag
                                                End If
                                            Next
                                            If mCalculatedOperatingREAmount2 <> 0 Then bShow = True
                                        Else
                                            bShow = True
                                        End If

                                        If iAcc = mREReserveGLAccountID And mZeroBalances Then
                                            For Each o As ComboObj In mCalculatedReserveREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedReserveREAmount2 = o.Tag
                                                End If
                                            Next
                                            If mCalculatedReserveREAmount2 <> 0 Then bShow = True
                                        Else
                                            bShow = True
                                        End If

                                        If mZeroBalances Then
                                            If bIsRE Then
                                                If xNullFunctions.decNull(dr("FYBalForward"), 0, True) <> 0 Then bShow = True
                                            Else
                                                If xNullFunctions.decNull(dr("BalForward"), 0, True) <> 0 Then bShow = True
                                            End If
                                        Else
                                            If xNullFunctions.decNull(dr("BalForward"), 0, True) <> 0 Then bShow = True
                                        End If
                                    Next
                                ElseIf drGLECount > 1 Then
                                    bShow = True
                                End If
                                If bShow Then
                                    ' Only the first row is read, for the account heading.
                                    For Each drGLENames As DataRow In drGLE
                                        ' Fixed heading: a blank lead cell, then client and
                                        ' category, account and type, and the cost center spanning
                                        ' six columns.
                                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                                        sb.Append(vbCrLf)
                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td>&nbsp;</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" width=""33%"">Client: ")
                                        sb.Append(Me.ClientName)
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" width=""33%"">Account Category: ")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountCategory")))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td width=""33%"">&nbsp;</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td>&nbsp;</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" width=""33%"">Account: ")
                                        If bAccountInactive Then sb.Append("<s>")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountNumber")))
                                        sb.Append(" - ")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountName")))
                                        If bAccountInactive Then sb.Append("</s>")
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" width=""33%"">Account Type: ")
                                        sb.Append(xNullFunctions.sNull(drGLENames("AccountType")))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td width=""33%"">&nbsp;</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td>&nbsp;</td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("<td class=""headerSec"" colspan=""6""><b>")
                                        ' Text is written as it stands, inside bold tags.
                                        sb.Append(ithcc.Text)
                                        sb.Append("</b></td>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)
                                        sb.Append("</table></td></tr>")
                                        sb.Append(vbCrLf)
                                        Exit For
                                    Next
                                    ' BeginningBalance ' activity , with an ending balance after each entry and at the end of the account print total debits, total credits and ending balance
                                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                                    sb.Append(vbCrLf)
                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)
                                    ' The empty first heading matches the empty first cell of
                                    ' every entry row.
                                    sb.Append("<th>&nbsp;</th>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<th align=""left"">Posting Date</th>")
                                    sb.Append(vbCrLf)
                                    ' The GLID header here and the GLID cell below must stay in
                                    ' step, so rows line up with the headers.
                                    If mShowGLIDS Then
                                        sb.Append("<th align=""left"">GLID</th>")
                                        sb.Append(vbCrLf)
                                    End If
                                    sb.Append("<th align=""center"">Source</th>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<th align=""left"">Description</th>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<th>Cost Center</th>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<th align=""right"">Debit</th>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<th align=""right"">Credit</th>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<th align=""right"">Balance</th>")
                                    sb.Append(vbCrLf)

                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)

                                    For Each dr As DataRow In drA
                                        Dim dBegBal As Decimal = 0
                                        Dim bIsRE As Boolean = False
                                        bIsRE = Not Me.IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType")))

                                        ' The opening figure is chosen as in the report-definition
                                        ' layout: FYBalForward only with zero balances on and a
                                        ' type that is not a balance-sheet item, otherwise
                                        ' BalForward.
                                        If Me.mZeroBalances And bIsRE Then
                                            dBegBal = xNullFunctions.decNull(dr("FYBalForward"), 0, True)
                                        Else
                                            dBegBal = xNullFunctions.decNull(dr("BalForward"), 0, True)
                                        End If
                                        If iAcc = mREOperatingGLAccountID And mZeroBalances Then
                                            ' There is no Exit For, so when a cost center appears
                                            ' more than once in the list, the last match wins.
                                            For Each o As ComboObj In mCalculatedOperatingREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedOperatingREAmount2 = o.Tag
                                                End If
                                            Next

                                        End If
                                        If iAcc = mREReserveGLAccountID And mZeroBalances Then
                                            For Each o As ComboObj In mCalculatedReserveREAmounts
                                                If o.ID = iCostCenterID Then
                                                    mCalculatedReserveREAmount2 = o.Tag
                                                End If
                                            Next
                                        End If


                                        ' The operating retained-earnings amount is added once for
                                        ' each cost center printed for that account, because
                                        ' bMarkREObalance is reset for every pair. The reserve
                                        ' amount is added for every cost center.
                                        If Me.mZeroBalances And iAcc = mREOperatingGLAccountID And Not bMarkREObalance Then
                                            dBegBal += mCalculatedOperatingREAmount2
                                            bMarkREObalance = True
                                        End If
                                        If Me.mZeroBalances And iAcc = mREReserveGLAccountID Then
                                            dBegBal += mCalculatedReserveREAmount2
                                        End If

                                        ' As in the other layout, beginningBalance becomes the
                                        ' running balance and endingBalance keeps the opening
                                        ' figure.
                                        beginningBalance += dBegBal
                                        endingBalance = dBegBal


                                        sb.Append("<tr>")
                                        sb.Append(vbCrLf)
                                        ' Seven spanned cells plus the amount cell make eight, the
                                        ' width of the heading row when mShowGLIDS is off.
                                        sb.Append("<td align=""left"" colspan=""7""><b>Beginning Balance</b></td>")
                                        sb.Append(vbCrLf)

                                        sb.Append("<td align=""right"">")
                                        sb.Append(FormatCurrency(dBegBal, 2))
                                        sb.Append("</td>")
                                        sb.Append(vbCrLf)

                                        sb.Append("</tr>")
                                        sb.Append(vbCrLf)

                                    Next
                                    ' Same running-balance rule as the report-definition layout:
                                    ' debits add, credits subtract, zero amounts are skipped.
                                    For Each drGLENames As DataRow In drGLE
                                        If xNullFunctions.decNull(drGLENames("Amount"), 0, True) <> 0 Then
                                            beginningBalance += IIf(xNullFunctions.bNull(drGLENames("Debit"), 0, True), xNullFunctions.decNull(drGLENames("Amount")), (xNullFunctions.decNull(drGLENames("Amount")) * -1))
                                            If xNullFunctions.bNull(drGLENames("Debit"), 0, True) Then
                                                totdebits += xNullFunctions.decNull(drGLENames("Amount"))
                                            Else
                                                totcredits += xNullFunctions.decNull(drGLENames("Amount"))
                                            End If

                                            sb.Append("<tr>")
                                            sb.Append(vbCrLf)
                                            ' Leading blank cell under the empty first heading.
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append(vbCrLf)
                                            sb.Append("<td align=""left"">")
                                            sb.Append(CDate(xNullFunctions.dNull((drGLENames("PostingDate")))).ToShortDateString)
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)
                                            ' The GLID cell is written under the same flag as the
                                            ' GLID heading.
                                            If mShowGLIDS Then
                                                sb.Append("<td align=""left"">")
                                                sb.Append(xNullFunctions.iNull(drGLENames("GLID")))
                                                sb.Append("</td>")
                                                sb.Append(vbCrLf)
                                            End If
                                            sb.Append("<td align=""center"">")
                                            ' Same source mapping as above. Values outside 0 to 3
                                            ' print nothing.
                                            sb.Append(Choose(xNullFunctions.iNull(drGLENames("Source")) + 1, "AR", "AP", "GL", ""))
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)

                                            sb.Append("<td align=""left"">")
                                            sb.Append(xNullFunctions.sNull(drGLENames("Description")))
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)

                                            sb.Append("<td align=""center"">")
                                            sb.Append(xNullFunctions.sNull(drGLENames("CostCenterName")))
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)

                                            sb.Append("<td align=""right"">")
                                            sb.Append(IIf(xNullFunctions.bNull(drGLENames("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(drGLENames("Amount")), 2), "&nbsp;"))
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)
                                            sb.Append("<td align=""right"">")
                                            sb.Append(IIf(xNullFunctions.bNull(drGLENames("Debit"), 0, True), "&nbsp;", FormatCurrency(xNullFunctions.decNull(drGLENames("Amount")), 2)))
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)
                                            sb.Append("<td align=""right"">")
                                            ' Running balance after this entry.
                                            sb.Append(FormatCurrency(beginningBalance, 2))
                                            sb.Append("</td>")
                                            sb.Append(vbCrLf)

                                            sb.Append("</tr>")
                                            sb.Append(vbCrLf)
                                        End If
                                        ' Every row of the pair is queued for deletion, including
                                        ' zero-amount rows that were not printed.
                                        arList.Add(drGLENames)
                                    Next

                                    ' account total
                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)

                                    ' Five spanned cells plus the debit, credit and balance totals
                                    ' make eight cells.
                                    sb.Append("<td  class=""total""align=""left"" colspan=""5""><b>Account Total</b></td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td  class=""total""align=""right"">")
                                    sb.Append(FormatCurrency(totdebits, 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td class=""total"" align=""right"">")
                                    sb.Append(FormatCurrency(totcredits, 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td class=""total"" align=""right"">")
                                    sb.Append(FormatCurrency(beginningBalance, 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)

                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)

                                    ' Shows the opening figure kept in endingBalance.
                                    sb.Append("<td  class=""headerSec""align=""left"" colspan=""3""><b>Beginning Balance</b></td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td  class=""headerSec""align=""right"">")
                                    sb.Append(FormatCurrency(endingBalance, 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)

                                    sb.Append("<tr>")
                                    sb.Append(vbCrLf)

                                    ' Net-change summary row, laid out the same way as the
                                    ' beginning-balance row above it.
                                    sb.Append("<td  class=""headerSec""align=""left"" colspan=""3""><b>Net Change</b></td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("<td  class=""headerSec""align=""right"">")
                                    ' Running balance minus opening figure, as in the
                                    ' report-definition layout.
                                    sb.Append(FormatCurrency(beginningBalance - endingBalance, 2))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                    sb.Append("</tr>")
                                    sb.Append(vbCrLf)

                                    ' Two blank rows separate this pair's block from the next one.
                                    sb.Append("<tr><td colspan=""8"">&nbsp;</td></tr>")
                                    sb.Append(vbCrLf)

                                    sb.Append("<tr><td colspan=""8"">&nbsp;</td></tr>")
                                    sb.Append(vbCrLf)
                                    sb.Append("</table></td></tr>")
                                    sb.Append(vbCrLf)
                                End If
                            Next
                        Next
                        sb.Append("</table>")
                        sb.Append(vbCrLf)

                        ' The same paging step as the report-definition layout: move to the next
                        ' cost center, or end the loop.
                        If (cc < mARCostCenterIDS.Count - 1) Then
                            sb.Append("<p class=""break"">&nbsp;</p>")
                            cc += 1
                            ccArray.Clear()
                            ccArray.Add(mARCostCenterIDS(cc))
                        Else
                            bCC = False
                        End If
                    End While
                    ' The whole fixed-layout body is added in one call once every pass has
                    ' finished.
                    Me.AddHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
        Catch ex As Exception
            ' Logs the fault against this method and rethrows. This is reached only by exceptions
            ' outside the inner handlers.
            LoggingService.MethodTimeLogger.Fault(GetType(GLReportByCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(GLReportByCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
