' Handles the main grid's events for the list of maintenance problems. It keeps the Edit and
' Delete buttons in step with the selection, opens a double-clicked row through the Edit button,
' and tracks Shift and Ctrl for multi-select. It also drives the bulk-print check column and tints
' checked rows. The handlers share form state: bClosingProblems silences the key and mouse
' handlers, and bCancelCheck set in MouseDown makes ShowingEditor refuse the editor.
' vs.BulkPrintMode governs both the check-all toggle and the row colouring.
Imports System.ComponentModel
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Partial Public Class frmDXMaintenanceViewer
  Inherits XtraUserControl

#Region "gvMain Events"

  Private Sub gvMain_FocusedRowChanged(Sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) _
      Handles gvMain.FocusedRowChanged
    EnableDisableButtons()
  End Sub
  Private Sub gvMain_SelectionChanged(Sender As Object, e As SelectionChangedEventArgs) _
      Handles gvMain.SelectionChanged
    EnableDisableButtons()
  End Sub
  ''' <summary>
  ''' Both selection events land here, so the buttons follow any change of focus or selection. Edit
  ''' and Delete are enabled only when exactly one row is selected: with 0 or 2 or more selected,
  ''' both are disabled.
  ''' </summary>
  Private Sub EnableDisableButtons()
    tsbEdit.Enabled = gvMain.GetSelectedRows.Count > 0 And gvMain.GetSelectedRows.Count < 2
    tsbDelete.Enabled = gvMain.GetSelectedRows.Count > 0 And gvMain.GetSelectedRows.Count < 2
  End Sub
  Private Sub gvMain_DoubleClick(sender As Object, e As System.EventArgs) _
      Handles gvMain.DoubleClick
    ' The hit test uses the current mouse position converted into grid coordinates, so
    ' double-clicks on headers or empty space are ignored.
    If gvMain.CalcHitInfo(gcMain.PointToClient(MousePosition)).InRowCell _
    AndAlso gvMain.GetSelectedRows.Count > 0 Then
      If gvMain.GetSelectedRows.Count < 2 Then
        ' Clicking the toolbar button runs the same code path as a manual Edit.
        tsbEdit.PerformClick()
      Else
        MsgBox("Please select a single Maintenance Problem before opening.", _
               MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        bMulti = False
      End If
    End If
  End Sub
  Private Sub gvMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
      Handles gvMain.KeyDown
    If bClosingProblems Then Exit Sub

    ' bMulti still set from an earlier Shift/Ctrl press means a multi-select was started; a plain
    ' key now drops that selection.
    If bMulti AndAlso Not (e.Shift Or e.Control) Then
      'we are in an aborted multi select...reset everything
      gvMain.ClearSelection()
    End If
    bMulti = e.Shift Or e.Control
  End Sub
  Private Sub gvMain_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
      Handles gvMain.KeyUp
    If bClosingProblems Then Exit Sub

    bMulti = e.Shift Or e.Control
  End Sub

  Private Sub gvMain_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
      Handles gvMain.MouseDown
    If Not bClosingProblems Then
      Dim gi As GridHitInfo = gvMain.CalcHitInfo(e.Location)

      'Did they click in the column header?
      If e.Button = Windows.Forms.MouseButtons.Left AndAlso gi.InColumnPanel Then
        ' The null-conditional yields Nothing when the header hit has no column, so no Case
        ' matches.
        Select Case gi.Column?.FieldName
          Case "colPrint"
            ' Do the check all code here
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the possibly long loop over all rows.
            Application.DoEvents()

            If vs.BulkPrintMode Then
              If bAllChecked Then
                'Set all of the checks to unchecked
                bAllChecked = False ' Flip the boolean for the next time
                CheckStatus = "Check All"
                Dim nRow As Integer
                For nRow = 0 To gvMain.RowCount - 1
                  DirectCast(gvMain.GetRow(nRow), DataRowView).Row("colPrint") = False
                Next nRow
              Else
                'Set all of the checks to checked
                bAllChecked = True ' Flip the boolean for the next time
                Dim bCanPrint As Boolean
                CheckStatus = "Uncheck All"
                Dim nRow As Integer
                ' Check All skips rows whose status is Monitored or Closed. For example, three
                ' rows Open, Closed and Monitored leave only the first checked, while Uncheck All
                ' clears every row.
                For nRow = 0 To gvMain.RowCount - 1
                  Dim dr As DataRow = DirectCast(gvMain.GetRow(nRow), DataRowView).Row
                  bCanPrint = True
                  Try
                    If sNull(dr!StatusText, 0, True) = "Monitored" Or sNull(dr!StatusText, 0, True) = "Closed" Then
                      bCanPrint = False
                    End If
                  Catch ex As Exception
                    ' Catching any exceptions caused by a problem type that is missing (was deleted)
                  End Try
                  If bCanPrint Then
                    dr!colPrint = True
                  End If
                Next
              End If
            End If
            ' The tooltip is updated even outside bulk print mode, showing whichever label the
            ' last toggle set.
            gi.Column.ToolTip = CheckStatus
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Select
      End If

      'Did they click into the row?
      If gi.InRow OrElse gi.InRowCell Then
        ' Any open cell editor is committed before the clicked cell decides whether the grid is
        ' editable.
        gvMain.CloseEditor()
        If gi?.Column?.FieldName = "colPrint" Then
          'They clicked in the Print column...turn on editing
          Dim dr As DataRow = DirectCast(gvMain.GetRow(gi.RowHandle), DataRowView).Row
          gvMain.CloseEditor()

          If Not vs.IncludeClosedItemsFromBulkPrint And sNull(dr!StatusText, 0, True) = "Closed" Then
            MsgBox("You cannot bulk print closed items with your current settings.  If you want to be able to bulk print closed items, please select the 'Allow Closed Items to be Bulk Printed' from the 'Settings' menu.", _
                       MsgBoxStyle.Exclamation, "Cannot Print Closed Items")
            dr!colPrint = False
            ' bCancelCheck makes gvMain_ShowingEditor cancel, so the checkbox editor cannot reopen
            ' on the refused Closed row.
            bCancelCheck = True
          End If

          ' Only the Print column becomes editable, and its sorting is turned off. Clicks in any
          ' other cell set the grid back to read-only.
          gvMain.OptionsBehavior.Editable = True

          gi.Column.OptionsColumn.AllowSort = DefaultBoolean.False
        Else
          gvMain.OptionsBehavior.Editable = False
        End If
      End If
    End If
  End Sub

  Private Sub gvMain_ShowingEditor(sender As Object, e As CancelEventArgs) _
      Handles gvMain.ShowingEditor
    If bCancelCheck Then
      e.Cancel = True
    End If
  End Sub
  Private Sub gvMain_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) _
      Handles gvMain.RowCellStyle
    Try
      Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
      ' Negative row handles, such as group rows, are skipped.
      If e.RowHandle >= 0 Then
        Dim sStatus As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("StatusText"))
        Dim TemplateName As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("TemplateName"))
        ' The Print cell counts as checked when its display text equals "checked", ignoring case.
        Dim bChecked As Boolean = view.GetRowCellDisplayText(e.RowHandle, view.Columns("colPrint")).ToLower() = "checked"

        e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical

        ' Only unselected, checked rows in bulk print mode are tinted: Firebrick when TemplateName
        ' is blank, ForestGreen otherwise.
        If Not gvMain.GetSelectedRows.Contains(e.RowHandle) AndAlso (vs.BulkPrintMode And bChecked) Then
          ' The dark or light text colour decides which end of the vertical gradient gets the
          ' tint. Black text (0,0,0) puts the tint in BackColor2 at the bottom. White text
          ' (255,255,255) puts the tint in BackColor at the top, moving the original colour to
          ' BackColor2.
          If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
            If TemplateName = "" Then
              e.Appearance.BackColor2 = Color.Firebrick
              e.Appearance.BackColor = e.Appearance.BackColor
            Else
              e.Appearance.BackColor2 = Color.ForestGreen
              e.Appearance.BackColor = e.Appearance.BackColor
            End If
          Else
            If TemplateName = "" Then
              e.Appearance.BackColor2 = e.Appearance.BackColor
              e.Appearance.BackColor = Color.Firebrick
            Else
              e.Appearance.BackColor2 = e.Appearance.BackColor
              e.Appearance.BackColor = Color.ForestGreen
            End If
          End If
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub


#End Region

End Class
