' Shows a dialog that collects options for a report: which transaction accounts to include, a date
' range and, optionally, a cost center. The constructor loads the client's accounts into a
' checkbox grid. It sets the dates to the previous month. It then hides the date controls or the
' cost center combo according to its flags and resizes the form to match. After OK, the caller
' reads SelectedTAccts, StartDate, EndDate and SelectedCostCenter. OK is refused while no account
' is checked.
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.Data
Imports AlmeVo.BuildParam
Imports ControlsLib
Public Class frmHomeownerActivityReportOpts
    ''' <summary>
    ''' Starts True because rows usually load checked, so the first header click unchecks every row.
    ''' </summary>
    Private bAllChecked As Boolean = True
    Private mClientID As Integer = 0

    Public Sub New(iClientID As Integer, arTAccts As ArrayList, bHideDates As Boolean, Optional bShowCostCenters As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        ' mClientID must be assigned before this call because the account query uses it.
        LoadTAccts(arTAccts)
        ' The start is the first day of the previous month, e.g. today 15 Mar 2024 gives 1 Feb
        ' 2024.
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)
        dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, Date.DaysInMonth(Date.Today.Year, Date.Today.Month)).AddMonths(-1)
        ' The end is one second before the start plus one month, e.g. 29 Feb 2024 23:59:59.
        dtpTo.Value = dtpFrom.Value.AddMonths(1).AddSeconds(-1)

        If bHideDates = True Then
            lblBottom.Visible = False
            lblTop.Visible = False
            dtpFrom.Visible = False
            dtpTo.Visible = False
            ' The grid grows upward into the space the hidden date controls leave, so its bottom
            ' edge stays where it was.
            dgTAccts.Height = dgTAccts.Height + (dgTAccts.Top - lblTop.Bottom)
            dgTAccts.Top = lblTop.Bottom
            Label1.Top = lblTop.Top
        End If

        cmbCostCenter.Enabled = bShowCostCenters
        cmbCostCenter.Visible = bShowCostCenters
        lblCostCenters.Visible = bShowCostCenters

        If bShowCostCenters = True Then
            Me.Size = New System.Drawing.Size(307, 354)
            ' Without the Bottom anchor the grid keeps its height when the taller form resizes,
            ' leaving room for the cost center combo.
            dgTAccts.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            LoadCostCenters()
        Else
            Me.Size = New System.Drawing.Size(307, 295)
            dgTAccts.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        End If
    End Sub

    Private Sub LoadTAccts(arTAccts As ArrayList)
        Dim sSQL As String = ""
        Dim ds As New DataSet

        ' The stored procedure's result fills table "TA" in ds.
        sSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(mClientID, 1)
        Globals.DT.SelectFill(sSQL, "TA", ds, "")

        ' Skips accounts whose link is flagged deleted and sorts by account name.
        For Each dr As DataRow In ds.Tables("TA").Select("LinkIsDeleted = 0 OR LinkIsDeleted IS NULL", "TAcctName")
            Dim dwrow As DataGridViewRow = New Windows.Forms.DataGridViewRow(), ar As New ArrayList

            ' A Nothing list checks every row, while an empty list leaves every row unchecked.
            If arTAccts IsNot Nothing Then
                If arTAccts.Contains(xNullFunctions.iNull(dr("TAcctID"))) = True Then
                    ar.Add(True)
                Else
                    ar.Add(False)
                End If
            Else
                ar.Add(True)
            End If

            ' The second cell shows the ID passed through Ensure2Digits, a hyphen and the account
            ' name.
            ar.Add(xNullFunctions.Ensure2Digits(xNullFunctions.iNull(dr("TAcctID"))).ToString & "-" & xNullFunctions.sNull(dr("TAcctName")))
            Dim ccs() As Object = ar.ToArray(GetType(Object))
            dwrow.CreateCells(dgTAccts, ccs)
            ' The account ID is kept in the row's Tag, which SelectedTAccts returns for checked
            ' rows.
            dwrow.Tag = xNullFunctions.iNull(dr("TAcctID"))
            dgTAccts.Rows.Add(dwrow)
        Next
    End Sub

    Private Sub LoadCostCenters()
        Try
            Dim sError As String = ""
            Dim ds As New DataSet
            Dim arParams As New ArrayList

            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mClientID, 1), "@ClientID", ParameterDirection.Input, 0))

            ' On failure the combo stays empty, so SelectedCostCenter reports 0.
            If Globals.DT.ExecuteSPFill("[LoadCostCenters]", CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "CC", ds, sError) = False Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            ' ID 0 stands for no cost center and is selected by default.
            Dim co As New SharedObjects.ComboObj(0, "NONE")
            cmbCostCenter.Items.Add(co)
            cmbCostCenter.SelectedIndex = 0

            For Each dr As DataRow In ds.Tables("CC").Rows
                Dim cent As New SharedObjects.ComboObj(xNullFunctions.iNull(dr("CostCenterID")), xNullFunctions.sNull(dr("CostCenterNumber")) & " - " & xNullFunctions.sNull(dr("CostCenterName")))

                cmbCostCenter.Items.Add(cent)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Public ReadOnly Property SelectedTAccts As ArrayList
        Get
            Dim arRows As New ArrayList()

            ' Column 0 holds the checkbox. IDs are returned in grid order.
            For Each dgrow As DataGridViewRow In dgTAccts.Rows
                If xNullFunctions.bNull(dgrow.Cells(0).Value) = True Then
                    arRows.Add(dgrow.Tag)
                End If
            Next

            Return arRows
        End Get
    End Property

    Public ReadOnly Property StartDate As DateTime
        Get
            ' The picker's time is dropped, so the range starts at midnight.
            Return New DateTime(dtpFrom.Value.Year, dtpFrom.Value.Month, dtpFrom.Value.Day, 0, 0, 0)
        End Get
    End Property

    Public ReadOnly Property EndDate As DateTime
        Get
            ' The chosen day runs through 23:59:59, so the whole end day is covered.
            Return New DateTime(dtpTo.Value.Year, dtpTo.Value.Month, dtpTo.Value.Day, 23, 59, 59)
        End Get
    End Property

    Public ReadOnly Property SelectedCostCenter As Integer
        Get
            ' Returns 0 when nothing is selected, matching the "NONE" entry.
            If cmbCostCenter.SelectedItem IsNot Nothing Then Return CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
            Return 0
        End Get
    End Property

    Public ReadOnly Property SelectedCostCenterName As String
        Get
            If cmbCostCenter.SelectedItem IsNot Nothing Then Return CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).Text
            Return ""
        End Get
    End Property

    Private Sub dgTAccts_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgTAccts.ColumnHeaderMouseClick
        ' The flag flips on every header click, whatever state the individual boxes are in.
        bAllChecked = Not bAllChecked

        For Each dgrow As DataGridViewRow In dgTAccts.Rows
            dgrow.Cells(0).Value = bAllChecked

            ' The pending edit is committed so the grid displays the new value for each row.
            dgTAccts.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
            dgTAccts.UpdateCellValue(0, dgTAccts.Rows.IndexOf(dgrow))
        Next

        dgTAccts.ClearSelection()
        If dgTAccts.Rows.Count > 0 Then dgTAccts.CurrentCell = dgTAccts.Rows(0).Cells(1)
    End Sub

    Private Sub dgTAccts_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgTAccts.CurrentCellDirtyStateChanged
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Returning without setting DialogResult keeps the dialog open.
        If SelectedTAccts.Count = 0 Then
            MsgBox("You must select at least 1 transaction account to run this report.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmHomeownerActivityReportOpts_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Paints the form's gradient background on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub cmbCostCenter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCostCenter.SelectedIndexChanged

    End Sub
End Class
