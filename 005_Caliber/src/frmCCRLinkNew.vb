' Lets the user choose which CCR records are linked to one knowledge-base item for a client, using
' a grid with one check column and one row per CCR of that client. On load the full CCR list is
' filled first, and the existing links are then read and ticked by matching them against each
' row's tagged CCR, so that order matters. Save replaces the item's links: it deletes all of them,
' writes one assignment per ticked row and closes with OK. The check column header ticks or clears
' every row, a double click or the Select menu item flips one row, and read-only mode locks the
' column and hides Save.
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo

Public Class frmCCRLinkNew

#Region "Variable declarations"

    Private ClientID As Integer
    Private curCCR As CCR
    Private curKBItem As KBItem
    Private KBCatName As String
    ''' <summary>
    ''' When set, the check column is locked and Save is hidden in Load, so the form only displays
    ''' the links.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Lets the Activated handler run its setup only on the first activation, not each time the
    ''' form regains focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' The value the next header click writes into every check cell; it starts False, so the first
    ''' click clears all ticks, matching the initial "Uncheck All" tooltip.
    ''' </summary>
    Private bSelect As Boolean = False

#End Region

#Region "Properties and methods"

    Public ReadOnly Property RowCount() As Integer
        Get
            Return dgMain.RowCount
        End Get
    End Property
    ''' <summary>
    ''' Only stores its arguments; the grids are filled later in Load, which needs the item and
    ''' client ID set here.
    ''' </summary>
    Public Sub New(ByRef kbi As KBItem, ByVal catname As String, ByVal cID As Integer, ByVal boolReadOnly As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        Me.curKBItem = kbi
        Me.KBCatName = catname
        Me.ClientID = cID
        Me.bReadOnly = boolReadOnly
    End Sub
#End Region

#Region "Load methods"
    ''' <summary>
    ''' Each CCR object is kept in its row's Tag, and later methods read the CCR back from there
    ''' rather than from the cell values.
    ''' </summary>
    Private Sub LoadCCRs()
        Dim strError As String = "", out As New DataSet, sql As String = ""

        dgMain.ClearDG()
        sql = "EXEC LoadCCRs " & xNullFunctions.iNull(Me.ClientID, 1, True)
        If Not DT.SelectFill(sql, "CCR", out, strError) Then
            MessageBox.Show(strError)
            Exit Sub
        End If
        For Each row As DataRow In out.Tables("CCR").Rows
            Dim oCCR As New CCR(row)
            Dim r As New DJDataGridViewRow
            r.Tag = oCCR
            r.CreateCells(dgMain, New Object() {False, oCCR.Code, oCCR.PageNumber, oCCR.Text})
        Next
        Me.dgMain.ClearSelection()
        dgMain.AutoResizeColumns()
        dgMain.SetProperties()
    End Sub
    ''' <summary>
    ''' Must run after LoadCCRs, because it can only tick rows that already exist in the grid.
    ''' </summary>
    Private Sub LoadCCRLink()
        Dim strError As String = "", out As New DataSet, sql As String = ""

        sql = String.Format("EXEC GetCCRForKBItem {0}, {1}",
                            xNullFunctions.iNull(Me.ClientID, 1, True),
                            xNullFunctions.iNull(curKBItem.KBItemID, 1, True))
        If Not DT.SelectFill(sql, "CCR", out, strError) Then
            MessageBox.Show(strError)
            Exit Sub
        End If

        ' Clears every tick first, so only links returned by this query end up checked.
        For Each r As DataGridViewRow In dgMain.AllRows
            dgMain.SetCellValue(r, 0, False)
        Next

        For Each row As DataRow In out.Tables("CCR").Rows
            For Each d As DataGridViewRow In dgMain.AllRows
                Dim oCCR As CCR = d.Tag
                If xNullFunctions.iNull(row("CCRID"), 0, True) = oCCR.CCRID Then
                    dgMain.SetCellValue(d, 0, True)
                    ' Stops scanning the grid once the matching row is found; a returned CCRID
                    ' with no matching row is skipped.
                    Exit For
                End If
            Next
        Next

    End Sub
#End Region

#Region "Public methods"

    ''' <summary>
    ''' Returns the position within AllRows, the same indexing used by GetCCRAtIndex and
    ''' SetSelectedRowToIndex, or -1 when no row is selected.
    ''' </summary>
    Public Function GetSelectedRowIndex() As Integer
        If dgMain.SelectedRows.Count > 0 AndAlso dgMain.SelectedRows(0) IsNot Nothing Then
            Return dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))
        Else
            Return -1
        End If
    End Function

    Public Function GetCCRAtIndex(ByVal iIndex As Integer) As CCR
        ' An index at or beyond the row count yields a new, empty CCR rather than Nothing.
        If dgMain.RowCount > 0 AndAlso dgMain.RowCount > iIndex Then
            Return dgMain.AllRows(iIndex).Tag
        Else
            Return New CCR
        End If
    End Function

    Public Sub SetSelectedRowToIndex(ByVal iIndex As Integer)
        ' An index at or beyond the row count leaves the selection unchanged.
        If dgMain.RowCount > iIndex Then
            dgMain.SelectRow(dgMain.AllRows(iIndex))
        End If
    End Sub
#End Region

#Region "Form events"

    Private Sub frmCCRLinkNew_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Clearing the selection here undoes any row selected while the grid was filled.
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If


    End Sub

    Private Sub frmCCRLinkNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = ChrW(163)
        dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
        LoadCCRs()
        LoadCCRLink()
        Me.lblCategory.Text = Me.KBCatName
        Me.lblItem.Text = Me.curKBItem.ItemName
        If bReadOnly Then
            colCheck.ReadOnly = True
            btnSave.Visible = False
        End If
    End Sub

#End Region

#Region "Control events"

#Region "DataGridView events"

    ''' <summary>
    ''' Example: the first click writes False to every row, flips bSelect to True and shows "R" with
    ''' "Check All"; the next click writes True to every row and restores the first header.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            For Each row As DataGridViewRow In dgMain.AllRows
                dgMain.SetCellValue(row, 0, bSelect)
            Next
            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R" ' re-check symbol in wingdings font
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = ChrW(163)
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
        End If
    End Sub

#End Region

#Region "Button events"

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strError As String = ""
        Dim sql As String = ""

        ' All existing links for this item are removed first, so the inserts below leave only the
        ' ticked rows linked.
        sql = String.Format("EXEC DeleteCCRAssignment {0}, {1}",
                            xNullFunctions.iNull(Me.ClientID, 1, True),
                            xNullFunctions.iNull(curKBItem.KBItemID, 1, True))
        DT.ExecuteSQL(sql, strError, Nothing)
        If strError <> "" Then
            MessageBox.Show(strError)
            Exit Sub
        End If
        For Each row As DataGridViewRow In dgMain.AllRows
            ' On any failed insert the method shows the error and stops before setting
            ' DialogResult, so the form stays open.
            If CBool(dgMain.GetCellValue(dgMain.AllRows.IndexOf(row), 0)) Then
                Dim oCCR As CCR = row.Tag
                sql = String.Format("EXEC SaveCCRAssignment {0}, {1}, {2}",
                                    xNullFunctions.iNull(oCCR.CCRID, 1, True),
                                    xNullFunctions.iNull(Me.ClientID, 1, True),
                                    xNullFunctions.iNull(Me.curKBItem.KBItemID, 1, True))
                DT.ExecuteSQL(sql, strError, Nothing)
                If strError <> "" Then
                    MessageBox.Show(strError)
                    Exit Sub
                End If
            End If
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick, SelectToolStripMenuItem.Click
        If dgMain.SelectedRows.Count > 0 Then
            ' Handles both a double click and the Select menu item, flipping the tick of the first
            ' selected row.
            dgMain.SetCellValue(dgMain.SelectedRows(0), 0, Not dgMain.GetCellValue(dgMain.SelectedRows(0), 0))
        End If
    End Sub

    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim oCCR As CCR = dgMain.SelectedRows(0).Tag
            ' Opens the CCR in its own modal form, passing this form and the client ID along.
            Dim frm As New frmCCR(oCCR, Me.ClientID, Me, False)
            frm.ShowDialog()
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Both menu items act on the first selected row, so they are disabled when nothing is
        ' selected.
        SelectToolStripMenuItem.Enabled = dgMain.SelectedRows.Count > 0
        ViewToolStripMenuItem.Enabled = dgMain.SelectedRows.Count > 0
    End Sub

#End Region

    ''' <summary>
    ''' Keeps the debugger from stepping into this handler, which runs on every repaint.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub frmCCRLinkNew_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
