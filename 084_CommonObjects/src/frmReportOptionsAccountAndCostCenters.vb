' A dialog that collects an account, a set of cost centers and a report date for one client's
' report. Both constructors call LoadForm to fill the account combo and the cost center list from
' stored procedures. The second constructor also preselects an account and checks only the given
' cost centers. OK validates the choices and copies them into fields that the read-only properties
' expose, so callers should read them only after a DialogResult of OK.
Imports System.ComponentModel
Imports AlmeVo
Imports SharedObjects

Public Class frmReportOptionsAccountAndCostCenters
    Private mClientID As Integer = 0
    Private mSelectedAccountID As Integer = 0
    Private mCCIDS As ArrayList
    Private mReportDate As Date
    Public Sub New(ByVal iClientID As Integer)
        MyBase.New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        LoadForm()
    End Sub
    ''' <summary>
    ''' Used to reopen the dialog with earlier choices; the date controls are hidden, so ReportDate
    ''' comes from LoadForm's default.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer, ByVal iAccountID As Integer, ByVal arCCS As ArrayList)
        MyBase.New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        LoadForm()

        'Set Default Values
        For Each xCboObj As ComboObj In Me.cmbAccounts.GetItems
            If xCboObj.ID = iAccountID Then
                Me.cmbAccounts.SelectedItem = xCboObj
                Exit For
            End If
        Next

        'Set Default Cost Centers
        For Each xCCobj As ComboObj In Me.clbCostCenters.GetItems
            ' ArrayList.Contains compares with Equals, so arCCS must hold boxed Integer IDs; other
            ' numeric types would not match.
            If arCCS.Contains(xCCobj.ID) Then
                Me.clbCostCenters.SetItemChecked(Me.clbCostCenters.Items.IndexOf(xCCobj), True)
            Else
                Me.clbCostCenters.SetItemChecked(Me.clbCostCenters.Items.IndexOf(xCCobj), False)
            End If
        Next
        ' Hiding the date picker does not clear its value, which OK still reads.
        Me.dtpReportDate.Visible = False
        Me.lblReportDate.Visible = False
    End Sub

    Private Sub LoadForm()
        Dim xEndDate As Date = Today
        ' Defaults to the last day of the previous month, e.g. a run on 15 March gives 1 March
        ' minus a day, the last day of February.
        xEndDate = New Date(Today.Year, Today.Month, 1)
        Me.dtpReportDate.Value = xEndDate.AddDays(-1)

        Dim sCrit As String = ""
        Dim ds As New DataSet
        Dim sCmd As String

        sCmd = "EXEC LoadAllAccounts " & xNullFunctions.iNull(mClientID, 1)
        ' On failure sCrit carries the message and loading stops, so a failed account load also
        ' leaves the cost center list empty.
        If Not Globals.DT.SelectFill(sCmd, "Accounts", ds, sCrit) Then
            MsgBox(sCrit, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        sCmd = "EXEC LoadCostCenters " & xNullFunctions.iNull(mClientID, 1)
        If Not Globals.DT.SelectFill(sCmd, "CC", ds, sCrit) Then
            MsgBox(sCrit, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each xRow As DataRow In ds.Tables("Accounts").Rows
            Dim xComboObj As ComboObj
            xComboObj = New ComboObj(xNullFunctions.iNull(xRow("AccountID"), 0, True), xNullFunctions.sNull(xRow("DisplayName"), , True))
            Me.cmbAccounts.AddItem(xComboObj)
        Next

        ' Selects the first account so OK works without a choice when any accounts exist.
        If Me.cmbAccounts.GetItems.Count > 0 Then
            Me.cmbAccounts.SelectedIndex = 0
        End If

        For Each xRow As DataRow In ds.Tables("CC").Rows
            Dim xCC As ComboObj = New ComboObj(xNullFunctions.iNull(xRow("CostCenterID"), 0, True), xNullFunctions.Ensure2Digits(xNullFunctions.iNull(xRow("CostCenterNumber"), 0, True)) & "-" & xNullFunctions.sNull(xRow("CostCenterName"), , True))
            ' Every cost center starts checked.
            Me.clbCostCenters.Items.Add(xCC, True)
        Next

    End Sub
    Private Sub frmReportOptionsAccountAndCostCenters_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Reset on each click, so a rejected attempt leaves an empty list rather than the previous
        ' selection.
        mCCIDS = New ArrayList
        If Me.cmbAccounts.SelectedItem Is Nothing Then
            MsgBox("You haven't selected an account for this report.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            mSelectedAccountID = xNullFunctions.iNull(DirectCast(Me.cmbAccounts.SelectedItem, ComboObj).ID, 0, True)
        End If
        If Me.clbCostCenters.CheckedItems.Count = 0 Then
            MsgBox("You haven't selected any cost centers for this report.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            For Each xCC As ComboObj In Me.clbCostCenters.CheckedItems
                mCCIDS.Add(xCC.ID)
            Next
        End If
        ' The time of 23:59:59 lets comparisons against this value include the whole chosen day.
        mReportDate = New Date(dtpReportDate.Value.Year, dtpReportDate.Value.Month, dtpReportDate.Value.Day, 23, 59, 59)
        ' Setting DialogResult closes the modal dialog, while the Exit Sub paths above leave it
        ' open.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Public ReadOnly Property SelectedAccountID() As Integer
        Get
            Return mSelectedAccountID
        End Get
    End Property
    Public ReadOnly Property SelectedCostCenterIDS() As ArrayList
        Get
            Return mCCIDS
        End Get
    End Property
    Public ReadOnly Property ReportDate() As Date
        Get
            Return mReportDate
        End Get
    End Property

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        Me.clbCostCenters.CheckAll()
        ' Forcing the box back to checked makes it act like a button: each click, including one
        ' that would uncheck it, checks every cost center.
        Me.chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        Me.clbCostCenters.UnCheckAll()
        ' Resetting to unchecked raises CheckedChanged once more, which only repeats UnCheckAll
        ' before the value settles.
        Me.chkUncheckAll.Checked = False
    End Sub
End Class
