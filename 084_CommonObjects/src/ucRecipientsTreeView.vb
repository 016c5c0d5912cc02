' A DevExpress tree-list user control for picking recipients, shown either as a flat list of
' active employees or as employees grouped under their roles. Load builds the role view. The
' toggle button saves the checked employee IDs in mCheckedIDs, flips bHideRoles and rebuilds
' through LoadTreeView, which checks the saved IDs again in the new layout. While roles are shown,
' AfterCheckNode copies a role's check to its employees, or recomputes every role's check after an
' employee changes. bChecking mutes that handler while code sets checks. The public properties
' read the checked nodes according to the current bHideRoles mode.
Imports DevExpress.XtraTreeList.Nodes
Imports ControlsLib
Imports DevExpress.XtraTreeList
Imports AlmeVo
Imports DevExpress.XtraBars
Imports SharedObjects

Public Class ucRecipientsTreeView

#Region " Local Variables"

    ''' <summary>
    ''' Replaced by a new DataSet on every LoadTreeView call and filled with the "Roles" and "Users"
    ''' tables that the tree is built from.
    ''' </summary>
    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' The single root node. Roles, or employees in the flat view, are its direct children. The
    ''' properties dereference it with no check, so a load must have finished before they are read.
    ''' </summary>
    Private mHomeNode As TreeListNode
    ''' <summary>
    ''' Column that AppendNode writes each node's text into.
    ''' </summary>
    Private mColTextIndex As Integer = 0
    ''' <summary>
    ''' Employee IDs saved by the toggle handler just before a rebuild and checked again by
    ''' LoadTreeView. It stays Nothing until the first toggle that finds a loaded tree.
    ''' </summary>
    Private mCheckedIDs As List(Of Integer) = Nothing
    ''' <summary>
    ''' The designer's check of tsbToggleRoles runs its handler once, which turns this to False,
    ''' the role view that Load shows.
    ''' </summary>
    Private bHideRoles As Boolean = True
    ''' <summary>
    ''' True while code sets check states, so that tvMain_AfterCheckNode ignores the changes and
    ''' does not propagate them again.
    ''' </summary>
    Private bChecking As Boolean = False
#End Region

#Region " Public Properties"

    ''' <summary>
    ''' Holds an array list of IDs for the user roles
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property RoleIDs() As List(Of Integer)
        Get
            ' Always empty in the flat employee view. In the role view, the "NONE" group has ID 0,
            ' so 0 is returned when that group is checked.
            Dim arrIDs As New List(Of Integer)
            If Not bHideRoles Then
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    If oNode.Checked Then
                        If Not arrIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                            arrIDs.Add(CType(oNode.Tag, ComboObj).ID)
                        End If
                    End If
                Next
            End If
            Return arrIDs
        End Get
    End Property

    ''' <summary>
    ''' Holds an array list of IDs for the selected Employees. Returns both role users and non-role users when all roles are not selected
    ''' </summary>
    Public ReadOnly Property UserIDs() As List(Of Integer)
        Get
            ' In the role view, employees are the grandchildren of the root. The Contains test
            ' keeps each ID once, even when the same ID is checked under more than one role.
            Dim arrIDs As New List(Of Integer)
            If Not bHideRoles Then
                For Each oParNode As TreeListNode In mHomeNode.Nodes
                    For Each oNode As TreeListNode In oParNode.Nodes
                        If oNode.Checked Then
                            If Not arrIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                                arrIDs.Add(CType(oNode.Tag, ComboObj).ID)
                            End If
                        End If
                    Next
                Next
            Else
                ' Flat view: employees hang directly under the root.
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    If oNode.Checked Then
                        If Not arrIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                            arrIDs.Add(CType(oNode.Tag, ComboObj).ID)
                        End If
                    End If
                Next
            End If
            Return arrIDs
        End Get
    End Property

    ''' <summary>
    ''' Holds a list of ComboObjects for the user roles. Only roles that are checked (all users are checked) are returned
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Roles() As List(Of ComboObj)
        Get
            ' arrIDs only removes duplicates, so the first ComboObj found for an ID is the one
            ' returned.
            Dim arrIDs As New List(Of Integer)
            Dim arrItems As New List(Of ComboObj)
            If Not bHideRoles Then
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    If oNode.Checked Then
                        If Not arrIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                            arrIDs.Add(CType(oNode.Tag, ComboObj).ID)
                            arrItems.Add(CType(oNode.Tag, ComboObj))
                        End If
                    End If
                Next
            End If
            Return arrItems
        End Get
    End Property

    ''' <summary>
    ''' Holds a list of ComboObjects for the selected employees. Returns both role users and non-role users when all roles are not selected
    ''' </summary>
    Public ReadOnly Property Users() As List(Of ComboObj)
        Get
            ' Same two-level or flat walk as UserIDs, returning the tags instead of only their
            ' IDs.
            Dim arrIDs As New List(Of Integer)
            Dim arrItems As New List(Of ComboObj)
            If Not bHideRoles Then
                For Each oParNode As TreeListNode In mHomeNode.Nodes
                    For Each oNode As TreeListNode In oParNode.Nodes
                        If oNode.Checked Then
                            If Not arrIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                                arrIDs.Add(CType(oNode.Tag, ComboObj).ID)
                                arrItems.Add(CType(oNode.Tag, ComboObj))
                            End If
                        End If
                    Next
                Next
            Else
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    If oNode.Checked Then
                        If Not arrIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                            arrIDs.Add(CType(oNode.Tag, ComboObj).ID)
                            arrItems.Add(CType(oNode.Tag, ComboObj))
                        End If
                    End If
                Next
            End If
            Return arrItems
        End Get
    End Property

#End Region

#Region " Class Methods"

    ''' <summary>
    ''' Returns False both when the fill reports failure and when it throws. In the second case
    ''' erMsg carries the exception message.
    ''' </summary>
    Private Function LoadRoles(ByRef erMsg As String) As Boolean
        Try
            If Not DT.ExecuteSPFill("[LoadRoles]", "Roles", mDS, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as LoadRoles, for the "Users" table read by every branch of LoadTreeView.
    ''' </summary>
    Private Function LoadUsers(ByRef erMsg As String) As Boolean
        Try
            If Not DT.ExecuteSPFill("[LoadActiveEmployees]", "Users", mDS, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' nParID stays 0 when no parent is given, as for the root node.
    ''' </summary>
    Private Function AppendNode(ByVal sNodeText As String, ByVal nParNode As TreeListNode, ByVal oTag As Object, Optional ByVal bHasChildren As Boolean = False) As TreeListNode
        Dim nParID As Integer = 0
        If Not nParNode Is Nothing Then nParID = nParNode.Id

        Dim nNewNode As TreeListNode = tvMain.AppendNode(sNodeText, nParID, oTag)
        nNewNode.HasChildren = bHasChildren
        ' Puts the text into the displayed column, so the node shows its label.
        nNewNode.SetValue(mColTextIndex, sNodeText)

        Return nNewNode

    End Function

    ''' <summary>
    ''' Builds one of two layouts. With bLoadRoles the layout is root, then roles, then employees,
    ''' plus a "NONE" group for employees whose RoleID reads as 0. Without it the layout is root,
    ''' then employees. The Finally ends the unbound load even on an early Return False.
    ''' </summary>
    Private Function LoadTreeView(ByVal bLoadRoles As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' A fresh DataSet keeps tables from the previous load from surviving into this one.
            mDS = New DataSet
            tvMain.ClearNodes()
            tvMain.BeginUnboundLoad()

            Dim sHomeName As String = "Employees"
            If bLoadRoles Then
                If Not LoadRoles(erMsg) Then Return False
                sHomeName = "User Roles"
            End If

            If Not LoadUsers(erMsg) Then
                Return False
            End If

            ' The root's tag is the Integer 0, not a ComboObj. Code that casts tags therefore only
            ' walks the nodes below the root.
            mHomeNode = AppendNode(sHomeName, Nothing, 0, True)
            tvMain.Nodes.Add(mHomeNode)

            If bLoadRoles = True Then
                ' Checks whether any employee row has a RoleID that reads as 0, which includes a
                ' null value because iNull is given the default 0. Example: if 3 of 10 rows have
                ' no RoleID, a "NONE" group with those 3 employees is added before the real roles.
                Dim bNoneExists As Boolean = False
                If mDS.Tables("Users") IsNot Nothing Then
                    For Each oRow As DataRow In mDS.Tables("Users").Rows
                        If xNullFunctions.iNull(oRow.Item("RoleID"), 0, True) = 0 Then
                            bNoneExists = True
                            Exit For
                        End If
                    Next
                End If
                If bNoneExists Then
                    ' ID 0 for the "NONE" group is what RoleIDs and Roles report for it.
                    Dim oTag As New ComboObj(0, "NONE")
                    Dim oNewNodeP As TreeListNode = AppendNode("NONE", mHomeNode, oTag, True)

                    For Each oRow As DataRow In mDS.Tables("Users").Rows
                        If xNullFunctions.iNull(oRow.Item("RoleID"), 0, True) = 0 Then
                            Dim nID As Integer = CInt(xNullFunctions.iNull(oRow.Item("EmployeeID"), 0, True))
                            Dim sText As String = String.Format("{0} {1}", xNullFunctions.sNull(oRow.Item("FirstName"), 0, True), xNullFunctions.sNull(oRow.Item("LastName"), 0, True))
                            Dim oTagC As New ComboObj(nID, sText)
                            AppendNode(oTagC.Text, oNewNodeP, oTagC, False)
                        End If
                    Next
                End If

                If mDS.Tables("Roles") IsNot Nothing Then
                    For Each oRowP As DataRow In mDS.Tables("Roles").Rows
                        Dim nID As Integer = CInt(xNullFunctions.iNull(oRowP("RoleID"), 0, True))
                        Dim sText As String = xNullFunctions.sNull(oRowP("RoleName"), 0, True)
                        Dim oTag As New ComboObj(nID, sText)
                        'check if role has users
                        Dim bHasChildrenP As Boolean = (mDS.Tables("Users").Select("RoleID = " & nID.ToString).Count > 0)
                        Dim oNewNodeP As TreeListNode = AppendNode(oTag.Text, mHomeNode, oTag, bHasChildrenP)


                        If mDS.Tables("Users") IsNot Nothing Then
                            ' Each employee row lands under the role whose ID matches its RoleID
                            ' column.
                            For Each oRowC As DataRow In mDS.Tables("Users").Select("RoleID = " & nID.ToString)
                                Dim nIDC As Integer = CInt(xNullFunctions.iNull(oRowC("EmployeeID"), 0, True))
                                Dim sTextC As String = String.Format("{0} {1}", xNullFunctions.sNull(oRowC("FirstName"), 0, True), xNullFunctions.sNull(oRowC("LastName"), 0, True))
                                Dim oTagC As New ComboObj(nIDC, sTextC)
                                AppendNode(oTagC.Text, oNewNodeP, oTagC, False)
                            Next
                        End If
                    Next
                End If

            Else
                ' Flat view: one node per Users row directly under the root, so an ID repeated
                ' across rows gives repeated nodes.
                If mDS IsNot Nothing Then
                    If mDS.Tables("Users") IsNot Nothing Then
                        For Each oRowC As DataRow In mDS.Tables("Users").Rows
                            Dim nIDC As Integer = CInt(xNullFunctions.iNull(oRowC("EmployeeID"), 0, True))
                            Dim sTextC As String = String.Format("{0} {1}", xNullFunctions.sNull(oRowC("FirstName"), 0, True), xNullFunctions.sNull(oRowC("LastName"), 0, True))
                            Dim oTagC As New ComboObj(nIDC, sTextC)
                            AppendNode(oTagC.Text, mHomeNode, oTagC, False)
                        Next
                    End If
                End If
            End If

            ' Runs only when the toggle saved a non-empty list, so the first load leaves
            ' everything unchecked. Example: with {4, 9} saved, every node tagged 4 or 9 is
            ' checked, under each role where it appears. Role nodes are not set here.
            If mCheckedIDs IsNot Nothing AndAlso mCheckedIDs.Count > 0 Then

                If bLoadRoles Then
                    'ROLES
                    For Each oParNode As TreeListNode In mHomeNode.Nodes
                        For Each oNode As TreeListNode In oParNode.Nodes
                            Dim oObj As ComboObj = CType(oNode.Tag, ComboObj)
                            If mCheckedIDs.Contains(oObj.ID) Then
                                oNode.Checked = True
                            Else
                                oNode.Checked = False
                            End If
                        Next
                    Next
                Else
                    'USERS
                    For Each oNode As TreeListNode In mHomeNode.Nodes
                        oNode.Checked = mCheckedIDs.Contains(CType(oNode.Tag, ComboObj).ID)
                    Next
                End If

            End If

            ' Keeps the first level visible. tvMain_BeforeCollapse then stops the root from
            ' closing.
            mHomeNode.Expanded = True
        Catch ex As Exception
            ' Unlike the other catches, this one stores the full exception text, including the
            ' stack trace.
            erMsg = ex.ToString()
            Return False
        Finally
            tvMain.EndUnboundLoad()
        End Try
        Return True
    End Function

    Private Function CheckForIndeterminate(ByRef erMsg As String) As Boolean
        Try
            bChecking = True
            If mHomeNode IsNot Nothing AndAlso mHomeNode.Nodes IsNot Nothing Then
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    Dim bAllChecked As Boolean = True
                    Dim bAllUnChecked As Boolean = True
                    If oNode.Checked And Not oNode.Nodes.Count > 0 Then
                        bAllChecked = True
                        bAllUnChecked = False
                    Else
                        For Each oChildNode As TreeListNode In oNode.Nodes
                            If oChildNode.Checked Then
                                bAllUnChecked = False
                            ElseIf Not oChildNode.Checked Then
                                bAllChecked = False
                            End If
                        Next
                    End If
                    If Not bAllChecked And Not bAllUnChecked Then
                        oNode.Checked = False
                    End If
                    If bAllChecked Then
                        oNode.Checked = True
                    End If
                    If bAllUnChecked Then
                        oNode.Checked = False
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
        Finally
            bChecking = False
        End Try
        ' Success means erMsg is empty, so callers must pass in an empty string.
        Return erMsg = ""
    End Function

    ''' <summary>
    ''' Sets the root's children and their children. In the flat view employees have no children, so
    ''' only the outer loop does anything.
    ''' </summary>
    Public Function CheckUncheckAll(ByVal bCheck As Boolean, ByRef erMsg As String) As Boolean
        Try
            If Not mHomeNode Is Nothing Then
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    oNode.Checked = bCheck
                    If oNode.Nodes.Count > 0 Then
                        For Each oChildNode As TreeListNode In oNode.Nodes
                            oChildNode.Checked = bCheck
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

#End Region

#Region " Event Handlers"

    ''' <summary>
    ''' A failed load only shows the message; the tree keeps whatever was built before the error.
    ''' </summary>
    Private Sub RecipiantsTreeView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sMsg As String = ""
        If Not LoadTreeView(True, sMsg) Then MessageBox.Show(sMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' The IDs must be read from the layout that is still on screen before it is rebuilt. The flat
    ''' view (bHideRoles True) keeps employees at the first level, and the role view keeps them at
    ''' the second.
    ''' </summary>
    Private Sub tsbToggleRoles_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tsbToggleRoles.CheckedChanged
        If Not mHomeNode Is Nothing AndAlso Not mHomeNode.Nodes Is Nothing Then
            mCheckedIDs = New List(Of Integer)

            If bHideRoles Then
                'CLICK
                For Each oNode As TreeListNode In mHomeNode.Nodes
                    If oNode.Checked AndAlso Not mCheckedIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                        mCheckedIDs.Add(CType(oNode.Tag, ComboObj).ID)
                    End If
                Next
            Else
                'UNCLICK
                For Each oParNode As TreeListNode In mHomeNode.Nodes
                    'Roles
                    For Each oNode As TreeListNode In oParNode.Nodes
                        If oNode.Checked AndAlso Not mCheckedIDs.Contains(CType(oNode.Tag, ComboObj).ID) Then
                            mCheckedIDs.Add(CType(oNode.Tag, ComboObj).ID)
                        End If
                    Next
                Next
            End If
        End If

        ' Flipped only after the capture, because the capture branch above depends on the old
        ' value.
        bHideRoles = Not bHideRoles

        ' Expand and collapse are only useful when there are role groups to open.
        tsbExpand.Enabled = Not bHideRoles
        tsbCollapse.Enabled = Not bHideRoles

        Dim sMsg As String = ""
        If Not LoadTreeView(Not bHideRoles, sMsg) Then MessageBox.Show(sMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub tvMain_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles tvMain.AfterCheckNode
        ' In the flat view there are no groups, so a check has nothing to propagate.
        If bHideRoles OrElse bChecking Then Exit Sub
        Dim oNode As TreeListNode = e.Node
        ' The root itself has no check logic.
        If oNode.ParentNode Is Nothing Then Exit Sub
        ' A role or "NONE" node: its new state is copied to every employee under it while
        ' bChecking is True, so any check events raised meanwhile are ignored.
        If oNode.ParentNode Is mHomeNode Then
            'PARENT NODE (Employees / User Roles)
            If oNode.Nodes Is Nothing OrElse oNode.Nodes.Count = 0 Then Exit Sub
            Try
                bChecking = True
                For Each oChild As TreeListNode In oNode.Nodes
                    oChild.Checked = oNode.Checked
                Next
                Exit Sub
            Catch ex As Exception
                Exit Sub
            Finally
                bChecking = False
            End Try
        Else
            'CHILDREN NODES ROLES & EMPLOYEES
            If oNode.Nodes Is Nothing Then Exit Sub
            Dim erMsg As String = ""
            If Not CheckForIndeterminate(erMsg) Then MessageBox.Show(erMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Empty handler; every check is allowed.
    ''' </summary>
    Private Sub tvMain_BeforeCheckNode(sender As Object, e As CheckNodeEventArgs) Handles tvMain.BeforeCheckNode
    End Sub

    Private Sub tvMain_BeforeCollapse(sender As Object, e As BeforeCollapseEventArgs) Handles tvMain.BeforeCollapse
        ' Keeps the root always expanded.
        If (e.Node Is mHomeNode) Then e.CanCollapse = False
    End Sub

    Private Sub tsbExpand_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbExpand.ItemClick
        ' Enabled only in the role view, where groups exist.
        tvMain.ExpandAll()
    End Sub

    Private Sub tsbCollapse_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbCollapse.ItemClick
        ' The root stays open, because tvMain_BeforeCollapse refuses to collapse it.
        tvMain.CollapseAll()
    End Sub

    ''' <summary>
    ''' For top-level nodes, such as the root, a one-pixel line is drawn at mid-height in place of
    ''' the check box. Example: bounds with Top 10 and Height 16 give a line at y 18. Setting
    ''' e.Handled stops the default box from being drawn.
    ''' </summary>
    Private Sub tvMain_CustomDrawNodeCheckBox(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles tvMain.CustomDrawNodeCheckBox
        If e.Node.ParentNode Is Nothing Then
            Dim nTop As Integer = CInt(e.Bounds.Top + (e.Bounds.Height / 2))
            Dim nRandom As Integer = CInt((e.Bounds.Height / 2) + 1)
            Dim rectLine As New Rectangle(e.Bounds.Left, nTop, e.Bounds.Width, 1)
            Dim brushLine As Brush = Brushes.Transparent
            ' If the tree supplies no line brush, the transparent fallback leaves the box area
            ' blank.
            If Not tvMain.ViewInfo.RC.TreeLineBrush Is Nothing Then
                brushLine = tvMain.ViewInfo.RC.TreeLineBrush
            End If
            e.Graphics.FillRectangle(brushLine, rectLine)
            e.Handled = True
        End If
    End Sub

#End Region

End Class
