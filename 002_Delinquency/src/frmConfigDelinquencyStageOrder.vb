' Loads delinquency stages into a grid, lets the user move the selected row up or down, and saves
' the resulting order. Each grid row keeps its source DataRow in Tag, so saving reads StageID from
' that row rather than from the visible cells. Saving calls the update procedure once per row,
' passing the row's 1-based position in the grid as its display order. It stops at the first
' failure, and rows written before that failure stay updated. Only a fully successful save sets an
' OK result, while Cancel sets Cancel.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports SharedObjects
Imports DevExpress
Imports DevExpress.Utils
Imports ControlsLib
Imports System.Data.OleDb
Imports ThemeTools
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Public Class frmConfigDelinquencyStageOrder
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon

        'load the stages
        Dim dsTemp As New DataSet
        ' Results go into table "STG" of dsTemp, and the loop below reads that same table name.
        DT.SelectFill("EXEC [LoadDelinquencyStagesForProcessOrder]", "STG", dsTemp, "")
        For Each rr As DataRow In dsTemp.Tables("STG").Rows
            Dim dgr As New ControlsLib.DJDataGridViewRow
            ' The DataRow is stored here because btnSave_Click needs its StageID, which is not one
            ' of the displayed cells.
            dgr.Tag = rr
            dgr.CreateCells(dgStages, CreateDGR(rr))
            dgStages.Rows.Add(dgr)
        Next rr

        btnUp.Enabled = True
        btnDown.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the three values in the grid's column order: process name, stage name, stage code.
    ''' Each value is passed through sNull before it is displayed.
    ''' </summary>
    Private Function CreateDGR(ByVal rr As DataRow) As Object()

        'create the cells and set the values
        Return New System.Collections.ArrayList(New Object() _
            { _
                sNull(rr("ProcessName"), 0, True), _
                 sNull(rr("StageName"), 0, True), _
                sNull(rr("StageCode"), 0, True) _
            }).ToArray(GetType(Object))

    End Function

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If dgStages.SelectedRows.Count <> 0 Then
                Dim iIndex As Integer = 0

                Dim dgrSelected As DataGridViewRow = Nothing
                dgrSelected = dgStages.SelectedRows(0)

                iIndex = dgStages.SelectedRows(0).Index
                ' Moving up swaps the row with the one above it. For example, a row at index 2 is
                ' removed and reinserted at index 1.
                If iIndex > 0 Then  '0 is the top row
                    dgStages.Rows.Remove(dgrSelected)
                    dgStages.Rows.Insert(iIndex - 1, dgrSelected)
                    dgStages.ClearSelection()
                    dgrSelected.Cells(0).Selected = True  'reselect the first cell to keep it displayed. IE Move the row selection focus with it as it is moved.
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            Dim iIndex As Integer = 0
            If dgStages.SelectedRows.Count <> 0 Then
                Dim dgrSelected As DataGridViewRow = Nothing
                dgrSelected = dgStages.SelectedRows(0)

                iIndex = dgStages.SelectedRows(0).Index
                ' The last row, at index Rows.Count - 1, cannot move down. With 5 rows, the row at
                ' index 4 stays where it is.
                If iIndex < dgStages.Rows.Count - 1 Then
                    dgStages.Rows.Remove(dgrSelected)
                    ' After the removal, the row that was below shifts up into iIndex. Inserting
                    ' at iIndex + 1 therefore places the moved row just after it.
                    dgStages.Rows.Insert(iIndex + 1, dgrSelected)
                    dgStages.ClearSelection()
                    dgrSelected.Cells(0).Selected = True  'reselect the first cell to keep it displayed. IE Move the row selection focus with it as it is moved.
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' The order value rises only after a successful update, so saved orders run 1, 2, 3
            ' and onward in grid order.
            Dim iOrder As Integer = 1

            For Each r As DataGridViewRow In dgStages.Rows
                Dim params() As OleDbParameter = New System.Collections.ArrayList(New OleDbParameter() _
                                                   { _
                                                        BuildParam(OleDbType.Integer, iNull(CType(r.Tag, DataRow)("StageID"), 0, True), "@StageID", ParameterDirection.Input, 0), _
                                                        BuildParam(OleDbType.Integer, iOrder, "@DisplayOrder", ParameterDirection.Input, 0), _
                                                        BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0) _
                                                       }).ToArray(GetType(OleDbParameter))
                Dim sErr As String = ""
                If DT.ExecuteSP("[UpdateStageDisplayOrder]", params, sErr) = False Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    ' The form stays open with no OK result, while rows saved before this one keep
                    ' their new order.
                    Exit Sub
                Else
                    iOrder += 1
                End If
            Next r

            ' When the form is shown as a dialog, setting DialogResult closes it and reports OK to
            ' the caller.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the vertical gradient background over the whole client area on each paint.
    ''' </summary>
    Private Sub frmConfigDelinquencyStageOrder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical)
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
