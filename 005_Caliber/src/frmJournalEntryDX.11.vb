' Handles events on a journal entry form. Account combo rows load on a background worker, and the
' grid stays disabled until the load completes. Grid edits are committed before the balance is
' recomputed. New rows can be pre-filled to offset the current imbalance. The session dataset is
' saved to an XML file together with the entry header settings.
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub chkAutoReverse_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAutoReverse.CheckedChanged
        ' Auto-reverse and recurring exclude each other, so checking auto-reverse clears
        ' recurring.
        dtpReversalDate.Enabled = chkAutoReverse.Checked
        If chkAutoReverse.Checked Then
            chkRecurring.Checked = False
        End If
    End Sub

    Private Sub bwLoadAccounts_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadAccounts.DoWork
        ' The grid stays disabled during the load. RunWorkerCompleted re-enables it, and that
        ' event is raised even when DoWork throws.
        Me.SetControlEnable_THREADSAFE(dgMain, False)
        Me.LoadComboRows_ThreadSafe()
    End Sub

    Private Sub bwLoadAccounts_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoadAccounts.ProgressChanged
    End Sub

    Private Sub bwLoadAccounts_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadAccounts.RunWorkerCompleted
        Me.SetControlEnable_THREADSAFE(dgMain, True)
    End Sub

    Private Sub gvMain_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvMain.CellValueChanged
        ' Posting the active editor and committing the row lets UpdateBalance read the value just
        ' typed rather than the old one.
        gvMain.PostEditor()
        gvMain.UpdateCurrentRow()
        UpdateBalance()
    End Sub

    Private Sub gvMain_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles gvMain.FocusedColumnChanged
        ' Moving to another column also commits the edit, so the totals update before the row is
        ' left.
        gvMain.PostEditor()
        gvMain.UpdateCurrentRow()
        UpdateBalance()
    End Sub

    Private Sub gvMain_InitNewRow(sender As Object, e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles gvMain.InitNewRow
        ' Auto-fill applies only when it is checked and the grid already has rows.
        If chkAutoFill.Checked AndAlso gvMain.RowCount > 0 Then
            If chkAutoFill.Checked Then
                ' FB 3035 Autofill transaction amount
                ' Debit > Credit
                If AlmeVo.xNullFunctions.decNull(lblDebits.Text) > AlmeVo.xNullFunctions.decNull(lblCredits.Text) Then
                    gvMain.GetRow(e.RowHandle)("Credit") = Math.Abs(AlmeVo.xNullFunctions.decNull(lblBalance.Text))

                ElseIf AlmeVo.xNullFunctions.decNull(lblDebits.Text) < AlmeVo.xNullFunctions.decNull(lblCredits.Text) Then
                    gvMain.GetRow(e.RowHandle)("Debit") = Math.Abs(AlmeVo.xNullFunctions.decNull(lblBalance.Text))

                End If
                UpdateBalance()
                'End FB 3035 Autofill transaction amount

                If (gvMain.RowCount - 2) >= 0 Then
                    gvMain.GetRow(e.RowHandle)("Description") = gvMain.GetRow(gvMain.RowCount - 2)("Description")
                    gvMain.GetRow(e.RowHandle)("Cost Center") = gvMain.GetRow(gvMain.RowCount - 2)("Cost Center")
                End If
            End If
        End If
    End Sub

    Private Sub gvMain_MouseDown(sender As Object, e As MouseEventArgs) Handles gvMain.MouseDown
    End Sub

    Private Sub gvMain_RowLoaded(sender As Object, e As RowEventArgs) Handles gvMain.RowLoaded
    End Sub

    Private Sub bbiSaveSession_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSaveSession.ItemClick
        ' Without a loaded dataset there is nothing to write.
        If mDSSource Is Nothing Then
            MsgBox("There is no session data to save", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim sf As New SaveFileDialog
        sf.AddExtension = True
        sf.DefaultExt = "clbrje"
        ' The default name is "JE", then month-day-year without zero padding, then the .clbrje
        ' extension.
        sf.FileName = "JE" & DateTime.Today.Month & "-" & DateTime.Today.Day & "-" & DateTime.Today.Year & ".clbrje"
        ' This single-row table carries the header fields, so a reload can restore them along with
        ' the grid data.
        Dim mDTEF As New DataTable("EntryDetails")
        mDTEF.Columns.Add("ClientID", GetType(String))
        mDTEF.Columns.Add("PostingDate", GetType(DateTime))
        mDTEF.Columns.Add("Recurring", GetType(Boolean))
        mDTEF.Columns.Add("RecurringCat", GetType(Integer))
        mDTEF.Columns.Add("AutoReverse", GetType(Boolean))
        mDTEF.Columns.Add("ReversalDate", GetType(DateTime))

        Dim newDR As DataRow = mDTEF.NewRow
        newDR("ClientID") = curClientID
        newDR("PostingDate") = dtpPostingDate.Value
        newDR("Recurring") = chkRecurring.Checked
        ' A value of 0 is stored when no recurring category is selected.
        newDR("RecurringCat") = 0
        If Not cboRecCategories.SelectedItem Is Nothing Then
            newDR("RecurringCat") = CType(cboRecCategories.SelectedItem, ListItem).Value
        End If
        newDR("AutoReverse") = chkAutoReverse.Checked
        newDR("ReversalDate") = dtpReversalDate.Value

        mDTEF.Rows.Add(newDR)
        ' Removing any earlier EntryDetails table stops a repeated save from adding a second table
        ' with the same name.
        If mDSSource.Tables.Contains("EntryDetails") Then
            mDSSource.Tables.Remove("EntryDetails")
        End If
        mDSSource.Tables.Add(mDTEF)
        ' The table swap and AcceptChanges happen before the dialog, so they remain even if the
        ' user cancels.
        mDSSource.AcceptChanges()

        Select Case sf.ShowDialog()
            Case DialogResult.OK
                Try
                    ' WriteSchema embeds the column types, so the dates, booleans and integers
                    ' read back typed.
                    mDSSource.WriteXml(sf.FileName, XmlWriteMode.WriteSchema)
                Catch ex As Exception
                    MsgBox("Save Failed: " & ex.Message, MsgBoxStyle.Information, "Save Failed")
                    ' On failure the success message is skipped.
                    Exit Sub
                End Try
                MsgBox("Session Saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Select
    End Sub
End Class
