' Lets the user page through import test data one row at a time, showing each mapped destination
' value beside the raw source row it came from. The constructor stores the column lists and two
' tables, optionally cutting both down to a row range or dropping trailing rows. LoadValues fills
' both grids for the row at mCurINdex, and each navigation button moves that index and reloads.
' Both tables are read by the same index, so their rows must line up.
Imports System.Drawing.Drawing2D
Imports ThemeTools

Public Class frmShowTestData

	Private mARDestCols As ArrayList
	Private mArSourceCols As ArrayList
	Private mDTInput As DataTable
	Private mDTExcel As DataTable
	''' <summary>
	''' Zero-based position shared by LoadValues and the navigation handlers; it starts on the first
	''' row.
	''' </summary>
	Private mCurINdex As Integer = 0
	Private mImport As Import

	Public Sub New(ByVal DestCols As ArrayList, ByVal SourceCols As ArrayList, ByVal dtInput As DataTable, ByVal dtExcel As DataTable, _
					ByVal bImportSpecific As Boolean, ByVal iStartingRow As Integer, ByVal iEndingRow As Integer, ByVal bIgnoreLast As Boolean, ByVal iIgnoreLastXRows As Integer, _
                    ByVal import As Import)
        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mImport = import
        mARDestCols = DestCols
        mDTInput = dtInput
        mArSourceCols = SourceCols
        mDTExcel = dtExcel

		'if only importing specific rows of data, create only those rows of data to display for the user
		If bImportSpecific Or bIgnoreLast Then
			'create new datatables
			Dim dtNewInput As DataTable = dtInput.Clone
			Dim dtNewExcel As DataTable = dtExcel.Clone

			If bImportSpecific Then
				' With a starting row of 3 and an ending row of 5, indices 2 through 4 are copied;
				' rows beyond the table throw and are skipped by the empty Catch.
				Dim iRow As Integer = iStartingRow - 1	'datatable is zero based
				While iRow <= iEndingRow - 1
					Try
						dtNewInput.Rows.Add(dtInput.Rows(iRow).ItemArray)
						dtNewExcel.Rows.Add(dtExcel.Rows(iRow).ItemArray)
					Catch
					End Try
					iRow += 1
				End While
			ElseIf bIgnoreLast Then
				Dim iRow As Integer = 0	'datatable is zero based
				' With 10 rows and 2 to ignore, indices 0 through 7 are copied.
				While iRow < dtExcel.Rows.Count - iIgnoreLastXRows
					Try
						dtNewInput.Rows.Add(dtInput.Rows(iRow).ItemArray)
						dtNewExcel.Rows.Add(dtExcel.Rows(iRow).ItemArray)
					Catch
					End Try
					iRow += 1
				End While
			End If
			' Replacing the fields makes navigation limits use the trimmed row count.
			mdtInput = dtNewInput
			mDTExcel = dtNewExcel
		End If
    End Sub

    Private Sub LoadValues()
        ' ElementAtOrDefault gives Nothing when the index is past the end, such as on an empty
        ' table, so the grids are cleared and the method returns early.
        Dim dr As DataRow = mDTInput.AsEnumerable.ElementAtOrDefault(mCurINdex)

        dgDestination.Rows.Clear()
        dgSource.Rows.Clear()
        dgDestination.ClearDG()
        dgSource.ClearDG()
        If dr Is Nothing Then Exit Sub

        'DESTINATION
        For Each col As Column In mARDestCols
            ' Visible mapped columns show their value, read by display name for combo columns and
            ' by system name otherwise; visible unmapped non-identity columns show a blank, and
            ' hidden columns are skipped.
            If Not col.IsHidden And (col.SourceCols.Count > 0) Then
                Dim Row As New ControlsLib.DJDataGridViewRow
                Row.CreateCells(dgDestination, New Object() {col.DisplayColumnName, If(col.IsCombo, dr.Item(col.DisplayColumnName), dr.Item(col.SystemColName))})
            ElseIf Not col.IsHidden And Not col.IsIdentity Then
                Dim Row As New ControlsLib.DJDataGridViewRow
                Row.CreateCells(dgDestination, New Object() {col.DisplayColumnName, ""})
            End If
        Next
        'SOURCE
        dr = mDTExcel.Rows(mCurINdex)
        For Each col As DataColumn In dr.Table.Columns
            Dim Row As New ControlsLib.DJDataGridViewRow
            Row.CreateCells(dgSource, New Object() {col.ColumnName, dr.Item(col.ColumnName)})
        Next

        dgSource.SetProperties()
        dgDestination.SetProperties()
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If mCurINdex = 0 Then Exit Sub
        mCurINdex -= 1
        LoadValues()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' With 5 rows, index 4 is the last reachable one.
        If mCurINdex >= mdtInput.Rows.Count - 1 Then Exit Sub
        mCurINdex += 1
        LoadValues()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        If mCurINdex = 0 Then Exit Sub
        mCurINdex = 0
        LoadValues()
    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click
        If mCurINdex = mdtInput.Rows.Count - 1 Then Exit Sub
        mCurINdex = mdtInput.Rows.Count - 1
        LoadValues()
    End Sub

    Private Sub frmShowTestData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadValues()
    End Sub

	Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
		' Setting DialogResult closes the form when it is shown modally.
		DialogResult = DialogResult.OK
	End Sub

	Private Sub frmShowTestData_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
		PaintGradient(Me.ClientRectangle, e)
	End Sub

End Class
