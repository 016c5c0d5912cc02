' Lists the current group's inspections in a grid and lets the user view, add, edit, delete,
' refresh and print them. LoadForm rebuilds the grid from the LoadInspections procedure and stores
' an Inspection object in each row's Tag. The toolbar handlers read that object back from the
' first selected row. New and Edit reload the whole grid only when the dialog returns OK, while
' Delete removes just the selected row. Selection changes decide which buttons are enabled, and a
' double-click acts through those buttons.
Imports Common_Objects

Public Class frmInspections
    ''' <summary>
    ''' Limits the selection clear on focus to the first time the form gains focus, so a later
    ''' return keeps the user's selection.
    ''' </summary>
    Dim bIsFirst As Boolean = True

    ''' <summary>
    ''' Despite its name, this runs on GotFocus, not Activated.
    ''' </summary>
    Private Sub frmInspections_Activated(sender As Object, e As EventArgs) Handles Me.GotFocus
        Try
            If bIsFirst Then

                bIsFirst = False
                dgMain.ClearSelection()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub LoadForm()

        Try
            Dim sError As String = ""

            Dim ds As New DataSet
            Dim sProcName As String = ""

            dgMain.ClearDG()

            sProcName = "EXEC LoadInspections " & AlmeVo.xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True)

            ' If the query fails, the grid stays empty, sError is shown, and SetProperties
            ' still runs.
            If DT.SelectFill(sProcName, "Inspections", ds, sError) Then
                For Each dr As DataRow In ds.Tables("Inspections").Rows
                    Dim dr2 As New ControlsLib.DJDataGridViewRow
                    Dim objInspection As New Inspection(dr)
                    ' The Tag keeps the full Inspection so View, Edit and Delete need no second
                    ' query. The cells only hold display text.
                    dr2.Tag = objInspection
                    dr2.CreateCells(Me.dgMain, objInspection.InspectionDate.ToShortDateString, objInspection.Inspector, objInspection.Notes)

                    dgMain.Rows.Add(dr2)
                Next

                ' With no row selected, SelectionChanged leaves View, Edit and Delete disabled
                ' until the user picks one.
                dgMain.ClearSelection()

            Else
                MsgBox(sError, MsgBoxStyle.Exclamation, "Inspections")
            End If

            dgMain.SetProperties()
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.Click
        Try
            If dgMain.SelectedRows.Count > 0 Then
                ' False opens the dialog read-only, so no reload follows.
                Dim objInspection = CType(dgMain.SelectedRows(0).Tag, Inspection)
                Dim frm = New frmInspectionForm(objInspection, gCore.CurrentGroup.ID, False) With {.Text = "Inspection Form (Read Only)"}
                frm.ShowDialog()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        Try
            ' A blank Inspection goes to the dialog in editable mode. The grid is rebuilt only if
            ' the dialog returns OK.
            Dim objInspection As New Inspection
            Dim frm = New frmInspectionForm(objInspection, gCore.CurrentGroup.ID, True)

            If frm.ShowDialog = DialogResult.OK Then
                LoadForm()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim objInspection = CType(dgMain.SelectedRows(0).Tag, Inspection)
                ' The object from the row's Tag is edited in place. On OK the grid is rebuilt from
                ' the database rather than patched row by row.
                Dim frm = New frmInspectionForm(objInspection, gCore.CurrentGroup.ID, True)

                If frm.ShowDialog = DialogResult.OK Then
                    LoadForm()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Try
            Dim iResponse As Integer

            If dgMain.SelectedRows.Count > 0 Then
                iResponse = MsgBox("Are you sure you want to delete this inspection?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete")

                If iResponse = MsgBoxResult.Yes Then
                    Dim objInspection = CType(dgMain.SelectedRows(0).Tag, Inspection)
                    Dim sError As String = ""
                    If objInspection.Delete(sError) Then
                        ' Only the local row is removed, with no reload, and only after Delete
                        ' reports success.
                        dgMain.Rows.Remove(dgMain.SelectedRows(0))
                    Else
                        MsgBox(sError, MsgBoxStyle.Exclamation, "Delete Inspection")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        Dim iClientID = 0
        ' The client ID stays 0 when no group is current.
        If Not gCore.CurrentGroup Is Nothing Then iClientID = gCore.CurrentGroup.ClientID
        ' The report takes dgMain itself, so it prints what the grid currently shows.
        Dim objReport As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "Inspection Report", "", 1, iClientID)
        Dim sError As String = ""

        Try

            objReport.RunReport(sError)

            ReportGenUtility.Functions.ShowReportViewer(objReport, False)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick
        Try
            ' Edit wins over View. With no selection both are disabled, so a double-click then
            ' does nothing.
            If tsbEdit.Enabled Then
                tsbEdit.PerformClick()
            Else
                If tsbView.Enabled Then
                    tsbView.PerformClick()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        Try
            ' New, Refresh and Print do not depend on the selection.
            tsbView.Enabled = dgMain.SelectedRows.Count > 0
            tsbEdit.Enabled = dgMain.SelectedRows.Count > 0
            tsbDelete.Enabled = dgMain.SelectedRows.Count > 0
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles tsbRefresh.Click
        Try

            ' Rebuilding the grid drops the current selection.
            LoadForm()

        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
