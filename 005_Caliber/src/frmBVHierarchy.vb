' Shows a lazily loaded tree of the company home node, divisions and clients beside a grid of
' batch jobs for whichever node has focus. LoadForm must be called first: it builds the top of the
' tree and sets mbLoadTheBatches, without which LoadBatchJobs does nothing. Nodes with children
' get a placeholder child, which tvMain_BeforeExpand swaps for fetched rows on first expansion
' while turning the node's DataItemObject tag into a Client, Division or Group. Focusing a node
' sets curLevel and curID, which LoadBatchJobs passes with the SelType and date filter values to a
' stored procedure. Double-clicking a row raises BatchSelected, and SelectBatch focuses a row by
' batch ID.
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Public Class frmBVHierarchy
    ''' <summary>
    ''' Root node, tagged with a CompanyHomeObject; top-level divisions and division-less clients
    ''' are appended under its Id.
    ''' </summary>
    Private mHomeNode As TreeListNode
    Private mdsClients As DataSet
    Private mselType As Integer = 0
    Private mselDType As Integer = 0
    Private mselStart As Date
    Private mselEnd As Date
    ''' <summary>
    ''' Scope of the batch grid: 0 for the home node, 1 for a division, 2 for a client, set by
    ''' tvMain_FocusedNodeChanged. curID holds the matching DivisionID or ClientID, and 0 at home
    ''' level.
    ''' </summary>
    Private curLevel As Integer
    Private curID As Integer
    Public Event BatchSelected(b As Batch)
    Public Event SelectionChanged()

    ' SelDateType takes the batch filter's date-range index: 0 no date limit, 7 the range from
    ' SelStart to SelEnd. SelType takes a batch type ID, 0 for every type.
    Public Enum DateType
        ProcessedDate = 0
    End Enum

    Public Enum DateCriteria
        date_range = 7
    End Enum

    Public Enum SelectionType
        Management = 0
    End Enum
    ''' <summary>
    ''' Stays False until LoadForm runs, so focus changes and RefreshBatchJobs calls made earlier do
    ''' not query batches.
    ''' </summary>
    Private mbLoadTheBatches As Boolean = False
#Region "Properties"
    Public Property SelType() As Integer
        Get
            Return (mselType)
        End Get
        Set(ByVal Value As Integer)
            mselType = Value
        End Set
    End Property
    Public Property SelDateType() As Integer
        Get
            Return (mselDType)
        End Get
        Set(ByVal Value As Integer)
            mselDType = Value
        End Set
    End Property
    Public Property SelStart() As Date
        Get
            Return (mselStart)
        End Get
        Set(ByVal Value As Date)
            mselStart = Value
        End Set
    End Property
    Public Property SelEnd() As Date
        Get
            Return (mselEnd)
        End Get
        Set(ByVal Value As Date)
            mselEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns curID only while a client node has focus (level 2); at home or division level it
    ''' returns 0.
    ''' </summary>
    Public ReadOnly Property CurrentClientID() As Integer
        Get
            If curLevel = 2 Then
                Return (curID)
            Else
                Return (0)
            End If
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Re-runs the batch query for the current node and filter values; it has no effect before
    ''' LoadForm.
    ''' </summary>
    Public Sub RefreshBatchJobs()
        LoadBatchJobs()
    End Sub
    Private Sub frmBVHierarchy_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' The tree is built first so the flag is set only once the home node exists, and the grid is
    ''' then filled for the initial scope.
    ''' </summary>
    Public Sub LoadForm()

        LoadTreeview()
        mbLoadTheBatches = True
        LoadBatchJobs()

    End Sub
    Private Sub LoadTreeview()

        Dim ds As New DataSet
        Dim strError As String = ""
        Dim mySelNode As TreeListNode = Nothing
        Dim oHome As New CompanyHomeObject
        Dim strSQL As String = ""

        ' Clearing first means a second call rebuilds the tree from scratch, dropping any branches
        ' already expanded.
        tvMain.Nodes.Clear()

        oHome.CompanyName = DT.CompanyName
        mHomeNode = AppendNode(oHome, 0, "Home - " & oHome.ToString)
        mHomeNode.Tag = oHome
        mHomeNode.Expanded = True

        tvMain.OptionsBehavior.Editable = False

        ' The second argument takes a division ID, as in tvMain_BeforeExpand; 0 is passed here for
        ' the top level.
        strSQL = "EXEC LoadClientsBatch " & iNull(gUsr.RefID, 1, True) & ", 0"
        ' On failure the tree is left with only the home node, and the selection below is not set.
        If Not DT.SelectFill(strSQL, "Clients", ds, strError) Then
            MsgBox(strError, MsgBoxStyle.Exclamation, "Load Error")
            Exit Sub
        End If

        mdsClients = New DataSet
        mdsClients.Tables.Add(ds.Tables("Clients").Copy)

        strSQL = "EXEC LoadDivisions " & iNull(gUsr.RefID, 1, True) & ", 0"
        If Not DT.SelectFill(strSQL, "Divisions", ds, strError) Then
            MsgBox(strError, MsgBoxStyle.Exclamation, "Load Error")
            Exit Sub
        End If
        ' Each division becomes a child of the home node; it gets a placeholder child when it has
        ' clients (ChildCount) or sub-divisions (DivChildCount), so it can be expanded later.
        For Each ar As DataRow In ds.Tables("Divisions").Rows
            Dim myNode As TreeListNode = AppendNode(Nothing, mHomeNode.Id, sNull(ar("Name"), 0, True))
            myNode.Tag = New DataItemObject(ar, DataItemObject.DataItemTypes.Division)
            If (iNull(ar("ChildCount"), 0, True) > 0) Or (iNull(ar("DivChildCount"), 0, True) > 0) Then
                Dim dN As TreeListNode = CreateDummyNode(myNode.Id)
            End If
        Next

        ' Clients with no division are listed directly under home, sorted by ClientName, and only
        ' for users who are not tied to a division.
        If gUsr.DivisionID <= 0 Then
            Dim NoDivClients() As DataRow = ds.Tables("Clients").Select("DivisionID <= 0", "ClientName")
            For Each Client As DataRow In NoDivClients
                Dim myNode As TreeListNode = AppendNode(Nothing, mHomeNode.Id, sNull(Client("ClientName"), 0, True))
                If iNull(Client("Children"), 0, True) > 0 Then
                    Dim dN As TreeListNode = CreateDummyNode(myNode.Id)
                End If
                myNode.Tag = New DataItemObject(Client, DataItemObject.DataItemTypes.Client)
            Next
        End If


        If mHomeNode IsNot Nothing Then mHomeNode.Expanded = True
        ' mySelNode is never assigned in this method, so the first root node, the home node, ends
        ' up selected.
        If mySelNode IsNot Nothing Then
            tvMain.SelectedNode = mySelNode
        Else
            If tvMain.Nodes.Count > 0 Then
                tvMain.SelectedNode = tvMain.Nodes(0)
            Else
                tvMain.SelectedNode = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Adds a placeholder child under the node with Id parID so the tree shows an expand button;
    ''' tvMain_BeforeExpand recognises it by the exact text "DUMMYNODE" in column 0.
    ''' </summary>
    Private Function CreateDummyNode(ByVal parID As Integer) As TreeListNode

        Dim myDMnode As TreeListNode

        myDMnode = tvMain.AppendNode(Nothing, parID)
        myDMnode.SetValue(0, "DUMMYNODE")

        Return myDMnode

    End Function
    ''' <summary>
    ''' Appends a node under parid with its text in column 0; tg is passed both as the node data and
    ''' as the Tag.
    ''' </summary>
    Private Function AppendNode(tg As Object, parid As Integer, nodetext As String) As TreeListNode

        Dim myDMnode As TreeListNode

        myDMnode = tvMain.AppendNode(tg, parid)
        myDMnode.SetValue(0, nodetext)
        myDMnode.Tag = tg

        Return myDMnode

    End Function
    ''' <summary>
    ''' Runs LoadBatchJobs for the current scope and binds the result to the grid as a List(Of
    ''' Batch). Nothing happens in design mode or before LoadForm has set mbLoadTheBatches.
    ''' </summary>
    Private Sub LoadBatchJobs()

        Dim SQL As String = ""
        ' The global corporate-accounting flag is sent to the procedure as 1 or 0.
        Dim AllowCorpAcctgSetting = IIf(Common_Objects.Globals.gMgmtCoAllowCorporateAccounting, 1, 0)
        If Not DesignMode AndAlso mbLoadTheBatches Then
            Dim ds As New DataSet
            Dim strError As String = ""
            Dim strWhere As String = "BatchDate > '1/1/2000'"

            If mselDType > 0 Then
                strWhere = "BatchDate >= '" & mselStart & "' AND BatchDate <= '" & mselEnd & "'"
            ElseIf mselDType = 8 Then    'All time
                strWhere = "BatchDate > " & dNull(mselStart, 1, True)
            End If
            If mselType > 0 Then
                strWhere &= " AND BatchTypeID = " & iNull(mselType, 1, True)
            End If

            ' For a focused client with ID 15, all batch types and no date limit, this starts
            ' "EXEC [LoadBatchJobs] 2, 15, 0, 0," followed by both dates in invariant yyyyMMdd
            ' HH:mm:ss form and the 1/0 flag.
            SQL = "EXEC [LoadBatchJobs] " & iNull(curLevel, 1, True) & ", " & iNull(curID, 1, True) & ", " & mselType & ", " & mselDType & ", '" & mselStart.ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "', '" & mselEnd.ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "', " & iNull(AllowCorpAcctgSetting, 0, True)

            ' On failure the grid keeps whatever data source it had before.
            If Not DT.SelectFill(SQL, "B", ds, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            ' SelectBatch casts the data source back to List(Of Batch), so the grid must be bound
            ' to this list type.
            Dim dMyBatches As New List(Of Batch)
            For Each ar As DataRow In ds.Tables("B").Rows
                dMyBatches.Add(New Batch(ar))
            Next
            gcMain.DataSource = dMyBatches
            gvMain.BestFitColumns()

            ' Saved grid settings for this form are applied after BestFitColumns, so they are
            ' applied last.
            GetGridViewSettings(gvMain, Me.GetType.Name)

        End If
    End Sub
    ''' <summary>
    ''' Fills a node's children on its first expansion. Division nodes get sub-divisions and, when
    ''' the user's division allows it, clients; client and group nodes get child clients from
    ''' LoadChildClientsBatch.
    ''' </summary>
    Private Sub tvMain_BeforeExpand(ByVal sender As Object, ByVal e As BeforeExpandEventArgs) Handles tvMain.BeforeExpand

        Dim theID As Integer
        Dim theType As Enums.ObjectTypes
        Dim ds As New DataSet
        Dim SQL As String = ""
        Dim strError As String = ""

        If e.Node IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()

            ' Lets the wait cursor paint before the database calls block the UI thread.
            Application.DoEvents()

            ' Only a node whose sole child is the placeholder is loaded; later expansions keep the
            ' children already added.
            If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).GetValue(0) = "DUMMYNODE" Then
                e.Node.Nodes.Clear()

                Dim bConvert As Boolean = False, tagObj As DataItemObject = Nothing
                ' The lightweight DataItemObject tag is replaced by a full Client, Division or
                ' Group built from the same row, so later code and focus handling see the
                ' converted type.
                If TypeOf e.Node.Tag Is DataItemObject Then
                    bConvert = True
                    tagObj = e.Node.Tag
                End If
                If tagObj IsNot Nothing Then
                    If tagObj.DataItemType = DataItemObject.DataItemTypes.Client Then
                        If bConvert Then
                            e.Node.Tag = New Client(tagObj.MyDataRow, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False)
                        End If
                    ElseIf tagObj.DataItemType = DataItemObject.DataItemTypes.Division Then
                        If bConvert Then e.Node.Tag = New Division(tagObj.MyDataRow)
                    ElseIf tagObj.DataItemType = DataItemObject.DataItemTypes.Group Then
                        If bConvert Then e.Node.Tag = New Group(tagObj.MyDataRow, False)
                    End If

                End If

                If TypeOf e.Node.Tag Is Client Then
                    theType = Enums.ObjectTypes.Client
                    theID = DirectCast(e.Node.Tag, Client).ClientID
                ElseIf TypeOf e.Node.Tag Is Division Then
                    theType = Enums.ObjectTypes.Division
                    theID = DirectCast(e.Node.Tag, Division).DivisionID
                ElseIf TypeOf e.Node.Tag Is Group Then
                    theType = Enums.ObjectTypes.Group
                    theID = DirectCast(e.Node.Tag, Group).ID
                End If
                ' The client list is fetched before the divisions but is added to the tree only
                ' when bAllow is True.
                If theType = Enums.ObjectTypes.Division Then
                    Dim LoadDs As New DataSet

                    SQL = "EXEC LoadClientsBatch " & iNull(gUsr.RefID, 1, True) & ", " & iNull(theID, 1, True)
                    DT.SelectFill(SQL, "Clients", LoadDs, strError)

                    SQL = "EXEC LoadDivisions " & iNull(gUsr.RefID, 1, True) & ", " & iNull(theID, 1, True)
                    If Not DT.SelectFill(SQL, "Divisions", LoadDs, strError) Then
                        MsgBox(strError, MsgBoxStyle.Exclamation, "Load Error")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        If LoadDs.Tables("Divisions") IsNot Nothing Then
                            For Each ar As DataRow In CType(LoadDs.Tables("Divisions"), DataTable).Rows
                                Dim myNode As TreeListNode = AppendNode(Nothing, e.Node.Id, sNull(ar("Name"), 0, True))
                                myNode.Tag = New DataItemObject(ar, DataItemObject.DataItemTypes.Division)
                                If (iNull(ar("ChildCount"), 0, True) > 0) Or (iNull(ar("DivChildCount"), 0, True) > 0) Then
                                    Dim dN As TreeListNode = CreateDummyNode(myNode.Id)
                                End If
                            Next
                        End If

                        ' Users with a division see a division's clients only if it is their own
                        ' division or lies beneath it; users without one see all of them.
                        Dim bAllow As Boolean = True
                        If gUsr.DivisionID > 0 Then bAllow = False
                        'OK, but now check if the Client is in the BranchView attach to gUsr.DivisionID
                        Dim parNode As TreeListNode = Nothing
                        If gUsr.DivisionID = theID Then
                            bAllow = True
                        Else
                            If e.Node.ParentNode Is Nothing Then
                            Else
                                parNode = e.Node.ParentNode
                                ' Walks up the ancestors until one is a Division with the user's
                                ' DivisionID, which allows the client list, or the home node is
                                ' reached, which allows it only for users without a division.
                                ' Only those two tag types move or stop the walk,
                                ' so every ancestor is expected to be an expanded Division or the
                                ' home node.
                                Do Until parNode Is Nothing
                                    If TypeOf parNode.Tag Is Division Then
                                        If CType(parNode.Tag, Division).DivisionID = gUsr.DivisionID Then
                                            bAllow = True
                                            parNode = Nothing
                                        Else
                                            parNode = parNode.ParentNode
                                        End If
                                    ElseIf TypeOf parNode.Tag Is CompanyHomeObject Then
                                        parNode = Nothing
                                        bAllow = (gUsr.DivisionID <= 0)
                                    End If
                                Loop
                            End If
                        End If

                        ' Sub-divisions are added whether or not clients are allowed, so a user
                        ' can still expand down to the division they belong to.
                        If bAllow Then
                            If LoadDs.Tables("Clients") IsNot Nothing Then
                                For Each ar As DataRow In CType(LoadDs.Tables("Clients"), DataTable).Rows
                                    Dim myNode As TreeListNode = AppendNode(Nothing, e.Node.Id, sNull(ar("ClientName"), 0, True))
                                    If iNull(ar("Children"), 0, True) > 0 Then
                                        Dim dN As TreeListNode = CreateDummyNode(myNode.Id)
                                    End If
                                    myNode.Tag = New DataItemObject(ar, DataItemObject.DataItemTypes.Client)
                                Next
                            End If
                        End If
                    End If
                Else
                    ' After a failed query the message is shown but no early exit is taken; if the
                    ' Clients table was not created, no children are added.
                    ds = New DataSet
                    SQL = "EXEC LoadChildClientsBatch " & iNull(theType, 1, True) & ", " & iNull(theID, 1, True)
                    If Not DT.SelectFill(SQL, "Clients", ds, strError) Then
                        MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                    End If
                    If ds.Tables("Clients") IsNot Nothing Then
                        For Each ar As DataRow In CType(ds.Tables("Clients"), DataTable).Rows
                            Dim myNode As TreeListNode = AppendNode(Nothing, e.Node.Id, sNull(ar("ClientName"), 0, True))
                            If iNull(ar("Children"), 0, True) > 0 Then
                                Dim dN As TreeListNode = CreateDummyNode(myNode.Id)
                            End If
                            myNode.Tag = New DataItemObject(ar, DataItemObject.DataItemTypes.Client)
                        Next
                    End If
                End If
            End If
            ' The error exit in the division branch restores the cursor itself, since it leaves
            ' before this point.
            Me.Cursor = Cursors.Default
            Cursor.Show()
            Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Sets curLevel and curID from the focused node's tag, whether still a DataItemObject or
    ''' already converted, and reloads the grid. A node with any other tag, such as a Group, keeps
    ''' the previous scope and no reload is done.
    ''' </summary>
    Private Sub tvMain_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        Dim mySelNode As TreeListNode = tvMain.FocusedNode
        If mySelNode IsNot Nothing Then
            If TypeOf (mySelNode.Tag) Is DataItemObject Then
                Select Case DirectCast(mySelNode.Tag, DataItemObject).DataItemType
                    Case DataItemObject.DataItemTypes.CompanyHome
                        curLevel = 0
                        curID = 0
                        LoadBatchJobs()
                    Case DataItemObject.DataItemTypes.Division
                        curLevel = 1
                        curID = DirectCast(mySelNode.Tag, DataItemObject).MyDataRow("DivisionID")
                        LoadBatchJobs()
                    Case DataItemObject.DataItemTypes.Client
                        curLevel = 2
                        curID = DirectCast(mySelNode.Tag, DataItemObject).MyDataRow("ClientID")
                        LoadBatchJobs()
                End Select
            ElseIf TypeOf (mySelNode.Tag) Is Division Then
                curLevel = 1
                curID = DirectCast(mySelNode.Tag, Division).DivisionID
                LoadBatchJobs()
            ElseIf TypeOf (mySelNode.Tag) Is Client Then
                curLevel = 2
                curID = DirectCast(mySelNode.Tag, Client).ClientID
                LoadBatchJobs()
            ElseIf TypeOf (mySelNode.Tag) Is CompanyHomeObject Then
                curLevel = 0
                curID = 0
                LoadBatchJobs()
            End If
        End If
        ' Raised on every focus change, including when the node is Nothing or its tag type is not
        ' handled.
        RaiseEvent SelectionChanged()
    End Sub
    ''' <summary>
    ''' A negative handle means no data row has focus, so no event is raised.
    ''' </summary>
    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        If gvMain.FocusedRowHandle >= 0 Then
            RaiseEvent BatchSelected(CType(gvMain.GetRow(gvMain.FocusedRowHandle), Batch))
        End If
    End Sub
    ''' <summary>
    ''' Saves the grid layout under this form's type name after columns move, a filter changes or
    ''' sorting ends; LoadBatchJobs reads it back with the same key.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gvMain.ColumnPositionChanged, gvMain.ColumnFilterChanged, gvMain.EndSorting
        SetGridViewSettings(gvMain, Me.GetType.Name)
    End Sub
    ''' <summary>
    ''' Focuses the row whose BatchID equals bID, using the batch's index in the bound list as the
    ''' row handle.
    ''' </summary>
    Public Sub SelectBatch(bID As Integer)
        Dim cBatch As Batch

        ' Focus is cleared first, so it stays at -1 when no batch matches or the grid has no data.
        gvMain.FocusedRowHandle = -1
        If gcMain.DataSource IsNot Nothing Then
            For Each cBatch In gcMain.DataSource
                If cBatch.BatchID = bID Then
                    gvMain.FocusedRowHandle = CType(gcMain.DataSource, List(Of Batch)).IndexOf(cBatch)
                    Exit For
                End If
            Next
        End If
    End Sub
End Class
