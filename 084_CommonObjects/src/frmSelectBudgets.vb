' A dialog that loads one client's budgets, offers them in two combo boxes for a current budget
' and a projection budget, and exposes those picks plus four checkbox options as read-only
' properties. The constructor fills mDS through LoadBudgetData and then builds both lists from it
' in LoadCurrYearBudgets. That order is required because the second step reads what the first
' stored. Callers read CurrentBudget and ProjectionBudget after the dialog returns OK.
Imports System.Windows.Forms
Imports ThemeTools.Functions
Imports ThemeTools
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraEditors

Public Class frmSelectBudgets
    Private m2Dates As Boolean = False
    Private mReportDate As Date
    ''' <summary>
    ''' Holds the "Budgets" table written by LoadBudgetData and read by LoadCurrYearBudgets.
    ''' </summary>
    Private mDS As DataSet
    Private mFYStartMonth As Integer = 0

    Public ReadOnly Property IncludeMoney() As Boolean
        Get
            Return chkShowDollar.Checked
        End Get
    End Property
    Public ReadOnly Property IncludePercent() As Boolean
        Get
            Return chkShowPercent.Checked
        End Get
    End Property
    Public ReadOnly Property IncludeMonthly() As Boolean
        Get
            Return chkShowMonthly.Checked
        End Get
    End Property
    Public ReadOnly Property IncludeYTDActual() As Boolean
        Get
            Return chkShowYTD.Checked
        End Get
    End Property
    Public ReadOnly Property ProjectionBudget As Budget
        Get
            ' Returns Nothing when no item is selected; otherwise it returns the Budget stored in
            ' the item's Tag by LoadCurrYearBudgets.
            Return If(cmbProjectionBudgets.SelectedItem IsNot Nothing, DirectCast(DirectCast(cmbProjectionBudgets.SelectedItem, SharedObjects.ComboObj).Tag, Budget), Nothing)
        End Get
    End Property
    Public ReadOnly Property CurrentBudget As Budget
        Get
            Return If(cmbCurrentBudget.SelectedItem IsNot Nothing, DirectCast(DirectCast(cmbCurrentBudget.SelectedItem, SharedObjects.ComboObj).Tag, Budget), Nothing)
        End Get
    End Property

    Public Sub New(ByVal clntID As Integer)

        ' This call is required by the windows form designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        LoadBudgetData(clntID)
        ' Must run after LoadBudgetData, since it builds the combo items from mDS.
        LoadCurrYearBudgets()

        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel

    End Sub

    Private Sub LoadBudgetData(ByVal clntID As Integer)
        Try
            mDS = New DataSet
            Dim sErrMsg As String = ""
            Dim sSql As String = ""
            sSql = "EXEC [LoadBudgets] " & iNull(clntID, 1, True)
            ' When the fill fails, the error is shown and the table may be absent, which
            ' LoadCurrYearBudgets guards against by leaving both lists empty.
            If Not Globals.DT.SelectFill(sSql, "Budgets", mDS, sErrMsg) Then MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub LoadCurrYearBudgets()
        cmbCurrentBudget.Items.Clear()
        cmbProjectionBudgets.Items.Clear()
        If mDS Is Nothing OrElse mDS.Tables("Budgets") Is Nothing Then Exit Sub

        Dim lCurrCombo As SharedObjects.ComboObj = Nothing
        Dim lPriorCombo As SharedObjects.ComboObj = Nothing

        ' Load Budget combo boxes
        For Each dr As DataRow In mDS.Tables("Budgets").Select("", "Year DESC, Approved DESC")
            ' The label is the row's Name, or "Y Budget" when Name is empty, with "*" appended for
            ' approved rows; an unnamed approved row for year Y reads "Y Budget*".
            Dim lCombo As New SharedObjects.ComboObj(CInt(iNull(dr("BudgetID"), 0, True)), IIf(sNull(dr("Name"), 0, True) = "", sNull(dr("Year"), 0, True) & " Budget", sNull(dr("Name"), 0, True)) & IIf(CBool(bNull(dr("Approved"), 0, True)), "*", ""))
            lCombo.Tag = New Budget(dr)
            cmbCurrentBudget.Items.Add(lCombo)
            ' Rows are sorted by Year then Approved, both descending, so the first current-year
            ' match is an approved budget whenever that year has one.
            If iNull(dr("Year"), 0, True) = Date.Today.Year And lCurrCombo Is Nothing Then lCurrCombo = lCombo

            ' The same ComboObj instance goes into both lists, so both can return the same Budget.
            cmbProjectionBudgets.Items.Add(lCombo)
            ' The projection list defaults to the previous year's first budget, chosen by the same
            ' sort rule.
            If iNull(dr("Year"), 0, True) = Date.Today.AddYears(-1).Year And lPriorCombo Is Nothing Then lPriorCombo = lCombo
        Next

        ' With no current-year budget, the first item, the latest year, is selected instead.
        If lCurrCombo Is Nothing Then
            If cmbCurrentBudget.Items.Count > 0 Then cmbCurrentBudget.SelectedIndex = 0
        Else
            cmbCurrentBudget.SelectedItem = lCurrCombo
        End If

        If lPriorCombo Is Nothing Then
            If cmbProjectionBudgets.Items.Count > 0 Then cmbProjectionBudgets.SelectedIndex = 0
        Else
            cmbProjectionBudgets.SelectedItem = lPriorCombo
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The form stays open because DialogResult is left unset until both lists have a
        ' selection.
        If cmbCurrentBudget.SelectedItem Is Nothing Or cmbProjectionBudgets.SelectedItem Is Nothing Then
            MsgBox("You must select a both budgets before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmReportOptionsBudgetSelect_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient background over the whole client area on every paint.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
