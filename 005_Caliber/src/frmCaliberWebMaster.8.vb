Imports AlmeVo.xNullFunctions

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Tree Methods"
    ''' <summary>
    ''' Returns True to block the drop. Only the single new parent is compared, through the node
    ''' overload, which does not walk further up.
    ''' </summary>
    Private Function IsInvalidDropBecauseOfSecurityMismatch(ByRef ars As DevExpress.XtraTreeList.DXDragEventArgs)
        'This function checks whether an attempted move of a folder would yield a child folder in the tree with a parent folder of a more restricted
        '  security level, and thus such a move should be prevented.
        If ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild Then
            'We're adding the source folder as a child of the target folder, so we need to compare the source folder's permissions against those
            '  of its parents all the way up the tree
            If ars.TargetNode Is Nothing Then Return False
            Return (ValidateParentNodeSecurity(ars.TargetNode, ars.Node) = False)
        ElseIf ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.Before Or ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.After Then
            'We're adding the source folder to the parent level of the target folder, so compare the source folder's permissions against those
            '  of its parents' parents all the way up the tree
            If Not (ars.TargetNode Is Nothing) AndAlso Not (ars.TargetNode.ParentNode Is Nothing) AndAlso Not (ars.TargetNode Is Nothing) Then
                ' A Before or After drop beside a top-level node has no parent to compare, so it
                ' falls through and counts as valid.
                Return (ValidateParentNodeSecurity(ars.TargetNode.ParentNode, ars.Node) = False)
            End If
        End If

        'If we didn't find any differences between the attempted folder's permissions and the parent folder permissions, then it's ok to move the folder!
        Return False

    End Function

    Private Sub UpdateDatabaseAfterDragDrop(ByVal bCut As Boolean, ByRef ars As DevExpress.XtraTreeList.DXDragEventArgs, ByVal bDocument As Boolean)

        Dim sMsg As String = ""
        Dim sSQL As String = ""
        Dim NewParent As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' Stays 0 when the new parent has no row. This is the same ParentID that SaveCopiedNode
        ' writes for an untagged parent.
        Dim NewParentID As Integer = 0
        Dim InsertIndex As Integer = 0
        Dim RowsAffected As Integer = 0
        Dim bHorizontalMove As Boolean   'Horizontal move means we're moving the node next to its parent,
        '                                   either above or below it, rather than just into a parent

        If IsInvalidDropBecauseOfSecurityMismatch(ars) Then
            'We found that this is an invalid drop because the children folders are less restricted than the parent folders
            Dim ParentName As String = If(ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild, ars.TargetNode, ars.TargetNode.ParentNode).GetDisplayText(0)
            Dim NodeName As String = ars.Node.GetDisplayText(0)
            System.Windows.Forms.MessageBox.Show("You cannot drop this folder (" & NodeName.ToUpper & ") at this location because the parent folder (" & ParentName.ToUpper & ") does not have " &
                                                 "compatible folder security settings. Please change the folder security settings first and then try again.", "Folder Security Mismatch",
                                                 System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Determine the CategoryID of the new parent of the node. Also determine
        '  the InsertIndex; this will be used to pass to the DB stored procedure on
        '  a cut/drop operation to re-sort all the nodes in the category.
        If ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild Then
            'The folder is being moved/copied into another folder
            If Not (ars.TargetNode.Tag Is Nothing) Then

                NewParent = ars.TargetNode
                NewParentID = CType(CType(NewParent.Tag, DataRow).Item("CategoryID"), Integer)
                bHorizontalMove = False
                ' Appends after the existing children. Example: a target with 3 subfolders gives
                ' index 3.
                InsertIndex = NewParent.Nodes.Count
            End If
        ElseIf ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.Before Or ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.After Then
            'The folder is being dragged up into the bottom area of an expanded folder
            '(Dev Express sets the "parentnode" as the parent of the parent which produces the wrong results)

            If Not (ars.TargetNode.Tag Is Nothing) Then
                If Not (ars.TargetNode.ParentNode Is Nothing) AndAlso Not (ars.TargetNode.ParentNode.Tag Is Nothing) Then
                    NewParentID = CType(CType(ars.TargetNode.ParentNode.Tag, DataRow).Item("CategoryID"), Integer)
                End If

                NewParent = ars.TargetNode.ParentNode
                bHorizontalMove = True
                Dim Siblings As DevExpress.XtraTreeList.Nodes.TreeListNodes = If(NewParent Is Nothing, ars.TargetNode.TreeList.Nodes, NewParent.Nodes)
                If ars.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.Before Then
                    InsertIndex = Siblings.IndexOf(ars.TargetNode)
                Else
                    ' Example: dropping after the sibling at index 2 gives index 3; dropping
                    ' before it gives 2.
                    InsertIndex = Siblings.IndexOf(ars.TargetNode) + 1
                End If
            End If
        End If

        'We must now assign the new ParentID back to the node being moved/copied
        Dim OldParentID As Object = CType(ars.Node.Tag, DataRow).Item("ParentID")
        CType(ars.Node.Tag, DataRow).Item("ParentID") = NewParentID


        'Run the appropriate stored procedure to save the new parent ID to this folder on the database
        '
        If bCut Then
            'For a cut/drop, we set the parent ID of the item being moved and resort all items under the same parent
            sSQL = "EXEC CaliberWebHierarchy_AdjustDisplayOrder " & iNull(NewParentID, , True) & ", " & iNull(CType(ars.Node.Tag, DataRow).Item("CategoryID"), , True) _
                & ", " & iNull(InsertIndex, , True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, , True)
            If Not DT.Update(sSQL, sMsg) Then
                CType(ars.Node.Tag, DataRow).Item("ParentID") = OldParentID
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "Move Folder")
            End If
        Else
            'For a copy/drop, we save the entire row out to the database (which adds a new record)
            Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode = ars.Node
            ' NewParent stays Nothing when the target has no row or the position is not AsChild,
            ' Before or After. In that case the copy is not saved.
            If Not (NewParent Is Nothing) Then
                SaveCopiedNode(NewParent, NewNode, bDocument)
            End If
        End If

    End Sub

    Private Sub SaveCopiedNode(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef cn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal bDocument As Boolean)
        'This will save a node and all its subnodes into the database as a new datarecord.
        Dim sSQL As String = ""
        Dim sMsg As String = ""
        ' With no parent given, the copy is placed under the tree's root node; ParentID then stays
        ' 0 if the root has no row.
        If pn Is Nothing Then pn = rootNode

        Dim pni As Integer = pn.Nodes.IndexOf(cn)
        Dim ParentID As Integer = 0
        ' Read the ID before the node's Tag is replaced further down. After that the node's row
        ' holds the new CategoryID, and the document and link queries must still select the source
        ' folder's rows.
        Dim OriginalID As Integer = CType(CType(cn.Tag, DataRow).Item("CategoryID"), Integer)
        Dim NewID As Integer = 0

        If Not (pn.Tag Is Nothing) Then ParentID = CType(CType(pn.Tag, DataRow).Item("CategoryID"), Integer)

        ' HierarchyType is 0 for documents and 1 for links. The node's ImageIndex is stored as
        ' CategoryType, its position among its siblings as DisplayOrder, and the source AuthType
        ' is kept.
        sSQL = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) " &
            "VALUES (0, " & IIf(bDocument, 0, 1) & ", " & iNull(ParentID, , True) & ", " & cn.ImageIndex & ", " & sNull(cn.GetDisplayText(0), , True) & ", " & pni & ", " & iNull(CType(cn.Tag, DataRow).Item("AuthType"), , True) & ")"

        ' If the insert fails or returns no ID, neither the folder's contents nor any subfolders
        ' are copied.
        If DT.InsertUnique(sSQL, sMsg, NewID) Then
            Dim ds As New DataSet

            'Handy note: the Category in the property panel will update automatically
            'because it pulls its info from its parent when saving the data record

            'This anchors the newly-saved row to the node on the tree
            If NewID > 0 Then
                sSQL = "SELECT * FROM CaliberWebHierarchy WHERE CategoryID = " & iNull(NewID, , True)
                If DT.SelectFill(sSQL, "CAT", ds, sMsg) Then
                    For Each r As DataRow In ds.Tables("CAT").Rows
                        ' The Tag must hold the new row before the recursion below. Each child is
                        ' saved with cn as its parent, so its ParentID is read from this row and
                        ' becomes NewID rather than the source folder's ID.
                        cn.Tag = r
                        Exit For
                    Next
                End If

                'Now, update the actual database table with all the documents/links...
                '
                If bDocument Then
                    'Check for all the non-deleted documents and save them to the database
                    sSQL = "SELECT * FROM WebDocs WHERE IsDeleted = 0 AND CategoryID = " & iNull(OriginalID, , True) & " AND ClientID = 0"
                    If DT.SelectFill(sSQL, "WD", ds, sMsg) Then
                        For Each doc As DataRow In ds.Tables("WD").Rows
                            ' The copy points to the same DocID, with the new category and the
                            ' source DisplayOrder.
                            sSQL = "INSERT INTO WebDocs (ClientID, DocID, CategoryID, DisplayOrder) " &
                                "VALUES (0, " & iNull(doc("DocID"), , True) & ", " & iNull(NewID, , True) & ", " & iNull(doc("DisplayOrder"), , True) & ")"
                            DT.Insert(sSQL, sMsg)
                        Next
                    End If
                Else
                    'Check for all the non-deleted links and save them to the database
                    sSQL = "SELECT * FROM WebLinks WHERE IsDeleted = 0 AND CategoryID = " & iNull(OriginalID, , True) & " AND ClientID = 0"
                    If DT.SelectFill(sSQL, "WL", ds, sMsg) Then
                        For Each link As DataRow In ds.Tables("WL").Rows
                            Dim ln As New Common_Objects.WebLink(link)
                            ' The source link's ID is cleared and its category pointed at the new
                            ' folder before saving. sMsg is reset so each save starts with an
                            ' empty message.
                            ln.WebLinkID = 0
                            ln.CategoryID = NewID
                            sMsg = ""
                            ln.Save(sMsg)
                        Next
                    End If

                End If

                'Now, loop through all the subnodes under the ones we just saved, and recursively save all the subnodes...
                For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In cn.Nodes
                    SaveCopiedNode(cn, n, bDocument)
                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Decodes the bits as 4 = client contacts and 2 = owners; bit 1 adds no text. Examples: 6
    ''' gives "Owners, and Client Contacts", 3 gives "Owners", 0 or 1 gives "Security not set", and
    ''' a negative value gives an empty status.
    ''' </summary>
    Private Sub ShowSecurityStatus(ByVal AuthType As Integer, ByVal bDocument As Boolean)
        Dim str As String = ""
        If AuthType >= 0 Then
            If AuthType >= 4 Then
                str = "Client Contacts"
                AuthType -= 4
            End If
            If AuthType >= 2 Then
                If str = "" Then
                    str = "Owners"
                Else
                    str = "Owners, and " & str
                End If
                AuthType -= 2
            End If
            If AuthType >= 1 Then
                If str = "" Then str = "Security not set"
            Else
                If str = "" Then str = "Security not set"
            End If
        End If
        If bDocument Then
            Me.sbMain.Text = str
        Else
            Me.sbLinkMain.Text = str
        End If
    End Sub

    Private Function ValidateParentNodeSecurity(ByRef _parent As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal _authType As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        'Recursive function that validates the AuthType of the parent node(s) as compared to a given child node AuthType value.
        'It will start at the parent and recurse up the tree until it either finds an invalid parent-authtype combination, or it
        '  reaches the top of the treeview. If it finds an invalid combination, it will return the invalid parent node so that the invalid parent node
        '  appears in the error message. Otherwise, it will return Nothing to indicate that no conflicts were found with the node's AuthType.

        Dim gbat As Boolean = (_authType >= 4)
        ' A child value of 3 does not count as owners here, though a parent value of 3 does below.
        ' Example: child 6 against parent 4 conflicts on the owners flag.
        Dim gba As Boolean = (_authType = 2 Or _authType = 6 Or _authType = 7)

        ' The node with no parent is never compared. An untagged node ends the walk without
        ' looking any higher.
        If Not _parent.ParentNode Is Nothing Then
            If Not (_parent.Tag Is Nothing) Then
                Dim TagAuthType As Integer = CType(CType(_parent.Tag, DataRow).Item("AuthType"), Integer)
                Dim patp As Boolean = (TagAuthType >= 4)
                Dim pa As Boolean = (TagAuthType = 2 Or TagAuthType = 3 Or TagAuthType = 6 Or TagAuthType = 7)

                If (gbat And Not (patp)) Or (gba And Not (pa)) Then
                    'Indicate there was a conflict
                    Return _parent
                Else
                    'No conflict at this level, so, let's keep looking up the tree
                    Return ValidateParentNodeSecurity(_parent.ParentNode, _authType)
                End If
            End If
        End If

        Return Nothing
    End Function

    Private Function ValidateParentNodeSecurity(ByRef _parent As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef _child As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
        'Overload to compare parent and child node security to make sure the child authtypes are no less restrictive than the parent(s)


        If (Not _parent Is Nothing) And (Not _child Is Nothing) Then
            If _parent.Tag Is Nothing Then
                'Go ahead and show user with folders like <TOP LEVEL LIBRARY>
                Return True
            ElseIf Not (_child.Tag Is Nothing) Then
                'Parent conditions
                Dim patp As Integer = CType(CType(_parent.Tag, DataRow).Item("AuthType"), Integer)
                Dim gbat As Boolean = (patp >= 4)
                Dim gba As Boolean = (patp = 2 Or patp = 3 Or patp = 6 Or patp = 7)

                'Child conditions
                Dim atp As Integer = CType(CType(_child.Tag, DataRow).Item("AuthType"), Integer)
                Dim at As Boolean = (atp >= 4)
                Dim a As Boolean = (atp = 2 Or atp = 3 Or atp = 6 Or atp = 7)

                ' Returns True only for these three combinations. Child with both flags needs a
                ' parent with both; child with client contacts only needs parent client contacts;
                ' child with owners only needs parent owners. A child with neither flag (0 or 1)
                ' matches none of them, so it is refused. Example: parent 2 with child 6 is
                ' refused; parent 6 with child 2 is allowed.
                If (at And a And gbat And gba) Or (at And Not (a) And gbat) Or (Not (at) And a And gba) Then Return True
            End If
        End If


        Return False
    End Function

    Private Sub UpdateSecurity(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef f As frmWebDocSecurity, ByVal bDocument As Boolean, ByVal _bIsParent As Boolean)

        Dim CategoryID As Integer = 0
        ' Always overwritten by the checkbox sum, so AuthType ends up as 0, 2, 4 or 6. VB converts
        ' a checked True to -1, hence Math.Abs.
        Dim AuthType As Integer = 3   'By default, don't display property
        Dim sSQL As String = ""
        Dim bResult As Boolean = False
        Dim bApplyToClients As Boolean = False
        Dim pr As DataRow = CType(pn.Tag, DataRow)
        Dim sMsg As String = ""

        'Even if the node has no tags assigned to it, we need to proceed
        '  because it might have children that DO have a tag assigned to it.
        '  Nodes are only unassigned on the first-ever access of the treeview
        If pr Is Nothing AndAlso Not (pn.ParentNode Is Nothing) Then Exit Sub

        'Determine which checkboxes are checked for security by adding up the bits:
        '  Owners:				            2^1 = 2
        '  Advisors:		       Not implemented so far
        '  Client Contacts:     2^2 = 4
        AuthType = (2 * Math.Abs(CInt(f.chkOwners.Checked))) _
                 + (4 * Math.Abs(CInt(f.chkClientContacts.Checked)))

        'First, examine the passed-in node (i.e. the parent of the node being manipulated)
        'and compare its tags with the user's selections in the form. If it contains all the
        'tags, but also has other tags, then let's assume we're checking the parent node and the
        'node it's being dragged into, so the tags on the parent will need to be matched against
        'the form's tags.

        'First, get the parent of the passed-in node
        Dim pnParent As DevExpress.XtraTreeList.Nodes.TreeListNode = pn.ParentNode

        If Not (pnParent Is Nothing) Then
            'Now, check if any node in the treeview from the current folder up to the root folder would have authority less than what the user is trying to set. If 
            '  we find one, sbow the user which node it is. Start by calling a function for pnParent that recurses up the node tree...
            Dim returnNode As DevExpress.XtraTreeList.Nodes.TreeListNode = ValidateParentNodeSecurity(pnParent, AuthType)
            ' On a conflict this node and its whole subtree are left unchanged, and the status bar
            ' is not refreshed.
            If Not returnNode Is Nothing Then
                'We found the parent node that conflicts with this node's security
                Dim np As DataRow = CType(returnNode.Tag, DataRow)
                MsgBox("The parent " & IIf(iNull(np.Item("CategoryType"), , True) = 0, "library", "folder") & " '" _
                        & sNull(np.Item("CategoryName"), , True) & "' does not have at " _
                        & "least the level of the security you're trying to assign to this " _
                        & IIf(iNull(pr.Item("CategoryType"), , True) = 0, "library", "folder") & ". You will need to set it first before setting the security on this " _
                        & IIf(iNull(pr.Item("CategoryType"), , True) = 0, "library", "folder") & ". " & vbCrLf & vbCrLf _
                        & "Please make the change to the '" & sNull(np.Item("CategoryName"), , True) & "' " & IIf(iNull(np.Item("CategoryType"), , True) = 0, "library", "folder") & ", then try again.", MsgBoxStyle.Exclamation, "Security Mismatch")

                Exit Sub
            End If

        End If

        If Not (pn.Tag Is Nothing) Then

            If _bIsParent Then
                ' Only the node the user acted on gets this prompt. Descendants are called with
                ' False, so their client exception rows are not updated.
                If MsgBox("Do you want to apply this security change to all clients?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Apply Security to Clients") = MsgBoxResult.Yes Then bApplyToClients = True
            End If

            'Now, set the new security and value in the database
            CategoryID = CType(pr.Item("CategoryID"), Integer)

            sSQL = "UPDATE CaliberWebHierarchy SET AuthType = " & iNull(AuthType, , True) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID, , True) & " WHERE CategoryID = " & iNull(CategoryID, , True)
            ' Client exception rows are only touched after the main row has been updated
            ' successfully.
            If DT.Update(sSQL, sMsg) Then
                'Only updates exceptions if "apply to all clients" flag is true. An end user reported that it shouldn't update clients unless that flag is selected/true.
                If bApplyToClients Then
                    sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET AuthType = " & iNull(AuthType, ,
                        True) & " WHERE CategoryID = " & iNull(CategoryID,
                        ,
                        True)
                    DT.Update(sSQL, sMsg)
                End If
            Else
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "Security Update")
                Exit Sub
            End If

            'And finally, change the value in the current treenode so it will display the new security changes when re-selected.
            pr.Item("AuthType") = AuthType

        End If

        'Now, loop through subnodes and do likewise
        For Each cn As DevExpress.XtraTreeList.Nodes.TreeListNode In pn.Nodes
            ' The node's row already carries the new AuthType at this point. Each child is
            ' therefore checked against the updated value of its parent, not the old one.
            UpdateSecurity(cn, f, bDocument, False)
        Next

        ' Every level writes the status bar. The call for the starting node runs last, after all
        ' its descendants, so its value is the one that stays shown.
        ShowSecurityStatus(AuthType, bDocument)

    End Sub

#End Region

#Region "Button Clicks"

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.OK
    End Sub

#End Region

    Private Sub chkCC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCC.CheckedChanged
        ' These panels follow their checkbox, and the sub-options keep their values while
        ' disabled.
        Me.pnlCC.Enabled = Me.chkCC.Checked
    End Sub

    Private Sub chkC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkC.CheckedChanged
        Me.pnlC.Enabled = Me.chkC.Checked
    End Sub

    Private Sub chkCProfile_CheckedChanged(sender As Object, e As EventArgs) Handles chkCProfile.CheckedChanged
        ' The flag is restored to its previous value rather than False, so an outer load still
        ' running is not cut short by these cascaded changes.
        Dim bOrig As Boolean = bIsLoading
        bIsLoading = True

        Me.chkCProfileMailingAddress.Enabled = Me.chkCProfile.Checked
        Me.chkCProfileDisplayName.Enabled = Me.chkCProfile.Checked
        Me.chkHideMailMatrix.Enabled = Me.chkCProfile.Checked
        If Not Me.chkCProfile.Checked Then
            Me.chkCProfileMailingAddress.Checked = False
            Me.chkCProfileDisplayName.Checked = False
            Me.chkHideMailMatrix.Checked = False
        End If
        bIsLoading = bOrig
    End Sub

    Private Sub chkCCMaintenance_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCMaintenance.CheckedChanged
        Dim bOrig As Boolean = bIsLoading
        bIsLoading = True
        Me.chkCCServiceRequest.Enabled = Me.chkCCMaintenance.Checked
        If Not Me.chkCCMaintenance.Checked Then
            Me.chkCCServiceRequest.Checked = False
        End If
        bIsLoading = bOrig
    End Sub

    Private Sub chkCMaintenance_CheckedChanged(sender As Object, e As EventArgs) Handles chkCMaintenance.CheckedChanged
        Dim bOrig As Boolean = bIsLoading
        bIsLoading = True
        Me.chkCServiceRequest.Enabled = Me.chkCMaintenance.Checked
        If Not Me.chkCMaintenance.Checked Then
            Me.chkCServiceRequest.Checked = False
        End If
        bIsLoading = bOrig
    End Sub

    Private Sub chkCCInvoices_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCInvoices.CheckedChanged
        Me.btnInvoiceSettings.Visible = Me.chkCCInvoices.Checked
    End Sub

    Private Sub chkCACHSetup_CheckedChanged(sender As Object, e As EventArgs) Handles chkCACHSetup.CheckedChanged
        ' The warning appears only when the user checks the box, not when saved values are being
        ' loaded.
        If chkCACHSetup.Checked And Not bIsLoading Then MsgBox("If you check the ACH Setup checkbox, your instance of Caliber Portal must be running on an encrypted connection using an SSL certificate." & vbNewLine & vbNewLine & "If you are unsure, please check with your IT department first before proceeding. If Caliber Portal is being hosted on the Caliber Cloud, then an SSL certificate is already installed and in use.", MsgBoxStyle.Exclamation, "Encryption with SSL Required")
        If chkCACHSetup.Checked Then
            chkACHAllowDistribution.Enabled = True
            chkACHAllowManual.Enabled = True
        Else
            chkACHAllowDistribution.Enabled = False
            chkACHAllowManual.Enabled = False
        End If
        If Not bIsLoading Then
            If chkCACHSetup.Checked Then
                ' Turning ACH on by hand with neither option set checks both. Otherwise the setup
                ' would be on with no method allowed, which the option handler treats as off.
                If Not chkACHAllowDistribution.Checked And Not chkACHAllowManual.Checked Then
                    chkACHAllowDistribution.Checked = True
                    chkACHAllowManual.Checked = True
                End If
            Else
                chkACHAllowDistribution.Checked = False
                chkACHAllowManual.Checked = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Handles both options. When both end up unchecked, ACH setup is turned off, which re-enters
    ''' its handler and disables them. This handler ignores bIsLoading, so clearing both while ACH
    ''' setup is already checked unchecks it during loading as well.
    ''' </summary>
    Private Sub chkACHAllowDistribution_CheckedChanged(sender As Object, e As EventArgs) Handles chkACHAllowManual.CheckedChanged, chkACHAllowDistribution.CheckedChanged
        If Not chkACHAllowDistribution.Checked And Not chkACHAllowManual.Checked Then
            If chkCACHSetup.Checked Then
                chkCACHSetup.Checked = False
            End If
        End If
    End Sub
End Class
