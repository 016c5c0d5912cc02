' A dialog that lists owner rows in a grid with a leading check column, lets the user tick owners,
' and closes with OK or Cancel. The constructor stores the caller's DataTable. Load styles the
' check header and fills the grid, and each grid row keeps its source DataRow in Tag. A one-time
' Activated step resets the selection and column widths. Row clicks toggle single checks, and the
' first header checks or unchecks every row.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraRichEdit.Commands.Internal
Imports DevExpress.XtraCharts.Designer.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports AlmeVo

Public Class frmSelectOwners

	''' <summary>
	''' LoadOwners reads nine named columns from each row, so the table must contain them.
	''' </summary>
	Private dtOwners As DataTable
	''' <summary>
	''' Limits the Activated reset to the first activation.
	''' </summary>
	Private bIsFirst As Boolean = True
	''' <summary>
	''' Value the next header click writes into every check cell; it starts True, so the first click
	''' checks all rows.
	''' </summary>
	Private bSelect As Boolean = True

#Region "Loading"

	Public Sub New(ByVal titleText As String, ByVal owners As DataTable)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Me.Icon = SharedObjects.Globals.Favicon

		' A blank title keeps the designer caption.
		If Not String.IsNullOrWhiteSpace(titleText) Then
			Me.Text = titleText
		End If

		Me.dtOwners = owners

	End Sub

	Private Sub frmSelectOwners_Activated(sender As Object, e As EventArgs) Handles Me.Activated
		If Me.bIsFirst Then
			Me.dgMain.ClearSelection()
			Me.dgMain.AutoResizeColumns()
			Me.bIsFirst = False
		End If
	End Sub

	Private Sub frmSelectOwners_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' The header text is drawn as a glyph of this font.
		Me.dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
		Me.dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
		Me.dgMain.Columns(0).HeaderText = "R"
		Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
		Call Me.LoadOwners()
	End Sub

	Private Sub LoadOwners()

		Me.dgMain.Rows.Clear()

		For Each dRow As DataRow In Me.dtOwners.Rows
			Dim dgRow As ControlsLib.DJDataGridViewRow = New ControlsLib.DJDataGridViewRow()
			dgRow.Tag = dRow
			' Cell values follow grid column order: an unchecked box, then eight text fields.
			dgRow.CreateCells(Me.dgMain, New Object() {False,
														xNullFunctions.sNull(dRow("DisplayName"), 0, True),
														xNullFunctions.sNull(dRow("UnitAddress1"), 0, True),
														xNullFunctions.sNull(dRow("UnitNumber"), 0, True),
														xNullFunctions.sNull(dRow("UnitCity"), 0, True),
														xNullFunctions.sNull(dRow("UnitState"), 0, True),
														xNullFunctions.sNull(dRow("UnitZipCode"), 0, True),
														xNullFunctions.sNull(dRow("AccountNumber"), 0, True),
														xNullFunctions.sNull(dRow("LotNumber"), 0, True)
													 })
			Me.dgMain.Rows.Add(dgRow)
			If dgRow.Displayed Then
				Me.dgMain.Refresh()
			End If
		Next

		Me.dgMain.ClearSelection()
		Me.dgMain.AutoResizeColumns()

	End Sub

#End Region

#Region "Actions"

	Private Sub dgMain_Click(sender As Object, e As EventArgs) Handles dgMain.Click
		If (Me.dgMain.SelectedRows.Count > 0) Then
			' Only the first selected row is flipped.
			Me.dgMain.SelectedRows.Item(0).Cells(0).Value = Not Me.dgMain.SelectedRows.Item(0).Cells(0).Value
		End If
	End Sub

	Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
		If e.ColumnIndex = 0 Then
			Me.dgMain.ClearSelection()
			For Each dgRow As DataGridViewRow In Me.dgMain.Rows
				dgRow.Cells(0).Value = bSelect
			Next
			' Flipped after writing, so clicks alternate between checking all and unchecking all.
			Me.bSelect = Not Me.bSelect
			If Me.bSelect Then
				Me.dgMain.Columns(0).HeaderText = "R"
				Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
			Else
				Me.dgMain.Columns(0).HeaderText = "£"
				Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
			End If
		End If
	End Sub

	Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
		' Setting DialogResult closes the modal form.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

#End Region

End Class
