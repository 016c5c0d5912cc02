' Dialog for picking clients and banks, or for ticking a single "use all" box; the caller reads
' the choice through read-only properties once Save or Close has set DialogResult. On load it
' fills the client grid and then the bank grid from SQL queries. After each fill it reapplies row
' selection from the select-everything flag or from a list of IDs. Toggling the inactive or
' training filter copies the selected client IDs into that same list before requerying, so the
' selection survives the reload.
Imports DevExpress.XtraGrid.Views
Imports AlmeVo

Public Class frmSelectClientsAndBanks
    Private mDT As DataTable
    Private bSelect As Boolean = False
    ''' <summary>
    ''' Together with bSelect, decides which rows ProcessCheckboxes and ProcessCheckboxesBanks
    ''' select after each load.
    ''' </summary>
    Private selectList As List(Of Integer)

    Public Sub New(bSelectAll As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        bSelect = bSelectAll
        ' If this changes the box's state it raises cbUseAll_CheckedChanged, which disables both
        ' grid groups.
        Me.cbUseAll.Checked = True
    End Sub

    Public Sub New(selectionList As List(Of Integer))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' bSelect is True here, so ProcessCheckboxesBanks selects every bank while client rows are
        ' matched against the supplied list.
        bSelect = True
        Me.selectList = selectionList
        Me.chkShowInactive.Checked = False
        Me.chkShowInactive.Enabled = False
    End Sub

    Public ReadOnly Property SelectedClientIDs As List(Of Integer)
        Get
            Dim selectionList As List(Of Integer) = New List(Of Integer)
            ' 0 stands for "all": with the box checked the caller gets {0} whatever is selected in
            ' the grid.
            If cbUseAll.Checked Then
                selectionList.Add(0)
            Else
                Dim selectedRows() As Integer
                ' These are row handles in view order; each is turned back into its DataRow so the
                ' ID column can be read.
                selectedRows = gvMain.GetSelectedRows

                For Each iRow As Integer In selectedRows
                    Dim row As DataRow = CType(gvMain.GetRow(iRow), DataRowView).Row
                    selectionList.Add(row("ClientID"))
                Next
            End If
            Return selectionList
        End Get
    End Property
    Public ReadOnly Property SelectedBanksIDs As List(Of Integer)
        Get
            Dim selectionList As List(Of Integer) = New List(Of Integer)
            ' Same rule as the client list: a single 0 means all banks.
            If cbUseAll.Checked Then
                selectionList.Add(0)
            Else
                Dim selectedRows() As Integer
                selectedRows = gvBanks.GetSelectedRows

                For Each iRow As Integer In selectedRows
                    Dim row As DataRow = CType(gvBanks.GetRow(iRow), DataRowView).Row
                    selectionList.Add(row("BankID"))
                Next
            End If
            Return selectionList
        End Get
    End Property
    Public ReadOnly Property ShowInactiveClients() As Boolean
        Get
            Return Me.chkShowInactive.Checked
        End Get
    End Property
    Public ReadOnly Property ShowTrainingClients() As Boolean
        Get
            Return Me.chkShowTraining.Checked
        End Get
    End Property
    Public ReadOnly Property AllSelected As Boolean
        Get
            Return Me.cbUseAll.Checked
        End Get
    End Property

    Private Sub frmSelectClients_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadClientData()
        LoadBankData()
    End Sub

    Private Sub LoadClientData()
        Dim errMsg As String = ""
        Dim clausula As String = ""
        mDT = New DataTable

        ' Each clause starts with " AND " because it is appended after "IsDeleted = 0".
        If Me.chkShowInactive.Checked = False Then
            clausula += " AND InActive = 0"
        End If
        If Me.chkShowTraining.Checked = False Then
            clausula += " AND IsTrainingClient = 0"
        End If

        Dim sSQL As String = ""
        ' With both filters unchecked the query ends "WHERE IsDeleted = 0 AND InActive = 0 AND
        ' IsTrainingClient = 0 ORDER BY ClientName"; Active is InActive inverted as a bit.
        sSQL = "SELECT ClientID, ClientName, LegalName, ClientCode, CONVERT(bit, CASE WHEN InActive = 0 THEN 1 ELSE 0 END) AS Active, IsTrainingClient AS Training FROM Clients WHERE IsDeleted = 0" & clausula & " ORDER BY ClientName"
        Globals.DT.SelectFillTable(sSQL, mDT, errMsg, "")
        ' A non-empty errMsg reports the failure, but the grid is still bound to whatever mDT
        ' holds.
        If errMsg <> "" Then
            MessageBox.Show(errMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        gcMain.DataSource = mDT
        ' Selection can only be applied once the data source is bound and the rows exist.
        Me.ProcessCheckboxes(False)
        Me.gvMain.BestFitColumns()
        ' RowCount is read after binding, so it reflects the filtered result.
        lblCount.Text = "Count:  " & gvMain.RowCount
    End Sub

    Private Sub LoadBankData()
        Dim errMsg As String = ""
        Dim clausula As String = ""
        ' mDT is replaced here, so after loading it holds the bank table.
        mDT = New DataTable

        Dim sSQL As String = ""
        sSQL = "SELECT BankID, Name FROM Banks WHERE IsDeleted = 0" & clausula & " ORDER BY Name"
        Globals.DT.SelectFillTable(sSQL, mDT, errMsg, "")
        If errMsg <> "" Then
            MessageBox.Show(errMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        gcBanks.DataSource = mDT
        Me.ProcessCheckboxesBanks(False)
        Me.gvBanks.BestFitColumns()
    End Sub

    Private Sub chkShowInactive_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowTraining.CheckedChanged, chkShowInactive.CheckedChanged
        ' Captures the current client selection so ProcessCheckboxes can restore it after the
        ' requery. For example, with IDs {3, 7} selected, showing inactive clients keeps 3 and 7
        ' selected and leaves any newly shown client unselected.
        selectList = New List(Of Integer)
        For Each iRow In gvMain.GetSelectedRows
            selectList.Add(gvMain.GetDataRow(iRow).Item("ClientID"))
        Next

        LoadClientData()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub ProcessCheckboxes(ByVal bHeaderClicked As Boolean)
        'Populate main grid
        For i As Integer = 0 To gvMain.RowCount - 1
            Dim row As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
            ' Select-all applies only while no ID list exists; once the filter handler has built
            ' one, the list takes over.
            If bSelect And selectList Is Nothing Then
                gvMain.SelectRow(i)
            Else
                If Not selectList Is Nothing Then
                    ' ClientID goes through iNull with a default of 0 before the list lookup.
                    If selectList.Contains(CInt(xNullFunctions.iNull(row("ClientID"), 0, True))) Then
                        gvMain.SelectRow(i)
                    Else
                        gvMain.UnselectRow(i)
                    End If
                Else
                    ' With no list and no select-all, every client row starts unselected.
                    gvMain.UnselectRow(i)
                End If
            End If
        Next
    End Sub
    Private Sub ProcessCheckboxesBanks(ByVal bHeaderClicked As Boolean)
        'Populate banks grid
        For i As Integer = 0 To gvBanks.RowCount - 1
            Dim row As DataRow = CType(gvBanks.GetRow(i), DataRowView).Row
            ' With bSelect every bank is ticked; selectList (client IDs) is read only in the Else.
            If bSelect Then
                gvBanks.SelectRow(i)
            Else
                ' Reached only when bSelect is False, which happens only through the Boolean
                ' constructor with False, where selectList is Nothing. Banks then start
                ' unselected.
                If Not selectList Is Nothing Then
                    If selectList.Contains(CInt(xNullFunctions.iNull(row("BankID"), 0, True))) Then
                        gvBanks.SelectRow(i)
                    Else
                        gvBanks.UnselectRow(i)
                    End If
                Else
                    gvBanks.UnselectRow(i)
                End If
            End If
        Next
    End Sub

    Private Sub cbUseAll_CheckedChanged(sender As Object, e As EventArgs) Handles cbUseAll.CheckedChanged
        ' With "use all" checked, the grids are locked because the selection properties ignore
        ' them.
        Me.groupClients.Enabled = Not Me.cbUseAll.Checked
        Me.groupBanks.Enabled = Not Me.cbUseAll.Checked
    End Sub

End Class
