' Builds a check-box tree for one bank, with a top-level node for each client returned for that
' bank and the current user and child nodes for that client's groups, and keeps check marks
' between the two levels consistent. Client nodes carry a ComboObj tag and group nodes a plain
' integer GroupID tag, and the check handler uses this to tell the levels apart. The shared
' bIsLoading flag gates the check handler: LoadTreeView sets it False when it finishes, and the
' handler raises it briefly while it checks a parent itself. Two helpers turn a node's tag into an
' object type and numeric ID and accept several tag kinds.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Data.OleDb
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Data.Filtering.Helpers
Imports Arc_Function
Partial Public Class frmRunStatements
    Inherits XtraForm

    ''' <summary>
    ''' Rebuilds the tree from scratch. When SelNode is given, it is matched against the new client
    ''' nodes by displayed text so the same client stays selected after a reload; otherwise the
    ''' first node is selected, or nothing if the tree is empty.
    ''' </summary>
    Public Sub LoadTreeView(BankID As Integer, Optional SelNode as TreeListNode = nothing)

        Try
            tvMain.OptionsView.ShowCheckBoxes = True
            Dim sError As String = ""
            Dim NewSelNode As TreeListNode = Nothing

            Dim myCO As New Common_Objects.CompanyHomeObject

            Dim DS As DataSet = New DataSet
            Dim Sql As String = ""

            tvMain.Nodes.Clear()

            Sql = "EXEC [GetStatementClientsPerBank] " & iNull(BankID, 1) & ", " & iNull(gUsr.RefID, 1)

            ' Both result sets go into one DataSet as the Clients and Groups tables. A failure
            ' shows the error and exits with the tree already cleared.
            If DT.SelectFill(Sql, "Clients", DS, sError) = False Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If


            ' Groups are loaded once and filtered per client in memory in the loop below.
            Sql = "EXEC [LoadGroupsShort]"
            If DT.SelectFill(Sql, "Groups", DS, sError) = False Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            Dim newNode As TreeListNode = Nothing

            ' Binding a one-column table gives the tree the single column that the SetValue(0,
            ' ...) calls below write into.
            Dim dTable As DataTable = New DataTable()
            dTable.Columns.Add("Data", GetType(String))
            tvMain.DataSource = dTable

            For Each dr As DataRow In DS.Tables("Clients").Rows

                Dim c As ComboObj
                c = New ComboObj(iNull(dr.Item("ClientID")), sNull(dr.Item("ClientName")))
                newNode = tvMain.AppendNode(c.ToString, -1)
                newNode.Tag = c
                newNode.SetValue(0, c.Text)
                If SelNode Is Nothing = False Then
                    ' Matching is by text. If several clients share a name, the last one appended
                    ' wins.
                    If SelNode.GetValue(0) = newNode.GetValue(0) Then
                        NewSelNode = newNode
                    End If
                End If

                ' A client with no rows in Groups is left without children.
                For Each gdr As DataRow In DS.Tables("Groups").Select("ClientID = " & iNull(dr.Item("ClientID")))

                    Dim n As TreeListNode = tvMain.AppendNode(sNull(gdr.Item("GroupName")), newNode.Id)
                    ' The integer tag, unlike a client's ComboObj, is what makes
                    ' tvMain_AfterCheckNode treat this node as a group.
                    n.Tag = iNull(gdr("GroupID"))
                    n.SetValue(0, sNull(gdr.Item("GroupName")))
                Next
            Next

            If NewSelNode Is Nothing = False Then
                tvMain.SelectedNode = NewSelNode
            Else
                If tvMain.Nodes.Count > 0 Then
                    tvMain.SelectedNode = tvMain.Nodes(0)
                Else
                    tvMain.SelectedNode = Nothing
                End If
            End If

            bIsLoading = False


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Maps a node's tag to an Enums.ObjectTypes value and ID. For a DataItemObject the ID column
    ''' depends on the type, with clients read from ClientID. A tag of any other kind leaves nType
    ''' and nID as the caller passed them.
    ''' </summary>
    Private Sub GetNodeTypeInfo(ByRef n As TreeListNode, ByRef nType As Enums.ObjectTypes, ByRef nID As Integer)

        Try
            If TypeOf n.Tag Is DataItemObject Then
                Select Case DirectCast(n.Tag, DataItemObject).DataItemType
                    Case DataItemObject.DataItemTypes.Group
                        nType = Enums.ObjectTypes.Group
                    Case DataItemObject.DataItemTypes.Location
                        nType = Enums.ObjectTypes.Location
                    Case DataItemObject.DataItemTypes.Client
                        nType = Enums.ObjectTypes.Client
                End Select

                Select Case nType
                    Case Enums.ObjectTypes.Location
                        nID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("DivisionID"))
                    Case Enums.ObjectTypes.Client
                        nID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("ClientID"))
                    Case Enums.ObjectTypes.Group
                        nID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("GroupID"))
                End Select

            ElseIf TypeOf n.Tag Is Common_Objects.Division Then
                nType = Enums.ObjectTypes.Location
                nID = DirectCast(n.Tag, Common_Objects.Division).DivisionID
            ElseIf TypeOf n.Tag Is Common_Objects.Client Then
                nType = Enums.ObjectTypes.Client
                nID = DirectCast(n.Tag, Common_Objects.Client).ClientID
            ElseIf TypeOf n.Tag Is Common_Objects.Group Then
                nType = Enums.ObjectTypes.Group
                nID = DirectCast(n.Tag, Common_Objects.Group).ID
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Same mapping as GetNodeTypeInfo, but to DataItemTypes, and a client ID is read from the
    ''' CustomerID column. Any tag not listed, including the integer group tags LoadTreeView sets,
    ''' yields Group with id 0.
    ''' </summary>
    Private Sub GetNodeTypeAndID(n As TreeListNode, ByRef nt As DataItemObject.DataItemTypes, ByRef id As Integer)
        Try
            If TypeOf n.Tag Is DataItemObject Then
                nt = DirectCast(n.Tag, DataItemObject).DataItemType

                Select Case nt
                    Case DataItemObject.DataItemTypes.Location
                        id = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("DivisionID"))
                    Case DataItemObject.DataItemTypes.Client
                        id = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("CustomerID"))
                    Case DataItemObject.DataItemTypes.Group
                        id = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("GroupID"))
                End Select

            ElseIf TypeOf n.Tag Is Common_Objects.Division Then
                nt = DataItemObject.DataItemTypes.Location
                id = DirectCast(n.Tag, Common_Objects.Division).DivisionID
            ElseIf TypeOf n.Tag Is Common_Objects.Client Then
                nt = DataItemObject.DataItemTypes.Client
                id = DirectCast(n.Tag, Common_Objects.Client).ClientID
            ElseIf TypeOf n.Tag Is Common_Objects.Group Then
                nt = DataItemObject.DataItemTypes.Group
                id = DirectCast(n.Tag, Common_Objects.Group).ID
            Else
                nt = DataItemObject.DataItemTypes.Group
                id = 0
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works depth-first, expanding each node on the way down and copying its check state to every
    ''' descendant.
    ''' </summary>
    Private Sub ChangeChildCheckStates(ByRef n As TreeListNode)
        Try
            n.Expanded = True
            For Each nx As TreeListNode In n.Nodes
                nx.CheckState = n.CheckState
                ChangeChildCheckStates(nx)
            Next nx
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub tvMain_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles tvMain.AfterCheckNode
        Try
            ' Ignores check events while the tree is loading and while this handler is updating a
            ' parent itself.
            If bIsLoading = True Then Exit Sub

            If TypeOf e.Node.Tag Is ComboObj Then
                ' Checking or unchecking a client applies the same state to its direct group
                ' children.
                For Each nx As TreeListNode In e.Node.Nodes
                    nx.Checked = e.Node.Checked
                Next
            Else
                ' Checking a group forces its client checked. Unchecking a group leaves the client
                ' as it is.
                If e.Node.Checked Then

                    If Not e.Node.ParentNode.Checked Then
                        ' The flag is raised so that, if this assignment re-enters the handler,
                        ' the ComboObj branch does not check every sibling group.
                        bIsLoading = True
                        e.Node.ParentNode.Checked = True
                        Application.DoEvents()
                        bIsLoading = False
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
