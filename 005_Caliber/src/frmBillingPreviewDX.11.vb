' Builds a preview form that shows a tree of clients, optionally grouped under divisions, with
' each client's billing records as leaf nodes, and lists billing-record import definitions in a
' checked list. LoadForm is the entry point: it reads posting codes, builds the tree, fills the
' import list, then places two rectangles below that list. Client, division and billing-record
' rows are fetched once into mdsClients and reused while mbDataLoaded stays True. Each node's Tag
' holds a CompanyHomeObject, DataItemObject or BillingRecord.
Imports SharedObjects
Imports AlmeVo
Imports Common_Objects
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Properties "

    ''' <summary>
    ''' When True, LoadTreeview drops division nodes and hangs clients directly under Home; it takes
    ''' effect on the next LoadTreeview call.
    ''' </summary>
    Public Property HideDivisionsInHierarchy() As Boolean
        Get
            Return mbHideDivisions
        End Get
        Set(ByVal value As Boolean)
            mbHideDivisions = value
        End Set
    End Property

#End Region
    Private Sub frmBillingSourcesToolbox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        dgMain.SetProperties()
    End Sub

    Public Sub LoadForm()
        If DT Is Nothing Then Exit Sub
        ' Must run before LoadTreeview, because LoadClientNode passes this PostingCodes table to
        ' every BillingRecord it builds; the SelectFill result is not checked here.
        mDSPostingCodes = New DataSet
        DT.SelectFill("SELECT DISTINCT pc.* from PostingCodes pc INNER JOIN BillingRecords br ON br.PostingCodeID = pc.PostingCodeID WHERE pc.IsDeleted = 0", "PostingCodes", mDSPostingCodes, "")
        LoadTreeview()
        LoadBillingRecordImports()
        ' Stacks the two rectangles under clbImports with 2-pixel gaps, keeping their existing
        ' width and height.
        rectNewImport = New Drawing.Rectangle(clbImports.Left, clbImports.Bottom + 2, rectNewImport.Width, rectNewImport.Height)
        rectEdit = New Drawing.Rectangle(clbImports.Left, rectNewImport.Bottom + 2, rectEdit.Width, rectEdit.Height)
    End Sub

    Private Sub LoadTreeview()
        If DT Is Nothing Then Exit Sub
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sErrMsg As String = ""
        Dim newObj As New CompanyHomeObject()

        tvMain.ClearNodes()

        newObj.CompanyName = DT.CompanyName
        ' Parent id 0 makes Home the root that every other node descends from.
        mHomeNode = AppendNode("Home - " & newObj.ToString(), 0)
        mHomeNode.Tag = newObj

        'SELECT NEW DATA IF NOT ALREADY LOADED
        If Not mbDataLoaded Then

            'Clients
            sSQL = "EXEC LoadClientsNew 0, 0, " & xNullFunctions.iNull(gUsr.RefID, 1, True)

            ' A failed query returns before mbDataLoaded is set, so the next call retries all
            ' three queries; the tree then shows only Home.
            If Not DT.SelectFill(sSQL, "Clients", ds, sErrMsg) Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, "Load Error")
                Return
            End If
            ' The tables are copied so ds can be refilled. If a later query fails, mdsClients
            ' keeps only the tables added so far until the next attempt.
            mdsClients = New DataSet
            mdsClients.Tables.Add(ds.Tables.Item("Clients").Copy)

            'Divisions
            sSQL = "EXEC LoadDivisions " & xNullFunctions.iNull(gUsr.RefID, 1, True) & ", 0"
            If Not DT.SelectFill(sSQL, "Divisions", ds, sErrMsg) Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, "Load Error")
                Return
            End If
            mdsClients.Tables.Add(ds.Tables.Item("Divisions").Copy)

            'Brs & next posting date
            sSQL = "EXEC [LoadAllEligibleBillingRecords]" & IIf(rAll.Checked, 1, 0) & ", " & IIf(rEligible.Checked, NumericUpDown1.Value, 0) & ", " & xNullFunctions.dNull(Today().ToShortDateString, 1, True)

            ' rAll, rEligible and NumericUpDown1 are read only on this first fetch. For example,
            ' with rAll unchecked, rEligible checked and the spinner at 7, the procedure receives
            ' 0, 7 and today's date.
            If Not DT.SelectFill(sSQL, "BRS", ds, sErrMsg) Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, "Load Error")
                Return
            End If
            mdsClients.Tables.Add(ds.Tables.Item("BRS").Copy)
            mbDataLoaded = True
        End If


        If mbHideDivisions Then
            'Client Nodes
            Dim drArr As DataRow()
            ' ParentType = 0 also picks clients that belong to a division, so hiding divisions
            ' flattens those clients up to Home.
            drArr = mdsClients.Tables.Item("Clients").Select("ParentID = 0 OR ParentType = 0")
            For Each row As DataRow In drArr
                LoadClientNode(mHomeNode, row, mdsClients)
            Next
        Else
            'Division Nodes
            Dim drArr As DataRow()
            ' Top-level divisions start a recursion that adds sub-divisions and their clients.
            drArr = mdsClients.Tables.Item("Divisions").Select("ParentID = 0")
            For Each row As DataRow In drArr
                LoadDivisionNode(mHomeNode, row, mdsClients)
            Next

            'Client Nodes
            drArr = mdsClients.Tables.Item("Clients").Select("ParentID = 0")
            ' Only clients without a parent go under Home here; clients owned by a division were
            ' already attached inside LoadDivisionNode.
            For Each row As DataRow In drArr
                LoadClientNode(mHomeNode, row, mdsClients)
            Next
        End If

        mHomeNode.Expanded = True
    End Sub

    ''' <summary>
    ''' Children are added in this order: sub-divisions whose ParentID equals this DivisionID,
    ''' through recursion, then clients with ParentType 0 pointing at it.
    ''' </summary>
    Private Sub LoadDivisionNode(ByRef pn As TreeListNode, ByVal drc As DataRow, ByVal ds As DataSet)
        Dim cn As TreeListNode
        Dim drcArr As DataRow()
        Dim drcDiv As DataRow

        cn = AppendNode(xNullFunctions.sNull(drc("Name"), 0, True), pn.Id)
        cn.Tag = New DataItemObject(drc, DataItemObject.DataItemTypes.Division)

        'Load Sub-Divs
        drcArr = ds.Tables.Item("Divisions").Select("ParentID = " & xNullFunctions.iNull(drc("DivisionID"), 1, True))

        For Each drcDiv In drcArr
            LoadDivisionNode(cn, drcDiv, ds)
        Next


        'Load Clients
        Dim drcClientArr() As DataRow
        Dim drcClient As DataRow
        drcClientArr = ds.Tables.Item("Clients").Select("ParentType = 0 AND ParentID = " & xNullFunctions.iNull(drc("DivisionID"), 1, True), "")
        For Each drcClient In drcClientArr
            LoadClientNode(cn, drcClient, ds)
        Next
    End Sub

    ''' <summary>
    ''' Client rows with ParentType 1 are accounts of the client given by ParentID. They recurse
    ''' through this method, skipping Inactive ones, so accounts can nest to any depth. Billing
    ''' records follow them.
    ''' </summary>
    Private Sub LoadClientNode(ByRef pn As TreeListNode, ByVal drc As DataRow, ByVal ds As DataSet)
        Dim cn As TreeListNode
        Dim drcArr As DataRow()
        Dim drcClient As DataRow

        cn = AppendNode(xNullFunctions.sNull(drc("ClientName"), 0, True), pn.Id)
        cn.Tag = New DataItemObject(drc, DataItemObject.DataItemTypes.Client)

        'Load existing Client Accounts
        drcArr = ds.Tables.Item("Clients").Select("ParentType = 1 AND ParentID = " & xNullFunctions.iNull(drc("ClientID"), 1, True), "")

        For Each drcClient In drcArr
            If Not xNullFunctions.bNull(drcClient("Inactive"), 0, True) Then
                LoadClientNode(cn, drcClient, ds)
            End If
        Next

        'Load BillingRecords
        Dim cdr As DataRow
        ' Reads mdsClients directly instead of ds. Each BRS row with this ClientID becomes a
        ' BillingRecord leaf.
        For Each cdr In mdsClients.Tables.Item("BRS").Select("ClientID = " & xNullFunctions.iNull(drc("ClientID"), 0, True))
            Dim brobj As New BillingRecord(cdr, mDSPostingCodes.Tables.Item("PostingCodes"))
            Dim tn As TreeListNode = AppendNode(brobj.Name, cn.Id)
            brobj.NextPostingDate = xNullFunctions.dNull(cdr("PostingDate"), 0, True)
            ' Keeps only the date and fixes the time at noon, so a posting date of 2:30 AM becomes
            ' 12:00 PM on the same day.
            brobj.NextPostingDate = New Date(brobj.NextPostingDate.Year, brobj.NextPostingDate.Month, brobj.NextPostingDate.Day, 12, 0, 0)
            tn.Tag = brobj
        Next
    End Sub

    Private Function AppendNode(ByVal nodetext As String, ByVal parid As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' Also writes the text into column 0, which the plain tree-list append does not do.
        Dim tnode As TreeListNode = tvMain.AppendNode(nodetext, parid)
        tnode.SetValue(0, nodetext)
        Return tnode
    End Function

    Private Sub LoadBillingRecordImports()
        Try
            clbImports.Items.Clear()
            Dim ds As New DataSet
            Dim sSQL As String = ""
            Dim sErrMsg As String = ""
            Dim dr As DataRow
            Dim item As ComboImportObj
            ' A NULL IsDeleted counts as not deleted. Definitions are sorted by name.
            sSQL = "SELECT ImportDefinitionID,DefinitionName FROM ImportDefinitions WHERE ImportTypeEnum = " & xNullFunctions.iNull(DataImport.Globals.ImportTypes.BillingRecord, 1, True) & " AND (IsDeleted = 0 OR IsDeleted IS NULL) ORDER BY DefinitionName"
            If Not DT.SelectFill(sSQL, "Imports", ds, sErrMsg) Then
                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each dr In ds.Tables("Imports").Rows
                item = New ComboImportObj(xNullFunctions.iNull(dr("ImportDefinitionID"), 1, True), xNullFunctions.sNull(dr("DefinitionName"), 0, True))
                clbImports.Items.Add(item, False)
            Next
        Catch ex As Exception
            ' Because the list is cleared first, an error part way through leaves only the items
            ' added before it.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

End Class
