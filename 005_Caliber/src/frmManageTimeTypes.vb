' Lists time types and sends add, edit and delete requests from the toolbar, context menu and grid
' to three shared routines. LoadData runs the LoadTimeTypes procedure into a fresh DataSet, wraps
' each result row in a TimeType and builds a grid row whose Tag holds that object. Add and Edit
' open frmMainTimeTypes on a TimeType and reload the whole list only when that dialog returns OK.
' Delete saves a soft delete and removes just the selected row. Grid selection decides which
' toolbar items are enabled, and the context menu copies that state when it opens.
Imports System.ComponentModel
Imports Caliber.Base
Imports ControlsLib
Imports AlmeVo

Public Class frmManageTimeTypes

    ''' <summary>
    ''' Replaced on every load; it holds the TT table filled by LoadTimeTypes.
    ''' </summary>
    Dim mDS As DataSet

    Private Sub LoadData()
        Try
            ' A new DataSet and a cleared grid keep a reload from stacking onto earlier results.
            mDS = New DataSet
            dgMain.ClearDG()

            Dim Err As String = ""
            If Not DT.SelectFill("EXEC [LoadTimeTypes]", "TT", mDS, Err) Then
                MsgBox(Err)
            End If
            For Each dr As DataRow In mDS.Tables("TT").Rows
                Dim lo As New TimeType(dr)

                Dim r As New DJDataGridViewRow
                r.CreateCells(dgMain, BuildObjArray(lo))
                ' Edit and Delete read the TimeType back from this Tag, so every row built here
                ' must carry one.
                r.Tag = lo
            Next

            dgMain.SetProperties()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Function BuildObjArray(ps As TimeType) As Object()
        ' Values go in the order Name, Rate, Billable, Description. CreateCells fills cells by
        ' position, so this order must match the grid's column order.
        Dim al As New ArrayList
        With ps
            al.Add(.Name)
            al.Add(.Rate)
            al.Add(.Billable)
            al.Add(.Description)
        End With

        Return al.ToArray(GetType(Object))
    End Function

    Private Sub Add()
        Dim ps As New TimeType
        Dim fsa As New frmMainTimeTypes(ps)
        If fsa.ShowDialog() = DialogResult.OK Then
            LoadData()
        End If
    End Sub

    Private Sub Edit()
        If dgMain.SelectedRows.Count > 0 Then
            ' Only the first selected row is used, even when several rows are selected.
            Dim ps As TimeType = DirectCast(dgMain.SelectedRows(0).Tag, TimeType)
            Dim fsa As New frmMainTimeTypes(ps)
            If fsa.ShowDialog() = DialogResult.OK Then
                LoadData()
            End If
        End If
    End Sub

    Private Sub Delete()
        If dgMain.SelectedRows.Count > 0 Then
            Dim ps As TimeType = DirectCast(dgMain.SelectedRows(0).Tag, TimeType)
            If MsgBox("Are you sure you wish to delete this time type? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                ' Deletion is a flag saved through the object, not a direct row delete. If the
                ' save fails, the flag is reset so the in-memory object again matches the
                ' unchanged record.
                ps.IsDeleted = True
                Dim err As String = ""
                If Not ps.Save(err) Then
                    ps.IsDeleted = False
                    MsgBox(err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' Only the deleted row is taken out of the grid, and no reload follows.
                dgMain.RemoveRow(dgMain.SelectedRows(0))
            End If
        End If
    End Sub

    Private Sub FrmManageMaintStatuses_Load(sender As System.Object, e As EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Private Sub FrmManageMaintStatuses_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Normal)
    End Sub

    Private Sub llAdd_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs)
        Add()
    End Sub

    Private Sub llEdit_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs)
        Edit()
    End Sub

    Private Sub llDelete_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs)
        Delete()
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As System.Object, e As EventArgs) Handles mniAdd.Click
        Add()
    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As System.Object, e As EventArgs) Handles mniEdit.Click
        Edit()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As System.Object, e As EventArgs) Handles mniDel.Click
        Delete()
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Double-click follows the toolbar's Edit state, so it does nothing when no row is
        ' selected.
        If tsMainEdit.Enabled Then
            Edit()
        End If
    End Sub

    Private Sub dgMain_SelectionChanged(sender As System.Object, e As EventArgs) Handles dgMain.SelectionChanged
        ' Edit and Delete need a selected row. The context menu's Opening handler reads these same
        ' flags.
        If dgMain.SelectedRows.Count > 0 Then
            tsMainEdit.Enabled = True
            tsMainDelete.Enabled = True
        Else
            tsMainEdit.Enabled = False
            tsMainDelete.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmItems_Opening(sender As Object, e As CancelEventArgs) Handles cmItems.Opening
        ' The menu copies the toolbar state each time it opens instead of tracking selection
        ' itself.
        mniDel.Enabled = tsMainDelete.Enabled
        mniEdit.Enabled = tsMainEdit.Enabled
    End Sub

    Private Sub tsMainAdd_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsMainAdd.ItemClick
        Add()
    End Sub

    Private Sub tsMainEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsMainEdit.ItemClick
        Edit()
    End Sub

    Private Sub tsMainDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsMainDelete.ItemClick
        Delete()
    End Sub

End Class
