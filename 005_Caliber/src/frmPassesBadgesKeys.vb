' Lists the passes, badges and keys of the current unit account in a grid and lets the user add,
' edit or delete them. LoadRecords fills the grid from a stored procedure and keeps each
' PassBadgeKey object in its row's Tag. The New and Edit buttons open frmPassBadgeKeyDetail and
' copy its fields onto a PassBadgeKey. The item is then saved, or deleted after a confirmation,
' and the grid is rebuilt. Each handler runs inside a MethodTimeLogger scope, and the selection
' state decides whether Edit and Delete are enabled.
Imports System.Reflection
Imports AlmeVo
Imports Caliber.Base
Imports Caliber.Base.Logging

Public Class frmPassesBadgesKeys


    ''' <summary>
    ''' The Load handler only logs and does not fill the grid, so callers use LoadForm to show data.
    ''' </summary>
    Private Sub frmPassesBadgesKeys_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area, sender, e)

        End Using
    End Sub


    ''' <summary>
    ''' Public entry point that fills the grid.
    ''' </summary>
    Public Sub LoadForm()
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area)

            LoadRecords()

        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database. With no current unit account, it does nothing and
    ''' leaves the grid untouched.
    ''' </summary>
    Private Sub LoadRecords()
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area)


            Dim DataToView As New DataSet
            Dim SQLString As String = ""
            Dim ViewName As String = ""

            If Not gCore.CurrentUnitAccount Is Nothing Then
                ' Clearing the grid first means each reload replaces the rows and does not append
                ' to them.
                dgMain.ClearDG()
                Try
                    ' The account ID goes through iNull before it is concatenated into the EXEC
                    ' text.
                    SQLString = "EXEC LoadPassesBadgesKeys " & xNullFunctions.iNull(gCore.CurrentUnitAccount.ID, 1, True)

                    ' SelectFill reports success as a Boolean. On failure, the text left in
                    ' ViewName is what the user sees.
                    If DT.SelectFill(SQLString, "Pass", DataToView, ViewName) Then
                        If Not DataToView.Tables("Pass") Is Nothing Then
                            For Each pr As DataRow In DataToView.Tables("Pass").Rows
                                Dim i As New Common_Objects.PassBadgeKey(pr)
                                Dim dgRow As New ControlsLib.DJDataGridViewRow
                                Dim sExp As String = ""
                                ' Expiry dates not later than the cutoff literal count as none, so
                                ' the Expires column stays blank for them.
                                If i.Expires > #1/1/2001# Then sExp = i.Expires.ToShortDateString
                                ' Edit and Delete read the object back from this Tag, so the grid
                                ' row and the object stay paired.
                                dgRow.Tag = i
                                dgRow.CreateCells(dgMain, i.TypeName, i.IssuedTo, i.SerialNumber, i.IssuedDate.ToShortDateString, sExp)
                                dgMain.Rows.Add(dgRow)
                            Next
                        End If
                    Else
                        MsgBox(ViewName, vbExclamation)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation)
                End Try

                ' This runs after both success and failure, so the grid is set up even when
                ' loading stopped part way.
                dgMain.SetProperties()
            End If

        End Using
    End Sub
    ''' <summary>
    ''' Builds a new item from the dialog only when the user confirms with OK. Cancelling leaves the
    ''' data unchanged.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area, sender, e)

            Dim pbDetail As New frmPassBadgeKeyDetail(gCore.CurrentUnitAccount)
            If pbDetail.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim Pass As New Common_Objects.PassBadgeKey
                Dim sError As String = ""

                Pass.UnitAccountID = gCore.CurrentUnitAccount.ID
                Pass.Type = pbDetail.Type
                Pass.TypeName = pbDetail.TypeName
                Pass.IssuedDate = pbDetail.Issued

                ' A non-expiring item gets the value dNull yields for Nothing in place of the
                ' dialog's date.
                If pbDetail.DoesExpire Then
                    Pass.Expires = pbDetail.Expires
                Else
                    Pass.Expires = xNullFunctions.dNull(Nothing, 0, True)
                End If

                Pass.IssuedTo = pbDetail.IssuedTo
                Pass.SerialNumber = pbDetail.SerialNumber
                Pass.Note = pbDetail.Notes

                Pass.Save(sError)

                ' The grid is reloaded from the database, so the new row appears with its stored
                ' values.
                LoadRecords()
            End If
            ' The dialog is disposed whichever button closed it.
            pbDetail.Dispose()

        End Using
    End Sub

    ''' <summary>
    ''' Edits the object stored in the selected row in place and then saves it. Its UnitAccountID is
    ''' kept.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area, sender, e)

            Dim Pass As Common_Objects.PassBadgeKey
            ' This needs a selected row. The Edit button is only enabled while one exists.
            Pass = dgMain.SelectedRows(0).Tag
            Dim pbDetail As New frmPassBadgeKeyDetail(gCore.CurrentUnitAccount, Pass)

            If pbDetail.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim sError As String = ""

                Pass.Type = pbDetail.Type
                Pass.TypeName = pbDetail.TypeName
                Pass.IssuedDate = pbDetail.Issued

                If pbDetail.DoesExpire Then
                    Pass.Expires = pbDetail.Expires
                Else
                    Pass.Expires = xNullFunctions.dNull(Nothing, 0, True)
                End If

                Pass.IssuedTo = pbDetail.IssuedTo
                Pass.SerialNumber = pbDetail.SerialNumber
                Pass.Note = pbDetail.Notes

                Pass.Save(sError)

                LoadRecords()
            End If
            pbDetail.Dispose()

        End Using
    End Sub

    ''' <summary>
    ''' Deletion happens only after a Yes answer. Any error text returned by Delete is shown before
    ''' the reload.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area, sender, e)

            If MsgBox("Are you sure you want to delete this item?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
                Dim Pass As Common_Objects.PassBadgeKey
                Pass = dgMain.SelectedRows(0).Tag
                Dim sError As String = ""
                Pass.Delete(sError)
                If sError <> "" Then MsgBox(sError, vbExclamation)

                LoadRecords()
            End If

        End Using
    End Sub


    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area, sender, e)

            ' A negative RowIndex means the header was double-clicked, which must not start an
            ' edit.
            If e.RowIndex >= 0 Then
                tsbEdit.PerformClick()
            End If

        End Using
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        Using metric = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), ThisMethod.Area, sender, e)

            ' Keeping both buttons tied to the selection count protects the SelectedRows(0) reads
            ' in Edit and Delete.
            tsbEdit.Enabled = dgMain.SelectedRows.Count > 0
            tsbDelete.Enabled = dgMain.SelectedRows.Count > 0

        End Using
    End Sub

End Class
