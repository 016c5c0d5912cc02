''' <summary>
''' A modal dialog gathers budget-planning report options for one client: cost centers, a cut-off
''' month, a start year and up to two proposed budgets to compare. The constructor fills the
''' cost-center list, then derives the current fiscal year from the client's start month and builds
''' the month and year lists, then fills budget A with budgets for the year after the fiscal start
''' year. That order matters, because the budget query reads mCurFYYearStart, which only
''' LoadAvailableMonths sets. Choosing budget A reloads budget B with the same year's budgets minus
''' A's, and Load disables both if none were found. Callers read the choices through the public
''' properties.
''' </summary>
Public Class frmBudgetPlanningReportOptions
    Private mCurFYYearEnd As Date
    Private mCurFYYearStart As Date
    Private mClientID As Integer
    ''' <summary>
    ''' Set True by LoadProposedBudgets as soon as any query returns a row, and never set back to
    ''' False after the constructor.
    ''' </summary>
    Private mbFoundProposedBudgets As Boolean
    Private mSelectedCCIDS As ArrayList
    Sub New(ByVal clntID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = clntID
        mbFoundProposedBudgets = False

        LoadCostCenters(clntID)
        LoadAvailableMonths(clntID)
        ' If this ran before LoadAvailableMonths, mCurFYYearStart would still be the default date,
        ' and the query would ask for year 2.
        LoadProposedBudgets(clntID, cmbProposedBudgetA, Me.mCurFYYearStart.Year + 1)

    End Sub

    Private Sub LoadProposedBudgets(ByVal clntID As Integer, cmb As ControlsLib.BMComboBox, proposedBudgetYear As Integer, Optional budgetIdToExclude As Integer = -1)
        Dim SQL As String

        SQL = "SELECT BudgetID, Name FROM Budgets WHERE ClientID=" & clntID & " AND [Year]=" & proposedBudgetYear & " AND IsDeleted=0"
        ' A value of -1 means there is nothing to exclude.
        If budgetIdToExclude <> -1 Then
            SQL &= " AND BudgetID <> " & budgetIdToExclude
        End If

        Dim dt As New DataTable
        Dim errstr As String = ""

        ' If the query fails, the method returns before Clear, so the combo keeps whatever items
        ' it already had.
        If Not Globals.DT.SelectFillTable(SQL, dt, errstr, "") Then
            MsgBox(errstr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        cmb.Items.Clear()

        ' A blank entry with ID -1 comes first, so choosing it gives the same -1 as having nothing
        ' selected.
        Dim cboItem As New SharedObjects.ComboObj(-1, "")
        cmb.Items.Add(cboItem)

        For Each dr As DataRow In dt.Rows
            mbFoundProposedBudgets = True
            cboItem = New SharedObjects.ComboObj(dr("BudgetID"), dr("Name"))
            cmb.AddItem(cboItem)
        Next
    End Sub

    Private Sub LoadAvailableMonths(clntID As Integer)
        ' For all items as of 8/24/2011
        '   TODAY is the last date used in the list
        Dim sSQL As String
        Dim sError As String
        Dim nFYStartMonth As Integer
        Dim nLoopCount As Integer
        Dim cboItem As SharedObjects.ComboObj
        Dim EndOfFY As Date
        Dim FYLoopStartDate As Date
        Dim TopCBODate As Date

        sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & clntID
        If Not Globals.DT.SelectScalarInteger(sSQL, nFYStartMonth, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Start month 1 gives Jan 1 to Dec 31 of this year. Start month 7 gives an end of June 30
        ' this year, one day before July 1, and a start of July 1 last year. A month outside 1 to
        ' 12 makes the Date constructor throw.
        If nFYStartMonth = 1 Then
            Me.mCurFYYearEnd = New Date(Date.Today.Year, 12, 31)
            Me.mCurFYYearStart = mCurFYYearEnd.AddDays(1).AddYears(-1)
            ' If not end of year obviously
        Else
            Me.mCurFYYearEnd = New Date(Date.Today.Year, nFYStartMonth, 1).AddDays(-1)
            Me.mCurFYYearStart = mCurFYYearEnd.AddDays(1).AddYears(-1)
        End If
        ' The end is pushed to 23:59:59 so the last fiscal day still counts as current. Once that
        ' day has passed, both bounds roll forward a year. With start month 7 and today in August,
        ' the year becomes July 1 this year to June 30 next year.
        EndOfFY = mCurFYYearEnd.AddHours(23).AddMinutes(59).AddSeconds(59)
        ' Adjust for passed date
        If EndOfFY < Date.Today Then
            mCurFYYearStart = mCurFYYearStart.AddYears(1)
            mCurFYYearEnd = mCurFYYearEnd.AddYears(1)
        End If

        ' Each candidate month carries the time 23:59:59, so the current month's first day is
        ' later than TopCBODate and fails the test. The list therefore runs from the fiscal start
        ' month through last month. With a July start and today in October, it holds July, August
        ' and September. In the fiscal start month itself, it stays empty.
        FYLoopStartDate = New Date(Me.mCurFYYearStart.Year, mCurFYYearStart.Month, mCurFYYearStart.Day, 23, 59, 59)
        TopCBODate = New Date(Today.Year, Today.Month, 1)  ' to keep the math simple include current month in list
        While FYLoopStartDate < TopCBODate
            Dim LastDayOfMonth = FYLoopStartDate.AddMonths(1).AddDays(-1)
            ' The ID is the month number. The Tag is that month's last day at 23:59:59, which
            ' TopDate returns.
            cboItem = New SharedObjects.ComboObj(FYLoopStartDate.Month, MonthName(FYLoopStartDate.Month, False) & " - " & FYLoopStartDate.Year.ToString, LastDayOfMonth)
            cmbTopMonth.Items.Add(cboItem)
            FYLoopStartDate = FYLoopStartDate.AddMonths(1)
        End While

        ' The latest month is selected. With an empty list, Count - 1 is -1, which leaves nothing
        ' selected.
        cmbTopMonth.SelectedIndex = cmbTopMonth.Items.Count - 1

        'Populate cmbStartDate with years up to 3 years
        For nLoopCount = 3 To 1 Step -1
            ' Adds fiscal start year minus 3, minus 2 and minus 1, in that order, so index 0
            ' selects the earliest of the three.
            cmbStartDate.Items.Add(mCurFYYearStart.Year - nLoopCount)
        Next
        cmbStartDate.SelectedIndex = 0
    End Sub

    Private Sub LoadCostCenters(ByVal clntID As Integer)
        Try
            Dim mySet As New System.Data.DataSet
            Dim strError As String = ""
            Dim SQL As String = ""
            SQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(clntID, 1, True)
            If Not Globals.DT.SelectFill(SQL, "CC", mySet, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' A "NONE" entry with ID 0 comes first, and it and every cost center start checked.
            Dim cboItem As New SharedObjects.ComboObj(0, "NONE")
            clbCostCenters.Items.Add(cboItem, True)

            For Each dr As DataRow In mySet.Tables("CC").Rows
                cboItem = New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True), AlmeVo.xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & " - " & AlmeVo.xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                clbCostCenters.Items.Add(cboItem, True)
            Next

            If mSelectedCCIDS IsNot Nothing Then
                'Display the selected report options
                For nLoopcount As Integer = 0 To clbCostCenters.Items.Count - 1
                    ' ArrayList.Contains compares with Equals, so the stored IDs must be the same
                    ' type as each item's ID to match.
                    If mSelectedCCIDS.Contains(CType(clbCostCenters.Items(nLoopcount), SharedObjects.ComboObj).ID) Then
                        clbCostCenters.SetItemChecked(nLoopcount, True)
                    Else
                        clbCostCenters.SetItemChecked(nLoopcount, False)
                    End If
                Next
            Else
                If clbCostCenters.Items.Count < 2 Then clbCostCenters.SetItemChecked(0, True)
            End If
        Catch ex As Exception
            ' Any exception is only shown to the user, and items added before it stay in the list.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult on a form opened with ShowDialog closes it and returns this value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmReportOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        ' The box works like a button. Each click checks every cost center, and setting Checked
        ' back to True fires this handler once more, which does nothing new.
        clbCostCenters.CheckAll()
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        ' Mirrors the check-all box: each click unchecks everything, and the box returns to
        ' unchecked.
        clbCostCenters.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub

    Public Property SelectedCostCenters() As ArrayList
        Get
            ' The result holds IDs only, and includes 0 when "NONE" is checked.
            Dim alSelected = New ArrayList
            For Each so As SharedObjects.ComboObj In clbCostCenters.CheckedItems()
                alSelected.Add(so.ID)
            Next
            Return alSelected
        End Get
        Set(value As ArrayList)
            ' Every item whose ID is not in value is unchecked. Passing Nothing throws on the
            ' first Contains.
            For nLoopcount As Integer = 0 To clbCostCenters.Items.Count - 1
                Dim FoundChild As SharedObjects.ComboObj = CType(clbCostCenters.Items(nLoopcount), SharedObjects.ComboObj)
                If value.Contains(FoundChild.ID) Then
                    clbCostCenters.SetItemChecked(clbCostCenters.Items.IndexOf(FoundChild), True)
                Else
                    clbCostCenters.SetItemChecked(clbCostCenters.Items.IndexOf(FoundChild), False)
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property BudgetIDProposedA() As Integer
        Get
            ' Both no selection and the blank first entry yield -1.
            If cmbProposedBudgetA.SelectedIndex = -1 Then
                Return -1
            Else
                Return DirectCast(cmbProposedBudgetA.SelectedItem, SharedObjects.ComboObj).ID
            End If
        End Get
    End Property

    Public ReadOnly Property BudgetIDProposedB() As Integer
        Get
            If cmbProposedBudgetB.SelectedIndex = -1 Then
                Return -1
            Else
                Return DirectCast(cmbProposedBudgetB.SelectedItem, SharedObjects.ComboObj).ID
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedCostCenterCBOs() As ArrayList
        Get
            Dim alSelected = New ArrayList
            For Each so As SharedObjects.ComboObj In clbCostCenters.CheckedItems()
                ' Returns new ComboObj copies of ID and Text, not the list's own items.
                alSelected.Add(New SharedObjects.ComboObj(so.ID, so.Text))
            Next
            Return alSelected
        End Get
    End Property

    Public ReadOnly Property StartYear() As Integer
        Get
            ' With nothing selected, CType of Nothing to Integer gives 0.
            Return CType(Me.cmbStartDate.SelectedItem, Integer)
        End Get
    End Property

    Public ReadOnly Property CurrentFiscalYearStartDate() As Date
        Get
            Return Me.mCurFYYearStart
        End Get
    End Property

    Public ReadOnly Property CurrentFiscalYearEndDate() As Date
        Get
            Return Me.mCurFYYearEnd
        End Get
    End Property

    Public ReadOnly Property TopDate() As Date
        Get
            ' This is the chosen month's last day at 23:59:59, as built in LoadAvailableMonths.
            ' With an empty list it is the last day before the fiscal start, also at 23:59:59.
            If cmbTopMonth.SelectedItem Is Nothing Then
                Return New Date(mCurFYYearStart.Year, mCurFYYearStart.Month, mCurFYYearStart.Day, 23, 59, 59).AddDays(-1)
            End If
            Return CDate(DirectCast(cmbTopMonth.SelectedItem, SharedObjects.ComboObj).Tag)
        End Get
    End Property

    Public ReadOnly Property IncludeNotes() As Boolean
        Get
            Return chkIncludeNotes.Checked
        End Get
    End Property

    Private Sub frmReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load fires after the constructor, so this sees only the budget A query. Budget B loads
        ' later, when A is chosen.
        If Not mbFoundProposedBudgets Then
            MsgBox("There are no proposed budgets to compare with, related options were disabled", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            cmbProposedBudgetA.Enabled = False
            cmbProposedBudgetB.Enabled = False
        End If
    End Sub

    Private Sub cmbProposedBudgetA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProposedBudgetA.SelectedIndexChanged
        If Me.cmbProposedBudgetA.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim cboItem As SharedObjects.ComboObj = DirectCast(cmbProposedBudgetA.SelectedItem, SharedObjects.ComboObj)
        ' B is cleared first, so if the reload query fails, B ends up empty. Choosing A's blank
        ' entry (ID -1) reloads B with no exclusion.
        cmbProposedBudgetB.Items.Clear()
        cmbProposedBudgetB.SelectedIndex = -1
        LoadProposedBudgets(mClientID, cmbProposedBudgetB, mCurFYYearStart.Year + 1, cboItem.ID) 'Proposed Budget B is next yr
    End Sub

End Class
