' Manages two sets of three-level sort-order combo boxes, one prefixed cboCCOrderBy and one
' prefixed cboCOrderBy, and drag and drop in the tlDocs category tree. Choosing "[nothing]" at one
' level hides and resets the levels below it. Choosing a column shows the next level and refills
' it through LoadOrderOptions, which builds the list from the checked column check boxes and drops
' columns already chosen above. For tlDocs, DragOver decides the allowed effect from the
' CategoryType and CategoryID in each node's DataRow Tag, using CheckChildNodes. DragDrop either
' moves tree nodes through UpdateDatabaseAfterDragDrop or re-files or copies a dropped document ID
' through stored procedures, then clears bIsAlreadyDragging.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Windows.Forms.Control
Imports System.Data.OleDb
Imports ControlsLib
Imports AlmeVo
Imports System
Imports SharedObjects
Imports AllianceAPI.AllianceAPI
Imports Newtonsoft.Json
Imports Integrations.PlaidClientJson
Imports Integrations

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    

#End Region

    ''' <summary>
    ''' Index 0 is always "[nothing]", because LoadOrderOptions adds it first. Resetting level 3 and
    ''' unchecking its descending box means a hidden level keeps no leftover sort column.
    ''' </summary>
    Private Sub cboCCOrderBy2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCCOrderBy2.SelectedIndexChanged
        If cboCCOrderBy2.SelectedIndex = 0 Then
            lblCCOrderBy3.Visible = False
            cboCCOrderBy3.Visible = False
            chkDLCCDesc3.Visible = False
            chkDLCCDesc3.Checked = False
            ' Index 0 exists only when the list has items, so an empty list is cleared to -1
            ' instead.
            If cboCCOrderBy3.Items.Count > 0 Then
                cboCCOrderBy3.SelectedIndex = 0
            Else
                cboCCOrderBy3.SelectedIndex = -1
            End If
        Else
            lblCCOrderBy3.Visible = True
            cboCCOrderBy3.Visible = True
            chkDLCCDesc3.Visible = True
            ' Refilling ends with a selection, "[nothing]" unless a column is passed, so level 3
            ' starts with no sort column.
            LoadOrderOptions(cboCCOrderBy3)
        End If
    End Sub

    ''' <summary>
    ''' Level 3 is reset here as well as level 2. Setting cboCOrderBy2 to index 0 raises its own
    ''' handler only if its index actually changes.
    ''' </summary>
    Private Sub cboCOrderBy1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCOrderBy1.SelectedIndexChanged
        If cboCOrderBy1.SelectedIndex = 0 Then
            lblCOrderBy2.Visible = False
            cboCOrderBy2.Visible = False
            chkDLCDesc2.Visible = False
            chkDLCDesc2.Checked = False
            If cboCOrderBy2.Items.Count > 0 Then
                cboCOrderBy2.SelectedIndex = 0
            Else
                cboCOrderBy2.SelectedIndex = -1
            End If
            lblCOrderBy3.Visible = False
            cboCOrderBy3.Visible = False
            chkDLCDesc3.Visible = False
            chkDLCDesc3.Checked = False
            If cboCOrderBy3.Items.Count > 0 Then
                cboCOrderBy3.SelectedIndex = 0
            Else
                cboCOrderBy3.SelectedIndex = -1
            End If
        Else
            lblCOrderBy2.Visible = True
            cboCOrderBy2.Visible = True
            chkDLCDesc2.Visible = True
            LoadOrderOptions(cboCOrderBy2)
        End If
    End Sub

    Private Sub cboCOrderBy2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCOrderBy2.SelectedIndexChanged
        If cboCOrderBy2.SelectedIndex = 0 Then
            lblCOrderBy3.Visible = False
            cboCOrderBy3.Visible = False
            chkDLCDesc3.Visible = False
            chkDLCDesc3.Checked = False
            If cboCOrderBy3.Items.Count > 0 Then
                cboCOrderBy3.SelectedIndex = 0
            Else
                cboCOrderBy3.SelectedIndex = -1
            End If
        Else
            lblCOrderBy3.Visible = True
            cboCOrderBy3.Visible = True
            chkDLCDesc3.Visible = True
            LoadOrderOptions(cboCOrderBy3)
        End If
    End Sub

    

    ''' <summary>
    ''' The combo's name prefix picks which set of column check boxes supplies the items. Each level
    ''' removes the columns selected at the levels above it, so a column can't be sorted on twice.
    ''' The optional col value restores a saved choice: a column name, optionally followed by ":"
    ''' and a one-character direction flag.
    ''' </summary>
    Private Sub LoadOrderOptions(ByRef cbo As BMComboBox, Optional ByVal col As String = "")
        If cbo.Name.StartsWith("cboCCOrderBy") Then
            cbo.Items.Clear()
            cbo.Items.Add("[nothing]")
            If chkDLCCName.Checked Then cbo.Items.Add("name")
            If chkDLCCAddress.Checked Then
                If chkDLCCOneLine.Checked Then
                    cbo.Items.Add("address")
                Else
                    cbo.Items.Add("address1")
                    cbo.Items.Add("address2")
                    cbo.Items.Add("unitnumber")
                    cbo.Items.Add("city")
                    cbo.Items.Add("state")
                    cbo.Items.Add("zipcode")
                    cbo.Items.Add("country")
                End If
            End If
            If chkDLCCTitle.Checked Then cbo.Items.Add("title")
            If chkDLCCStart.Checked Then cbo.Items.Add("startdate")
            If chkDLCCEnd.Checked Then cbo.Items.Add("enddate")
            If chkDLCCPhone.Checked Then cbo.Items.Add("phone")
            If chkDLCCEmail.Checked Then cbo.Items.Add("email")
            ' Level 2 loses level 1's column and level 3 loses both. For example, with "name" at
            ' level 1 and "city" at level 2, level 3 offers neither.
            If cbo Is cboCCOrderBy2 Then
                cbo.Items.Remove(cboCCOrderBy1.SelectedItem)
            End If
            If cbo Is cboCCOrderBy3 Then
                cbo.Items.Remove(cboCCOrderBy1.SelectedItem)
                cbo.Items.Remove(cboCCOrderBy2.SelectedItem)
            End If
        ElseIf cbo.Name.StartsWith("cboCOrderBy") Then
            cbo.Items.Clear()
            cbo.Items.Add("[nothing]")
            If chkDLCName.Checked Then
                cbo.Items.Add("firstname")
                cbo.Items.Add("lastname")
            End If
            ' contacttype is offered whatever check boxes are set. The unit and mailing address
            ' groups each add all nine of their columns together.
            cbo.Items.Add("contacttype")
            If chkDLCUnitAddress.Checked Then
                cbo.Items.Add("unitaddress")
                cbo.Items.Add("unitaddress1")
                cbo.Items.Add("unitaddress2")
                cbo.Items.Add("unitunitnumber")
                cbo.Items.Add("unitlotnumber")
                cbo.Items.Add("unitcity")
                cbo.Items.Add("unitstate")
                cbo.Items.Add("unitzipcode")
                cbo.Items.Add("unitcountry")
            End If
            If chkDLCMailingAddress.Checked Then
                cbo.Items.Add("mailingaddress")
                cbo.Items.Add("mailingaddress1")
                cbo.Items.Add("mailingaddress2")
                cbo.Items.Add("mailingunitnumber")
                cbo.Items.Add("mailinglotnumber")
                cbo.Items.Add("mailingcity")
                cbo.Items.Add("mailingstate")
                cbo.Items.Add("mailingzipcode")
                cbo.Items.Add("mailingcountry")
            End If
            If chkDLCPhone.Checked Then cbo.Items.Add("phone")
            If chkDLCEmail.Checked Then cbo.Items.Add("email")
            If cbo Is cboCOrderBy2 Then
                cbo.Items.Remove(cboCOrderBy1.SelectedItem)
            End If
            If cbo Is cboCOrderBy3 Then
                cbo.Items.Remove(cboCOrderBy1.SelectedItem)
                cbo.Items.Remove(cboCOrderBy2.SelectedItem)
            End If
        End If
        ' Only the last character after the colon is kept as the flag. For example, "city:D" gives
        ' s = "D" and col = "city", so the column is selected with descending ticked, while "city"
        ' alone leaves descending unticked.
        If col <> "" Then
            Dim s As String = ""
            If col.Contains(":") Then
                s = col.Substring(col.Length - 1)
                col = col.Replace(":" + s, "")
            End If
            If cbo.Items.Contains(col) Then
                cbo.SelectedItem = col
                ' The level digit is the last character of the combo's name. So cboCCOrderBy2
                ' looks for chkDLCCDesc2 anywhere inside pnlDLCC, searching nested controls too,
                ' and cboCOrderBy3 looks for chkDLCDesc3 inside pnlDLC.
                Dim ctl() As Control = DirectCast(IIf(cbo.Name.StartsWith("cboCCOrderBy"), pnlDLCC, pnlDLC), DevExpress.XtraEditors.PanelControl).Controls.Find(If(cbo.Name.StartsWith("cboCCOrderBy"), "chkDLCCDesc", "chkDLCDesc") + cbo.Name.Substring(cbo.Name.Length - 1), True)
                If ctl.Length > 0 AndAlso (TypeOf ctl(0) Is TGCheckBox) Then
                    DirectCast(ctl(0), TGCheckBox).Checked = (s = "D")
                End If
            Else
                ' A saved column that is not in the list, for example because its check box is now
                ' unchecked, falls back to "[nothing]".
                cbo.SelectedIndex = 0
            End If
        Else
            cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The root node is kept expanded so the top-level categories stay visible and can still take
    ''' drops.
    ''' </summary>
    Private Sub tlDocs_BeforeCollapse(sender As Object, e As BeforeCollapseEventArgs) Handles tlDocs.BeforeCollapse
        If e.Node Is rootNode Then
            e.CanCollapse = False
        End If
    End Sub

    ''' <summary>
    ''' There are two kinds of drop. A tree node dropped on a node is handed to
    ''' UpdateDatabaseAfterDragDrop. Data with an Int32 document ID dropped from outside the tree is
    ''' re-filed on Move or duplicated on Copy into the target category.
    ''' </summary>
    Private Sub tlDocs_DragDrop(sender As Object, e As DragEventArgs) Handles tlDocs.DragDrop

        'get Drag Events
        Dim dxDragEventArgs As DXDragEventArgs = e.GetDXDragEventArgs(tlDocs)

        Dim sErrMsg As String = ""

        If (Not dxDragEventArgs.Node Is Nothing) And (Not dxDragEventArgs.TargetNode Is Nothing) Then
            UpdateDatabaseAfterDragDrop(True, dxDragEventArgs, True)
        ElseIf (dxDragEventArgs.Node Is Nothing) And (Not dxDragEventArgs.TargetNode Is Nothing) And e.Data.GetFormats.Contains("System.Int32") Then
            Dim iDocID As Integer = CInt(e.Data.GetData(GetType(Integer)))
            ' DragOver allows outside drops only on nodes whose DataRow Tag has CategoryType 1, so
            ' the target Tag is expected to be a DataRow here.
            Dim iCategoryID As Integer = DirectCast(dxDragEventArgs.TargetNode.Tag, DataRow).Item("CategoryID")
            If dxDragEventArgs.Effect = DragDropEffects.Move Then
                Dim sSQL As String = String.Format("EXEC [UpdateWebDocCategoryID] {0}, {1}", iNull(iDocID, 1, True), iNull(iCategoryID, 1, True))
                If Globals.DT.ExecuteSQL(sSQL, sErrMsg, Nothing) Then
                    tlDocs.FocusedNode = dxDragEventArgs.TargetNode
                End If
            ElseIf dxDragEventArgs.Effect = DragDropEffects.Copy Then
                ' The document row is reloaded so its client, document, auth type and flags can be
                ' sent to CreateWebDocCopy.
                Dim ds As New DataSet, sSQL As String = String.Format("EXEC [GetSingleWebDocByID] {0}", iNull(iDocID, 1, True))
                If Globals.DT.SelectFill(sSQL, "W", ds, sErrMsg) Then
                    For Each row As DataRow In ds.Tables("W").Rows
                        ' The target's current child count is passed as a position argument. For
                        ' example, a category with 3 child nodes passes 3.
                        sSQL = String.Format("EXEC [CreateWebDocCopy] {0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}", iNull(row.Item("ClientID"), 1, True), iNull(row.Item("DocID"), 1, True), iNull(iCategoryID, 1, True), iNull(row.Item("AuthType"), 1, True), bNull(row.Item("Web"), 1, True), bNull(row.Item("Resale"), 1, True), iNull(dxDragEventArgs.TargetNode.Nodes.Count, 1, True), iNull(SharedObjects.Globals.gUsr.RefID, 1, True))
                        ' Focusing the target after a successful call lets the user see where the
                        ' document went. The same happens after a successful Move.
                        If Globals.DT.Insert(sSQL, sErrMsg) Then
                            tlDocs.FocusedNode = dxDragEventArgs.TargetNode
                        End If
                    Next
                End If
            End If
        End If
        ' Any message left in sErrMsg by the data calls is shown once, after all steps.
        If sErrMsg <> "" Then MessageBox.Show(sErrMsg)
        ' The flag is cleared after every drop, whichever branch ran.
        bIsAlreadyDragging = False
    End Sub

    ''' <summary>
    ''' Walks the subtree under selNode depth-first and returns False as soon as tgtNode is found
    ''' among its descendants. DragOver uses this to stop a node being dropped into its own subtree.
    ''' selNode itself is not compared with tgtNode. A Nothing selNode returns True, and any
    ''' exception returns False, which blocks the drop.
    ''' </summary>
    Private Function CheckChildNodes(selNode As TreeListNode, tgtNode As TreeListNode) As Boolean
        Try
            If Not selNode Is Nothing Then
                If selNode.Nodes.Count > 0 Then
                    For Each node As TreeListNode In selNode.Nodes
                        If node Is tgtNode Then
                            Return False
                        Else
                            If node.Nodes.Count > 0 Then
                                If Not CheckChildNodes(node, tgtNode) Then Return False
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub tlDocs_DragOver(sender As Object, e As DragEventArgs) Handles tlDocs.DragOver
        'get Drag Events
        Dim dxDragEventArgs As DXDragEventArgs = e.GetDXDragEventArgs(tlDocs)

        ' Handles a node dragged within the tree. The root node can never be the source.
        If (Not dxDragEventArgs.Node Is Nothing) And (Not dxDragEventArgs.TargetNode Is Nothing) Then
            If dxDragEventArgs.Node IsNot rootNode Then
                Dim sourceCategoryType As Integer = DirectCast(dxDragEventArgs.Node.Tag, DataRow).Item("CategoryType")
                Dim sourceCategoryID As Integer = DirectCast(dxDragEventArgs.Node.Tag, DataRow).Item("CategoryID")
                ' A target whose Tag is not a DataRow counts as CategoryType 0 and CategoryID 0.
                Dim targetCategoryType As Integer = 0
                Dim targetCategoryID As Integer = 0
                If TypeOf dxDragEventArgs.TargetNode.Tag Is DataRow Then
                    targetCategoryType = DirectCast(dxDragEventArgs.TargetNode.Tag, DataRow).Item("CategoryType")
                    targetCategoryID = DirectCast(dxDragEventArgs.TargetNode.Tag, DataRow).Item("CategoryID")
                End If
                If CheckChildNodes(dxDragEventArgs.Node, dxDragEventArgs.TargetNode) Then
                    ' Nothing may be placed before the root node.
                    If (dxDragEventArgs.TargetNode Is rootNode) And (dxDragEventArgs.DragInsertPosition = DragInsertPosition.Before) Then
                        e.Effect = DragDropEffects.None
                    ElseIf (sourceCategoryType = 0) And (targetCategoryType = 1) Then
                        e.Effect = DragDropEffects.None
                    ElseIf (sourceCategoryType = 1) And (targetCategoryType = 0) Then
                        Dim isSubCategoryExists As Boolean = False
                        For Each dr As TreeListNode In dxDragEventArgs.TargetNode.Nodes
                            If DirectCast(dr.Tag, DataRow).Item("CategoryType") = 0 Then
                                isSubCategoryExists = True
                                Exit For
                            End If
                        Next
                        If (isSubCategoryExists) And (Not ((dxDragEventArgs.TargetNode Is rootNode) And (dxDragEventArgs.DragInsertPosition = DragInsertPosition.AsChild))) Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = e.AllowedEffect
                        End If
                    ElseIf (sourceCategoryType = 0) And (targetCategoryType = 0) Then
                        e.Effect = DragDropEffects.None
                    ElseIf sourceCategoryType = targetCategoryType Then
                        If sourceCategoryID = targetCategoryID Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = e.AllowedEffect
                        End If
                    Else
                        ' Any other pair of types allows whatever effect the drag source offers.
                        e.Effect = e.AllowedEffect
                    End If
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        ElseIf (dxDragEventArgs.Node Is Nothing) And (Not dxDragEventArgs.TargetNode Is Nothing) Then
            Dim targetCategoryType As Integer = 0
            If TypeOf dxDragEventArgs.TargetNode.Tag Is DataRow Then targetCategoryType = DirectCast(dxDragEventArgs.TargetNode.Tag, DataRow).Item("CategoryType")
            ' An outside document can only be dropped as a child of a type 1 node that is not the
            ' focused node. The focused node is the one DragDrop moves focus to after a successful
            ' drop.
            If dxDragEventArgs.TargetNode IsNot tlDocs.FocusedNode And targetCategoryType = 1 And dxDragEventArgs.DragInsertPosition = DragInsertPosition.AsChild Then
                e.Effect = e.AllowedEffect
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            ' With no target node under the cursor, the drop is refused.
            e.Effect = DragDropEffects.None
        End If
    End Sub

End Class
