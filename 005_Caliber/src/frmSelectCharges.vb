' A dialog that shows charge rows in a grid, lets the user tick them, and returns them with a
' Selected flag written onto each row. The constructor builds one grid row per DataRow, using
' DelinquencyChargeItem to produce the cell values, and keeps the DataRow in the grid row's Tag.
' Save closes with OK only when at least one row is ticked, after which the caller reads
' SelectedCharges.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Media

Public Class frmSelectCharges

    Dim mUnitAccountID As Integer = 0
    Dim mUnitAccountNumber As String = ""
    Dim mClientID As Integer = 0
    Dim mDS As DataSet
    Dim mARCharges As ArrayList
    Dim mTacctID As Integer = 0

    Sub New(ByVal art As ArrayList)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        For Each dr As DataRow In art
            Dim dci As New Delinquency.DelinquencyChargeItem(dr)
            Dim dgvr As New DataGridViewRow
            dgvr.Tag = dci
            dgvr.CreateCells(dgCharges, dci.BuildDGVRArray(True, dci.Selected))
            ' The Tag ends up holding the DataRow, which SelectedCharges casts back to write the
            ' flag.
            dgvr.Tag = dr
            dgCharges.Rows.Add(dgvr)

        Next
    End Sub
    ReadOnly Property SelectedCharges As ArrayList
        Get
            ' The list is rebuilt on every read and holds every row, ticked or not.
            mARCharges = New ArrayList
            For Each dgvr As DataGridViewRow In dgCharges.Rows
                ' A ticked first cell writes 1 into the row's Selected column, and an unticked one
                ' writes 0.
                CType(dgvr.Tag, DataRow)("Selected") = IIf(dgvr.Cells(0).Value = True, 1, 0)
                mARCharges.Add(dgvr.Tag)
            Next
            Return mARCharges
        End Get
    End Property
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim bSelected As Boolean = False
        For Each dgRow As DataGridViewRow In dgCharges.Rows
            ' The scan stops at the first ticked row.
            If dgRow.Cells(0).Value = True Then
                bSelected = True
                Exit For
            End If
        Next
        If bSelected = False Then
            MsgBox("You must select at least one charge to initiate the delinquency process.", vbInformation, AlmeVo.Globals.gBrandName)
            Return
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub frmDelinquencyChargeSelector_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub SetAllChecked(ByVal bchecked As Boolean)
        For Each dgRow As DataGridViewRow In dgCharges.Rows
            dgRow.Cells(colSelected.Index).Value = bchecked
            dgCharges.ClearSelection()

        Next
    End Sub
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        SetAllChecked(True)
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        SetAllChecked(False)
        chkUncheckAll.Checked = False

    End Sub

    Private Sub frmSelectCharges_Load(sender As Object, e As EventArgs)

    End Sub
End Class
