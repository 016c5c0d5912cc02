' Lets the user pick one of a client's budgets, how many earlier years to include, and whether to
' sort by cost center. Loading the form fills the budget list newest first and selects the first
' entry. That selection raises SelectedIndexChanged, which reads the budget's year and the
' client's earliest approved year to fill the previous-years list. The OK handler copies the count
' and checkbox into fields, so YearCount and CostCenterSort keep their defaults until OK succeeds.
#Region " IMPORTS "

Imports Common_Objects.Globals
Imports SharedObjects
Imports AlmeVo

#End Region

Public Class frmReportOptionsAnnualBudget

#Region " Fields/Properties "

    Private mClientID As Integer = 0
    ''' <summary>
    ''' Set by LoadPreviousCount on every budget selection, so Year reflects the last selection even
    ''' after Cancel.
    ''' </summary>
    Private mBudgetYear As Integer = 0
    Private mYearCount As Integer = 0
    Private mCostCenter As Boolean = False
    Private mInitialYearID As Integer = 0

    Public ReadOnly Property Year() As Integer
        Get
            Return mBudgetYear
        End Get
    End Property

    Public ReadOnly Property YearCount() As Integer
        Get
            Return mYearCount
        End Get
    End Property

    Public ReadOnly Property CostCenterSort() As Boolean
        Get
            Return mCostCenter
        End Get
    End Property

    Public ReadOnly Property InitialYearID() As Integer
        Get
            Return mInitialYearID
        End Get
    End Property

#End Region

#Region " Constructor/Destructor "

    Public Sub New(ByVal iClientID As Integer)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
    End Sub

    Private Sub FrmReportOptionsAnnualBudget_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim erMsg As String = ""

        If LoadBudgets(erMsg) = False Then
            MsgBox(erMsg)
        End If
    End Sub

    Private Sub frmReportOptionsAnnualBudget_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#End Region

#Region " Private Methods "

    Private Function LoadBudgets(ByRef erMsg As String) As Boolean

        Try
            cboBudgetYear.Items.Clear()
            Dim sCriteria As String = ""
            Dim ds As New DataSet

            ' Descending order puts the newest year at index 0, which is the entry selected after
            ' the loop.
            Dim sSql As String = "SELECT [BudgetID], [Name], [Year] FROM [Budgets] WHERE [ClientID] = " & mClientID.ToString & " AND [IsDeleted] = 0 ORDER BY [Year] DESC"

            If Globals.DT.SelectFill(sSql, "Budgets", ds, erMsg) = False Then Return False

            For j As Integer = 0 To ds.Tables("Budgets").Rows.Count - 1
                Dim dr As DataRow = ds.Tables("Budgets").Rows(j)

                Dim strName As String = ""

                ' A budget with a blank name is shown as its year followed by " - Budget".
                If xNullFunctions.sNull(dr("Name"), 0, True) = "" Then
                    strName = xNullFunctions.iNull(dr("Year"), 0, True).ToString & " - Budget"
                Else
                    strName = xNullFunctions.sNull(dr("Name"), 0, True)
                End If

                Dim ComboObj As New ComboObj(CInt(xNullFunctions.iNull(dr("BudgetID"), 0, True)), strName)
                cboBudgetYear.Items.Add(ComboObj)
            Next

            ' Any nonzero count selects the first item, which triggers LoadPreviousCount; an empty
            ' result leaves both lists empty.
            If cboBudgetYear.Items.Count Then cboBudgetYear.SelectedIndex = 0
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Private Function LoadPreviousCount(ByRef erMsg As String) As Boolean

        Dim objID As ComboObj

        Try

            ' With nothing selected objID is Nothing, and the next line throws into the Catch,
            ' which sets erMsg.
            objID = CType(cboBudgetYear.SelectedItem, ComboObj)
            mInitialYearID = objID.ID  'to be able to pass this back to main module, so we can find original year text to use in label on report

            'intYearCount temporarily holds lowest year, and is returned from here with correct  mYearCount
            Dim intYearCount As Integer = 0
            cboPreviousYears.Items.Clear()
            Dim sSql As String = ""

            sSql = "SELECT [Year] FROM [Budgets] WHERE [BudgetID] = " & objID.ID.ToString
            If Globals.DT.SelectScalarInteger(sSql, mBudgetYear, erMsg) = False Then Return False

            'We will currently use budget approval for reporting
            sSql = "SELECT MIN([Year]) FROM [Budgets] WHERE [ClientID] = " & mClientID.ToString & " AND [Approved] = 1 AND [IsDeleted] = 0"
            If Globals.DT.SelectScalarInteger(sSql, intYearCount, erMsg) = False Then Return False

            ' The difference is the highest count offered, e.g. a selected year four above the
            ' earliest approved year gives 4, and the loop lists 0 through 4; a negative
            ' difference adds nothing.
            Dim intPrevious As Integer = mBudgetYear - intYearCount

            ' The two are equal only when the minimum year read is 0, which leaves a single entry
            ' of 0.
            If intPrevious <> mBudgetYear Then

                For j As Integer = 0 To intPrevious
                    Dim listObj As New ComboObj(j, j.ToString)
                    cboPreviousYears.Items.Add(listObj)
                Next

            Else

                Dim listObj As New ComboObj(0, "0")
                cboPreviousYears.Items.Add(listObj)

            End If

            If cboPreviousYears.Items.Count Then cboPreviousYears.SelectedIndex = 0
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Private Sub cboBudgetYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetYear.SelectedIndexChanged
        Dim erMsg As String = ""

        If LoadPreviousCount(erMsg) = False Then
            MsgBox(erMsg)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            Dim obj As ComboObj = CType(cboPreviousYears.SelectedItem, ComboObj)
            ' The entry text is its count; with nothing selected obj is Nothing and this throws
            ' into the Catch.
            mYearCount = CInt(obj.Text)
            mCostCenter = chkCostCenter.Checked

        Catch ex As Exception
            MsgBox("Please select a valid year and previous year count.", MsgBoxStyle.OkOnly, "Reporting Error")
            ' Returning before DialogResult is set keeps the dialog open for another choice.
            Exit Sub
        End Try

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

#End Region

End Class
