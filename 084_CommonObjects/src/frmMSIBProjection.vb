' Lets the user pick a report date, an approved current budget and an unapproved projection budget
' for one client. The constructor loads the client's budgets and fiscal-year start month once into
' form fields. Setting the date picker fires its change handler, which refills both combo boxes
' from that cached data. On OK the date is cut to midnight and, with the two chosen budget IDs,
' exposed through read-only properties that the caller reads after the dialog closes.
Imports AlmeVo
Imports SharedObjects

Public Class frmMSIBProjection
    Private m2Dates As Boolean = False
    Private mReportDate As Date

    Private mDS As DataSet
    ''' <summary>
    ''' Fiscal-year start month from the client record; it stays 0 if that query fails, which turns
    ''' off the previous-year rule in LoadCurrYearBudgets.
    ''' </summary>
    Private mFYStartMonth As Integer = 0

    Public Sub New(clntID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Must run before dtpFrom is set below, because that assignment can raise ValueChanged,
        ' which builds the lists from mDS.
        LoadBudgetData(clntID)

        ' The first of the current month minus one day gives the last day of the previous month,
        ' so in March the default is the end of February.
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub LoadBudgetData(clntID As Integer)
        Try
            Dim sql As String = ""

            ' mDS exists even if the query fails, but then it lacks the Budgets table, which
            ' LoadCurrYearBudgets checks before reading.
            mDS = New DataSet
            Dim errMsg As String = ""
            sql = "EXEC [LoadBudgets] " & xNullFunctions.iNull(clntID, 1, True)
            If Not Globals.DT.SelectFill(sql, "Budgets", mDS, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            sql = "SELECT [FYStartMonth] FROM [Clients] WHERE [ClientID] = " & xNullFunctions.iNull(clntID, 1, True)
            If Not Globals.DT.SelectScalarInteger(sql, mFYStartMonth, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Approved budgets fill cmbCurrentBudget and unapproved ones fill cmbBudgets, each limited to
    ''' budgets that count for the report year.
    ''' </summary>
    Private Sub LoadCurrYearBudgets()
        ' Only the projection combo's previous choice is remembered, and its ID is looked for in
        ' both rebuilt lists.
        Dim selectedBudgetID As Integer = 0
        Dim selectedBudget As ComboObj = Nothing

        If cmbBudgets.SelectedItem IsNot Nothing Then
            selectedBudgetID = CType(cmbBudgets.SelectedItem, ComboObj).ID
        End If

        cmbBudgets.Items.Clear()
        cmbCurrentBudget.Items.Clear()

        If mDS Is Nothing OrElse Not mDS.Tables.Contains("Budgets") Then Exit Sub

        Dim sMonth As Integer = dtpFrom.Value.Month
        Dim sDay As Integer = dtpFrom.Value.Day
        Dim sYear As Integer = dtpFrom.Value.Year

        For Each dRow As DataRow In mDS.Tables("Budgets").Rows
            If xNullFunctions.bNull(dRow("Approved"), 0, True) Then
                Dim isCurrYear As Boolean = False
                If xNullFunctions.iNull(dRow("Year"), 0, True) = sYear - 1 Then
                    ' A previous-year budget counts only when the report month falls before
                    ' FYStartMonth. With FYStartMonth 7 and report month 3, it is listed;
                    ' with report month 8, it is not. If FYStartMonth
                    ' failed to load it stays 0, and only same-year budgets qualify.
                    If sMonth < mFYStartMonth Then isCurrYear = True
                ElseIf xNullFunctions.iNull(dRow("Year"), 0, True) = sYear Then
                    isCurrYear = True
                End If

                If isCurrYear Then

                    Dim cmbItem As New ComboObj(CInt(xNullFunctions.iNull(dRow("BudgetID"), 0, True)),
                                                xNullFunctions.sNull(dRow("Name"), 0, True))

                    cmbCurrentBudget.Items.Add(cmbItem)

                    ' A budget whose ID matches the earlier choice overrides the default.
                    ' Otherwise the first listed budget stays selected, because the next line
                    ' fills selectedBudget only while it is empty.
                    If cmbItem.ID = selectedBudgetID Then
                        selectedBudget = cmbItem
                    End If
                    If selectedBudget Is Nothing Then selectedBudget = cmbItem
                End If
            End If
        Next

        If selectedBudget IsNot Nothing Then cmbCurrentBudget.SelectedItem = selectedBudget

        ' Cleared so the unapproved list picks its own default instead of keeping an approved
        ' item.
        selectedBudget = Nothing
        For Each dRow As DataRow In mDS.Tables("Budgets").Rows
            If Not xNullFunctions.bNull(dRow("Approved"), 0, True) Then

                Dim isCurrYear As Boolean = False
                If xNullFunctions.iNull(dRow("Year"), 0, True) = sYear - 1 Then
                    If sMonth < mFYStartMonth Then isCurrYear = True
                ElseIf xNullFunctions.iNull(dRow("Year"), 0, True) = sYear Then
                    isCurrYear = True
                End If

                If isCurrYear Then
                    Dim cmbItem As New ComboObj(CInt(xNullFunctions.iNull(dRow("BudgetID"), 0, True)),
                                            xNullFunctions.sNull(dRow("Name"), 0, True))

                    cmbBudgets.Items.Add(cmbItem)

                    If cmbItem.ID = selectedBudgetID Then
                        selectedBudget = cmbItem
                    End If
                    If selectedBudget Is Nothing Then selectedBudget = cmbItem
                End If
            End If
        Next

        If selectedBudget IsNot Nothing Then cmbBudgets.SelectedItem = selectedBudget
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        mReportDate = dtpFrom.Value
        ' Drops the time of day, so ReportDate is midnight of the chosen day.
        mReportDate = New Date(mReportDate.Year, mReportDate.Month, mReportDate.Day, 0, 0, 0)
        ' Only a projection budget is required. The current budget may be unselected, and
        ' SelectedCurrentBudgetID then returns 0.
        If cmbBudgets.SelectedItem Is Nothing Then
            MsgBox("You must select a projection budget before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Public ReadOnly Property SelectedCurrentBudgetID() As Integer
        Get
            If cmbCurrentBudget.SelectedItem IsNot Nothing Then
                Return CType(cmbCurrentBudget.SelectedItem, ComboObj).ID
            Else
                Return 0
            End If

        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when no projection budget is selected, as it may be after a cancel.
    ''' </summary>
    Public ReadOnly Property ProjectedBudgetID() As Integer
        Get
            If cmbBudgets.SelectedItem IsNot Nothing Then
                Return CType(cmbBudgets.SelectedItem, ComboObj).ID
            Else
                Return 0
            End If

        End Get
    End Property
    ''' <summary>
    ''' Holds the date taken at the last OK click, even one rejected for a missing budget. It is the
    ''' default Date if OK was never clicked.
    ''' </summary>
    Public ReadOnly Property ReportDate() As Date
        Get
            Return mReportDate
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Each date change rebuilds both lists, since which year's budgets qualify depends on the
    ''' chosen year and month.
    ''' </summary>
    Private Sub dtpFrom_ValueChanged(sender As Object, e As EventArgs) Handles dtpFrom.ValueChanged
        LoadCurrYearBudgets()
    End Sub

    Private Sub frmReportOptionsBudgetSelect_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
