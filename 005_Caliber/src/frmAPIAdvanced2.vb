Imports AlmeVo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports APVBCheckPrinting

Public Class frmAPIAdvanced2
    Inherits DevExpress.XtraEditors.XtraForm
    Private mAPIUserID As Integer

#Region "Form Level Variables"
    Private bDisregardCheckAction As Boolean = True
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' The default of -1 matches what VB converts True to. LoadSelections tests these fields with
    ''' Not, where Not -1 is 0 and Not 0 is -1, so the selected-items branch runs only when the
    ''' value is 0.
    ''' </summary>
    Private mAreasAll As Integer = -1
    Private mClientsAll As Integer = -1
    Private mReadOnly As Boolean = False
    Private mSaveError As String = ""
    Private parentForRootNodes As TreeListNode = Nothing
#End Region

#Region "Form Methods"
    ''' <summary>
    ''' Pre-loads form.
    ''' </summary>
    ''' <param name="dr"></param>
    Public Sub New(ByVal dr As DataRow)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        ' loads the data from the row
        mAPIUserID = xNullFunctions.iNull(dr("APIUserID"), 0, True)

        mAreasAll = xNullFunctions.bNull(dr("AllAreas"), 0, True)
        mClientsAll = xNullFunctions.bNull(dr("AllClients"), 0, True)
        mReadOnly = xNullFunctions.bNull(dr("ReadOnly"), 0, True)
    End Sub

#Region "Helper Methods"
    ''' <summary>
    ''' This will handle the form loading.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmAPIAdvanced2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'grab data
        LoadAPIAreas()
        LoadClients()

        ' select what needs to be selected
        LoadSelections()

        ' flag for form loaded
        bDisregardCheckAction = False
        ' Cleared only after LoadSelections, because setting rgAPI, rgClients and the checks there
        ' raises the change handlers, and they must not enable Save for values that came from the
        ' database.
        bIsLoading = False


        If Me.LookAndFeel.ActiveSkinName = "melribexskin" Then
            ' This skin needs the two buttons shifted 10 pixels left.
            btnCheckAll.Left -= 10
            btnUncheckAll.Left -= 10
        End If
    End Sub

    ''' <summary>
    ''' Loads up the API areas into the tree view.
    ''' </summary>
    Private Sub LoadAPIAreas()

        ' get the data
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSql = ""

        sSql = "EXEC LoadAPIAreas"

        If Globals.DT.SelectFill(sSql, "AA", ds, sError) Then
            Dim dt = ds.Tables("AA")
            ' clear nodes
            tvMain.BeginUnboundLoad()
            tvMain.Nodes.Clear()
            tvMain.EndUnboundLoad()

            ' load the areas into the tree list
            LoadAPIAreaNodes(dt, 0, parentForRootNodes)

        End If
    End Sub

    ''' <summary>
    ''' Loads the API area nodes.
    ''' </summary>
    ''' <param name="dt">API area DataTable.</param>
    ''' <param name="pID">Parent area ID.</param>
    ''' <param name="parentNode">Parent node for assigning child nodes.</param>
    Private Sub LoadAPIAreaNodes(ByVal dt As DataTable, ByVal pID As Integer, ByRef parentNode As TreeListNode)
        ' This call nests once per recursion level. The tree updates only when the outermost
        ' EndUnboundLoad runs.
        tvMain.BeginUnboundLoad()
        ' Loop records with the given parent ID.
        Dim results As DataRow() = dt.Select("ParentID = " & pID, "AreaName")
        For Each dr As DataRow In results
            ' Add the record as a child of the parent node
            Dim currentNode As TreeListNode = tvMain.AppendNode(New Object() {xNullFunctions.sNull(dr("AreaName"), 0, True), xNullFunctions.iNull(dr("APIAreaID"), 0, True)}, parentNode, dr)
            ' Recurse looking for other records for this new node child
            LoadAPIAreaNodes(dt, xNullFunctions.iNull(dr("APIAreaID"), 0, True), currentNode)
        Next
        tvMain.EndUnboundLoad()
    End Sub

    ''' <summary>
    ''' Loads up the clients.
    ''' </summary>
    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSql = ""

        sSql = "EXEC LoadActiveClientList"

        If Globals.DT.SelectFill(sSql, "C", ds, sError) Then
            Dim dt = ds.Tables("C")
            Me.clstMain.Items.Clear()
            For Each dr As DataRow In dt.Rows
                Dim li As New Common_Objects.ListItem(xNullFunctions.sNull(dr.Item("ClientName"), 0, True), xNullFunctions.iNull(dr.Item("ClientID"), 0, True))
                Me.clstMain.Items.Add(li)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads up the selections that are made.
    ''' </summary>
    Private Sub LoadSelections()
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSql = ""

        ' checks to see if we need to select all
        If Not mAreasAll Then

            ' we need to do specific re-selections
            rgAPI.SelectedIndex = 1

            ' grab data
            sSql = "EXEC LoadAPIUserAreas " & xNullFunctions.iNull(mAPIUserID, 1, True)
            If Globals.DT.SelectFill(sSql, "Areas", ds, sError) Then
                ' rows will be specific area ID numbers to select
                For Each dr As DataRow In ds.Tables("Areas").Rows
                    ' Area IDs that are not in the tree are skipped silently.
                    Dim ndHit As TreeListNode = tvMain.FindNodeByFieldValue("APIAreaID", xNullFunctions.iNull(dr("APIAreaID"), 0, True))
                    If ndHit IsNot Nothing Then
                        ndHit.Checked = True
                        ' Expanded so that a checked area is visible when the form opens.
                        ndHit.Expanded = True
                    End If
                Next
            End If
            ' A fresh DataSet keeps the "Areas" table out of the clients fill.
            ds = New DataSet
        End If

        ' checks to see if we need to select all
        If Not mClientsAll Then

            ' we need to do specific re-selections
            rgClients.SelectedIndex = 1

            ' grab data
            sSql = "EXEC LoadAPIUserClients " & xNullFunctions.iNull(mAPIUserID, 1, True)
            If Globals.DT.SelectFill(sSql, "Clients", ds, sError) Then
                ' rows will be specific client ID numbers to select
                For Each dr As DataRow In ds.Tables("Clients").Rows
                    For ii As Integer = 0 To Me.clstMain.Items.Count - 1
                        ' Items match on the ListItem value, which is the ClientID. Every item
                        ' with that ID gets checked.
                        If CType(Me.clstMain.Items.Item(ii).Value, Common_Objects.ListItem).Value = xNullFunctions.iNull(dr.Item("ClientID"), 0, True) Then
                            Me.clstMain.SetItemChecked(ii, True)
                        End If
                    Next
                Next
            End If
        End If

        ' set read only checkbox
        chkReadOnly.Checked = mReadOnly

    End Sub
#End Region
#End Region

#Region "Form Control"
    Private Sub rClientsSelected_CheckedChanged(sender As System.Object, e As System.EventArgs)
        clstMain.Enabled = rgClients.SelectedIndex = 1
        btnCheckAll.Enabled = rgClients.SelectedIndex = 1
        btnUncheckAll.Enabled = rgClients.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Saves the data.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sError As String = ""
        Dim sSql = ""

        ' first do checks for areas and clients for all being selected
        sSql = "UPDATE APIUsers SET AllAreas = " & xNullFunctions.bNull(rgAPI.SelectedIndex = 0, 1, True) & _
                    ", AllClients = " & xNullFunctions.bNull(rgClients.SelectedIndex = 0, 1, True) & _
                    ", ReadOnly = " & xNullFunctions.bNull(chkReadOnly.Checked, 1, True) & _
                    " WHERE APIUserID = " & xNullFunctions.iNull(mAPIUserID, 1, True)
        ' The flags are written first, whichever mode is chosen. The link rows below are then
        ' written to match that mode.
        Globals.DT.ExecuteSQL(sSql, sError, Nothing)
        If sError <> "" Then XtraMessageBox.Show("Settings could not be saved." & vbCrLf & sError) : Exit Sub

        ' API areas
        If rgAPI.SelectedIndex = 1 Then
            ' Every node is written, unchecked ones too, so each link in the tree is set to its
            ' current check state.
            mSaveError = ""
            SaveAreas(tvMain.Nodes)
            sError = mSaveError
        Else
            ' reset areas back to 0 bc doing equality based disallow stuff
            sSql = "DELETE FROM LinkAPIUserToAPIArea WHERE APIUserID = " & xNullFunctions.iNull(mAPIUserID, 1, True)
            Globals.DT.ExecuteSQL(sSql, sError, Nothing)
        End If
        If sError <> "" Then XtraMessageBox.Show("Settings could not be saved." & vbCrLf & sError) : Exit Sub

        ' clients 
        If rgClients.SelectedIndex = 1 Then
            For ii As Integer = 0 To Me.clstMain.Items.Count - 1
                Dim li As Common_Objects.ListItem = CType(Me.clstMain.Items.Item(ii).Value, Common_Objects.ListItem)

                ' do the SetAPIUserToClientLinks sp (sets the link to the value of the checkbox)
                sSql = "EXEC SetAPIUserToClientLinks " & xNullFunctions.iNull(mAPIUserID, 1, True) & ", " & xNullFunctions.iNull(li.Value, 1, True) & _
                            ", " & xNullFunctions.bNull(Me.clstMain.GetItemChecked(ii), 1, True)
                Globals.DT.ExecuteSQL(sSql, sError, Nothing)
                If sError <> "" Then XtraMessageBox.Show("Settings could not be saved." & vbCrLf & sError) : Exit Sub
            Next
        Else
            ' reset clients back to 0 bc doing equality based disallow stuff
            sSql = "DELETE FROM LinkAPIUserToClient WHERE APIUserID = " & xNullFunctions.iNull(mAPIUserID, 1, True)
            Globals.DT.ExecuteSQL(sSql, sError, Nothing)
            If sError <> "" Then XtraMessageBox.Show("Settings could not be saved." & vbCrLf & sError) : Exit Sub
        End If

        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Saves the areas selected.
    ''' </summary>
    ''' <param name="nodes">Collection of nodes.</param>
    Private Sub SaveAreas(ByVal nodes As TreeListNodes)
        Dim sError As String = ""
        Dim sSql = ""

        ' loop through the nodes
        For Each nd As TreeListNode In nodes
            ' do the sp for each node, setting the link
            sSql = "EXEC SetAPIUserToAreaLinks " & xNullFunctions.iNull(mAPIUserID, 1, True) & ", " & xNullFunctions.iNull(CType(nd.Tag, DataRow).Item("APIAreaID"), 1, True) & _
                ", " & xNullFunctions.bNull(nd.Checked, 1, True)
            Globals.DT.ExecuteSQL(sSql, sError, Nothing)
            If sError <> "" Then mSaveError = sError
            ' recurse through children
            SaveAreas(nd.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' Cancel button.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPreview.Click
    End Sub

    ''' <summary>
    ''' Checks all the clients.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCheckAll.Click
        For ii As Integer = 0 To Me.clstMain.Items.Count - 1
            Me.clstMain.SetItemChecked(ii, True)
        Next
    End Sub

    ''' <summary>
    ''' Unchecks all the clients.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnUncheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUncheckAll.Click
        For ii As Integer = 0 To Me.clstMain.Items.Count - 1
            Me.clstMain.SetItemChecked(ii, False)
        Next
    End Sub

    ''' <summary>
    ''' Something changed, enable save.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReadOnly.CheckedChanged, clstMain.ItemCheck
        ' Save is enabled only once loading has finished. After that it stays enabled.
        If Not bIsLoading And Not btnSave.Enabled Then btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Enable/disable based on all/selected clients.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub rgClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rgClients.SelectedIndexChanged
        btnCheckAll.Enabled = rgClients.SelectedIndex = 1
        btnUncheckAll.Enabled = rgClients.SelectedIndex = 1
        clstMain.Enabled = rgClients.SelectedIndex = 1
        If rgClients.SelectedIndex = 0 Then
            ' Switching to All clears the ticks, so going back to Selected starts with an empty
            ' list.
            clstMain.UnCheckAll()
        End If
        If Not bIsLoading And Not btnSave.Enabled Then btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Enable/disable based on all/selected API areas.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub rgAPI_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rgAPI.SelectedIndexChanged
        tvMain.Enabled = rgAPI.SelectedIndex = 1
        If rgAPI.SelectedIndex = 0 Then
            ' Same as for clients: choosing All clears and collapses the tree, so it no longer
            ' shows any earlier selection.
            tvMain.UncheckAll()
            tvMain.CollapseAll()
        End If
        If Not bIsLoading And Not btnSave.Enabled Then btnSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Recurses child nodes and sets them to the same checked state as parent.
    ''' </summary>
    ''' <param name="parentNode">Parent node and check.</param>
    Private Sub checkChangeChildren(ByVal parentNode As TreeListNode)
        If parentNode.HasChildren Then
            For Each nd As TreeListNode In parentNode.Nodes
                ' CheckState is copied instead of Checked, so an indeterminate parent passes that
                ' state on as well.
                nd.CheckState = parentNode.CheckState
                If nd.HasChildren Then
                    checkChangeChildren(nd)
                End If
            Next
        End If
    End Sub

    Private Sub tvMain_AfterCheckNode(sender As System.Object, e As NodeEventArgs) Handles tvMain.AfterCheckNode
        ' if this is a parent node, set all children to same checked state
        If e.Node.HasChildren Then
            checkChangeChildren(e.Node)
        End If
        ' Unlike the other handlers, this one does not test bIsLoading.
        btnSave.Enabled = True
    End Sub
#End Region

End Class
