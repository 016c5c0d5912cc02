' Lists insurance types in a grid and lets the user add, rename or delete them through links, a
' context menu or a double-click. LoadData fills the grid from the LoadInsuranceTypes query,
' keeping each type's text in the first cell and its ID in the row Tag, which Edit and Delete read
' back. Add and Edit both save through SaveInsuranceType and reload the grid on success. Delete
' runs RemoveInsuranceType, optionally with a replacement type, and removes the row locally
' instead of reloading. Selection changes gate which actions are enabled.
Imports DevExpress.Utils
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools
Public Class FrmManageInsuranceTypes
    ''' <summary>
    ''' Replaced with a fresh DataSet on every LoadData call, so each reload holds only the latest
    ''' query result.
    ''' </summary>
    Dim mDS As DataSet

    Private Sub FrmManageMaintStatuses_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        LoadData()

    End Sub

    Private Sub LoadData()
        'populates the data grid with all insurance types

        Try
            mDS = New DataSet
            ' Clearing first keeps a reload from appending duplicates of rows already shown.
            dgMain.Rows.Clear()
            Dim erMsg As String = ""
            ' On a False return the error text is shown, and execution continues into the loop.
            If Not DT.SelectFill("EXEC [LoadInsuranceTypes]", "IT", mDS, erMsg) Then MsgBox(erMsg)

            For Each dr As DataRow In mDS.Tables("IT").Rows

                Dim dgRow As New DataGridViewRow

                dgRow.CreateCells(dgMain, xNullFunctions.sNull(dr("InsuranceType"), 0, True))
                ' The ID lives only in the Tag, so Edit and Delete depend on this assignment to
                ' know which record a row stands for.
                dgRow.Tag = xNullFunctions.iNull(dr("InsuranceTypeID"), 0, True)
                dgMain.Rows.Add(dgRow)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly + vbInformation, Globals.gBrandName)
        End Try
    End Sub

    Private Sub FrmManageMaintStatuses_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub llAdd_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        Add()
    End Sub

    Private Sub llEdit_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        Edit()
    End Sub

    Private Sub llDelete_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
        Delete()
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniAdd.Click
        Add()
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniEdit.Click
        Edit()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniDel.Click
        Delete()
    End Sub

    Private Sub Add()
        'inserts new insurance type

        Dim strNew As String = InputBox("Enter new insurance type.", "Insurance Type")

        'if not blank insert into db and reload the list
        If Not strNew = "" Then
            Dim erMsg As String = ""
            ' Add passes 0 as the id, while Edit passes the selected row's stored ID. InputBox
            ' returns an empty string on Cancel, so the blank check above also skips Cancel.
            If Not SaveInsuranceType(0, strNew, erMsg) Then
                MsgBox(erMsg, vbOKOnly + vbInformation, Globals.gBrandName)
            Else
                LoadData()
            End If
        End If
    End Sub

    Private Sub Edit()
        'opens selected insurance type and allows changes
        If dgMain.SelectedRows.Count > 0 Then
            Dim strOld As String = ""
            Dim strID As Integer = 0

            ' Only the first selected row is used, even if more than one is selected.
            strOld = dgMain.SelectedRows(0).Cells(0).Value
            strID = dgMain.SelectedRows(0).Tag

            Dim strNew As String = InputBox("Enter new insurance type description.", "Insurance Type", strOld)

            'if changed then save the new description
            If Not strNew = "" And Not strNew = strOld Then
                Dim erMsg As String = ""
                If Not SaveInsuranceType(strID, strNew, erMsg) Then
                    MsgBox(erMsg, vbOKOnly + vbInformation, Globals.gBrandName)
                Else
                    LoadData()
                End If
            End If
        End If

    End Sub

    Private Sub Delete()
        ' deletes selected insurance type, optionally reassigning plans that use it

        Try

            If dgMain.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you wish to permanently delete this insurance type?", _
                vbYesNo + vbQuestion, "Confirm") = vbNo Then Exit Sub

                ' The ID is read before the reassignment prompt, so the replacement list below can
                ' leave this type out.
                Dim intDelID As Integer = dgMain.SelectedRows(0).Tag
                ' Stays 0 when the user declines to reassign or closes the selection dialog
                ' without OK. That 0 is then sent as @NewID.
                Dim intNewID As Integer = 0
                Dim lstInsTypes As ArrayList

                If MsgBox("Would you like to choose a different type for existing insurance plans using '" & _
                dgMain.SelectedRows(0).Cells(0).Value & "'?", vbYesNo + vbQuestion, "Reassign?") = vbYes Then
                    lstInsTypes = New ArrayList
                    'offer all other types as the replacement
                    For Each dgRow As DataGridViewRow In dgMain.Rows
                        ' For example, when deleting ID 5 with rows 3, 5 and 7, the dialog offers
                        ' only 3 and 7.
                        If Not dgRow.Tag = intDelID Then
                            lstInsTypes.Add(New ComboObj(dgRow.Tag, dgRow.Cells(0).Value))
                        End If
                    Next

                    Dim frmSel As New FrmSelectFromDropDown1(lstInsTypes, "Select New Type", "Available Types")

                    If frmSel.ShowDialog() = DialogResult.OK Then
                        intNewID = frmSel.SelectedObject.ID
                    End If
                End If

                ' Parameters are collected in an ArrayList and converted to a typed OleDbParameter
                ' array, with @DelID first and @NewID second.
                Dim params() As System.Data.oledb.OleDbParameter = New ArrayList() _
                                              From {BuildParam(OleDb.OleDbType.Integer, intDelID, "@DelID", ParameterDirection.Input, 0), _
                                              BuildParam(OleDb.OleDbType.Integer, intNewID, "@NewID", ParameterDirection.Input, 0)}.ToArray(GetType(System.Data.OleDb.OleDbParameter))

                Dim erStr As String = ""
                'delete type and reassign anything using it
                If Not DT.ExecuteSP("RemoveInsuranceType", params, erStr) Then
                    MsgBox(erStr, vbInformation, gBrandName)
                    Exit Sub
                Else
                    ' Only the grid row is dropped here, with no reload. The SelectionChanged
                    ' handler then updates the link states for the new selection.
                    dgMain.Rows.Remove(dgMain.SelectedRows(0))
                End If


            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, Globals.gBrandName)
        End Try

    End Sub

    Private Function SaveInsuranceType(ByVal id As Integer, ByVal name As String, ByRef erMsg As String) As Boolean

        Try
            Dim params() As System.Data.oledb.OleDbParameter = New ArrayList() _
            From {BuildParam(OleDb.OleDbType.Integer, id, "@ID", ParameterDirection.Input, 0), _
            BuildParam(OleDb.OleDbType.VarChar, name, "@Name", ParameterDirection.Input, name.Length)}.ToArray(GetType(System.Data.OleDb.OleDbParameter))

            If Not DT.ExecuteSP("[SaveInsuranceType]", params, erMsg) Then
                Return False
            End If
        Catch ex As Exception
            ' Exceptions are turned into a False return with the message in erMsg, so callers
            ' handle both kinds of failure through the same MsgBox path.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Going through llEdit.Enabled applies the same selection rule to double-clicks as to the
        ' Edit link.
        If llEdit.Enabled Then Edit()
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        ' Both links are disabled first and re-enabled only when at least one row is selected, so
        ' Edit and Delete never run against an empty selection from the links.
        llEdit.Enabled = False : llDelete.Enabled = False
        If dgMain.SelectedRows.Count > 0 Then llEdit.Enabled = True : llDelete.Enabled = True
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmItems_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmItems.Opening
        ' The menu items copy the link states each time the menu opens, so both entry points
        ' follow the selection rule.
        mniDel.Enabled = llDelete.Enabled
        mniEdit.Enabled = llEdit.Enabled
    End Sub

    Private Sub dgMain_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellContentClick

    End Sub
End Class
