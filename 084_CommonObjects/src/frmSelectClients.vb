' Shows a dialog listing the clients assigned to the current user and lets the user pick several
' of them in a grid. LoadClientData queries the database with the inactive and training checkbox
' filters, binds the result and then reapplies the selection through ProcessCheckboxes. The
' selection is driven either by bSelect, which selects every row, or by selectList, which selects
' only the IDs it contains. After the dialog returns OK, the caller reads SelectedClientIDs.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Public Class frmSelectClients
    Private mDT As DataTable
    Private bSelect As Boolean = False
    Private selectList As Generic.List(Of Integer)

    Public Sub New(bSelectAll As Boolean)
        InitializeComponent()

        Me.Icon = Globals.Favicon
        bSelect = bSelectAll
    End Sub

    ''' <summary>
    ''' Preselects only the given IDs; inactive clients stay hidden because the inactive checkbox is
    ''' cleared and locked.
    ''' </summary>
    Public Sub New(selectionList As List(Of Integer))
        InitializeComponent()

        Me.Icon = Globals.Favicon
        bSelect = True
        Me.selectList = selectionList
        Me.chkShowInactive.Checked = False
        Me.chkShowInactive.Enabled = False
    End Sub

    ''' <summary>
    ''' Built from the grid's current selection at read time, so it only reflects what is in the
    ''' grid after the dialog closes.
    ''' </summary>
    Public ReadOnly Property SelectedClientIDs As Generic.List(Of Integer)
        Get
            Dim results As New Generic.List(Of Integer)
            For Each i As Integer In Me.gvMain.GetSelectedRows()
                Dim r As DataRow = CType(CType(Me.gvMain.GetRow(i), DataRowView).Row(), DataRow)
                results.Add(CInt(r("ClientID")))
            Next

            Return results
        End Get
    End Property

    Private Sub frmSelectClients_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        LoadClientData()
    End Sub

    Private Sub LoadClientData()
        Dim lMsg As String = ""
        Dim strFilters As String = ""
        Dim strSQL As String = ""
        mDT = New DataTable

        ' Each unchecked box adds an AND clause that is appended after the IsDeleted condition.
        If chkShowInactive.Checked = False Then
            strFilters &= " AND InActive = 0"
        End If
        If chkShowTraining.Checked = False Then
            strFilters &= " AND IsTrainingClient = 0"
        End If

        strSQL = "SELECT C.ClientID, C.ClientName, C.LegalName, C.ClientCode, " &
                 "CONVERT(bit, CASE WHEN C.InActive = 0 THEN 1 ELSE 0 END) AS " &
                 "Active, C.IsTrainingClient AS Training " &
                 "FROM Clients C INNER JOIN [udfGetAssignedClients]("
        ' The inner join with the assigned-clients function limits the rows to those returned for
        ' this argument.
        strSQL &= iNull(gUsr.RefID, 1, True) & ") ac ON ac.ClientID = c.ClientID "

        strSQL &= "WHERE C.IsDeleted = 0" & strFilters &
                  " ORDER BY C.ClientName"
        Globals.DT.SelectFillTable(strSQL, mDT, lMsg, "")

        gcMain.DataSource = mDT

        ProcessCheckboxes(False)

        gvMain.BestFitColumns()
        lblCount.Text = "Count:  " & gvMain.RowCount
        ' Right-aligns the count label with a 6-pixel margin after its text width changes.
        lblCount.Left = Panel1.Width - (lblCount.Width + 6)
    End Sub

    Private Sub chkShowInactive_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkShowTraining.CheckedChanged, chkShowInactive.CheckedChanged
        ' Saves the current selection before reloading so it survives the refilter; from then on
        ' selectList is set, so select-all no longer applies.
        selectList = New List(Of Integer)
        For Each i As Integer In Me.gvMain.GetSelectedRows()
            Dim clientID = Me.gvMain.GetDataRow(i)("ClientID")
            selectList.Add(CInt(clientID))
        Next
        LoadClientData()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub


    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ProcessCheckboxes(bHeaderClicked As Boolean)
        For i As Integer = 0 To Me.gvMain.RowCount - 1
            Dim r As DataRow = CType(CType(Me.gvMain.GetRow(i), DataRowView).Row(), DataRow)

            If bSelect And selectList Is Nothing Then
                Me.gvMain.SelectRow(i)
            ElseIf selectList IsNot Nothing Then
                ' A null ClientID is compared as 0.
                If selectList.Contains(CInt(iNull(r("ClientID"), 0, True))) Then
                    Me.gvMain.SelectRow(i)
                Else
                    Me.gvMain.UnselectRow(i)
                End If
            Else
                Me.gvMain.UnselectRow(i)
            End If
        Next
    End Sub

End Class
