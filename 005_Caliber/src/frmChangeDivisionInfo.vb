' Lets the user edit a division's name and choose its type from a combo box. The combo is filled
' by a stored procedure and ends with an "Other" entry. Picking "Other" prompts for a new type,
' which is saved to the database and placed in alphabetical position. Holding Ctrl while the
' drop-down closes, or clicking the delete link, removes the selected type, optionally after
' reassigning divisions that use it. LoadForm must run first: it fills the list and clears
' bIsLoading, and until then the selection handler does nothing.
Imports System.Data.OleDb
Imports Common_Objects
Imports CaliberData
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports ThemeTools.Functions

Public Class frmChangeDivisionInfo
    Private mDivisionName As String = ""
    Private mDivisionTypeText As String = "Division"
    ''' <summary>
    ''' Stays True until LoadForm finishes, and is set again briefly while the handler clears the
    ''' selection, so selection changes made in code never trigger the "Other" prompt.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Set by KeyDown when Ctrl is held, and cleared on KeyUp, after a selection change and after a
    ''' delete; if it is still set when the drop-down closes, the selected type is deleted.
    ''' </summary>
    Private bCTRLPressed As Boolean = False
    Public ReadOnly Property DivisionName
        Get
            ' Starts as the name passed to LoadForm.
            Return Me.txtDivisionName.Text
        End Get
    End Property
    Public ReadOnly Property DivisionType
        Get
            ' Returns the selected ListItem, or Nothing when the selection is empty, for example
            ' after a blank new-type answer.
            Return Me.cboDivisionTypes.SelectedItem
        End Get
    End Property
    ''' <summary>
    ''' Each row from the LoadDivisionTypes procedure becomes a ListItem of name and ID, and "Other"
    ''' with value 0 is appended last, which the loops elsewhere rely on; if the query fails,
    ''' "Other" is the only item.
    ''' </summary>
    Private Sub LoadDivisionTypes()
        Dim sErr As String = ""
        Dim ds As New DataSet
        Dim l As ListItem
        Dim sSQL As String = ""
        cboDivisionTypes.Items.Clear()
        sSQL = "EXEC LoadDivisionTypes"
        If Not DT.SelectFill(sSQL, "DT", ds, sErr) Then
            l = New ListItem
            l.Text = "Other"
            l.Value = 0
            cboDivisionTypes.Items.Add(l)
            Exit Sub
        End If
        For Each dr As DataRow In ds.Tables("DT").Rows

            l = New ListItem
            l.Text = sNull(dr.Item("DivisionType"), 0, True)
            l.Value = iNull(dr.Item("DivisionTypeID"), 0, True)
            cboDivisionTypes.Items.Add(l)
        Next
        l = New ListItem
        l.Text = "Other"
        l.Value = 0
        cboDivisionTypes.Items.Add(l)
    End Sub
    Public Sub LoadForm(ByVal divName As String, ByVal divType As String)
        LoadDivisionTypes()
        mDivisionName = divName
        mDivisionTypeText = divType
        Me.cboDivisionTypes.SelectedIndex = -1
        Me.txtDivisionName.Text = mDivisionName
        ' The match is on exact text; when nothing matches, the first item is chosen, so an
        ' unknown type shows the first listed type, or "Other" if the list holds only that.
        For Each l As ListItem In cboDivisionTypes.Items
            If l.Text = mDivisionTypeText Then
                Me.cboDivisionTypes.SelectedItem = l
                Exit For
            End If
        Next
        If cboDivisionTypes.SelectedIndex = -1 And cboDivisionTypes.Items.Count > 0 Then
            cboDivisionTypes.SelectedIndex = 0
        End If
        ' Only from here on does the selection handler react to changes.
        bIsLoading = False
    End Sub
    Private Sub cboDivisionTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDivisionTypes.SelectedIndexChanged
        If Not bIsLoading Then
            If Not bIsLoading And Not cboDivisionTypes.SelectedItem Is Nothing Then
                ' A blank answer, or "other" in any letter case, clears the selection instead of
                ' adding a type.
                If CType(cboDivisionTypes.SelectedItem, ListItem).Text = "Other" Then
                    Dim sNewType As String = InputBox("Please enter a new division type:")
                    Dim bFound As Boolean = False
                    If Not sNewType.Trim = "" And Not sNewType.ToLower.Trim = "other" Then
                        Dim bInserted As Boolean = False
                        ' The loop stops at Count - 2 so the trailing "Other" is never matched; an
                        ' existing type equal after trimming and ignoring case is simply selected.
                        For i As Integer = 0 To cboDivisionTypes.Items.Count - 2
                            If sNewType.ToLower.Trim = CType(cboDivisionTypes.Items(i), ListItem).Text.ToLower.Trim Then
                                bFound = True
                                cboDivisionTypes.SelectedIndex = i
                                Exit For
                            End If
                        Next
                        If Not bFound Then
                            Dim l As New ListItem
                            Dim sErr As String = ""
                            ' InsertDivisionType receives the user's RefID and the new text, and
                            ' returns the new key through the output parameter @NewID, which
                            ' becomes the item's Value.
                            Dim params(2) As OleDbParameter
                            l.Text = sNewType
                            params(0) = New OleDbParameter
                            params(0).OleDbType = OleDbType.Integer
                            params(0).ParameterName = "@UserID"
                            params(0).Value = iNull(gUsr.RefID, 0, True)
                            params(1) = New OleDbParameter
                            params(1).OleDbType = OleDbType.VarChar
                            params(1).Size = 100
                            params(1).ParameterName = "@DivisionType"
                            params(1).Value = sNull(sNewType, 0, True)
                            params(2) = New OleDbParameter
                            params(2).OleDbType = OleDbType.Integer
                            params(2).Direction = ParameterDirection.Output
                            params(2).ParameterName = "@NewID"
                            DT.ExecuteSP("InsertDivisionType", params, sErr)
                            l.Value = iNull(params(2).Value, 0, True)
                            ' Inserts before the first item whose text compares greater. With
                            ' Corporate, Retail, Other and a new "Regional", "Retail" is the first
                            ' greater text, so the new item lands at index 1; if no text is
                            ' greater, it goes just before "Other".
                            For i As Integer = 0 To cboDivisionTypes.Items.Count - 2
                                If CType(cboDivisionTypes.Items(i), ListItem).Text > sNewType Then
                                    cboDivisionTypes.Items.Insert(i, l)
                                    bInserted = True
                                    Exit For
                                End If
                            Next
                            If Not bInserted Then
                                cboDivisionTypes.Items.Insert(cboDivisionTypes.Items.Count - 1, l)
                            End If
                            ' Selecting the new item raises this handler again, but its text is
                            ' not "Other", so nothing more happens.
                            cboDivisionTypes.SelectedItem = CType(l, Object)
                        End If
                    Else
                        ' bIsLoading is raised so that clearing the selection does not re-enter
                        ' the prompt.
                        bIsLoading = True
                        Me.cboDivisionTypes.SelectedIndex = -1
                        bIsLoading = False
                    End If
                End If
            End If
            bCTRLPressed = False
        End If
    End Sub
    Private Sub cboCustomerTypes_DropDownClosed(sender As Object, e As EventArgs) Handles cboDivisionTypes.DropDownClosed
        ' Deletes the selected type only if Ctrl was still held when the drop-down closed.
        If bCTRLPressed And Not cboDivisionTypes.SelectedItem Is Nothing Then
            DeleteListItem()
        End If
    End Sub
    Private Sub cboCustomerTypes_KeyDown(sender As Object, e As KeyEventArgs) Handles cboDivisionTypes.KeyDown
        bCTRLPressed = e.Control
    End Sub
    Private Sub cboCustomerTypes_KeyUp(sender As Object, e As KeyEventArgs) Handles cboDivisionTypes.KeyUp
        bCTRLPressed = False
    End Sub
    Private Sub llDelDivType_LinkClicked(sender As Object, e As HyperlinkClickEventArgs) Handles llDelDivType.LinkClicked
        If Not cboDivisionTypes.SelectedItem Is Nothing Then
            DeleteListItem()
        End If
    End Sub
    Private Sub DeleteListItem()
        ' "Other" cannot be deleted. After confirmation, CountDivisionsWithDivisionType reports
        ' how many divisions use the type. If any do, the user may reassign them before the item
        ' is removed and DeleteObject runs for it.
        Dim l As ListItem = CType(cboDivisionTypes.SelectedItem, ListItem)
        Dim sErr As String = ""
        Dim iDivisionCount As Integer = 0
        Dim sSQL As String = ""
        If l.Text <> "Other" Then
            If MsgBox("Are you sure you want to delete '" & CType(cboDivisionTypes.SelectedItem, ListItem).Text & "' from this list?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                sSQL = "EXEC CountDivisionsWithDivisionType " & iNull(l.Value, 1, True)
                ' If the count query fails, reassignment is skipped but the delete still goes
                ' ahead.
                If DT.SelectScalarInteger(sSQL, iDivisionCount, sErr) Then
                    If iDivisionCount > 0 Then
                        Dim iResult As MsgBoxResult = CType(MsgBox("There are 1 or more Divisions in the system with this division type. If you continue, you can reassign these divisions to a different division type or reassign them later." & vbCrLf & vbCrLf & "Do you want to reassign existing divisions with the '" & l.Text & "' division type?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, "Reassign Existing Divisions"), MsgBoxResult)
                        If iResult = MsgBoxResult.Yes Then
                            Dim al As New List(Of Object)
                            ' The choices are every item except the one being deleted and the
                            ' trailing "Other". UpdateDivisionsWithDivisionType then gets the
                            ' chosen ID, the old ID and the user's RefID, and the chosen type is
                            ' selected.
                            For i As Integer = 0 To cboDivisionTypes.Items.Count - 2
                                If Not cboDivisionTypes.Items(i) Is l Then al.Add(cboDivisionTypes.Items(i))
                            Next
                            Dim f As New frmSelectFromList(al, "Select From List", "Please make a selection from the following list:")
                            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                                sSQL = "EXEC UpdateDivisionsWithDivisionType " & iNull(CType(f.SelectedItem, ListItem).Value, 1, True) & ", " & iNull(l.Value, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                                DT.ExecuteSQL(sSQL, sErr, Nothing)
                                For i As Integer = 0 To cboDivisionTypes.Items.Count - 1
                                    If CType(f.SelectedItem, ListItem).Value = CType(cboDivisionTypes.Items(i), ListItem).Value Then
                                        Me.cboDivisionTypes.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                        ElseIf iResult = MsgBoxResult.Cancel Then
                            ' Cancel abandons the whole delete; any other answer falls through and
                            ' deletes without reassigning.
                            Exit Sub
                        End If

                    End If
                End If
                ' The item leaves the list before the database delete runs.
                cboDivisionTypes.Items.Remove(l)
                ' delete object link for division type from database
                sSQL = "EXEC DeleteObject " & ObjectTypes.DivisionType & ", " & iNull(l.Value, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                DT.ExecuteSQL(sSQL, sErr, Nothing)
            End If
        End If
        bCTRLPressed = False
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Closes the form with OK when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmChangeDivisionInfo_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Redraws the gradient background over the client area on each paint.
        PaintGradient(ClientRectangle, e)
    End Sub

End Class
