''' <summary>
''' Builds a checkable two-level tree from the caller's DataSet, then returns the checked
''' lower-level rows when OK is pressed. The constructor adds one top node per "Clients" row, sorted
''' by name, and under it one child per "Items" row with the same ClientID. Each child's Tag holds
''' its source DataRow, and btnOK_Click copies the Tags of checked children into SelectedRows.
''' Checking a client node changes its children through AfterCheckNode, while CheckAll sets both
''' levels directly. Callers read SelectedRows and Description after DialogResult becomes OK.
''' </summary>
Public Class frmClientAndpaymentSelect
    Private arSelected As New ArrayList
    Private arSelectedUnitAccounts As New ArrayList
    Private arSelectedPaymentPlans As New ArrayList
    Private mbLoading As Boolean = False

    Public Sub New(ds As DataSet)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Me.DialogResult = DialogResult.None
        mbLoading = True
        tvMain.Nodes.Clear()
        ' This changes the caller's DataSet, and adding a column whose name already exists throws,
        ' so the same DataSet cannot be passed to a second instance.
        ds.Tables("Clients").Columns.Add("used", GetType(String))

        tvMain.ClearNodes()
        tvMain.BeginUnboundLoad()
        tvMain.Columns.Add(New DevExpress.XtraTreeList.Columns.TreeListColumn)
        tvMain.OptionsView.ShowCheckBoxes = True
        ' Built-in cascading is off, so tvMain_AfterCheckNode handles checking children, one level
        ' deep.
        tvMain.OptionsBehavior.AllowRecursiveNodeChecking = False

        ' An empty filter selects every row, and the second argument sorts the rows by ClientName.
        For Each drClients As DataRow In ds.Tables("Clients").Select("", "ClientName")
            Dim sActive() As String = SharedObjects.Functions.DECRYPT64(AlmeVo.xNullFunctions.sNull(drClients("Active"), 0, True)).Split("|")
            Dim mNodeClient As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.AppendNode(AlmeVo.xNullFunctions.sNull(drClients("ClientName"), 0, True), -1)
            mNodeClient.SetValue(0, AlmeVo.xNullFunctions.sNull(drClients("ClientName"), 0, True))
            Dim cbo As New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(drClients("ClientID"), 0, True)), AlmeVo.xNullFunctions.sNull(drClients("ClientName"), 0, True), AlmeVo.Enums.ObjectTypes.ClientAccount)
            mNodeClient.Tag = cbo
            mNodeClient.Checked = True
            ' The ClientID is joined into the filter text, so only this client's item rows become
            ' its children.
            For Each drAcctlssnItems As DataRow In ds.Tables("Items").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(cbo.ID, 1, True))
                Dim sPayeeName As String = AlmeVo.xNullFunctions.sNull(drAcctlssnItems("PayeeName"), 0, True)
                Dim DecAmount As Decimal = AlmeVo.xNullFunctions.decNull(drAcctlssnItems("Amount"), 0, True, Nothing)

                ' The label is the payee name followed by the formatted amount, and the Tag below
                ' keeps the original DataRow for the caller.
                Dim mNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.AppendNode(sPayeeName & " " & Functions.FormatCurrency(DecAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), mNodeClient.Id)
                mNode.SetValue(0, sPayeeName & " " & Functions.FormatCurrency(DecAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                mNode.Tag = drAcctlssnItems
                mNode.Checked = True
            Next

        Next

        tvMain.EndUnboundLoad()

        tvMain.ExpandAll()
        Application.DoEvents()
        mbLoading = False
    End Sub

    Public ReadOnly Property SelectedRows() As ArrayList
        Get
            Return arSelected
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return txtDescription.Text.Trim
        End Get
    End Property


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A new list on each click keeps repeated OK presses from adding the same rows twice.
        arSelected = New ArrayList

        For Each mNode As DevExpress.XtraTreeList.Nodes.TreeListNode In tvMain.Nodes
            For Each mNodeChild As DevExpress.XtraTreeList.Nodes.TreeListNode In mNode.Nodes
                ' Only children are collected, so a checked client with every child unchecked adds
                ' nothing.
                If mNodeChild.Checked Then arSelected.Add(mNodeChild.Tag)
            Next
        Next
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        CheckAll(True)
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        CheckAll(False)
    End Sub

    ''' <summary>
    ''' Both levels are set directly, so the result does not rely on the check events.
    ''' </summary>
    Private Sub CheckAll(checked As Boolean)
        For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvMain.Nodes
            node.Checked = checked
            For Each childNode As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
                childNode.Checked = checked
            Next
        Next
    End Sub

    Private Sub frmClientAndUnitAccountSelect_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub tvMain_AfterCheckNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvMain.AfterCheckNode
        ' The children follow the parent's new state, but unchecking a child leaves its parent
        ' checked.
        If e.Node.HasChildren Then
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In e.Node.Nodes
                node.Checked = e.Node.Checked
            Next
        End If
    End Sub
End Class
