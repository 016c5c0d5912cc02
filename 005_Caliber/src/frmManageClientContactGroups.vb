' Lets a user maintain one client's contact groups and tick which features, documents and
' communications each group is linked to, reading and writing everything through stored procedures
' run by DT. Load fills the document and communication checklists first, then the group list,
' whose first selection loads that group's ticked items by matching IDs against those
' already-filled lists. Any edit enables the Save button. Save inserts or renames the group, then
' deletes and rewrites every link row for it. The shared flags bIsLoading and bNew keep the change
' tracking and the selection handler quiet while the code itself changes the controls.
Imports APApplicationLayer
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo.xNullFunctions

Public Class frmManageClientContactGroups

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Keeps the client ID for every later stored-procedure call; it is set before Load runs, so
    ''' the loaders can rely on it.
    ''' </summary>
    Public Sub New(ByVal cID As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Icon = SharedObjects.Globals.Favicon
        curClientID = cID
    End Sub


#End Region
    Private curClientID As Integer
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' The group whose settings are shown; Save writes to this item, and a failed save on switching
    ''' reselects it.
    ''' </summary>
    Private curItem As ListItem
    ''' <summary>
    ''' While True, the selection handler skips reloading, so Save can remove, reinsert and reselect
    ''' a group without its checklists being reset.
    ''' </summary>
    Private bNew As Boolean = False
    ''' <summary>
    ''' Set when the document list could not load; Save then keeps the stored document links instead
    ''' of deleting them against an empty checklist.
    ''' </summary>
    Private bDocsLoadFailed As Boolean = False
    Private bCommsLoadFailed As Boolean = False


    ''' <summary>
    ''' Order matters: LoadDocs and LoadComms match stored IDs against items in clstDocs and
    ''' clstComms, so those lists must be filled before the first group is selected.
    ''' </summary>
    Private Sub frmManageClientContactGroups_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadDocuments()
        LoadCommunications()
        LoadClientContactGroups()
    End Sub


    Private Sub LoadDocuments()
        'Load all documents + reports that have been set up as web accessible for this client.

        Dim ds As New DataSet
        Dim sMessage As String = ""
        Dim sSQL As String = ""
        'clear list
        clstDocs.Items.Clear()

        sSQL = "EXEC LoadWebDocs " & iNull(curClientID, 1, True) & ", " & iNull(3, 1, True)
        ' On failure the checklist stays empty and the flag is set, so later saves leave this
        ' client's stored document links untouched.
        If DT.SelectFill(sSQL, "D", ds, sMessage) Then
            For Each dr As DataRow In ds.Tables("D").Rows
                clstDocs.Items.Add(New Document(dr))
            Next
        Else
            bDocsLoadFailed = True
            MessageBox.Show("Error: " & sMessage)
        End If


    End Sub

    Private Sub LoadCommunications()
        'Load all sendable comms that have been set up as web accessible for this client.

        Dim ds As New DataSet
        Dim sMessage As String = ""
        Dim sSQL As String = ""
        'clear list
        clstComms.Items.Clear()

        sSQL = "EXEC LoadWebComms " & iNull(curClientID, 1, True) & ", " & iNull(3, 1, True)
        ' Same failure handling as documents, through bCommsLoadFailed.
        If DT.SelectFill(sSQL, "WC", ds, sMessage) Then
            For Each dr As DataRow In ds.Tables("WC").Rows
                clstComms.Items.Add(New WebComm(dr))
            Next
        Else
            bCommsLoadFailed = True
            MessageBox.Show("Error: " & sMessage)
        End If


    End Sub


    Private Sub LoadClientContactGroups()
        'Load list of groups that have been set up for the client, limited by division if any.

        Dim mItem As ListItem = Nothing
        Dim sMessage As String = ""
        Dim ds As New DataSet
        ' Stays 0 when no division is current.
        Dim iDivisionID As Integer = 0
        Dim sSQL As String = ""

        If GCore.CurrentDivision IsNot Nothing Then
            iDivisionID = GCore.CurrentDivision.DivisionID
        End If

        lstMain.Items.Clear()

        sSQL = "EXEC " _
            & "LoadClientContactGroups " & iNull(curClientID, 1, True) _
            & ", " & iNull(iDivisionID, 1, True)

        If DT.SelectFill(sSQL, "G", ds, sMessage) Then


            For Each dr As DataRow In ds.Tables("G").Rows
                ' Saved groups carry their GroupID as Value; Value 0 is kept for an unsaved group
                ' added from the menu, which Save treats as an insert.
                mItem = New ListItem(sNull(dr("GroupName"), 0, True), iNull(dr("GroupID"), 0, True))
                lstMain.Items.Add(mItem)
            Next

        Else
#If DEBUG Then
            MessageBox.Show(sMessage)
#Else
                ShowErrorDialog(sMessage)
#End If
        End If

        If (lstMain.Items.Count > 0) Then
            ' Setting the index raises SelectedIndexChanged, which loads the first group's
            ' features, documents and communications.
            lstMain.SelectedIndex = 0
        End If

    End Sub


    ''' <summary>
    ''' Runs for user clicks and for changes made in code. If edits are pending and this is not a
    ''' code-driven change, the user is asked to save before the new group is shown.
    ''' </summary>
    Private Sub lstMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMain.SelectedIndexChanged

        If btnSave.Enabled And Not bIsLoading Then
            Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save Changes")
                Case MsgBoxResult.Yes
                    'save
                    Dim clickedItem As Object = lstMain.SelectedItem
                    If Not Save() Then

                        ' Reselecting the previous group with bIsLoading set keeps this handler
                        ' from asking again during the nested selection event.
                        bIsLoading = True
                        lstMain.SelectedItem = curItem
                        bIsLoading = False
                        Exit Sub
                    End If
                    lstMain.SelectedItem = clickedItem
                Case MsgBoxResult.No
                    ' Declining to save discards an unsaved new group by removing its placeholder,
                    ' which has Value 0.
                    If curItem IsNot Nothing AndAlso curItem.Value = 0 Then

                        lstMain.Items.Remove(curItem)
                    End If
            End Select
        End If

        If Not bNew Then

            ' Filling the name box and checklists raises TextChanged and ItemCheck; the flag stops
            ' those events from marking the form as edited.
            bIsLoading = True

            If lstMain.SelectedItem IsNot Nothing Then
                txtGroupName.Text = CType(lstMain.SelectedItem, ListItem).Text
                txtGroupName.Enabled = True
                clstFeatures.Enabled = True
                clstDocs.Enabled = True
                clstComms.Enabled = True

                LoadFeatures()
                LoadDocs()
                LoadComms()

                curItem = CType(lstMain.SelectedItem, ListItem)
            Else
                txtGroupName.Text = ""
                txtGroupName.Enabled = False
                ClearFeatures()
                ClearDocs()
                ClearComms()

                clstFeatures.Enabled = False
                clstDocs.Enabled = False
                clstComms.Enabled = False

                curItem = Nothing

            End If

            ' The group just loaded matches the database, so nothing is pending.
            btnSave.Enabled = False
            bIsLoading = False
        End If
    End Sub


    Private Sub ClearFeatures()
        clstFeatures.ClearSelected()
        For f As Integer = 0 To clstFeatures.Items.Count - 1
            clstFeatures.SetItemChecked(f, False)
        Next
    End Sub

    Private Sub ClearDocs()
        clstDocs.ClearSelected()
        For d As Integer = 0 To clstDocs.Items.Count - 1
            clstDocs.SetItemChecked(d, False)
        Next
    End Sub

    Private Sub ClearComms()
        clstComms.ClearSelected()
        For c As Integer = 0 To clstComms.Items.Count - 1
            clstComms.SetItemChecked(c, False)
        Next
    End Sub


    ''' <summary>
    ''' Features are matched by position: a FeatureID ticks the item at that index. For example,
    ''' FeatureID 2 ticks the third item, and an ID at or above the item count ticks nothing. Save
    ''' writes the index back as the ID, so both directions agree.
    ''' </summary>
    Private Sub LoadFeatures()
        ClearFeatures()

        If lstMain.SelectedItem IsNot Nothing Then
            Dim sMessage As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC LoadClientContactGroupFeatures " & iNull(CType(lstMain.SelectedItem, ListItem).Value, 1, True)

            If DT.SelectFill(sSQL, "Feat", ds, sMessage) Then
                For Each r As DataRow In ds.Tables("Feat").Rows
                    Dim FID As Integer = iNull(r("FeatureID"), 0, True)
                    For f As Integer = 0 To clstFeatures.Items.Count - 1
                        If f = FID Then
                            clstFeatures.SetItemChecked(f, True)
                            Exit For
                        End If
                    Next
                Next

            Else
                MessageBox.Show("Error: " & sMessage)
            End If

        End If
    End Sub


    Private Sub LoadDocs()
        ClearDocs()
        If lstMain.SelectedItem IsNot Nothing Then
            Dim sMessage As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC LoadClientContactGroupDocs " & iNull(CType(lstMain.SelectedItem, ListItem).Value, 1, True)

            If DT.SelectFill(sSQL, "Docs", ds, sMessage) Then
                For Each r As DataRow In ds.Tables("Docs").Rows
                    Dim FID As Integer = iNull(r("DocID"), 0, True)
                    For d As Integer = 0 To clstDocs.Items.Count - 1
                        ' Documents are matched by Document.ID; a stored link whose document is
                        ' not in this client's list is ignored.
                        If CType(clstDocs.Items(d), Document).ID = FID Then
                            clstDocs.SetItemChecked(d, True)
                            Exit For
                        End If
                    Next
                Next

            Else
                MessageBox.Show("Error: " & sMessage)
            End If

        End If
    End Sub

    Private Sub LoadComms()
        ClearComms()
        If lstMain.SelectedItem IsNot Nothing Then
            Dim sMessage As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC LoadClientContactGroupComms " & iNull(CType(lstMain.SelectedItem, ListItem).Value, 1, True)

            If DT.SelectFill(sSQL, "Comms", ds, sMessage) Then
                For Each r As DataRow In ds.Tables("Comms").Rows
                    Dim FID As Integer = iNull(r("CommID"), 0, True)
                    For d As Integer = 0 To clstComms.Items.Count - 1
                        ' Matched by WebComm.ID, as for documents.
                        If CType(clstComms.Items(d), WebComm).ID = FID Then
                            clstComms.SetItemChecked(d, True)
                            Exit For
                        End If
                    Next
                Next

            Else
                MessageBox.Show("Error: " & sMessage)
            End If

        End If
    End Sub


    ''' <summary>
    ''' One handler for name edits and every checklist tick. It only enables Save, so it does not
    ''' matter that ItemCheck fires before the new check state is applied.
    ''' </summary>
    Private Sub txtGroupName_TextChanged(sender As Object, e As EventArgs) Handles txtGroupName.TextChanged, clstComms.ItemCheck, clstDocs.ItemCheck, clstFeatures.ItemCheck

        If Not bIsLoading Then
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it is shown modally.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The result is ignored here because Save shows its own errors.
        Call Save()

    End Sub

    ''' <summary>
    ''' Returns True only when the name is valid and every write succeeds. It writes the group row
    ''' first so a new group has an ID, then replaces all its links.
    ''' </summary>
    Private Function Save() As Boolean

        Dim sMessage As String = ""
        Dim mItem As ListItem = curItem
        Dim bAdded As Boolean = False
        Dim iID As Integer
        Dim sSQL As String = ""
        Dim sLinkErrors As String = ""
        If txtGroupName.Text.Trim = "" Then
            MsgBox("You must first enter a group name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtGroupName.Focus()
            Return False
        End If

        'Show the "Wait" cursor.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Cursor.Show()

        ' Value 0 marks the placeholder from the Add menu, so the group is inserted and its new ID
        ' comes back from the procedure.
        If mItem.Value = 0 Then
            'New case
            bNew = True

            sSQL = "EXEC " _
                & "SaveContactGroup " & iNull(curClientID, 1, True) _
                & ", " & sNull(txtGroupName.Text, 1, True) _
                & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            DT.SelectScalarInteger(sSQL, iID, sMessage)
            ' A zero ID means the insert failed; nothing has been written, so the method returns
            ' before touching the list or the links.
            If iID = 0 Then
                bNew = False
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show("Error: " & sMessage)
                Return False
            End If

            btnSave.Enabled = False
            mItem.Text = txtGroupName.Text
            mItem.Value = iID
            ' The item is re-sorted into place: it goes before the first entry whose text compares
            ' greater, otherwise at the end. For example, with "Alpha" and "Delta" in the list,
            ' "Charlie" is inserted at index 1. bNew stays True throughout, so these list changes
            ' do not reload the checklists.
            lstMain.Items.Remove(mItem)
            For i As Integer = 0 To lstMain.Items.Count - 1

                If CType(lstMain.Items(i), ListItem).Text > mItem.Text Then
                    lstMain.Items.Insert(i, mItem)
                    bAdded = True
                    Exit For
                End If
            Next
            If Not bAdded Then
                lstMain.Items.Add(mItem)
            End If
            lstMain.SelectedItem = mItem
            bNew = False
        Else
            'Update
            If txtGroupName.Text <> mItem.Text Then
                bNew = True

                sSQL = "EXEC " _
                     & "UpdateClientContactGroupName " & iNull(mItem.Value, 1, True) _
                     & ", " & sNull(txtGroupName.Text, 1, True) _
                     & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

                ' ExecuteSQL reports failure through a non-empty message, which is checked here
                ' instead of a return value.
                DT.ExecuteSQL(sSQL, sMessage, Nothing)
                If sMessage <> "" Then
                    bNew = False
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MessageBox.Show("Error: " & sMessage)
                    Return False
                End If
                btnSave.Enabled = False
                mItem.Text = txtGroupName.Text

                lstMain.Items.Remove(mItem)
                For i As Integer = 0 To lstMain.Items.Count - 1

                    If CType(lstMain.Items(i), ListItem).Text > mItem.Text Then
                        lstMain.Items.Insert(i, mItem)
                        bAdded = True
                        Exit For
                    End If
                Next
                If Not bAdded Then
                    lstMain.Items.Add(mItem)
                End If
                lstMain.SelectedItem = mItem
                bNew = False

            End If
        End If


        'Delete all existing links before saving new ones.
        'Save features
        sSQL = "EXEC DeleteClientContactGroupFeatureLinks " & iNull(mItem.Value, 1, True)
        ' The delete-then-insert order means that unticked items lose their links. Feature links
        ' are always deleted, but document and communication links only when their lists loaded.
        ExecLinkSQL(sSQL, sLinkErrors)
        'Save Links
        For fe As Integer = 0 To clstFeatures.Items.Count - 1
            If clstFeatures.GetItemChecked(fe) Then
                sSQL = "EXEC SaveClientContactGroupFeatureLink " _
                        & iNull(mItem.Value, 1, True) & ", " _
                        & iNull(fe, 1, True)
                ExecLinkSQL(sSQL, sLinkErrors)
            End If
        Next

        sSQL = "EXEC DeleteClientContactGroupDocLinks " & iNull(mItem.Value, 1, True)
        ' If documents failed to load, the list is empty, so no document links are deleted or
        ' added.
        If Not bDocsLoadFailed Then ExecLinkSQL(sSQL, sLinkErrors)
        'Save Links
        For d As Integer = 0 To clstDocs.Items.Count - 1
            If clstDocs.GetItemChecked(d) Then
                sSQL = "EXEC SaveClientContactGroupDocLink " _
                        & iNull(mItem.Value, 1, True) & ", " _
                        & iNull(CType(clstDocs.Items(d), Document).ID, 1, True)
                ExecLinkSQL(sSQL, sLinkErrors)
            End If
        Next

        sSQL = "EXEC DeleteClientContactGroupCommLinks " & iNull(mItem.Value, 1, True)
        If Not bCommsLoadFailed Then ExecLinkSQL(sSQL, sLinkErrors)
        'Save Links
        For c As Integer = 0 To clstComms.Items.Count - 1
            If clstComms.GetItemChecked(c) Then
                sSQL = "EXEC SaveClientContactGroupCommLink " _
                        & iNull(mItem.Value, 1, True) & ", " _
                        & iNull(CType(clstComms.Items(c), WebComm).ID, 1, True)
                ExecLinkSQL(sSQL, sLinkErrors)

            End If
        Next

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Cursor.Show()

        ' Link errors are collected rather than stopping the save. The group row is already saved
        ' at this point, so Save stays enabled and the user can retry.
        If sLinkErrors <> "" Then
            MessageBox.Show("Error: " & sLinkErrors)
            btnSave.Enabled = True
            Return False
        End If

        btnSave.Enabled = False

        Save = True

    End Function

    ''' <summary>
    ''' Appends each failure message on its own line so that one failed link does not stop the
    ''' remaining ones from being written.
    ''' </summary>
    Private Sub ExecLinkSQL(ByVal sSQL As String, ByRef sErrors As String)
        Dim sMessage As String = ""
        DT.ExecuteSQL(sSQL, sMessage, Nothing)
        If sMessage <> "" Then
            sErrors &= sMessage & vbCrLf
        End If
    End Sub

    Private Sub AddGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddGroupToolStripMenuItem.Click
        ' Value 0 makes Save insert this group. Selecting it runs the selection handler, which may
        ' first ask to save the previous group.
        Dim itm As New ListItem("<new group>", 0)
        lstMain.Items.Insert(0, itm)
        lstMain.SelectedItem = itm
        ClearFeatures()
        ' Clearing the name after the handler has filled it with the placeholder text raises
        ' TextChanged, which marks the form as edited. Leaving without saving then asks, and
        ' answering No removes the placeholder.
        txtGroupName.Text = ""
        txtGroupName.Focus()
    End Sub

    Private Sub DeleteGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteGroupToolStripMenuItem.Click
        Dim sMessage As String = ""
        Dim sSQL As String = ""

        If lstMain.SelectedItem IsNot Nothing Then

            Select Case MsgBox("Are you sure you want to delete this group?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete")
                Case MsgBoxResult.Yes

                    ' Deletes the selected group by its ID and passes the current user's RefID.
                    sSQL = "EXEC DeleteContactGroup " & iNull(CType(lstMain.SelectedItem, ListItem).Value, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                    DT.ExecuteSQL(sSQL, sMessage, Nothing)
                    If sMessage <> "" Then
                        MessageBox.Show("Error: " & sMessage)
                        Exit Sub
                    End If
                    ' Disabled before the item is removed, so the selection change caused by the
                    ' removal does not ask to save the deleted group.
                    btnSave.Enabled = False
                    lstMain.Items.Remove(lstMain.SelectedItem)

            End Select

        End If
    End Sub

    Private Sub frmManageClientContactGroups_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
