' Manages the web-content screen's link tree drag-and-drop, the toolbar actions for documents and
' files, copying payment provider choices to chosen clients, and the portal failure message. For a
' drag, DragOver sets the allowed effect for each hover position, and DragDrop then either passes
' tree-internal moves to UpdateDatabaseAfterDragDrop or stores an outside-dragged WebLink ID by
' moving or copying its row. Provider propagation first builds the provider list, which can be
' narrowed by a dialog or cancelled, then resets and rewrites each chosen client. The failure
' message is cached in mFailureMessage, loaded on first edit and saved through a stored procedure.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs only after DragOver has set an effect other than None, so the node and category rules
    ''' checked there also apply here.
    ''' </summary>
    Private Sub tlLinks_DragDrop(sender As Object, e As DragEventArgs) Handles tlLinks.DragDrop
        Dim DragInfo As DXDragEventArgs = e.GetDXDragEventArgs(tlLinks)
        Dim sErr As String = ""
        Dim sSQL As String = ""
        ' Both source and target exist, so this is a drag inside the tree; it is handed to
        ' UpdateDatabaseAfterDragDrop with fresh drag arguments.
        If DragInfo.Node IsNot Nothing And DragInfo.TargetNode IsNot Nothing Then
            Call UpdateDatabaseAfterDragDrop(True, e.GetDXDragEventArgs(tlLinks), True)
        ElseIf DragInfo.Node Is Nothing And DragInfo.TargetNode IsNot Nothing And e.Data.GetFormats.Contains("System.Int32") Then
            Dim idToMove As Integer = CType(e.Data.GetData(GetType(Integer)), Integer)
            ' DragOver only allows an outside drop as a child of a node whose Tag row has
            ' CategoryType 1, so the target Tag is a DataRow here.
            Dim targetCategoryID As Integer = CType(DragInfo.TargetNode.Tag, DataRow)("CategoryID")
            If (DragInfo.Effect = DragDropEffects.Move) Then
                ' A move only reassigns the link's CategoryID; the row keeps its ID and
                ' DisplayOrder.
                sSQL = "UPDATE WebLinks SET CategoryID = " & xNullFunctions.iNull(targetCategoryID, 1, True) & " WHERE WebLinkID = " & xNullFunctions.iNull(idToMove, 1, True)
                If DT.Update(sSQL, sErr) Then
                    ' DragOver rejects the focused node as an outside target, so this always
                    ' changes focus, and FocusedNodeChanged then reloads the link list.
                    tlLinks.FocusedNode = DragInfo.TargetNode
                End If
            ElseIf (DragInfo.Effect = DragDropEffects.Copy) Then
                Dim DSCopy As New DataSet
                ' A copy reads the source row first, then inserts a new row for each row returned;
                ' a missing ID returns no rows and inserts nothing.
                sSQL = "SELECT * FROM WebLinks WHERE WebLinkID = " & xNullFunctions.iNull(idToMove, 1, True)
                If DT.SelectFill(sSQL, "W", DSCopy, sErr) Then
                    For Each Drow As DataRow In DSCopy.Tables("W").Rows
                        ' The copy takes the target category and the current user as creator.
                        ' DisplayOrder is the target's current child count, so with 3 children the
                        ' copy gets 3.
                        sSQL = "INSERT INTO WebLinks (ClientID, CategoryID, LinkType, LinkText, SubjectLine, Emails, URL, DisplayOrder, AuthType, CreatedBy) VALUES (" _
                            & xNullFunctions.iNull(Drow("ClientID"), 1, True) & ", " _
                            & xNullFunctions.iNull(targetCategoryID, 1, True) & ", " _
                            & xNullFunctions.iNull(Drow("LinkType"), 1, True) & ", " _
                            & xNullFunctions.sNull(Drow("LinkText"), 1, True) & ", " _
                            & xNullFunctions.sNull(Drow("SubjectLine"), 1, True) & ", " _
                            & xNullFunctions.sNull(Drow("Emails"), 1, True) & ", " _
                            & xNullFunctions.sNull(Drow("URL"), 1, True) & ", " _
                            & xNullFunctions.iNull(DragInfo.TargetNode.Nodes.Count, 1, True) & ", " _
                            & xNullFunctions.iNull(Drow("AuthType"), 1, True) & ", " _
                            & xNullFunctions.iNull(gUsr.RefID, 1, True) & ")"
                        If DT.Insert(sSQL, sErr) Then
                            tlLinks.FocusedNode = DragInfo.TargetNode
                        End If
                    Next
                End If
            End If
        End If
        ' Cleared on every path, including failed or ignored drops, so the next drag can start.
        bIsAlreadyDragging = False
    End Sub

    ''' <summary>
    ''' Sets e.Effect for each hover position; any case not allowed below ends with None, which
    ''' stops DragDrop from firing.
    ''' </summary>
    Private Sub tlLinks_DragOver(sender As Object, e As DragEventArgs) Handles tlLinks.DragOver
        Dim DragInfo As DXDragEventArgs = e.GetDXDragEventArgs(tlLinks)
        If DragInfo.Node IsNot Nothing And DragInfo.TargetNode IsNot Nothing Then
            ' The root link node can never be dragged.
            If DragInfo.Node IsNot rootLinkNode Then
                ' A tree-internal source node is expected to carry a DataRow in its Tag.
                Dim sourceCategoryType As Integer = CType(DragInfo.Node.Tag, DataRow)("CategoryType")
                Dim sourceCategoryID As Integer = CType(DragInfo.Node.Tag, DataRow)("CategoryID")
                Dim targetCategoryType As Integer = 0
                Dim targetCategoryID As Integer = 0
                ' A target with no DataRow Tag is treated as CategoryType 0 and CategoryID 0.
                If TypeOf (DragInfo.TargetNode.Tag) Is DataRow Then
                    targetCategoryType = CType(DragInfo.TargetNode.Tag, DataRow)("CategoryType")
                    targetCategoryID = CType(DragInfo.TargetNode.Tag, DataRow)("CategoryID")
                End If

                ' Each internal drop must first pass CheckChildNodes; when it returns False the
                ' drop is refused.
                If CheckChildNodes(DragInfo.Node, DragInfo.TargetNode) Then
                    ' Nothing may be inserted above the root node.
                    If DragInfo.TargetNode Is rootLinkNode And DragInfo.DragInsertPosition = DragInsertPosition.Before Then
                        e.Effect = DragDropEffects.None
                    ElseIf sourceCategoryType = 0 And targetCategoryType = 1 Then
                        e.Effect = DragDropEffects.None
                    ElseIf sourceCategoryType = 1 And targetCategoryType = 0 Then
                        Dim hasGroupSibling As Boolean = False
                        For Each childNode As TreeListNode In DragInfo.TargetNode.Nodes
                            If CType(childNode.Tag, DataRow)("CategoryType") = 0 Then
                                hasGroupSibling = True
                                Exit For
                            End If
                        Next

                        ' Example: a target holding one type 0 child gives hasGroupSibling True,
                        ' so the drop is refused unless the target is the root and the position is
                        ' AsChild.
                        If hasGroupSibling And Not (DragInfo.TargetNode Is rootLinkNode And DragInfo.DragInsertPosition = DragInsertPosition.AsChild) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            e.Effect = e.AllowedEffect
                        End If
                    ElseIf sourceCategoryType = targetCategoryType Then
                        ' Same type and same ID means the node is over itself, so the drop is
                        ' refused.
                        If sourceCategoryID = targetCategoryID Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = e.AllowedEffect
                        End If
                    Else
                        ' Remaining type pairs, such as type 0 onto type 0 with different IDs
                        ' already handled above, or other type values, are allowed.
                        e.Effect = e.AllowedEffect
                    End If
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        ElseIf DragInfo.Node Is Nothing And DragInfo.TargetNode IsNot Nothing Then
            ' Outside drags may only land as a child of a type 1 category, and not on the node
            ' focused in tlLinks.
            Dim targetCategoryType As Integer = If(TypeOf (DragInfo.TargetNode.Tag) Is DataRow, CType(DragInfo.TargetNode.Tag, DataRow)("CategoryType"), 0)
            If (Not DragInfo.TargetNode Is tlLinks.FocusedNode) And targetCategoryType = 1 And DragInfo.DragInsertPosition = DragInsertPosition.AsChild Then
                e.Effect = e.AllowedEffect
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            ' No target node under the cursor, so nothing can be dropped.
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Each focus change in the document tree reloads the file list for the newly focused node.
    ''' </summary>
    Private Sub tlDocs_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles tlDocs.FocusedNodeChanged
        Call LoadFiles()
    End Sub

    ''' <summary>
    ''' Each focus change in the link tree reloads its links; the DragDrop handler relies on this to
    ''' refresh after a drop.
    ''' </summary>
    Private Sub tlLinks_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles tlLinks.FocusedNodeChanged
        Call LoadLinks()
    End Sub

    Private Sub tsDocsAddFolder_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsAddFolder.ItemClick
        Call AddCategory(1)
    End Sub

    Private Sub tsDocsAddDoc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsAddDoc.ItemClick
        Call AddDocument()
    End Sub

    Private Sub tsDocsDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsDelete.ItemClick
        Call DocsDelete()
    End Sub

    Private Sub tsDocsUp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsUp.ItemClick
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim oNode As TreeListNode = tlDocs.FocusedNode
            ' -1 moves the focused document node up one place and 1 moves it down; with no focused
            ' node the buttons do nothing.
            MoveDocNode(oNode, -1)
        End If
    End Sub

    Private Sub tsDocsDown_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsDown.ItemClick
        If Not tlDocs.FocusedNode Is Nothing Then
            Dim oNode As TreeListNode = tlDocs.FocusedNode
            MoveDocNode(oNode, 1)
        End If
    End Sub

    Private Sub tsFilesView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesView.ItemClick
        FilesView()
    End Sub

    Private Sub tsFilesAddDoc_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesAddDoc.ItemClick
        Call AddDocument()
    End Sub

    Private Sub tsFilesRename_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesRename.ItemClick
        Call FilesRename()
    End Sub

    Private Sub tsFilesDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesDelete.ItemClick
        Call FilesDelete()
    End Sub

    Private Sub tsFilesUp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesUp.ItemClick
        ' -1 moves the selected file row up and 1 moves it down.
        FilesMoveRow(-1)
    End Sub

    Private Sub tsFilesDown_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesDown.ItemClick
        FilesMoveRow(1)
    End Sub

    Private Sub btnPropagateProviderSettings_Click(sender As Object, e As EventArgs) Handles btnPropagateProviderSettings.Click
        ' The client picker is created at the start and disposed by Using on every exit, including
        ' the early Exit Sub calls.
        Using selectForm As New Common_Objects.frmSelectClients(True)
        Dim SelectedPaymentProviders As List(Of Common_Objects.CaliberWebPaymentProvider) = New List(Of Common_Objects.CaliberWebPaymentProvider)
        Dim CurrentProviderID As Integer = 0
        Dim sErr As String = ""
        Dim sSql As String = ""

        ' Nothing means the user cancelled the provider narrowing dialog, and then nothing is
        ' changed.
        SelectedPaymentProviders = GetSelectedPaymentProviders()

        If Not SelectedPaymentProviders Is Nothing Then
            ' An empty list would leave each chosen client with no providers, so the user must
            ' confirm first.
            If SelectedPaymentProviders.Count = 0 Then
                If MsgBox("None of the Caliber Web Payment Providers are selected. If you continue, the Clients you select in the next step will " _
                          & "have their Caliber Web Payment Provider options set to 'None'." & vbNewLine & vbNewLine _
                          & "Do you wish to proceed?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Provider Selection") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            If selectForm.ShowDialog = DialogResult.OK Then
                For Each clientID In selectForm.SelectedClientIDs
                    ' Provider ID 0 clears the client's existing provider records before the
                    ' chosen ones are added.
                    sSql = "EXEC SetClientCaliberWebProvider 0, " & xNullFunctions.iNull(clientID, 1, True) ' Initialize the client setting by removing any existing records.
                    ' sErr is cleared once per client and checked only after all of that client's
                    ' provider calls.
                    sErr = ""
                    Call DT.ExecuteSQL(sSql, sErr, Nothing)
                    For Each provider As Common_Objects.CaliberWebPaymentProvider In SelectedPaymentProviders
                        CurrentProviderID = provider.ProviderID
                        sSql = "EXEC SetClientCaliberWebProvider " & xNullFunctions.iNull(CurrentProviderID, 1, True) & ", " & xNullFunctions.iNull(clientID, 1, True)
                        Call DT.ExecuteSQL(sSql, sErr, Nothing)
                    Next
                    ' On an error the loop stops; clients already processed keep their new
                    ' settings and later clients are untouched.
                    If sErr <> "" Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, "Caliber")
                        Exit Sub
                    End If
                Next
                ' Reached only when every chosen client passed the error check.
                MsgBox("Payment Provider settings propagated to the specified clients.", MsgBoxStyle.Information, "Propagation Successful")
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Collects checked provider checkboxes from pnlProviders, skipping the default provider. It
    ''' returns an empty list for none, the list as is for one, and for several asks the user which
    ''' to keep; cancelling that dialog returns Nothing.
    ''' </summary>
    Private Function GetSelectedPaymentProviders() As List(Of Common_Objects.CaliberWebPaymentProvider)
        Dim selectedProviders As List(Of Common_Objects.CaliberWebPaymentProvider) = New List(Of Common_Objects.CaliberWebPaymentProvider)
        For Each cntrl As Control In pnlProviders.Controls
            ' Only look at the TG Checkbox, and only capture those Providers
            ' that are enabled, and not the company default provider.
            If TypeOf (cntrl) Is ControlsLib.TGCheckBox AndAlso Not cntrl.Tag Is Nothing _
                AndAlso TypeOf (cntrl.Tag) Is Common_Objects.CaliberWebPaymentProvider _
                AndAlso CType(cntrl, ControlsLib.TGCheckBox).Checked _
                AndAlso CType(cntrl, ControlsLib.TGCheckBox).Text.ToLower <> "default provider" Then
                selectedProviders.Add(CType(cntrl.Tag, Common_Objects.CaliberWebPaymentProvider))
            End If
        Next

        ' A single provider needs no further choice.
        If selectedProviders.Count = 1 Then
            Return selectedProviders
        ElseIf selectedProviders.Count > 1 Then
            Dim multiList As List(Of Common_Objects.ListItem) = New List(Of Common_Objects.ListItem)
            For Each provider As Common_Objects.CaliberWebPaymentProvider In selectedProviders
                multiList.Add(New Common_Objects.ListItem(provider.ProviderName, provider.ProviderID))
            Next

            ' Each provider is offered by name with its ProviderID as the item value, which is how
            ' the user's choices are matched back.
            Dim selectingForm As New frmSelectFromCheckedList(multiList, True)
            selectingForm.Label1.Text = "Which Payment Provider(s) should be propagated?"
            If selectingForm.ShowDialog = DialogResult.OK Then
                Dim updatedList As List(Of Common_Objects.CaliberWebPaymentProvider) = New List(Of Common_Objects.CaliberWebPaymentProvider)
                If selectingForm.SelectedItems IsNot Nothing Then
                    For Each selectedItem As Common_Objects.ListItem In selectingForm.SelectedItems
                        For Each provider As Common_Objects.CaliberWebPaymentProvider In selectedProviders
                            ' Providers are added in the order the dialog reports its selected
                            ' items, one per matching ID.
                            If provider.ProviderID = selectedItem.Value Then
                                updatedList.Add(provider)
                            End If
                        Next
                    Next
                End If
                ' If the dialog reports no selected items, an empty list is returned and the
                ' caller asks about clearing providers.
                Return updatedList
            Else
                Return Nothing
            End If
        End If
        ' Reached only when no provider was checked, giving an empty list.
        Return selectedProviders
    End Function

    Private Sub pnlProviders_Paint(sender As Object, e As PaintEventArgs) Handles pnlProviders.Paint

    End Sub

    Private Sub btnDirectorySettings_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDirectorySettings.ItemClick
        Try
            ' The settings form gets this screen's connection details and is opened at login level
            ' for the current user.
            Dim DataProperties As New UtilityClasses.CaliberDataProperties(DT.ConnectionString, DT.URL, DT.ConnectionType)
            Dim frmSettings As New UtilityForms.frmConfigDirectorySettings(UtilityClasses.Directory.DirectorySettingsLevel.LoginLevel, gUsr.RefID, DataProperties, 0)
            frmSettings.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Caliber")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the message shown when a user account cannot be found; errors are shown to the user
    ''' rather than thrown.
    ''' </summary>
    Private Sub btnFailMessage_Click(sender As Object, e As EventArgs) Handles btnFailMessage.Click
        Try
            Dim oForm As New SharedObjects.frmMultiLineInput
            oForm.Title = "Failure Message"
            oForm.Caption = "Text to appear when a user account cannot be found. (350 characters max)"
            Dim sDef As String = ""
            Dim sErr As String = ""

            ' The message is loaded only while the cached field is empty: first from the custom
            ' note, then, if still empty, from the PortalFailedRegistrationMessage setting.
            If mFailureMessage = "" Then
                LoadCustomNotes()
                If mFailureMessage = "" Then DT.GetSettingValue("PortalFailedRegistrationMessage", mFailureMessage, sDef)
            End If
            oForm.TextValue = mFailureMessage

            If oForm.ShowDialog() = DialogResult.OK Then
                mFailureMessage = oForm.TextValue
                ' After the custom note saves, the older setting is blanked, so later loads read
                ' only the custom note.
                If SaveCustomNote() Then DT.SetSetting("PortalFailedRegistrationMessage", "", sErr)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Caliber")
        End Try
    End Sub

    Private Sub LoadCustomNotes()
        Dim oArray As New ArrayList
        Dim oParam As System.Data.OleDb.OleDbParameter

        oParam = BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@Type", ParameterDirection.Input, 0)
        oArray.Add(oParam)
        Dim Params() As System.Data.OleDb.OleDbParameter = oArray.ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Dim iTest As String = ""
        Dim sErr As String = ""
        If DT.ExecuteSPScalarObject("LoadCustomNote", Params, iTest, sErr) Then
            mFailureMessage = xNullFunctions.sNull(iTest, 0, True)
        End If
    End Sub

    Private Function SaveCustomNote() As Boolean
        Dim oArray As New ArrayList
        Dim sNote As String = mFailureMessage
        ' The note is cut to 350 characters to match the limit shown in the prompt: a
        ' 400-character note keeps its first 350, and one of 350 or fewer is unchanged.
        If sNote.Length >= 350 Then
            sNote = sNote.Substring(0, 350)
        End If

        oArray.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@Type", ParameterDirection.Input, 0))
        oArray.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sNote, "@CustomNote", ParameterDirection.Input, 0))
        Dim Params() As System.Data.OleDb.OleDbParameter = oArray.ToArray(GetType(System.Data.OleDb.OleDbParameter))
        Dim sErr As String = ""

        ' On failure the error is shown and False is returned, so the caller leaves the fallback
        ' setting as it is.
        If DT.ExecuteSP("SaveCustomNote", Params, sErr) = False Then
            MsgBox(sErr)
            Return False
        End If
        Return True
    End Function

    Private Sub CopyDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyDocumentToolStripMenuItem.Click
        ' The context menu's copy command passes straight to FilesCopyDocument.
        FilesCopyDocument()
    End Sub
End Class
