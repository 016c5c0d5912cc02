' Dialog for choosing a projection budget and a report date. The constructor loads the client's
' budgets and fiscal-year start month once. Changing the date picker refills the budget list from
' that cached data. OK closes the dialog only when a budget is selected, and stores the date
' without its time. Callers then read SelectedBudget and ReportDate.
Imports System.Windows.Forms
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports SharedObjects
Imports ThemeTools

Public Class frmReportOptionsBudgetSelect
    Private m2Dates As Boolean = False
    Private mReportDate As Date
    ''' <summary>
    ''' Holds the "Budgets" table filled in LoadBudgetData; the budget list is rebuilt from it
    ''' without going back to the database.
    ''' </summary>
    Private mDS As DataSet
    Private mFYStartMonth As Integer = 0

    Public Sub New(ByVal clntID As Integer, ByVal x As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        LoadBudgetData(clntID)

        ' Defaults to the last day of the previous month: on March 15 this gives March 1 minus one
        ' day, the end of February.
        dtpFrom.Value = (New Date(Date.Today.Year, Date.Today.Month, 1)).AddDays(-1)

        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub LoadBudgetData(ByVal clntID As Integer)
        Dim P As String = ""
        Dim S As String = ""
        Try
            mDS = New DataSet
            S = "EXEC [LoadBudgets] " & iNull(clntID)
            ' On failure the error is shown and loading stops, so the dialog still opens but may
            ' list no budgets.
            If Not DT.SelectFill(S, "Budgets", mDS, P) Then MsgBox(P, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
            S = "SELECT [FYStartMonth] FROM [Clients] WHERE [ClientID] = " & iNull(clntID)
            If Not DT.SelectScalarInteger(S, mFYStartMonth, P) Then MsgBox(P, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
        End Try
    End Sub

    Private Sub LoadCurrYearBudgets()
        If mDS Is Nothing OrElse mDS.Tables("Budgets") Is Nothing Then Exit Sub
        Dim sI As Integer = 0
        Dim sCO As ComboObj = Nothing
        ' The current selection's ID is kept so the same budget can be reselected after the list
        ' is rebuilt; it is 0 when nothing is selected.
        If cmbBudgets.SelectedItem IsNot Nothing Then sI = CType(cmbBudgets.SelectedItem, ComboObj).ID
        cmbBudgets.Properties.Items.Clear()
        For Each R As DataRow In mDS.Tables("Budgets").Rows
            Dim m As Integer = dtpFrom.Value.Month
            Dim d As Integer = dtpFrom.Value.Day
            Dim y As Integer = dtpFrom.Value.Year
            Dim pickMe As Boolean = False
            If iNull(R("Year")) = y - 1 Then
                ' A previous-year budget is listed only when the report month falls before
                ' mFYStartMonth. Example: start month 7, a March report date lists it, an August
                ' one does not. If the client load failed, mFYStartMonth stays 0 and earlier years
                ' are never listed.
                If m < mFYStartMonth Then
                    pickMe = True
                End If
            ElseIf iNull(R("Year")) = y Then
                pickMe = True
            End If
            If pickMe Then
                Dim CO As New ComboObj(CInt(iNull(R("BudgetID"))), sNull(R("Name")))
                cmbBudgets.Properties.Items.Add(CO)
                ' A budget matching the previous ID replaces the fallback, so the old choice wins;
                ' otherwise the first listed budget is selected.
                If CO.ID = sI Then
                    sCO = CO
                End If
                If sCO Is Nothing Then sCO = CO
            End If
        Next
        If sCO IsNot Nothing Then
            cmbBudgets.SelectedItem = sCO
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mReportDate = dtpFrom.Value
        ' Rebuilding the date keeps only year, month and day, so ReportDate is always at midnight.
        mReportDate = New Date(mReportDate.Year, mReportDate.Month, mReportDate.Day, 0, 0, 0)

        If cmbBudgets.SelectedItem Is Nothing Then
            MsgBox("You must select a projection budget before proceeding.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes the dialog when it is shown modally; returning early above
        ' keeps it open.
        Me.DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property SelectedBudget() As Integer
        Get
            If cmbBudgets.SelectedItem IsNot Nothing Then
                Return CType(cmbBudgets.SelectedItem, ComboObj).ID
            Else
                ' In an Integer property, Nothing returns 0, so callers see 0 when no budget is
                ' chosen.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ReportDate() As Date
        Get
            Return mReportDate
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dtpFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFrom.ValueChanged
        LoadCurrYearBudgets()
    End Sub

    Private Sub frmReportOptionsBudgetSelect_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
