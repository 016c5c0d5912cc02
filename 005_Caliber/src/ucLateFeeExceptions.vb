' Lists an account's late-fee and billing exceptions in a grid and lets the user add, edit and
' delete them. LoadExceptions fills two tables from stored procedures, wraps each exception row in
' an AccountException and stores that object in the grid row's Tag. The add, edit and delete
' handlers then work on the Tag objects and the account ID kept by LoadExceptions. LoadExceptions
' therefore needs to run before the toolbar buttons are used.
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo

Public Class ucLateFeeExceptions
    ''' <summary>
    ''' Holds both the "EX" and "Link" tables from the last load and is handed whole to each
    ''' AccountException.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Stays 0 until LoadExceptions runs, and is passed to the forms that create new exceptions.
    ''' </summary>
    Private mUnitAccountID As Integer = 0

    Public Sub LoadExceptions(UnitAccountID As Integer)
        Try
            mUnitAccountID = UnitAccountID
            ' A fresh DataSet is created on each load, so tables from an earlier call are not
            ' mixed in.
            mDS = New DataSet

            Dim xErr As String = ""
            Dim sp As String = ""

            sp = "EXEC LoadLateFeeExceptions " & xNullFunctions.iNull(mUnitAccountID, 1, True)
            If Globals.DT.SelectFill(sp, "EX", mDS, xErr) = False Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If

            ' The links are loaded before any exception object is built, so the Link table is
            ' already in mDS when each AccountException receives it.
            sp = "EXEC LoadExceptionLinks " & xNullFunctions.iNull(mUnitAccountID, 1, True)
            If Globals.DT.SelectFill(sp, "Link", mDS, xErr) = False Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If

            ' Each grid row keeps its AccountException in Tag, so the edit and delete handlers can
            ' reach the object without looking it up again.
            For Each Row As DataRow In mDS.Tables("EX").Rows
                Dim Exception As New AccountException(Row, mDS)
                Dim n As New DataGridViewRow
                n.CreateCells(dgExceptions, Exception.GetDGParams)
                n.Tag = Exception
                dgExceptions.Rows.Add(n)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub tsbAdd_Click(sender As Object, e As EventArgs) Handles tsbAdd.Click
        Try

            Dim c As New ArrayList
            c.Add(New ComboObj(0, "Delinquency Exception"))
            c.Add(New ComboObj(1, "Billing Exception"))
            Dim f As New FrmSelectFromDropDown1(c, "Exception Type", "Select exception type to create.")
            If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return

            ' The selected ID is cast to Enums.ExceptionTypes, so the combo IDs 0 and 1 decide
            ' which form opens. An ID that matches neither case adds nothing.
            Select Case CType(f.SelectedID, Enums.ExceptionTypes)
                Case Enums.ExceptionTypes.LateFee
                    'Create late fee exception
                    Dim LateFeeExceptionForm As New frmLateFeeException(mUnitAccountID, True)
                    ' A Cancel result leaves the grid unchanged. Only an OK result adds a row.
                    If LateFeeExceptionForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        'On OK, add the exception to the list.
                        Dim NewException As AccountException = LateFeeExceptionForm.LatefeeExceptionObject
                        Dim n As New DataGridViewRow
                        n.CreateCells(dgExceptions, NewException.GetDGParams)
                        n.Tag = NewException
                        dgExceptions.Rows.Add(n)
                    End If

                Case Enums.ExceptionTypes.BillingException
                    Dim BillingExceptionForm As New frmBillingException(mUnitAccountID, True)
                    If BillingExceptionForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim NewException As AccountException = BillingExceptionForm.ExceptionObject
                        Dim n As New DataGridViewRow
                        n.CreateCells(dgExceptions, NewException.GetDGParams)
                        n.Tag = NewException
                        dgExceptions.Rows.Add(n)
                    End If
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        Try
            Dim NewException As AccountException = Nothing

            If dgExceptions.SelectedRows.Count > 0 Then
                ' The object is taken from the selected row's Tag, and only the first selected row
                ' is used.
                NewException = dgExceptions.SelectedRows.Item(0).Tag

                Select Case NewException.ExceptionType
                    Case Enums.ExceptionTypes.LateFee
                        Dim LateFeeExceptionForm As New frmLateFeeException(NewException, True)
                        ' The form is given the same object that is stored in the Tag, and the
                        ' cells are rebuilt from that object on OK, so they show whatever the form
                        ' changed on it.
                        If LateFeeExceptionForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            'On OK, update the row in the grid.
                            Dim r As DataGridViewRow = dgExceptions.SelectedRows.Item(0)
                            Dim params() As Object = NewException.GetDGParams()
                            ' Cells are filled by position, so the order of GetDGParams must match
                            ' the grid's column order.
                            For i As Integer = 0 To params.Length - 1
                                r.Cells(i).Value = params(i)
                            Next
                        End If

                    Case Enums.ExceptionTypes.BillingException
                        Dim BillingExceptionForm As New frmBillingException(NewException, True)
                        If BillingExceptionForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim r As DataGridViewRow = dgExceptions.SelectedRows.Item(0)
                            Dim params() As Object = NewException.GetDGParams()
                            For i As Integer = 0 To params.Length - 1
                                r.Cells(i).Value = params(i)
                            Next
                        End If
                End Select

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Try
            If dgExceptions.SelectedRows.Count > 0 Then
                Dim Row As DataGridViewRow = dgExceptions.SelectedRows.Item(0)
                Dim LateFeeException As AccountException = Row.Tag

                Select Case MsgBox("Are you sure that you wish to remove the selected item from the system?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Information, MsgBoxStyle), "Confirm")
                    Case MsgBoxResult.Yes
                        ' Deletion is done by marking the object and saving it, not by a separate
                        ' delete call.
                        LateFeeException.Deleted = True

                        Dim xErr As String = ""
                        If Not LateFeeException.Save(xErr) Then
                            ' If the save fails, the flag is reset so the object still matches the
                            ' row that stays in the grid.
                            LateFeeException.Deleted = False
                            MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Return
                        End If
                        ' The row is removed only after the save succeeded.
                        dgExceptions.Rows.Remove(Row)
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub dgExceptions_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgExceptions.CellMouseDoubleClick
        ' Double-clicking a row goes through the same path as the Edit button.
        tsbEdit.PerformClick()
    End Sub

    Private Sub dgExceptions_SelectionChanged(sender As Object, e As EventArgs) Handles dgExceptions.SelectionChanged
        ' Edit and Delete are enabled only while a row is selected, because both handlers act on
        ' the first selected row.
        If dgExceptions.SelectedRows.Count > 0 Then
            tsbDelete.Enabled = True
            tsbEdit.Enabled = True
        Else
            tsbDelete.Enabled = False
            tsbEdit.Enabled = False
        End If
    End Sub

End Class
