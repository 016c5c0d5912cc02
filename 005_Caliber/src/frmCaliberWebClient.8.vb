' Starts drags from the web link grid and keeps the document and link folder trees in step with
' the database. It also shows a folder's AuthType as status text and loads each contact group's CC
' settings into checkboxes. AuthType is read as flags: 4 means client contacts and 2 means owners.
' The two ValidateParentNodeSecurity overloads use these flags to decide whether a folder may sit
' under a parent. UpdateDatabaseAfterDragDrop runs the global-folder and security checks first. It
' then either reorders through a stored procedure or hands off to SaveCopiedNode, which copies the
' folder, its contents and its subfolders by recursion.
Imports Common_Objects, SharedObjects
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports DevExpress.XtraTreeList.Columns
Imports Caliber.Excelling
Imports DevExpress.Data.Utils
Imports DevExpress.Spreadsheet
Imports System.ComponentModel.DataAnnotations
Imports DataCore.Utilities.StringUtils
Imports DevExpress.Charts.Model
Imports DevExpress.Office.Utils
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraWaitForm
Imports DevExpress.XtraTreeList
Imports DevExpress.DataProcessing
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.DragAndDrop

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Level Objects"

#End Region

#Region "Form & Control Level Events"
    Private Sub gcLinks_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcLinks.MouseMove
        ' bIsAlreadyDragging stops a second drag from starting during the same press, until
        ' MouseUp clears it.
        If gvLinks.FocusedRowHandle >= 0 And bIsAlreadyDragging = False Then
            If bMouseIsDown = True Then
                ' The 10 pixel threshold on either axis keeps an ordinary click from starting a
                ' drag.
                If Math.Abs(e.Location.X - ptDragStart.X) > 10 Or Math.Abs(e.Location.Y - ptDragStart.Y) > 10 Then
                    ' A null WebLinkID becomes 0, so the drag payload is always an Integer.
                    Dim iLinkID As Integer = CType(iNull(DirectCast(gvLinks.GetRow(gvLinks.FocusedRowHandle), DataRowView).Row.Item("WebLinkID"), 0), Integer)
                    ' This is an exact comparison, so Ctrl alone gives Copy while Ctrl+Shift falls
                    ' through to Move.
                    If Control.ModifierKeys = Keys.Control Then
                        gcDocs.DoDragDrop(iLinkID, DragDropEffects.Copy)
                    Else
                        gcDocs.DoDragDrop(iLinkID, DragDropEffects.Move)
                    End If
                    ' WinForms DoDragDrop returns only when the drop ends, so this flag is set
                    ' after the drag has finished and stays set until the button is released.
                    bIsAlreadyDragging = True
                End If
            End If
        End If
    End Sub
    Private Sub gcLinks_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gcLinks.MouseUp
        ' Resets all drag state so the next press starts over; assigning Nothing to the Point
        ' gives (0,0).
        bMouseIsDown = False
        ptDragStart = Nothing
        bIsAlreadyDragging = False
    End Sub
#End Region

#Region "Form Level Functions & Routines"
    ''' <summary>
    ''' Builds the text from AuthType flags. For example, 6 takes 4 off ("Client Contacts") and then
    ''' 2 ("Owners, and Client Contacts"). A value of 1 or 0 gives "Security not set", and a
    ''' negative value leaves the text empty.
    ''' </summary>
    Private Sub ShowSecurityStatus(ByVal AuthType As Integer, ByVal bDocument As Boolean)
        Dim sText As String = ""
        If AuthType >= 0 Then
            If AuthType >= 4 Then
                sText = "Client Contacts"
                AuthType = AuthType - 4
            End If
            If AuthType >= 2 Then
                If sText = "" Then
                    sText = "Owners"
                Else
                    sText = "Owners, and " & sText
                End If
                AuthType = AuthType - 2
            End If
            ' Both branches do the same thing: the flag of 1 adds no words of its own, and it only
            ' matters when neither other flag was set.
            If AuthType >= 1 Then
                If sText = "" Then
                    sText = "Security not set"
                End If
            Else
                If sText = "" Then
                    sText = "Security not set"
                End If
            End If
        End If
        ' Documents and links each have their own status bar.
        If bDocument Then
            sbMain.Text = sText
        Else
            sbLinkMain.Text = sText
        End If
    End Sub
    Private Sub LoadSettingsForContactGroup(ByVal gID As Integer)
        Dim tDS As New DataSet
        Dim tWhere As String = ""
        Dim sql As String = ""
        ' The old bIsLoading is saved so it can be put back at the end instead of being forced to
        ' False, which keeps a caller that is already loading in that state.
        Dim bIsLoadingCached As Boolean = bIsLoading

        bIsLoading = True
        ' Clearing first means that if the query fails, ccSettings stays Nothing and every
        ' checkbox stays unchecked.
        ClearContactGroupSettings()

        sql = "SELECT * FROM CaliberWebContactGroupSettings WHERE GroupID = " & iNull(gID)
        If DT.SelectFill(sql, "GS", tDS, tWhere) Then
            If tDS.Tables("GS").Rows.Count > 0 Then
                ' When several rows match, the last one wins.
                For Each r As DataRow In tDS.Tables("GS").Rows
                    Me.ccSettings = New CaliberWebCCSettings(r)
                Next
            Else

                'ccSettings doesn't exist for the selected contact group. Let's set default ccSettings based on the client settings
                Me.ccSettings = New CaliberWebCCSettings

                ' Global settings are copied only when clientSettings is Nothing. An existing
                ' clientSettings with zero IDs is still used as it is.
                Dim bCreateClientSetting As Boolean = True
                If Me.clientSettings IsNot Nothing Then
                    If Me.clientSettings.SettingID <> 0 And Me.clientSettings.ClientID <> 0 Then bCreateClientSetting = False
                End If

                If bCreateClientSetting = True Then
                    If Me.clientSettings Is Nothing Then
                        Me.clientSettings = Me.gblSettings.Copy()
                        Me.clientSettings.ClientID = Me.curClient.ClientID
                    End If
                End If
                With Me.ccSettings
                    ' SettingID 0 is given because these defaults do not come from a stored row.
                    .SettingID = 0
                    .ClientID = curClient.ClientID
                    .GroupID = gID
                    .CCCompliance = Me.clientSettings.CCCompliance
                    .CCArchitectural = Me.clientSettings.CCArchitectural
                    .CCDelinquency = Me.clientSettings.CCDelinquency
                    .CCDocuments = Me.clientSettings.CCDocuments
                    .CCInvoices = Me.clientSettings.CCInvoices
                    ' Invoice settings are inherited only when invoices are on; otherwise the
                    ' group gets a new empty CaliberWebInvoiceSettings.
                    If .CCInvoices Then
                        .CaliberWebInvoiceSettings = Me.clientSettings.CaliberWebInvoiceSettings
                    Else
                        .CaliberWebInvoiceSettings = New CaliberWebInvoiceSettings
                    End If
                    .CCMaintenance = Me.clientSettings.CCMaintenance
                    .CCNotifications = Me.clientSettings.CCNotifications
                    .CCServiceRequest = Me.clientSettings.CCServiceRequest
                    .CCProfile = Me.clientSettings.CCProfile
                    .CCWebLinks = Me.clientSettings.CCWebLinks
                End With
            End If
        End If
        If Me.ccSettings IsNot Nothing Then
            'show the client settings for the selected contact group
            With Me.ccSettings
                Me.chkCCCompliance.Checked = .CCCompliance
                Me.chkCCArchitectural.Checked = .CCArchitectural
                Me.chkCCDelinquency.Checked = .CCDelinquency
                Me.chkCCDocuments.Checked = .CCDocuments
                Me.chkCCInvoices.Checked = .CCInvoices
                Me.chkCCMaintenance.Checked = .CCMaintenance
                Me.chkCCNotifications.Checked = .CCNotifications
                Me.chkCCServiceRequest.Checked = .CCServiceRequest
                Me.chkCCProfile.Checked = .CCProfile
                Me.chkCCWebLinks.Checked = .CCWebLinks
            End With
        End If
        bIsLoading = bIsLoadingCached
    End Sub
    Private Sub ClearContactGroupSettings()
        chkCCCompliance.Checked = False
        chkCCArchitectural.Checked = False
        chkCCDelinquency.Checked = False
        chkCCDocuments.Checked = False
        chkCCInvoices.Checked = False
        chkCCMaintenance.Checked = False
        chkCCNotifications.Checked = False
        chkCCServiceRequest.Checked = False
        chkCCProfile.Checked = False
        chkCCWebLinks.Checked = False
        ccSettings = Nothing
    End Sub
    ''' <summary>
    ''' Returns True when the drop would put the dragged folder under a parent whose AuthType does
    ''' not cover it. A missing target, a top-level target for Before/After, or any other insert
    ''' position all count as valid. This uses the node-versus-node overload of
    ''' ValidateParentNodeSecurity.
    ''' </summary>
    Private Function IsInvalidDropBecauseOfSecurityMismatch(ByRef ars As DevExpress.XtraTreeList.DXDragEventArgs)
        If ars.DragInsertPosition = DragInsertPosition.AsChild Then
            If ars.TargetNode Is Nothing Then
                Return False
            Else
                Return (Not ValidateParentNodeSecurity(ars.TargetNode, ars.Node))
            End If
        ElseIf ars.DragInsertPosition = DragInsertPosition.Before Or ars.DragInsertPosition = DragInsertPosition.After Then
            If ars.TargetNode IsNot Nothing AndAlso ars.TargetNode.ParentNode IsNot Nothing AndAlso ars.TargetNode IsNot Nothing Then
                Return (Not ValidateParentNodeSecurity(ars.TargetNode.ParentNode, ars.Node))
            Else
                Return False
            End If
        End If
        Return False
    End Function
    Private Sub UpdateDatabaseAfterDragDrop(ByVal bCut As Boolean, ByRef ars As DevExpress.XtraTreeList.DXDragEventArgs, ByVal bDocument As Boolean)
        Dim tWhere As String = ""
        Dim sql As String = ""
        ' Global folders are refused before any other check.
        If CType(bNull(DirectCast(ars.Node.Tag, DataRow)("IsGlobal")), Boolean) Then
            MsgBox("You cannot move a global folder from local client portal.", MsgBoxStyle.Exclamation, "Cannot Move Global Folder")
            Exit Sub
        End If

        If IsInvalidDropBecauseOfSecurityMismatch(ars) Then
            ' The parent named in the message matches the node checked in
            ' IsInvalidDropBecauseOfSecurityMismatch: the target itself for AsChild, otherwise the
            ' target's parent.
            Dim sParentName As String = If(ars.DragInsertPosition = DragInsertPosition.AsChild, ars.TargetNode, ars.TargetNode.ParentNode).GetDisplayText(0)
            Dim sChildName As String = ars.Node.GetDisplayText(0)
            MessageBox.Show("You cannot drop this folder (" & sChildName.ToUpper & ") at this location because the parent folder (" & sParentName.ToUpper & ") does not have compatible folder security settings. Please change the folder security settings first and then try again.", "Folder Security Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim iCatID As Integer = 0
        Dim pNode As TreeListNode = Nothing
        Dim iNewOrder As Integer = 0
        If ars.DragInsertPosition = DragInsertPosition.AsChild Then
            If ars.TargetNode.Tag IsNot Nothing Then
                pNode = ars.TargetNode
                iCatID = CType(pNode.Tag, DataRow)("CategoryID")
                ' AsChild appends at the end. A target that already has 3 children gives order 3.
                iNewOrder = pNode.Nodes.Count
            End If
        ElseIf ars.DragInsertPosition = DragInsertPosition.Before Or ars.DragInsertPosition = DragInsertPosition.After Then
            If ars.TargetNode IsNot Nothing AndAlso ars.TargetNode.Tag IsNot Nothing AndAlso ars.TargetNode.ParentNode IsNot Nothing AndAlso ars.TargetNode.ParentNode.Tag IsNot Nothing Then
                pNode = ars.TargetNode.ParentNode
                iCatID = CType(pNode.Tag, DataRow)("CategoryID")
                If ars.DragInsertPosition = DragInsertPosition.Before Then
                    ' Before takes the target's index. A target at index 2 gives 2 for Before and
                    ' 3 for After.
                    iNewOrder = pNode.Nodes.IndexOf(ars.TargetNode)
                Else
                    iNewOrder = pNode.Nodes.IndexOf(ars.TargetNode) + 1
                End If
            End If
        End If

        'set the new parent node id for the current node
        CType(ars.Node.Tag, DataRow)("ParentID") = iCatID

        ' With no tagged parent, iCatID stays 0 and only the in-memory ParentID changes; nothing
        ' is written.
        If pNode IsNot Nothing Then
            If bCut = True Then
                'adjust the display orders for the nodes in the folder. 
                sql = "EXEC CaliberWebHierarchy_AdjustDisplayOrder " & iNull(iCatID) & _
                    ", " & iNull(CType(ars.Node.Tag, DataRow)("CategoryID")) & _
                    ", " & iNull(iNewOrder) & _
                    ", " & iNull(gUsr.RefID)

                ' A move calls the stored procedure with the new parent, the moved category, the
                ' new order and the user's RefID.
                DT.Update(sql, tWhere)
            Else
                'add the copied document to the database
                SaveCopiedNode(pNode, ars.Node, bDocument)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts a copy of cn under pn, attaches the new row to cn, copies the original category's
    ''' documents or links, and then recurses into cn's children.
    ''' </summary>
    Private Sub SaveCopiedNode(ByRef pn As TreeListNode, ByRef cn As TreeListNode, ByVal bDocument As Boolean)
        Dim tWhere As String = ""
        Dim sql As String = ""

        ' pn is ByRef, so filling in rootNode here also changes the caller's variable.
        If pn Is Nothing Then pn = Me.rootNode

        Dim iOrder As Integer = pn.Nodes.IndexOf(cn)
        ' An untagged parent, such as the root, gives ParentID 0.
        Dim iPID = 0
        ' The original CategoryID is saved now, because cn.Tag is replaced by the new row further
        ' down.
        Dim iOrigID As Integer = CType(cn.Tag, DataRow)("CategoryID")
        Dim iNewCatID As Integer = 0

        If pn.Tag IsNot Nothing Then
            iPID = CType(pn.Tag, DataRow)("CategoryID")
        End If

        'insert the basic info
        sql = "INSERT INTO CaliberWebHierarchy " & _
                    "(ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) VALUES (" & _
                    iNull(curClient.ClientID) & ", " & _
                    IIf(bDocument, 0, 1) & ", " & _
                    iNull(iPID) & ", " & _
                    cn.ImageIndex & ", " & _
                    sNull(cn.GetDisplayText(0)) & ", " & _
                    iOrder & ", " & _
                    iNull(CType(cn.Tag, DataRow)("AuthType")) & ")"

        ' InsertUnique returns the new CategoryID through iNewCatID. Nothing more is done unless
        ' that ID is positive.
        If DT.InsertUnique(sql, tWhere, iNewCatID) Then
            Dim tDS As New DataSet
            If iNewCatID > 0 Then
                'get the inserted category and attach to node.
                sql = "SELECT 0 AS IsGlobal, 1 AS Show, CategoryID, ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType " & _
                    "FROM CaliberWebHierarchy WHERE CategoryID = " & iNull(iNewCatID)

                ' The constant IsGlobal 0 and Show 1 give the copied row the same shape as the
                ' rows the tree already holds. After this, cn refers to the copy.
                If DT.SelectFill(sql, "CAT", tDS, tWhere) Then
                    For Each r As DataRow In tDS.Tables("CAT").Rows
                        cn.Tag = r
                        Exit For
                    Next
                End If

                'copy the documents in the category
                If bDocument = True Then
                    ' Only rows for this client that are not deleted are copied. Each keeps its
                    ' DocID and DisplayOrder but points at the new category.
                    sql = "SELECT * FROM WebDocs WHERE IsDeleted = 0 AND CategoryID = " & iNull(iOrigID) & " AND ClientID = " & iNull(curClient.ClientID)
                    If DT.SelectFill(sql, "WD", tDS, tWhere) Then
                        For Each r As DataRow In tDS.Tables("WD").Rows
                            'insert the record from the view in to the document table to create the document and put in the new category.
                            sql = "INSERT INTO WebDocs " & _
                                "(ClientID, DocID, CategoryID, DisplayOrder) VALUES (" & _
                                iNull(curClient.ClientID) & ", " & _
                                iNull(r("DocID")) & ", " & _
                                iNull(iNewCatID) & ", " & _
                                iNull(r("DisplayOrder")) & ")"
                            DT.Insert(sql, tWhere)
                        Next
                    End If
                Else
                    sql = "SELECT * FROM WebLinks WHERE IsDeleted = 0 AND CategoryID = " & iNull(iOrigID) & " AND ClientID = " & iNull(curClient.ClientID)
                    If DT.SelectFill(sql, "WL", tDS, tWhere) Then
                        For Each r As DataRow In tDS.Tables("WL").Rows
                            Dim wl As New WebLink(r)
                            ' Setting WebLinkID to 0 and giving the new CategoryID makes Save
                            ' write a copy rather than change the original link.
                            wl.WebLinkID = 0
                            wl.CategoryID = iNewCatID
                            wl.Save("")
                        Next
                    End If
                End If

                ' checking to see if it has nodes, if yes need to call this function by recursion until there is no child node.
                For Each n As TreeListNode In cn.Nodes
                    ' Because cn.Tag now holds the new row, each child's ParentID becomes the new
                    ' category's ID, and its order is its index under cn.
                    SaveCopiedNode(cn, n, bDocument)
                Next

            End If
        End If
    End Sub
    Private Sub DeleteNode(ByRef pn As TreeListNode)
        'we are going to delete a node
        Dim tWhere As String = ""
        Dim sql As String = ""

        ' As with moves, global categories are refused.
        If CType(bNull(DirectCast(pn.Tag, DataRow)("IsGlobal")), Boolean) Then
            MsgBox("You cannot delete a global category.", MsgBoxStyle.Exclamation, "Cannot Delete Global Category")
            Exit Sub
        End If

        ' The stored procedure is given the category, its HierarchyType (0 for documents, 1 for
        ' links, going by SaveCopiedNode) and the user's RefID; the tree node itself is not
        ' removed here.
        Dim sp As String = "EXEC DeleteCaliberWebDocumentFolder " & iNull(CType(pn.Tag, DataRow)("CategoryID")) & _
                ", " & iNull(CType(pn.Tag, DataRow)("HierarchyType")) & _
                ", " & iNull(gUsr.RefID)
        DT.Update(sp, tWhere)

    End Sub
    ''' <summary>
    ''' Walks up from _parent and returns the first ancestor whose AuthType lacks a flag that
    ''' _authType needs, or Nothing. For example, _authType 6 needs both flags, so a parent of 4 is
    ''' returned, while a parent of 7 sends the check one level higher. The walk stops at a
    ''' top-level node without checking it, and also stops at an untagged node.
    ''' </summary>
    Private Function ValidateParentNodeSecurity(ByRef _parent As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal _authType As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        If _parent.ParentNode IsNot Nothing Then
            Dim _cc As Boolean = (_authType >= 4)
            ' An AuthType of 3 does not ask for the owners flag here, though 3 counts as having it
            ' in _foundOw.
            Dim _ow As Boolean = (_authType = 2 Or _authType = 6 Or _authType = 7)
            If _parent.Tag IsNot Nothing Then
                Dim _parentAT As Integer = CType(_parent.Tag, DataRow)("AuthType")
                Dim _foundCC As Boolean = (_parentAT >= 4)
                Dim _foundOw As Boolean = (_parentAT = 2 Or _parentAT = 3 Or _parentAT = 6 Or _parentAT = 7)
                If (_cc And Not _foundCC) Or (_ow And Not _foundOw) Then
                    Return _parent
                Else
                    Return ValidateParentNodeSecurity(_parent.ParentNode, _authType)
                End If
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Allows the pairing only when the child's flags are covered by the parent's. For example, an
    ''' owner-only child (2) under a parent of 4 is refused, while a parent of 6 is allowed. A child
    ''' with neither flag (0 or 1) is always refused. An untagged parent, such as the root, accepts
    ''' anything.
    ''' </summary>
    Private Function ValidateParentNodeSecurity(ByRef _parent As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef _child As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
        ' And here is not short-circuit, but both parts are plain null tests, so nothing is
        ' dereferenced.
        If _parent IsNot Nothing And _child IsNot Nothing Then
            If _parent.Tag Is Nothing Then Return True
            If _child.Tag IsNot Nothing Then
                Dim _parentAT As Integer = CType(_parent.Tag, DataRow)("AuthType")
                Dim _foundParentOw As Boolean = (_parentAT = 2 Or _parentAT = 3 Or _parentAT = 6 Or _parentAT = 7)
                Dim _foundParentCC As Boolean = (_parentAT >= 4)
                Dim _childAT As Integer = CType(_child.Tag, DataRow)("AuthType")
                Dim _foundChildCC As Boolean = (_childAT >= 4)
                Dim _foundChildOw As Boolean = (_childAT = 2 Or _childAT = 3 Or _childAT = 6 Or _childAT = 7)
                If (_foundChildCC = True And _foundChildOw = True And _foundParentCC = True And _foundParentOw = True) Or (_foundChildCC = True And _foundChildOw = False And _foundParentCC = True) Or (_foundChildCC = False And _foundChildOw = True And _foundParentOw = True) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
#End Region

End Class
