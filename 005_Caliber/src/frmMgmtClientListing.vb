''' <summary>
''' Fills a DevExpress tree with a company's clients, either flat or grouped under divisions, and
''' rebuilds it whenever a toolbar toggle changes. LoadList clears the tree and adds a home node. It
''' loads Clients and Divisions tables from two stored procedures into mdsClients. It then walks
''' those tables recursively through LoadDivisionNode and LoadClientNode, which add nodes through
''' AppendNode. The toggle handlers set mShowInactiveNodes or bHierarchicalView before calling
''' LoadList, which reads both flags. Selecting a client node builds a Client from its row and
''' raises an event. Every method wraps its body in enter, fault and elapsed-time logging, and
''' rethrows any error.
''' </summary>
Public Class frmMgmtClientListing
    Inherits Common_Objects.ToolboxBase

    Public Delegate Sub ClientChangedEventHandler(ByVal clnt As Common_Objects.Client)
    Public Event ClientChanged As ClientChangedEventHandler

    ''' <summary>
    ''' Raised from treeMain_SelectionChanged with a Client built from the selected client node's
    ''' data row.
    ''' </summary>
    Public Delegate Sub ClientDoubleClickedEventHandler(ByVal clnt As Common_Objects.Client)
    Public Event ClientDoubleClicked As ClientDoubleClickedEventHandler


    ''' <summary>
    ''' Read by LoadClientNode on every row. It starts False, so inactive clients stay out of the
    ''' tree until tsbShowHide is checked.
    ''' </summary>
    Private mShowInactiveNodes As Boolean = False


    ''' <summary>
    ''' Root node, recreated on each LoadList and tagged with a CompanyHomeObject. Every top-level
    ''' division and client row is attached under it.
    ''' </summary>
    Private mHomeNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private Enum IconIndex
        Home
        Division
        Client
        RentalClient
        Group
        InactiveClient
        TestClient
        CompanyMgmt
    End Enum

    ''' <summary>
    ''' Public entry point for filling the tree. It adds only timing and fault logging around
    ''' LoadList.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName)
        Dim sw = Stopwatch.StartNew
        Try
            LoadList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub


    Private colTextIndex As Integer = 0
    Private bSuppressEvents As Boolean = False


#Region " Client List Code "

    ''' <summary>
    ''' False gives the flat client view and True the division tree. Only
    ''' tsbHierarchicalView_CheckedChanged sets it, and the next LoadList reads it.
    ''' </summary>
    Dim bHierarchicalView As Boolean = False

    Public Sub LoadList()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Refreshes client tree treeclients, based on whether or not
        ' inactive and test nodes should be shown.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName)
        Dim sw = Stopwatch.StartNew
        Try
            ' With no Globals.DT nothing happens, and whatever the tree already shows is left in
            ' place.
            If Not Globals.DT Is Nothing Then

                Dim ds As New DataSet
                Dim errmsg As String = ""
                Dim co As New Common_Objects.CompanyHomeObject
                Dim strSQL As String = ""

                ' Redraw is suspended while the tree is rebuilt. Both early exits below call
                ' EndUpdate themselves, because they leave before the EndUpdate at the end.
                treeMain.BeginUpdate()
                ' Each call rebuilds from scratch, so nodes from the previous load, including
                ' their tags, are dropped.
                treeMain.ClearNodes()

                co.CompanyName = Globals.DT.CompanyName
                mHomeNode = AppendNode("Client List" & co.ToString, 0)
                mHomeNode.Tag = co

                ' The current user's RefID goes in as the procedure's third argument. The result
                ' lands in the "Clients" table of ds.
                strSQL = "EXEC LoadClientsNew 0, 0, " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

                ' If the client load fails, the error is shown and the method exits, leaving a
                ' tree that holds only the home node.
                If Not Globals.DT.SelectFill(strSQL, "Clients", ds, errmsg) Then
                    MsgBox(errmsg, MsgBoxStyle.Exclamation, "Load Error")
                    treeMain.EndUpdate()
                    Exit Sub
                End If


                ' The table is copied rather than moved, because a DataTable that already belongs
                ' to ds cannot be added to a second DataSet. mdsClients is replaced on each load.
                mdsClients = New DataSet
                mdsClients.Tables.Add(ds.Tables("Clients").Copy)

                ' Divisions are filled into the same ds and copied in the same way, so the loaders
                ' can query both tables from mdsClients.
                strSQL = "EXEC LoadDivisions " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", 0"

                If Not Globals.DT.SelectFill(strSQL, "Divisions", ds, errmsg) Then
                    MsgBox(errmsg, MsgBoxStyle.Exclamation, "Load Error")
                    treeMain.EndUpdate()
                    Exit Sub
                Else
                    mdsClients.Tables.Add(ds.Tables("Divisions").Copy)
                End If

                ' The flat view takes as roots the clients with ParentID 0 or ParentType 0. A
                ' client with ParentType 0 and ParentID 5 is therefore top-level here, while in
                ' the division view it sits under division 5. Sub-clients (ParentType 1) still
                ' nest under their parent client.
                If Not bHierarchicalView Then
                    Dim work() As DataRow = mdsClients.Tables("Clients").Select("ParentID = 0 OR ParentType = 0")
                    For Each drc As DataRow In work
                        LoadClientNode(mHomeNode, drc, mdsClients)
                    Next
                Else
                    ' The division view adds top-level divisions first, each pulling in its nested
                    ' divisions and their clients. Clients with ParentID 0 follow after all
                    ' divisions.
                    Dim workDiv() As DataRow = mdsClients.Tables("Divisions").Select("ParentID = 0")
                    For Each drc As DataRow In workDiv
                        LoadDivisionNode(mHomeNode, drc, mdsClients)
                    Next
                    Dim work() As DataRow = mdsClients.Tables("Clients").Select("ParentID = 0")
                    For Each drc As DataRow In work
                        LoadClientNode(mHomeNode, drc, mdsClients)
                    Next
                End If

                ' The update is ended before expanding, then every level is opened so the whole
                ' hierarchy is visible.
                treeMain.EndUpdate()
                treeMain.ExpandAll()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one division, then recursively its sub-divisions, then the clients directly under it
    ''' (ParentType 0). Sub-divisions are therefore listed before clients among the node's children.
    ''' pn is used only for its Id.
    ''' </summary>
    Private Sub LoadDivisionNode(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal drc As DataRow, ByVal ds As DataSet)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, pn, drc, ds)
        Dim sw = Stopwatch.StartNew
        Try
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode

            nd = AppendNode(AlmeVo.xNullFunctions.sNull(drc.Item("Name")), pn.Id)
            ' The Division type tag makes treeMain_SelectionChanged ignore this node.
            nd.Tag = New Common_Objects.DataItemObject(drc, Common_Objects.DataItemObject.DataItemTypes.Division)
            Dim sFilter As String
            ' For a row with DivisionID 7 this yields "ParentID = 7", matched against the
            ' Divisions table to find child divisions.
            sFilter = "ParentID" & " = " & AlmeVo.xNullFunctions.iNull(drc.Item("DivisionID"), 1)
            Dim drcChildren() As DataRow = ds.Tables("Divisions").Select(sFilter)
            For Each drcChild As DataRow In drcChildren
                LoadDivisionNode(nd, drcChild, ds)
            Next

            For Each drcChild As DataRow In ds.Tables("Clients").Select("ParentType = 0 AND ParentID = " & AlmeVo.xNullFunctions.iNull(drc.Item("DivisionID"), 1), "")
                LoadClientNode(nd, drcChild, ds)
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a client, then its sub-clients (ParentType 1) recursively. An inactive client, and
    ''' everything beneath it, is added only while inactive clients are shown.
    ''' </summary>
    Private Sub LoadClientNode(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal drc As DataRow, ByVal ds As DataSet)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, pn, drc, ds)
        Dim sw = Stopwatch.StartNew
        Try
            If Not mShowInactiveNodes AndAlso AlmeVo.xNullFunctions.bNull(drc.Item("Inactive")) Then Exit Sub
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode
            ' AppendNode with pn.Id places this node as the last child of pn.
            nd = AppendNode(AlmeVo.xNullFunctions.sNull(drc.Item("ClientName")), pn.Id)
            ' The Client type tag is what treeMain_SelectionChanged checks before building a
            ' Client from the stored row.
            nd.Tag = New Common_Objects.DataItemObject(drc, Common_Objects.DataItemObject.DataItemTypes.Client)

            ' For ClientID 12 the filter is "ParentType = 1 AND ParentID = 12". The empty sort
            ' string leaves rows in the table's own order.
            For Each drcChild As DataRow In ds.Tables("Clients").Select("ParentType = 1 AND ParentID = " & AlmeVo.xNullFunctions.iNull(drc.Item("ClientID"), 1), "")

                ' Sub-clients marked Inactive are skipped, and so is everything beneath them, unless
                ' inactive clients are shown.
                If mShowInactiveNodes OrElse Not AlmeVo.xNullFunctions.bNull(drcChild.Item("Inactive")) Then
                    LoadClientNode(nd, drcChild, ds)
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

    ''' <summary>
    ''' parid is the Id of the parent node, which is how LoadDivisionNode and LoadClientNode attach
    ''' children beneath pn. The text is also written to column 0 so it shows in the first column.
    ''' </summary>
    Private Function AppendNode(ByVal nodetext As String,
                                ByVal parid As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, nodetext, parid)
        Dim sw = Stopwatch.StartNew
        Try
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode
            nd = treeMain.AppendNode(nodetext, parid)
            nd.SetValue(0, nodetext)
            Return nd
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Function

    ''' <summary>
    ''' Returns a one-element Object array holding only the client's name.
    ''' </summary>
    Private Function GetDGArray(ByVal clnt As Common_Objects.Client) As Object()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, clnt)
        Dim sw = Stopwatch.StartNew
        Try
            Dim aryItem As New ArrayList(New Object() {clnt.Name})
            Return aryItem.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Function


    Public Sub SelectClient()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName)
        Dim sw = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

    ''' <summary>
    ''' Only a node tagged with a Client-type DataItemObject raises ClientDoubleClicked. The new
    ''' Client gets the tagged row, the connection details of Globals.DT and the user's RefID. The
    ''' home node and division nodes raise nothing.
    ''' </summary>
    Private Sub treeMain_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles treeMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, sender, e)
        Dim sw = Stopwatch.StartNew
        Try
            Dim nd As DevExpress.XtraTreeList.Nodes.TreeListNode = treeMain.SelectedNode
            Dim clntSelected As Common_Objects.Client = Nothing
            ' With no selected node, for example after ClearNodes, nothing is raised.
            If Not nd Is Nothing Then
                If TypeOf (nd.Tag) Is Common_Objects.DataItemObject Then
                    Dim giClnt As Common_Objects.DataItemObject = nd.Tag
                    If giClnt.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Client Then
                        clntSelected = New Common_Objects.Client(giClnt.MyDataRow, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        RaiseEvent ClientDoubleClicked(clntSelected)
                    End If
                ElseIf TypeOf (nd.Tag) Is Common_Objects.Client Then
                    clntSelected = nd.Tag
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

#End Region

    Public IsLoading As Boolean = True
    Dim mMouseIsDown As Boolean = False
    ''' <summary>
    ''' Holds the copied Clients and Divisions tables that the recursive loaders filter with Select.
    ''' It stays Nothing until the first successful client load.
    ''' </summary>
    Private mdsClients As DataSet

    Private Sub tsbShowHide_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowHide.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, sender, e)
        Dim sw = Stopwatch.StartNew
        Try
            ' The caption names the action the next click performs. While checked, inactive
            ' clients are shown and the button offers to hide them.
            If Not tsbShowHide.Checked Then
                tsbShowHide.Caption = "Show Inactive Clients"
                tsbShowHide.ImageUri = New DevExpress.Utils.DxImageUri("Hide")
            Else
                tsbShowHide.Caption = "Hide Inactive Clients"
                tsbShowHide.ImageUri = New DevExpress.Utils.DxImageUri("Show")
            End If
            ' The flag must be set before LoadList, which reads it to leave out inactive clients.
            mShowInactiveNodes = tsbShowHide.Checked
            LoadList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

    Private Sub tsbHierarchicalView_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbHierarchicalView.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, Me.ToolboxGroupName, sender, e)
        Dim sw = Stopwatch.StartNew
        Try
            ' The flag is set before LoadList, which reads it to pick between the flat and
            ' division layouts.
            bHierarchicalView = tsbHierarchicalView.Checked
            LoadList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, Me.ToolboxGroupName)
        End Try
    End Sub

End Class
