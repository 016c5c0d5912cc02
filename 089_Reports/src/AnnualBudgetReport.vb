' Builds an HTML annual budget report for one client, with one currency column per year running
' from the budget year back through a chosen number of earlier years. RunReport loads the client's
' accounts and each year's budget amounts into the DataSet mDS through stored procedures. It
' copies every account row once per cost center, fills the year columns of each copy, then calls
' RunHTMLReport. RunHTMLReport walks mCostCenters in list order and uses CreateTableHeader to
' write one table per cost center, each with income, expense and budget-difference rows. When
' cost-center sorting is on, it ends with a grand total across cost centers, drawn from the field
' lists the per-table loop fills.
Imports Microsoft.VisualBasic
Imports AlmeVo

Public Class AnnualBudgetReport
  Inherits CommonClasses.ReportBase

  Private mDS As DataSet
  Private mBudgetYear As Integer
  ''' <summary>
  ''' Count of years before mBudgetYear to include, so the report has mNumberOfYears + 1 year
  ''' columns; a negative value makes every year loop run zero times.
  ''' </summary>
  Private mNumberOfYears As Integer = 0
  Private mCostCenterSort As Boolean = False
  ''' <summary>
  ''' Distinct cost-center IDs in first-seen order, which sets the table order. RunReport always
  ''' adds 0, shown as "None", and without cost-center sorting nothing else is added.
  ''' </summary>
  Private mCostCenters As New List(Of Integer)
  ''' <summary>
  ''' Per-column totals of the section being written; cleared after each Total Income and Total
  ''' Expense row.
  ''' </summary>
  Private mSubTotals As New ArrayList
  ''' <summary>
  ''' Income and expense totals of the current cost center, one per year column, cleared after each
  ''' table.
  ''' </summary>
  Private mIncomes As New ArrayList
  Private mExpenses As New ArrayList
  Private mBudgetDifferences As New ArrayList
  ''' <summary>
  ''' Receives one block of year differences per cost center and is never cleared here, so the grand
  ''' total can index it by cost center and year.
  ''' </summary>
  Private mGrandBudgetDifferences As New ArrayList
  ''' <summary>
  ''' Passed to the stored procedures only while the first (budget) year is loaded, then reset to 0.
  ''' </summary>
  Private mInitialYearID As Integer = 0
  ''' <summary>
  ''' Table width written into the CSS; narrower when only one year column is shown.
  ''' </summary>
  Private mWidth As String = "100%"

  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "AnnualBudgetReport"
    End Get
  End Property

  Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dBudgetYear As Integer, iNumberOfYears As Integer, bCostCenterSort As Boolean)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AnnualBudgetReport)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mBudgetYear = dBudgetYear
    mNumberOfYears = iNumberOfYears
    mCostCenterSort = bCostCenterSort
    If mNumberOfYears < 1 Then
      mWidth = "80%"
    End If
  End Sub
  ''' <summary>
  ''' Same as the first constructor, but also supplies the initial year ID used for the first year's
  ''' budget queries.
  ''' </summary>
  Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dBudgetYear As Integer, iNumberOfYears As Integer, bCostCenterSort As Boolean, iYearID As Integer)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AnnualBudgetReport)
    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mBudgetYear = dBudgetYear
    mNumberOfYears = iNumberOfYears
    mCostCenterSort = bCostCenterSort
    mInitialYearID = iYearID
    If mNumberOfYears < 1 Then
      mWidth = "80%"
    End If
  End Sub

  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(GetType(AnnualBudgetReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim watch As Stopwatch = Stopwatch.StartNew()
    Try
      ' The inner handler turns any exception into erMsg and a False result, so the outer handler
      ' only sees exceptions raised outside it.
      Try

        mDS = New DataSet
        Dim sSQL As String
        Dim clone As System.Data.DataTable
        'Get all the possible accounts
        sSQL = ""
        sSQL = "Exec [RPT_LoadClientAccounts] " & iNull(ClientID, 1, True)

        If Not DT.SelectFill(sSQL, "Account", mDS, erMsg) Then
          Return False
        End If

        ' Added empty here; it is set per copy when account rows are duplicated per cost center
        ' below.
        mDS.Tables("Account").Columns.Add("CostCenterID", GetType(Integer))

        ' Cost center 0 makes sure every account gets at least one row and a table, even when no
        ' cost centers are loaded.
        If Not mCostCenters.Contains(0) Then
          mCostCenters.Add(0)
        End If

        ' Counts down and includes both ends: with a count of 2 the years are the budget year and
        ' the two before it. sYear always equals Budget_Year.
        For Budget_Year As Integer = mBudgetYear To mBudgetYear - mNumberOfYears Step -1
          Dim sYear As Integer = mBudgetYear - (mBudgetYear - Budget_Year)

          ' Year columns are added newest first, and RunHTMLReport relies on this column order
          ' when it lines totals up with the headers.
          mDS.Tables("Account").Columns.Add(sYear.ToString(), GetType(Decimal))
          If mCostCenterSort = True Then
            ' Each year reloads the "CostCenters" table; IDs are merged into mCostCenters without
            ' duplicates, so a cost center seen in any year gets its own table.
            sSQL = "Exec [RPT_AnnualBudgetReportClientCostCenters] " & iNull(ClientID, 1, True) & ", " & iNull(sYear, 1, True)
            If Not DT.SelectFill(sSQL, "CostCenters", mDS, erMsg) Then
              Return False
            Else
              For Each row As DataRow In mDS.Tables("CostCenters").Rows()
                Dim i As Integer = CType(iNull(row("CostCenterID"), 0, True), Integer)
                If Not mCostCenters.Contains(i) Then
                  mCostCenters.Add(i)
                End If
              Next row
            End If
          End If
          If mCostCenterSort = False Then
            ' The table is named after the year, matching the year column name so the lookup below
            ' can find that year's amounts by name.
            sSQL = "EXEC [RPT_AnnualBudgetReport] " & iNull(ClientID, 1, True) & ", " & iNull(sYear, 0, True) & ", " & iNull(mInitialYearID, 1, True)
            If Not DT.SelectFill(sSQL, sYear.ToString(), mDS, erMsg) Then
              Return False
            Else
              ' Cleared after the first successful year so later years are queried with 0.
              mInitialYearID = 0
            End If
          Else
            For Each Costcenter As Integer In mCostCenters
              ' One call per cost center, each loading into the same year table.
              sSQL = "Exec [RPT_AnnualBudgetReportCC] " & iNull(ClientID, 1, True) & ", " & iNull(sYear, 0, True) & ", " & iNull(Costcenter, 0, True) & ", " & iNull(mInitialYearID, 1, True)
              If Not DT.SelectFill(sSQL, sYear.ToString(), mDS, erMsg) Then
                Return False
              End If
            Next
            ' Reset only after the whole first-year cost-center loop, so every cost center of that
            ' year receives the initial ID.
            mInitialYearID = 0
          End If


        Next Budget_Year

        ' Clone copies only the schema, giving an empty table that receives one copy of each
        ' account per cost center.
        clone = mDS.Tables("Account").Clone()

        ' With 10 accounts and cost centers {0, 5, 7}, this yields 30 rows. Setting CostCenterID
        ' on the source row before reading ItemArray is what stamps each copy with its cost
        ' center.
        For Each row As DataRow In mDS.Tables("Account").Rows
          For Each CostCenter As Integer In mCostCenters
            row("CostCenterID") = CostCenter
            clone.Rows.Add(row.ItemArray)
          Next
        Next

        ' The expanded copy takes the name "Account", so every later lookup by that name sees the
        ' per-cost-center rows.
        mDS.Tables.Remove("Account")
        clone.TableName = "Account"
        mDS.Tables.Add(clone)

        'Insert the budget data into each Accounts per year, by CostCenter
        For Each account As DataRow In mDS.Tables("Account").Rows
          For Budget_Year As Integer = mBudgetYear To mBudgetYear - mNumberOfYears Step -1
            Dim sYear As Integer = mBudgetYear - (mBudgetYear - Budget_Year)
            For Each Costcenter As Integer In mCostCenters
              ' The filter uses the account row's own AccountID and CostCenterID, not the loop
              ' variable, so each pass repeats the same lookup. If several rows match, the last
              ' AnnualAmount wins; if none match, the year cell stays unset.
              Dim rows() As DataRow = mDS.Tables(sYear.ToString()).Select("AccountID = " & iNull(account("AccountID"), 0, True) & " AND CostCenterID = " & iNull(account("CostCenterID"), 1, True))
              For i As Integer = 0 To rows.Length - 1 Step 1
                Dim row As DataRow = rows(i)
                account(sYear.ToString()) = row("AnnualAmount")
              Next
            Next CostCenter
          Next Budget_Year
        Next account

        ' The result of RunReport is the result of building the HTML.
        If Not RunHTMLReport(erMsg) Then
          Return False
        Else
          Return True
        End If
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
    Catch logEx As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(AnnualBudgetReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), logEx)
      Throw
    Finally
      ' Runs on every exit path, so elapsed time is logged even when a step returns False early.
      watch.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(AnnualBudgetReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), watch.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Appends the opening table and header rows for one cost center to HTML, which is passed ByRef.
  ''' Title cells span all Account columns. A failed name lookup throws, and RunHTMLReport's handler
  ''' turns that into its error message.
  ''' </summary>
  Private Sub CreateTableHeader(ByRef HTML As String, id As Integer)
    HTML = HTML & "<table>" & vbCrLf & "<thead>" & vbCrLf & "<tr>" & vbCrLf & "<td colspan=""" & mDS.Tables("Account").Columns.Count.ToString() & """ class=""header"">" & ClientName & "</td>" & vbCrLf & "</tr>" & vbCrLf & "<tr>" & vbCrLf
    Dim sSQL As String = ""
    If mCostCenterSort = True Then
      Dim sCostCenter As String = ""
      ' ID 0 is labeled "None" without a database lookup.
      If id = 0 Then
        sCostCenter = "None"
      Else
        Dim erMsg As String = ""
        sSQL = "SELECT [CostCenterName] FROM [CostCenters] WHERE [CostCenterID] = " & id.ToString()
        If DT.SelectScalarString(sSQL, sCostCenter, erMsg) = False Then
          Throw New Exception(erMsg)
        End If
      End If

      HTML = HTML & "<tr>" & vbCrLf & "<td colspan=""" & mDS.Tables("Account").Columns.Count.ToString() & """ class=""header"">Annual Budget Report - " & sCostCenter.ToUpper() & "</td>" & vbCrLf & "</tr>" & vbCrLf & "<tr>" & vbCrLf
    Else
      HTML = HTML & "<tr>" & vbCrLf & "<td colspan=""" & mDS.Tables("Account").Columns.Count.ToString() & """ class=""header"">Annual Budget Report</td>" & vbCrLf & "</tr>" & vbCrLf & "<tr>" & vbCrLf
    End If
    HTML = HTML & "<tr>" & vbCrLf
    HTML = HTML & "<td colspan=""" & mDS.Tables("Account").Columns.Count.ToString() & """ class=""header"">" & Date.Today.ToString("M/d/yyyy") & "</td>" & vbCrLf
    HTML = HTML & "</tr>" & vbCrLf
    ' Starts at index 1, so the first column gets no header. DisplayName gets a spacer cell plus
    ' "Accounts", CostCenterID and AccountType are left out, and every other column, including the
    ' years, gets "<name> Budget".
    For z As Integer = 1 To mDS.Tables("Account").Columns.Count - 1 Step 1
      If mDS.Tables("Account").Columns(z).ColumnName = "DisplayName" Then
        HTML = HTML & "<td class=""blank"">&nbsp;</td>" & vbCrLf
        HTML = HTML & "<th class='lefttop'>Accounts</th>" & vbCrLf
      Else
        If mDS.Tables("Account").Columns(z).ColumnName <> "CostCenterID" And mDS.Tables("Account").Columns(z).ColumnName <> "AccountType" Then
          HTML = HTML & "<th class='righttop'>" & mDS.Tables("Account").Columns(z).ColumnName & " Budget" & "</th>" & vbCrLf
        End If
      End If
    Next
    HTML = HTML & "</thead>"
  End Sub

  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(GetType(AnnualBudgetReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim watch As Stopwatch = Stopwatch.StartNew()
    Try
      Try
        ' Page and CSS prologue; the table width comes from mWidth, set by the constructor.
        Dim sHTML As String = "" & _
"<!DOCTYPE html>" & vbCrLf & _
"<html>" & vbCrLf & _
"<head>" & vbCrLf & _
"<title>Annual Budget Report</title>" & vbCrLf & _
"<style>" & vbCrLf & _
"table" & vbCrLf & _
"{" & vbCrLf & _
"width:" & mWidth & ";" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-collapse:collapse;" & vbCrLf & _
"border-top-width:0px;" & vbCrLf & _
"border-right-width:0px;" & vbCrLf & _
"border-left-width:0px;" & vbCrLf & _
"border-bottom-width:0px;" & vbCrLf & _
"}" & vbCrLf & _
".righttop" & vbCrLf & _
"{" & vbCrLf & _
"text-align:right;" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:0px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:2px;" & vbCrLf & _
"vertical-align:top;" & vbCrLf & _
"font-family:Arial;font-size:8pt; font-weight:bold;" & vbCrLf & _
"}" & vbCrLf & _
".lefttop" & vbCrLf & _
"{" & vbCrLf & _
"text-align:left;" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:0px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:2px;" & vbCrLf & _
"vertical-align:top;" & vbCrLf & _
"font-family:Arial;font-size:8pt; font-weight:bold;" & vbCrLf & _
"}" & vbCrLf & _
".leftbottom" & vbCrLf & _
"{" & vbCrLf & _
"text-align:left;" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:2px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:0px;" & vbCrLf & _
"vertical-align:top;" & vbCrLf & _
"font-family:Arial;font-size:8pt; font-weight:bold;" & vbCrLf & _
"}" & vbCrLf & _
".rightbottom" & vbCrLf & _
"{" & vbCrLf & _
"text-align:right;" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:2px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:0px;" & vbCrLf & _
"vertical-align:top;" & vbCrLf & _
"font-family:Arial;font-size:8pt; font-weight:bold;" & vbCrLf & _
"}" & vbCrLf & _
".right" & vbCrLf & _
"{" & vbCrLf & _
"text-align:right;" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:0px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:0px;" & vbCrLf & _
"vertical-align:top;" & vbCrLf & _
"font-family:Arial;font-size:8pt;" & vbCrLf & _
"}" & vbCrLf & _
".left" & vbCrLf & _
"{" & vbCrLf & _
"text-align:left;" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:0px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:0px;" & vbCrLf & _
"vertical-align:top;" & vbCrLf & _
"font-family:Arial;font-size:8pt;" & vbCrLf & _
"}" & vbCrLf & _
".blank" & vbCrLf & _
"{" & vbCrLf & _
"border-style:groove;" & vbCrLf & _
"border-top:0px;" & vbCrLf & _
"border-right:0px;" & vbCrLf & _
"border-left:0px;" & vbCrLf & _
"border-bottom:0px;" & vbCrLf & _
"width:0;" & vbCrLf & _
"}" & vbCrLf & _
".header {" & vbCrLf & _
"font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf & _
"@media print { thead {display: table-header-group; } }" & vbCrLf & _
"p.break { page-break-before: always; }" & vbCrLf & _
"</style>" & vbCrLf & _
"</head>" & vbCrLf & _
"<body>" & vbCrLf & _
"<center>" & vbCrLf

        ' One table per cost center. The lists below are emptied at the end of each pass, except
        ' mGrandBudgetDifferences.
        For Each CostCenter As Integer In mCostCenters
          Dim bFirstTime As Boolean = True
          For Each row As DataRow In mDS.Tables("Account").Rows
            ' Income section: only "Income" and "Reserve Income" accounts whose copy belongs to
            ' this cost center.
            If (row("AccountType") = "Income" Or row("AccountType") = "Reserve Income") AndAlso iNull(row("CostCenterID"), 0, True) = CostCenter Then
              ' The header is written lazily, on the first matching income row, so that it comes
              ' before the "Income:" label.
              If bFirstTime = True Then
                CreateTableHeader(sHTML, CostCenter)
                sHTML = sHTML & "<tr class=""left""><td class=""blank"">&nbsp;</td><td><b>Income:</b></td></tr>" & vbCrLf
              End If
              bFirstTime = False
              ' Despite its name, bHide True means the row is printed; a row is left out when its
              ' year values sum to zero, so 100 in one year and -100 in another hides it.
              Dim bHide As Boolean = True
              Dim iTotal As Decimal = 0
              For Each c As DataColumn In row.Table.Columns
                ' Only the year columns have numeric names, so this sums just the budget amounts.
                If IsNumeric(c.ColumnName) Then
                  iTotal += xNullFunctions.decNull(row(c.ColumnName), 0, True)
                End If
              Next
              If iTotal = 0 Then
                bHide = False
              End If
              If bHide = True Then
                sHTML = sHTML & "<tr>"
                sHTML = sHTML & "<td class=""blank"">&nbsp;</td>" & vbCrLf
                sHTML = sHTML & "<td class=""left"">" & xNullFunctions.sNull(row("DisplayName"), 0, True) & "</td>" & vbCrLf
                ' Cells are written newest year first, matching the header column order.
                For z As Integer = mBudgetYear To mBudgetYear - mNumberOfYears Step -1
                  Dim sYear As Integer = mBudgetYear - (mBudgetYear - z)
                  sHTML = sHTML & "<td class=""right"">" & FormatCurrency(xNullFunctions.decNull(row(sYear.ToString()), 0, True)) & "</td>" & vbCrLf
                Next
                sHTML = sHTML & "</tr>"
              End If
            End If
          Next
          ' With no income rows the header has not been written yet, so it is written here to keep
          ' every table headed.
          If bFirstTime = True Then
            CreateTableHeader(sHTML, CostCenter)
          End If
          ' Totals run over all matching rows, including hidden ones, so the 100 / -100 row still
          ' adds 100 and -100 to its two year totals.
          For Each c As DataColumn In mDS.Tables("Account").Columns
            If IsNumeric(c.ColumnName) Then
              Dim iTotal As Decimal = 0
              For Each row As DataRow In mDS.Tables("Account").Rows
                If (row("AccountType") = "Income" Or row("AccountType") = "Reserve Income") And row("CostCenterID") = CostCenter Then
                  iTotal += xNullFunctions.decNull(row(c.ColumnName), 0, True)
                End If
              Next
              mSubTotals.Add(iTotal)
            End If
          Next
          sHTML = sHTML & "<tr>" & vbCrLf
          sHTML = sHTML & "<td class=""blank"">&nbsp;</td>" & vbCrLf
          sHTML = sHTML & "<td class=""leftbottom"">Total Income:</td>" & vbCrLf
          ' The same totals are kept in mIncomes for the difference row.
          For Each value As Decimal In mSubTotals
            sHTML = sHTML & "<td class=""rightbottom"">" & FormatCurrency(xNullFunctions.decNull(value, 0, True)) & "</td>" & vbCrLf
            mIncomes.Add(value)
          Next
          sHTML = sHTML & "</tr>" & vbCrLf
          sHTML = sHTML & "<tr><td>&nbsp;</td></tr>"
          mSubTotals.Clear()

          ' Expense section: the header already exists, so only the "Expense:" label is written
          ' lazily.
          bFirstTime = True
          For Each row As DataRow In mDS.Tables("Account").Rows
            If (row("AccountType") = "Expense" Or row("AccountType") = "Reserve Expense") AndAlso iNull(row("CostCenterID"), 0, True) = CostCenter Then
              If bFirstTime = True Then
                sHTML = sHTML & "<tr class=""left""><td class=""blank"">&nbsp;</td><td><b>Expense:</b></td></tr>" & vbCrLf
              End If
              bFirstTime = False
              Dim bHide As Boolean = True
              Dim iTotal As Decimal = 0
              For Each c As DataColumn In row.Table.Columns
                If IsNumeric(c.ColumnName) Then
                  iTotal += xNullFunctions.decNull(row(c.ColumnName), 0, True)
                End If
              Next
              If iTotal = 0 Then
                bHide = False
              End If
              If bHide = True Then
                sHTML = sHTML & "<tr>"
                sHTML = sHTML & "<td class=""blank"">&nbsp;</td>" & vbCrLf
                sHTML = sHTML & "<td class=""left"">" & xNullFunctions.sNull(row("DisplayName"), 0, True) & "</td>" & vbCrLf
                For z As Integer = mBudgetYear To mBudgetYear - mNumberOfYears Step -1
                  Dim sYear As Integer = mBudgetYear - (mBudgetYear - z)
                  sHTML = sHTML & "<td class=""right"">" & FormatCurrency(xNullFunctions.decNull(row(sYear.ToString()), 0, True)) & "</td>" & vbCrLf
                Next
                sHTML = sHTML & "</tr>"
              End If
            End If
          Next
          mSubTotals.Clear()
          For Each c As DataColumn In mDS.Tables("Account").Columns
            If IsNumeric(c.ColumnName) Then
              Dim iTotal As Decimal = 0
              For Each row As DataRow In mDS.Tables("Account").Rows
                ' Expense totals use the same column order as the income totals, so both lists
                ' line up by year position.
                If (row("AccountType") = "Expense" Or row("AccountType") = "Reserve Expense") And row("CostCenterID") = CostCenter Then
                  iTotal += xNullFunctions.decNull(row(c.ColumnName), 0, True)
                End If
              Next
              mSubTotals.Add(iTotal)
            End If
          Next
          sHTML = sHTML & "<tr>" & vbCrLf
          sHTML = sHTML & "<td class=""blank"">&nbsp;</td>" & vbCrLf
          sHTML = sHTML & "<td class=""leftbottom"">Total Expense:</td>" & vbCrLf
          For Each value As Decimal In mSubTotals
            sHTML = sHTML & "<td class=""rightbottom"">" & FormatCurrency(xNullFunctions.decNull(value, 0, True)) & "</td>" & vbCrLf
            mExpenses.Add(value)
          Next
          sHTML = sHTML & "</tr>" & vbCrLf
          sHTML = sHTML & "<tr><td>&nbsp;</td></tr>"
          mSubTotals.Clear()

          ' Differences are taken per year position: income 500 and expense 300 give 200.
          If mIncomes.Count = mExpenses.Count Then
            For Budget_Year As Integer = 0 To mIncomes.Count - 1
              Dim budgetDifference As Decimal = mIncomes(Budget_Year) - mExpenses(Budget_Year)
              mBudgetDifferences.Add(budgetDifference)
            Next
          End If

          sHTML = sHTML & "<tr><td>&nbsp;</td></tr>" & vbCrLf
          sHTML = sHTML & "<tr>" & vbCrLf
          sHTML = sHTML & "<td class=""blank"">&nbsp;</td>" & vbCrLf
          sHTML = sHTML & "<td class=""leftbottom"">Budget Difference:</td>" & vbCrLf
          ' Each cost center's differences are appended to mGrandBudgetDifferences as one block,
          ' in year order.
          For Each value As Decimal In mBudgetDifferences
            sHTML = sHTML & "<td class=""rightbottom"">" & FormatCurrency(xNullFunctions.decNull(value, 0, True)) & "</td>" & vbCrLf
            mGrandBudgetDifferences.Add(value)
          Next
          sHTML = sHTML & "</tr>" & vbCrLf
          mIncomes.Clear()
          mExpenses.Clear()
          mBudgetDifferences.Clear()
          sHTML = sHTML & "</table>" & vbCrLf
          ' Page break between cost-center tables, but not after the last one.
          If Not mCostCenters.IndexOf(CostCenter) = mCostCenters.Count - 1 Then
            sHTML = sHTML & "<p class=""break"">&nbsp;</p>" & vbCrLf
          End If
        Next
        ' Grand total appears only when cost-center sorting is on and more than one cost center
        ' exists.
        If mCostCenterSort = True And mCostCenters.Count > 1 Then
          sHTML = sHTML & "<table>" & vbCrLf
          sHTML = sHTML & "<tr>" & vbCrLf
          sHTML = sHTML & "<td class=""left""><b>Total Budget Difference:</b></td>" & vbCrLf
          ' Number of year columns per cost center: 2 cost centers × 3 years give 6 entries, so
          ' the size is 3.
          Dim secondLayerSize As Integer = Math.Round(mGrandBudgetDifferences.Count / mCostCenters.Count)
          If secondLayerSize > 1 Then
            For Budget_Year As Integer = 1 To secondLayerSize Step 1
              Dim total As Decimal = 0
              ' Sums the same year position across blocks: with size 3, the first year adds
              ' entries 0 and 3.
              For layer As Integer = 0 To mGrandBudgetDifferences.Count \ secondLayerSize - 1
                total += mGrandBudgetDifferences((Budget_Year - 1) + layer * secondLayerSize)
              Next
              sHTML = sHTML & "<td class=""right"">" & FormatCurrency(xNullFunctions.decNull(total, 0, True)) & "</td>" & vbCrLf
            Next
            sHTML = sHTML & "</tr>" & vbCrLf
            sHTML = sHTML & "</table>" & vbCrLf
          Else
            ' With one year column per cost center, every stored difference belongs to that year,
            ' so they are simply added up.
            Dim sum As Decimal = 0
            For Each value As Decimal In mGrandBudgetDifferences
              sum += value
            Next
            sHTML = sHTML & "<td class=""right"">" & FormatCurrency(xNullFunctions.decNull(sum, 0, True)) & "</td>" & vbCrLf
            sHTML = sHTML & "</tr>" & vbCrLf
            sHTML = sHTML & "</table>" & vbCrLf
          End If
        End If
        sHTML = sHTML & "</center>" & vbCrLf
        sHTML = sHTML & "</body>" & vbCrLf
        sHTML = sHTML & "</html>"
        ' The finished document is kept in mHTML; nothing is assigned there when an exception
        ' occurs.
        mHTML = sHTML
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch logEx As Exception
      LoggingService.MethodTimeLogger.Fault(GetType(AnnualBudgetReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), logEx)
      Throw
    Finally
      watch.Stop()
      LoggingService.MethodTimeLogger.Log(GetType(AnnualBudgetReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), watch.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function
End Class
