' Lists problem statuses, loaded by a stored procedure, in a grid where each row's Tag carries its
' ProblemStatus so edit and delete can act on it. Toolbar, context-menu, link and double-click
' handlers all call the same Add, Edit and Delete methods. Add and Edit open FrmMaintStatus and
' reload the whole grid only when it returns OK. Delete saves the status with its deleted flag and
' removes only the selected row. System statuses are shown in dark orange and have Edit and Delete
' disabled.
Imports System.ComponentModel
Imports AlmeVo
Imports ThemeTools
Imports ThemeTools.Functions
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports ControlsLib

Public Class FrmManageMaintStatuses

#Region "Declarations"

    ''' <summary>
    ''' Replaced with a new DataSet on every LoadData, so each reload starts from an empty "PS"
    ''' table.
    ''' </summary>
    Private mDS As DataSet

#End Region

#Region "Subs"

    Private Sub LoadData()
        Try
            mDS = New DataSet
            Me.dgMain.ClearDG()

            Dim returnMessage As String = ""
            ' On failure, returnMessage holds the text that is shown to the user.
            If Not DT.SelectFill("EXEC [LoadProblemStatuses]", "PS", mDS, returnMessage) Then
                MsgBox(returnMessage)
            End If

            For Each dr As DataRow In mDS.Tables("PS").Rows
                Dim ps As New ProblemStatus(dr)
                Dim dgr As New DJDataGridViewRow
                ' Cells are filled in the order BuildObjArray returns: status, base type string,
                ' system flag.
                dgr.CreateCells(Me.dgMain, BuildObjArray(ps))
                ' Keeping the object in Tag lets Edit, Delete and the selection handler cast it
                ' back without querying again.
                dgr.Tag = ps

                If ps.IsSystemType Then dgr.DefaultCellStyle.ForeColor = Color.DarkOrange
            Next

            Me.dgMain.SetProperties()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    Private Function BuildObjArray(ByVal ps As ProblemStatus) As Object()
        ' The order of this array must match the grid's column order, or values land in the wrong
        ' columns.
        Return New ArrayList(New Object() {ps.Status, ps.BaseTypeString, ps.IsSystemType}).ToArray(GetType(Object))
    End Function

    Private Sub Add()
        Dim ps As New ProblemStatus()

        Dim frm As New FrmMaintStatus(ps)
        If frm.ShowDialog() = DialogResult.OK Then
            LoadData()
        End If
    End Sub

    Private Sub Edit()
        If Me.dgMain.SelectedRows.Count > 0 Then
            ' The dialog receives the same instance that sits in the row's Tag, but after OK the
            ' grid is rebuilt from the database anyway.
            Dim ps As ProblemStatus = Me.dgMain.SelectedRows(0).Tag

            Dim frm As New FrmMaintStatus(ps)
            If frm.ShowDialog() = DialogResult.OK Then
                LoadData()
            End If
        End If
    End Sub

    Private Sub Delete()
        If Me.dgMain.SelectedRows.Count > 0 Then
            Dim ps As ProblemStatus = Me.dgMain.SelectedRows(0).Tag
            Dim msg As String = ""

            Select Case MsgBox("Are you sure you wish to delete this problem status?  Any maintenance issues with this status will be reverted to their base status.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm")
                Case MsgBoxResult.Yes
                    ' The flag is set before saving and cleared again if the save fails, so the
                    ' object in Tag keeps its earlier state. On success only the selected row is
                    ' removed, with no reload.
                    ps.IsDeleted = True
                    If Not ps.Save(msg) Then
                        ps.IsDeleted = False
                        MsgBox(msg, MsgBoxStyle.Information, gBrandName)
                    Else
                        Me.dgMain.RemoveRow(Me.dgMain.SelectedRows(0))
                    End If
            End Select
        End If
    End Sub

#End Region

#Region "Events"

#Region "Form"

    Private Sub FrmManageMaintStatuses_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.LoadData()
    End Sub

    Private Sub FrmManageMaintStatuses_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical)
    End Sub

#End Region

#Region "Links"

    Private Sub llAdd_LinkClicked(ByVal sender As Object, ByVal e As HyperlinkClickEventArgs)
        Add()
    End Sub

    Private Sub llEdit_LinkClicked(ByVal sender As Object, ByVal e As HyperlinkClickEventArgs)
        Edit()
    End Sub

    Private Sub llDelete_LinkClicked(ByVal sender As Object, ByVal e As HyperlinkClickEventArgs)
        Delete()
    End Sub

#End Region

#Region "Context Menu"

    Private Sub AddToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniAdd.Click
        Add()
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniEdit.Click
        Edit()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniDel.Click
        Delete()
    End Sub

#End Region

#Region "Controls"

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Follows the toolbar Edit state, so a double-click does nothing on a system status or
        ' when no row is selected.
        If tsMainEdit.Enabled Then Edit()
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgMain.SelectionChanged
        If Me.dgMain.SelectedRows.Count > 0 Then
            ' For a system status, both Edit and Delete are disabled; for any other status, both
            ' are enabled.
            If DirectCast(Me.dgMain.SelectedRows(0).Tag, ProblemStatus).IsSystemType Then
                tsMainEdit.Enabled = False
                tsMainDelete.Enabled = False
            Else
                tsMainEdit.Enabled = True
                tsMainDelete.Enabled = True
            End If
        Else
            tsMainEdit.Enabled = False
            tsMainDelete.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a modally shown form closes it, and the caller always receives
        ' OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmItems_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmItems.Opening
        ' Copies the toolbar state each time the menu opens, so Edit and Delete follow the same
        ' rules as the toolbar. Add is left untouched.
        mniDel.Enabled = tsMainDelete.Enabled
        mniEdit.Enabled = tsMainEdit.Enabled
    End Sub

#End Region

#Region "Toolbar"

    Private Sub tsMainAdd_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsMainAdd.ItemClick
        Add()
    End Sub

    Private Sub tsMainEdit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsMainEdit.ItemClick
        Edit()
    End Sub

    Private Sub tsMainDelete_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsMainDelete.ItemClick
        Delete()
    End Sub


#End Region

#End Region

End Class
