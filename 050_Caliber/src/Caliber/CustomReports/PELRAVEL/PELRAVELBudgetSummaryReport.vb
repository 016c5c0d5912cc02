' Builds an HTML budget summary that lists income and expense accounts with their current budget,
' prior-year budget and projected actuals, plus totals and a year-end net. The caller passes a
' DataSet whose tables the report reads by name: NVP for the year labels, AnnualBudget and
' PriorBudget for budget amounts, and Balances and Projected for actuals. RunReport moves the
' period start back to the first day of the fiscal year and reads the year labels. It then calls
' ParseOutData, which fills the two row lists and rolls child-account amounts up into their
' top-level account. Last it calls RunHTMLReport, which sorts those lists and renders them into
' mHTML.
Imports CaliberData
Imports CommonClasses.ReportBase
Imports AlmeVo

Namespace Caliber.CustomReports.PELRAVEL
''' <summary>
''' Budget Summary report. It is built once with its inputs and rendered by RunReport, which has to
''' run its steps in a fixed order because each one reads what the previous one set.
''' </summary>
Public Class PELRAVELBudgetSummaryReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' One printed line of the report: a top-level account with its three column amounts. The
    ''' amounts start at zero and are summed into by ParseOutData. The same type also serves as the
    ''' accumulator for the section totals in RunHTMLReport.
    ''' </summary>
    Private Class PELRAVELReportRowObject
        Implements IComparable(Of PELRAVELReportRowObject)
        ''' <summary>
        ''' Key used by ParseOutData to find an existing row, so each account appears only once in a
        ''' list.
        ''' </summary>
        Private mAccountID As Integer = 0
        ''' <summary>
        ''' Shown text in the form "number - name". It is also the sort key used by CompareTo.
        ''' </summary>
        Private mDescription As String = ""
        ''' <summary>
        ''' Sum of AnnualAmount from the AnnualBudget table for this account and all of its
        ''' descendants.
        ''' </summary>
        Private mCurrentBudgetAmount As Decimal
        ''' <summary>
        ''' Sum of AnnualAmount from the PriorBudget table for this account and all of its
        ''' descendants.
        ''' </summary>
        Private mPriorBudgetAmount As Decimal
        ''' <summary>
        ''' Sum of Balance from both the Balances and Projected tables, so the column holds actuals
        ''' so far plus the projected remainder. For example, a balance of 300 plus a projected 200
        ''' gives 500.
        ''' </summary>
        Private mProjectedAmount As Decimal

        ''' <summary>
        ''' Builds the description once from the account number and name. For example, "4000" and
        ''' "Dues" become "4000 - Dues".
        ''' </summary>
        Public Sub New(ByVal iAccountID As Int32, ByVal sAccountNumber As String, ByVal sAccountName As String)
            mAccountID = iAccountID
            ' Because the number comes first, sorting by this text orders rows by account number
            ' compared as a string, not as a value.
            mDescription = sAccountNumber & " - " & sAccountName
        End Sub

        Public Property AccountID() As Int32
            Get
                Return mAccountID
            End Get
            Set(ByVal Value As Int32)
                mAccountID = Value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return mDescription
            End Get
            Set(ByVal Value As String)
                mDescription = Value
            End Set
        End Property

        Public Property CurrentBudgetAmount() As Decimal
            Get
                Return mCurrentBudgetAmount
            End Get
            Set(ByVal Value As Decimal)
                mCurrentBudgetAmount = Value
            End Set
        End Property
        Public Property PriorBudgetAmount() As Decimal
            Get
                Return mPriorBudgetAmount
            End Get
            Set(ByVal Value As Decimal)
                mPriorBudgetAmount = Value
            End Set
        End Property
        Public Property ProjectedAmount() As Decimal
            Get
                Return mProjectedAmount
            End Get
            Set(ByVal Value As Decimal)
                mProjectedAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Lets List.Sort order rows by Description. Text comparison puts "100 - A" before "20 -
        ''' B", because the character '1' sorts before '2'.
        ''' </summary>
        Public Function CompareTo(ByVal other As PELRAVELReportRowObject) As Integer Implements IComparable(Of PELRAVELReportRowObject).CompareTo
            Try

                ' String.Compare here is culture-aware and case-sensitive. A Nothing description
                ' sorts before any other text.
                Return String.Compare(Me.Description, other.Description)
            Catch ex As Exception
                ' If other is Nothing, reading other.Description throws. The catch then treats the
                ' pair as equal instead of failing the sort.
                Return 0
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Source DataSet handed in by the caller. Every later step reads its NVP, AnnualBudget,
    ''' PriorBudget, Balances and Projected tables by name, and a missing table fails at first use.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Month on which the fiscal year starts, expected in the range 1 to 12. RunReport uses it to
    ''' build a DateTime, which throws for any value outside that range.
    ''' </summary>
    Private mFYMonth As Int32 = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' Set to midnight of the start date by the constructor, then replaced in RunReport with the
    ''' fiscal-year start. Only that later value is printed in the header.
    ''' </summary>
    Private mPostingStart As DateTime
    ''' <summary>
    ''' End of the period. It is kept at 23:59:59 so the whole last day falls inside the range.
    ''' RunReport uses its month and year to find the fiscal-year start.
    ''' </summary>
    Private mPostingEnd As DateTime
    ''' <summary>
    ''' Year labels read from the NVP table. They stay 0 if no matching name is found, and the
    ''' column headers then read "0 Budget".
    ''' </summary>
    Private mCurrentYear As Integer = 0
    Private mPriorYear As Integer = 0
    ''' <summary>
    ''' Income rows, one per top-level account whose AccountType is income or reserve income. They
    ''' are filled by ParseOutData and then sorted and printed by RunHTMLReport.
    ''' </summary>
    Private mARIncomeObjects As New List(Of PELRAVELReportRowObject)
    ''' <summary>
    ''' Expense rows, one per top-level account whose AccountType is expense or reserve expense.
    ''' They are handled the same way as the income rows.
    ''' </summary>
    Private mARExpenseObjects As New List(Of PELRAVELReportRowObject)

    ''' <summary>
    ''' Stores the client, the period and the source data, and sets the title and landscape layout.
    ''' No data is read from the DataSet until RunReport is called.
    ''' </summary>
    Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Int32, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date,
                   ByVal bShowAccountNumber As Boolean, bZeroBalances As Boolean, sNetIncomeLabel As String, RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, ByVal dsInput As DataSet)
        MyBase.New(cp, Enums.ReportTypes.BudgetSummary)

        mClientID = iClientID
        mClientName = sClientName
        ReportTitle = "Budget Summary Report"
        MyBase.ReportTitle = ReportTitle
        ' The time is forced to midnight so the start covers the whole first day, whatever time
        ' the caller passed in.
        mPostingStart = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        ' 23:59:59 makes the end inclusive of every posting made on the last day.
        mPostingEnd = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth
        MyBase.Landscape = True
        Me.Landscape = True
    End Sub

    ''' <summary>
    ''' Runs the report in three steps: it sets the fiscal-year start, reads the year labels from
    ''' NVP, then calls ParseOutData and RunHTMLReport. It returns False with erMsg set if either of
    ''' those two fails. Exceptions raised before ParseOutData, such as a bad fiscal month or a
    ''' missing NVP table, are not caught here and reach the caller.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim startYear As Integer = mPostingEnd.Year

        Dim postingEndMonth As Integer = mPostingEnd.Month


        ' When the fiscal year starts in a later month than the period ends, the fiscal year began
        ' in the prior calendar year. For example, with a start month of 7 and an end in month 3
        ' of year Y, the start year becomes Y-1. A start month equal to or before the end month
        ' keeps year Y.
        If (mFYMonth > mPostingEnd.Month) Then
            startYear = mPostingEnd.Year - 1
        End If

        ' First day of the fiscal-year start month, at midnight.
        Dim dFYStart As New DateTime(startYear, mFYMonth, 1, 0, 0, 0)
        dFYStart.AddMinutes(-1)
        ' Replaces the caller's start date, so the header range always runs from the fiscal-year
        ' start to the period end.
        mPostingStart = dFYStart
        Dim fyStartMonth As Integer = mPostingStart.Month
        ' NVP holds name/value pairs. Only the CurrentYear and PriorYear names are used, and any
        ' other names are ignored. If a name repeats, its last row wins.
        For Each dr As DataRow In mDSBalances.Tables("NVP").Rows
            If sNull(dr("Name"), 0, True) = "CurrentYear" Then
                mCurrentYear = iNull(dr("Value"), 0, True)
            ElseIf sNull(dr("Name"), 0, True) = "PriorYear" Then
                mPriorYear = iNull(dr("Value"), 0, True)
            End If

        Next
        ' This must run before RunHTMLReport, because the HTML step only prints and sums the row
        ' lists that this step fills.
        If Not ParseOutData(erMsg) Then
            Return False
        End If

        ' Builds the page from the filled lists. It leaves erMsg holding the exception message if
        ' rendering throws.
        If Not RunHTMLReport(erMsg) Then

            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Fills the income and expense lists and their amounts. First it creates one row for each
    ''' top-level account found in either budget table. Then it adds up, for each row, its own
    ''' amounts and those of every descendant account in each source table. Any exception is turned
    ''' into erMsg and a False return.
    ''' </summary>
    Private Function ParseOutData(ByRef erMsg As String) As Boolean
        Try

            ' Rows with ParentID 0 are top-level accounts, and only these get their own report
            ' line. Child accounts are folded into their parent later through
            ' RecurseChildAccounts.
            Dim drArray() As DataRow = mDSBalances.Tables("AnnualBudget").Select("ParentID = 0")
            For i As Integer = 0 To drArray.Length - 1
                Dim balanceDR As DataRow = drArray(i)
                Dim rowObject As PELRAVELReportRowObject
                ' AccountType is trimmed and compared in lower case, so "Income ", "INCOME" and
                ' "Reserve Income" all count as income. Rows of any other type get no report line.
                If sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "income" Or sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "reserve income" Then
                    ' Find by AccountID stops an account that appears more than once from getting
                    ' a second row. The PriorBudget pass below depends on this too.
                    rowObject = mARIncomeObjects.Find(Function(value As PELRAVELReportRowObject) value.AccountID = iNull(balanceDR("AccountID"), 0, True))
                    If rowObject Is Nothing Then
                        ' This pass creates rows only. The amounts stay zero until the summing
                        ' loops below.
                        rowObject = New PELRAVELReportRowObject(iNull(balanceDR("AccountID"), 0, True), sNull(balanceDR("AccountNumber"), 0, True), sNull(balanceDR("AccountName"), 0, True))
                        mARIncomeObjects.Add(rowObject)
                    End If
                ElseIf sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "expense" Or sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "reserve expense" Then
                    rowObject = mARExpenseObjects.Find(Function(value As PELRAVELReportRowObject) value.AccountID = iNull(balanceDR("AccountID"), 0, True))
                    If rowObject Is Nothing Then
                        rowObject = New PELRAVELReportRowObject(iNull(balanceDR("AccountID"), 0, True), sNull(balanceDR("AccountNumber"), 0, True), sNull(balanceDR("AccountName"), 0, True))
                        mARExpenseObjects.Add(rowObject)
                    End If
                End If
            Next
            ' A second pass over PriorBudget adds accounts that have a prior-year budget but none
            ' for the current year. Accounts already in a list from AnnualBudget are found and
            ' reused.
            Dim priordrArray() As DataRow = mDSBalances.Tables("PriorBudget").Select("ParentID = 0")
            For i As Integer = 0 To priordrArray.Length - 1
                Dim balanceDR As DataRow = priordrArray(i)
                Dim rowObject As PELRAVELReportRowObject
                If sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "income" Or sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "reserve income" Then
                    rowObject = mARIncomeObjects.Find(Function(value As PELRAVELReportRowObject) value.AccountID = iNull(balanceDR("AccountID"), 0, True))
                    If rowObject Is Nothing Then
                        rowObject = New PELRAVELReportRowObject(iNull(balanceDR("AccountID"), 0, True), sNull(balanceDR("AccountNumber"), 0, True), sNull(balanceDR("AccountName"), 0, True))
                        mARIncomeObjects.Add(rowObject)
                    End If
                ElseIf sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "expense" Or sNull(balanceDR("AccountType"), 0, True).Trim.ToLower = "reserve expense" Then
                    rowObject = mARExpenseObjects.Find(Function(value As PELRAVELReportRowObject) value.AccountID = iNull(balanceDR("AccountID"), 0, True))
                    If rowObject Is Nothing Then
                        rowObject = New PELRAVELReportRowObject(iNull(balanceDR("AccountID"), 0, True), sNull(balanceDR("AccountNumber"), 0, True), sNull(balanceDR("AccountName"), 0, True))
                        mARExpenseObjects.Add(rowObject)
                    End If
                End If
            Next

            ' Summing step. For each income row, every source row with a matching AccountID adds
            ' its own amount and the full total of its descendants in that same table.
            For Each rowObject In mARIncomeObjects
                Dim accountDR As DataRow
                ' The filter is built from an integer, so no quoting is needed. An account with no
                ' row in a table keeps 0 for that column.
                For Each accountDR In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.CurrentBudgetAmount += decNull(accountDR("AnnualAmount"), 0, True)
                    ' This adds the subtree total for the account. For example, an account with
                    ' 100, a child with 20 and a grandchild of that child with 5 gives a current
                    ' budget of 125.
                    rowObject.CurrentBudgetAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("AnnualBudget"))
                Next
                For Each accountDR In mDSBalances.Tables("PriorBudget").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.PriorBudgetAmount += decNull(accountDR("AnnualAmount"), 0, True)
                    rowObject.PriorBudgetAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("PriorBudget"))
                Next
                ' Balances and Projected both add into ProjectedAmount, so that column is their
                ' sum.
                For Each accountDR In mDSBalances.Tables("Balances").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.ProjectedAmount += decNull(accountDR("Balance"), 0, True)
                    rowObject.ProjectedAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("Balances"))
                Next
                ' RecurseChildAccounts reads the Balance column here, because this table has no
                ' AnnualAmount column.
                For Each accountDR In mDSBalances.Tables("Projected").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.ProjectedAmount += decNull(accountDR("Balance"), 0, True)
                    rowObject.ProjectedAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("Projected"))
                Next

            Next
            ' Expense rows are summed exactly like income rows, from the same four tables and
            ' columns.
            For Each rowObject In mARExpenseObjects
                Dim accountDR As DataRow
                For Each accountDR In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.CurrentBudgetAmount += decNull(accountDR("AnnualAmount"), 0, True)
                    rowObject.CurrentBudgetAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("AnnualBudget"))
                Next
                For Each accountDR In mDSBalances.Tables("PriorBudget").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.PriorBudgetAmount += decNull(accountDR("AnnualAmount"), 0, True)
                    rowObject.PriorBudgetAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("PriorBudget"))
                Next
                For Each accountDR In mDSBalances.Tables("Balances").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.ProjectedAmount += decNull(accountDR("Balance"), 0, True)
                    rowObject.ProjectedAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("Balances"))
                Next
                For Each accountDR In mDSBalances.Tables("Projected").Select("AccountID = " & iNull(rowObject.AccountID, 1, True))
                    rowObject.ProjectedAmount += decNull(accountDR("Balance"), 0, True)
                    rowObject.ProjectedAmount += RecurseChildAccounts(rowObject.AccountID, mDSBalances.Tables("Projected"))
                Next
            Next

        Catch ex As Exception
            ' Only the message is passed back. The lists may be left partly summed, but RunReport
            ' stops before rendering them.
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Returns the total amount of every row below ParentID in dt, at any depth. It adds each
    ''' child's own value and then recurses on that child's AccountID. The ParentID links must form
    ''' a tree, because a cycle would recurse without end.
    ''' </summary>
    Private Function RecurseChildAccounts(ByVal ParentID As Integer, ByVal dt As DataTable) As Decimal
        Dim retVal As Decimal = 0
        Dim detailArray() As DataRow
        Dim detailDR As DataRow
        ' The column is chosen by table shape: the budget tables carry AnnualAmount, and the
        ' Balances and Projected tables carry Balance.
        If dt.Columns.Contains("AnnualAmount") Then
            ' A parent with no children returns 0, which ends that branch of the recursion.
            detailArray = dt.Select("ParentID = " & iNull(ParentID, 1, True))
            For Each detailDR In detailArray
                retVal += decNull(detailDR("AnnualAmount"), 0, True)
                ' Depth-first: grandchildren are counted through the child's own call, so the
                ' parent call adds them only once.
                retVal += RecurseChildAccounts(iNull(detailDR("AccountID"), 0, True), dt)
            Next
        Else
            ' Same walk for balance tables, summing the Balance column instead.
            detailArray = dt.Select("ParentID = " & iNull(ParentID, 1, True))
            For Each detailDR In detailArray
                retVal += decNull(detailDR("Balance"), 0, True)
                retVal += RecurseChildAccounts(iNull(detailDR("AccountID"), 0, True), dt)
            Next
        End If

        Return retVal
    End Function
    ''' <summary>
    ''' Renders the sorted income and expense sections, their totals and the net row into one XHTML
    ''' string, and stores it in mHTML. On an exception it returns False with erMsg set and leaves
    ''' mHTML unchanged.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            ' The page is built in a StringBuilder. The vbCrLf breaks only make the CSS easier to
            ' read and do not change the output.
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            ' The script block is empty.
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            sb.Append("</script></head><body>")
            sb.Append("<style type=""text/css"">")
            sb.Append(vbCrLf)
            sb.Append("table.headerStyle {")
            sb.Append(vbCrLf)
            sb.Append("background-color: white;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)

            sb.Append("table.headerStyle th {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            sb.Append("}")
            sb.Append(vbCrLf)

            sb.Append("table.headerStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbCrLf)

            sb.Append("table.bodyStyle {")
            sb.Append(vbCrLf)
            sb.Append("background-color: white;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)

            sb.Append("table.bodyStyle th {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;")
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

            sb.Append("table.bodyStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' mso-number-format is read by Excel when this HTML is opened there. It makes the
            ' marked cells format as text.
            sb.Append("mso-number-format:\@;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append("table.bodyStyle td.total {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;")
            sb.Append("border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            sb.Append("table.bodyStyle td.totalmonth {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
            sb.Append("text-align:left;")
            sb.Append("cellpadding:0;")
            sb.Append("border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.monthheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.netheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.netamount {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            sb.Append("table.bodyStyle td.accountheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.accountheaderr {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.endheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")

            sb.Append("table.bodyStyle td.altheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.account {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.accountb {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")


            sb.Append("table.bodyStyle td.lrBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")

            sb.Append("table.bodyStyle td.lrbBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.bbBorders {")
            sb.Append(vbCrLf)
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            sb.Append("table.bodyStyle td.lrCategory {")
            sb.Append(vbCrLf)
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")

            sb.Append("table.bodyStyle td.endlrBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")

            sb.Append("table.bodyStyle td.endlrbBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")

            ' When printed, thead and tfoot repeat on each page, and the page is set to landscape.
            sb.Append("@media print {")
            ' Because the client, title, period and column headings are inside thead, they repeat
            ' on every printed page.
            sb.Append("thead {display: table-header-group;} ")
            sb.Append("tfoot {display: table-footer-group;} ")
            sb.Append("@page {size: landscape;} } ")
            sb.Append(vbCrLf)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

            sb.Append("p.BorderAround {")
            sb.Append("font-family:Arial;font-size:8pt;text-align:center;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")

            sb.Append("p.underline {")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;} ")
            sb.Append(vbCrLf)
            sb.Append("p.break { page-break-after: always; }")
            sb.Append(vbCrLf)

            sb.Append("</style>")
            sb.Append(vbCrLf)
            ' An outer full-width table wraps the single report table.
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(vbCrLf)

            ' The report table uses bodyStyle, so the td classes defined above apply to it.
            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

            ' The number of columns in each data row: a blank cell, Description, and the three
            ' amount columns. Full-width rows span this count, so it must change along with the
            ' columns.
            Dim dataCellCount As Integer = 5
            sb.Append("<thead>")
            sb.Append("<tr><td class=""header"" colspan = """)
            sb.Append(dataCellCount.ToString)
            sb.Append(""">")
            sb.Append(mClientName)
            sb.Append("</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr><td class=""header""  colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">")
            sb.Append(ReportTitle)
            sb.Append("</td></tr>")
            sb.Append(vbCrLf)
            ' The period starts at the fiscal-year start set in RunReport, not at the start date
            ' passed to the constructor.
            sb.Append("<tr><td class=""header""  colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">")
            sb.Append(mPostingStart.ToShortDateString)
            sb.Append(" - ")
            sb.Append(mPostingEnd.ToShortDateString)
            sb.Append("</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr><td colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">&nbsp;</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr class=""outerborder"">")
            sb.Append(vbCrLf)
            sb.Append("<td class=""accountheader"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""accountheader"">Description</td>")
            sb.Append(vbCrLf)
            ' The first amount column is labelled with the CurrentYear value from NVP.
            sb.Append("<td class=""accountheaderr"">")
            sb.Append(mCurrentYear.ToString)
            sb.Append(" Budget</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""accountheaderr"">Prior Year ")
            sb.Append(mPriorYear.ToString)
            sb.Append(" Budget</td>")
            sb.Append(vbCrLf)
            ' The projected-actuals column is labelled with the PriorYear value, the same year as
            ' the prior budget column.
            sb.Append("<td class=""accountheaderr"">")
            sb.Append(mPriorYear.ToString)
            sb.Append(" Projected Actuals</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("</thead>")
            sb.Append(vbCrLf)

            ' Sorts with CompareTo, so the rows appear in account-number text order.
            mARIncomeObjects.Sort()
            ' These accumulators are ordinary row objects. Only their three amount fields are
            ' used, and their AccountID and description are never printed.
            Dim totalARIncome As New PELRAVELReportRowObject(0, "Total", "")
            Dim totalARExpense As New PELRAVELReportRowObject(0, "Total", "")


            sb.Append("<tr><td class=""monthheader"" colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">Income</td></tr>")
            sb.Append(vbCrLf)
            ' Each income row is printed and then added into the running totals, so the totals
            ' always match the rows shown.
            For Each rowObject As PELRAVELReportRowObject In mARIncomeObjects
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>")
                sb.Append(rowObject.Description)
                sb.Append("</td>")
                sb.Append("<td class=""account"">")
                sb.Append(FormatCurrency(rowObject.CurrentBudgetAmount))

                sb.Append("</td>")
                sb.Append("<td class=""account"">")
                sb.Append(FormatCurrency(rowObject.PriorBudgetAmount))

                sb.Append("</td>")
                sb.Append("<td class=""account"">")
                sb.Append(FormatCurrency(rowObject.ProjectedAmount))


                sb.Append("</td>")
                sb.Append("</tr>")
                ' The totals are summed from the values already rolled up in ParseOutData, so
                ' child accounts are not counted a second time.
                totalARIncome.CurrentBudgetAmount += rowObject.CurrentBudgetAmount
                totalARIncome.PriorBudgetAmount += rowObject.PriorBudgetAmount
                totalARIncome.ProjectedAmount += rowObject.ProjectedAmount
            Next

            ' The total row spans the blank cell and the Description cell, which keeps the amounts
            ' under their own columns.
            sb.Append("<tr>")
            sb.Append("<td class=""totalmonth"" colspan=""2"">Total Income</td>")
            sb.Append("<td class=""total"">")
            sb.Append(FormatCurrency(totalARIncome.CurrentBudgetAmount))
            sb.Append("</td>")
            sb.Append("<td class=""total"">")
            sb.Append(FormatCurrency(totalARIncome.PriorBudgetAmount))
            sb.Append("</td>")
            sb.Append("<td class=""total"">")
            sb.Append(FormatCurrency(totalARIncome.ProjectedAmount))
            sb.Append("</td>")
            sb.Append("</tr>")

            ' The expense list is sorted only now, just before it is printed.
            mARExpenseObjects.Sort()

            sb.Append("<tr><td colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">&nbsp;</td></tr>")
            sb.Append(vbCrLf)

            sb.Append("<tr><td class=""monthheader"" colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">Expense</td></tr>")
            sb.Append(vbCrLf)
            ' Expense rows are printed and added into their totals the same way as the income
            ' rows.
            For Each rowObject As PELRAVELReportRowObject In mARExpenseObjects
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>")
                sb.Append(rowObject.Description)
                sb.Append("</td>")
                sb.Append("<td class=""account"">")
                sb.Append(FormatCurrency(rowObject.CurrentBudgetAmount))
                sb.Append("</td>")
                sb.Append("<td class=""account"">")
                sb.Append(FormatCurrency(rowObject.PriorBudgetAmount))
                sb.Append("</td>")
                sb.Append("<td class=""account"">")
                sb.Append(FormatCurrency(rowObject.ProjectedAmount))
                sb.Append("</td>")
                sb.Append("</tr>")

                totalARExpense.CurrentBudgetAmount += rowObject.CurrentBudgetAmount
                totalARExpense.PriorBudgetAmount += rowObject.PriorBudgetAmount
                totalARExpense.ProjectedAmount += rowObject.ProjectedAmount
            Next

            sb.Append("<tr>")
            sb.Append("<td class=""totalmonth"" colspan=""2"">Total Expense</td>")
            sb.Append("<td class=""total"">")
            sb.Append(FormatCurrency(totalARExpense.CurrentBudgetAmount))
            sb.Append("</td>")
            sb.Append("<td class=""total"">")
            sb.Append(FormatCurrency(totalARExpense.PriorBudgetAmount))
            sb.Append("</td>")
            sb.Append("<td class=""total"">")
            sb.Append(FormatCurrency(totalARExpense.ProjectedAmount))
            sb.Append("</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td colspan=""")
            sb.Append(dataCellCount.ToString)
            sb.Append(""">&nbsp;</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr>")
            ' Net row: income total minus expense total for each of the three columns.
            sb.Append("<td class=""netheader"" colspan=""2"">Anticpated Net at Year End</td>")
            sb.Append("<td class=""netamount"">")
            ' For example, income of 5000 and expenses of 4200 give 800. Expenses above income
            ' give a negative amount, which FormatCurrency shows using the current culture's
            ' currency settings.
            sb.Append(FormatCurrency(totalARIncome.CurrentBudgetAmount - totalARExpense.CurrentBudgetAmount))
            sb.Append("</td>")
            sb.Append("<td class=""netamount"">")
            sb.Append(FormatCurrency(totalARIncome.PriorBudgetAmount - totalARExpense.PriorBudgetAmount))
            sb.Append("</td>")
            sb.Append("<td class=""netamount"">")
            ' The projected net uses the combined Balances and Projected sums built in
            ' ParseOutData.
            sb.Append(FormatCurrency(totalARIncome.ProjectedAmount - totalARExpense.ProjectedAmount))
            sb.Append("</td>")
            sb.Append("</tr>")

            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</td></tr></table>")
            sb.Append(vbCrLf)
            sb.Append("</body></html>")
            ' The finished page is kept in mHTML. It is set only when every step above succeeds.
            mHTML = sb.ToString
        Catch ex As Exception
            ' If an error happens partway through, the partly built page is dropped and only the
            ' message is returned.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fixed name of the report type, separate from the ReportTitle shown on the page.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Budget Summary"
        End Get
    End Property

End Class
End Namespace
