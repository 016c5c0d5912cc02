''' <summary>
''' Edits a tree of attribute categories and, for the selected category, a grid of its attributes.
''' Loading runs a stored procedure that fills dsAttrib with two tables: table 0 holds categories
''' linked by ParentID, and table 1 holds attributes keyed by CategoryID. AddNodes builds the tree
''' from table 0 and keeps each row in its node's Tag. Category menu actions change the tree and
''' then call Save, which writes every category through AttributeCategory and reloads dsAttrib.
''' Focusing a node copies its attributes into mDTSource for the grid, and each cell edit or row
''' deletion is written through Attribute before the grid is rebuilt from reloaded data.
''' </summary>
Public Class frmAttributeDataSetup

#Region "Private Variables"
	''' <summary>
	''' Replaced by a new DataSet on every load or save, so DataRows held in node Tags still belong
	''' to the earlier DataSet until LoadAttributeData rebuilds the tree.
	''' </summary>
	Private dsAttrib As DataSet
    ''' <summary>
    ''' Stamped on every category that SaveCategory writes; nothing in this form assigns another
    ''' value.
    ''' </summary>
    Private SelectedObjectType As AlmeVo.Enums.ObjectTypes = AlmeVo.Enums.ObjectTypes.Loan
    ''' <summary>
    ''' Source of the Integer Tags given to categories not yet stored: the first added node gets 0,
    ''' the next -1, and so on, until SaveCategory resets it.
    ''' </summary>
    Private newNodeCount As Integer = 0
	''' <summary>
	''' Set when a blank cell value is entered, so that change is not saved.
	''' </summary>
	Private bCancelThisChange As Boolean = False
    Private prevValue As String = ""
	''' <summary>
	''' The table bound to the grid; its row positions double as grid row handles and as attribute
	''' DisplayOrder values.
	''' </summary>
	Private mDTSource As DataTable = Nothing
#End Region

#Region "Public Methods"
	Public Sub New()
        MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

		'Add any initialization after the InitializeComponent() call.

	End Sub
#End Region

#Region "Functions"
	Private Sub frmAttributeDataSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		LoadAttributeData()
	End Sub
	''' <summary>
	''' Rebuilds the whole tree under a single "Categories" root, which has no Tag and is never
	''' written itself; only its children are saved.
	''' </summary>
	Private Sub LoadAttributeData()
		Dim err As String = ""
		Dim SQL As String = ""

		tvMain.Nodes.Clear()
		dsAttrib = New DataSet

		Dim pNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.AppendNode("Categories", -1)
		pNode.SetValue(0, "Categories")

		SQL = "EXEC LoadAttributes 3, 0"
		' The tree is filled only when SelectFill returns True; on failure the tree keeps just the
		' root and err is not shown.
		If Not Globals.DT.SelectFill(SQL, "Attributes", dsAttrib, err) = False Then
			AddNodes(0, pNode)
		End If

		tvMain.ExpandAll()
	End Sub
	''' <summary>
	''' Reloads dsAttrib without touching the tree, so nodes keep their existing Tags.
	''' </summary>
	Private Sub UpdateAttributeData()
		Dim err As String = ""
		Dim SQL As String = ""

		dsAttrib = New DataSet

		SQL = "EXEC LoadAttributes 3, 0"
		Globals.DT.SelectFill(SQL, "Attributes", dsAttrib, err)
	End Sub
	''' <summary>
	''' Top-level categories are those with ParentID 0, and each child is found by recursing with
	''' its own CategoryID; the ParentID links must form a tree, since a row reachable from itself
	''' would recurse without end.
	''' </summary>
	Private Sub AddNodes(ByVal parentID As Integer, ByVal parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
		Dim dRows As DataRow() = dsAttrib.Tables(0).Select("ParentID = " & parentID)

		For Each dr As DataRow In dRows
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.AppendNode(AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True), parentNode.Id)
			node.SetValue(0, AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True))
			' A DataRow Tag is what marks a node as already stored; SaveCategory, DeleteCategory
			' and NodeChanged all branch on it.
			node.Tag = dr

			AddNodes(CInt(AlmeVo.xNullFunctions.iNull(dr("CategoryID"), 0, True)), node)
		Next
	End Sub
	''' <summary>
	''' Children of the root are written with parent ID 0, and each level passes its own CategoryID
	''' down to the next.
	''' </summary>
	Private Sub Save()
		Me.Cursor = Cursors.WaitCursor
		Cursor.Show()

        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In tvMain.Nodes(0).Nodes
            SaveCategory(n, 0)
        Next

        UpdateAttributeData()
        Me.Cursor = Cursors.Default
        Cursor.Show()
	End Sub

	''' <summary>
	''' Example: with A (ID 5) holding B, SaveCategory(A, 0) writes A with ParentID 0 and then calls
	''' SaveCategory(B, 5). On a save error the message is shown and this branch stops, but sibling
	''' calls from the caller's loop still run.
	''' </summary>
	Private Sub SaveCategory(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode, pID As Integer)
        Dim err As String = ""
		If TypeOf n.Tag Is DataRow Then
            Dim ac As New Common_Objects.AttributeCategory(CType(n.Tag, DataRow))
			ac.CategoryName = n.GetValue(0)
            ac.ObjectType = SelectedObjectType
			ac.ParentID = pID
			ac.Save(err)
			If err <> "" Then
				MsgBox(err, MsgBoxStyle.Exclamation, "Save Error")
				Exit Sub
			End If

            For Each n2 As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                ' Children receive ac.CategoryID as it reads after the Save call.
                SaveCategory(n2, ac.CategoryID)
            Next
        Else
            ' A node whose Tag is not a DataRow was added in this session and is written as a new
            ' record with CategoryID 0.
            Dim ac As New Common_Objects.AttributeCategory
            ac.CategoryID = 0  'New category
            ac.CategoryName = n.GetValue(0)
            ac.ObjectType = SelectedObjectType
            ac.ParentID = pID
            ac.Save(err)
            If err <> "" Then
                MsgBox(err, MsgBoxStyle.Exclamation, "Save Error")
                Exit Sub
            End If

            For Each n2 As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                SaveCategory(n2, ac.CategoryID)
            Next
        End If
        ' Runs at the end of every call whose save succeeds, including recursive ones, so the counter
        ' is 0 again after any Save that succeeds.
        newNodeCount = 0

	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub
	''' <summary>
	''' The new category goes under the selected node, or under the root when nothing is selected.
	''' </summary>
	Private Sub cmnuAddNewCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAddNewCategory.Click
		Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
        Dim oneName As String = ""

        If n Is Nothing Then
            n = tvMain.Nodes(0)
        End If

        oneName = InputBox("Please enter the name of the new category:", "New Category")
        ' A cancelled InputBox returns an empty string, so cancelling adds nothing.
        If Not oneName.Trim = "" Then
            Dim n2 As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.AppendNode(oneName, n.Id)
            n2.SetValue(0, oneName)
            ' An Integer Tag rather than a DataRow makes SaveCategory treat the node as new.
            n2.Tag = 0 - newNodeCount 'New category
            newNodeCount += 1

            tvMain.SelectedNode = n2
            ' The new category is stored at once, and the tree is then rebuilt so its node carries
            ' a DataRow Tag.
            Save()
            LoadAttributeData()
        End If
	End Sub

	Private Sub cmnuEditCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEditCategory.Click
		If (tvMain.SelectedNode IsNot Nothing) AndAlso
		   (tvMain.SelectedNode IsNot tvMain.Nodes(0)) Then
            Dim oneName As String = ""
            ' The current display text is offered as the default answer.
            oneName = InputBox("Please enter the new name of the category:", "Edit Category", tvMain.SelectedNode.GetDisplayText(0))
            If Not oneName.Trim = "" Then
                Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
                Dim ac As Common_Objects.AttributeCategory
                If TypeOf n.Tag Is DataRow Then
                    ac = New Common_Objects.AttributeCategory(CType(n.Tag, DataRow))
                Else
                    ac = New Common_Objects.AttributeCategory
                    ac.CategoryID = 0  'New category
                End If
                ac.CategoryName = oneName
                ac.DisplayOrder = tvMain.Nodes(0).Nodes.IndexOf(n)
                ' Save reads each category's name from column 0 of its node, so writing the name
                ' here is what carries it to the database.
                n.SetValue(0, oneName)

                tvMain.SelectedNode = n
                Save()
            End If
        End If
	End Sub
	Private Sub cmnuDeleteCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDeleteCategory.Click
		If (tvMain.SelectedNode IsNot Nothing) AndAlso
		   (tvMain.SelectedNode IsNot tvMain.Nodes(0)) Then
            ' The prompt mentions subcategories only when the node has children.
            If MsgBox("Are you sure you want to delete this category" & IIf(tvMain.SelectedNode.Nodes.Count > 0, " and all of its subcategories", "") & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
				Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode

				' A node not yet stored is removed from the tree first so the Save that follows does not write it back.
				If Not TypeOf n.Tag Is DataRow Then n.ParentNode.Nodes.Remove(n)
				DeleteCategory(n)
                ' Remaining nodes are written again, with parent IDs taken from their place in the
                ' tree.
                Save()
			End If
		End If
	End Sub
	''' <summary>
	''' Only stored nodes reach the database; an unstored node is neither deleted nor removed here.
	''' </summary>
	Private Sub DeleteCategory(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode)
		Dim err As String = ""
		If TypeOf n.Tag Is DataRow Then
			Dim ac As New Common_Objects.AttributeCategory(CType(n.Tag, DataRow))
			ac.Delete(err)

            ' Children are walked from the last index down because each recursive call removes its
            ' node from n.Nodes; going forward, removing index 0 would shift index 1 to 0 and it
            ' would be skipped.
            For i As Integer = n.Nodes.Count - 1 To 0 Step -1
                DeleteCategory(n.Nodes(i))
            Next

			n.ParentNode.Nodes.Remove(n)
		End If
	End Sub

	Private Sub cmnuMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMoveUp.Click
	End Sub
	Private Sub cmnuMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMoveDown.Click
	End Sub
	''' <summary>
	''' The root, or no selection, clears and disables the grid; any other node enables it and loads
	''' its attributes.
	''' </summary>
	Private Sub tvMain_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        If tvMain.SelectedNode IsNot Nothing Then
            If tvMain.SelectedNode IsNot tvMain.Nodes(0) Then
                Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
                Me.dgMain.Enabled = True
                NodeChanged(n)
            Else
                dgMain.DataSource = Nothing
                dgMain.Enabled = False
            End If
        Else
            dgMain.DataSource = Nothing
            dgMain.Enabled = False
        End If

    End Sub

	Private Sub tvMain_NodeChanged(sender As Object, e As DevExpress.XtraTreeList.NodeChangedEventArgs) Handles tvMain.NodeChanged

	End Sub

	Private Sub tvMain_SelectionChanged(sender As Object, e As System.EventArgs) Handles tvMain.SelectionChanged

	End Sub
	''' <summary>
	''' A node whose Tag is not a DataRow uses ID 0, so it shows attributes stored with CategoryID
	''' 0.
	''' </summary>
	Private Sub NodeChanged(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
		Dim intID As Integer = 0

		If TypeOf n.Tag Is DataRow Then
            Dim dr = CType(n.Tag, DataRow)
            intID = CInt(dr("CategoryID"))
		End If

        Dim options = New List(Of String)
        With options
            .AddRange({"string", "integer", "boolean", "date", "money", "decimal"})
        End With

		' Single-column table of the six data type names offered in the DataType lookup.
		Dim dTypes As New DataTable
		dTypes.Columns.Add("Data Type", GetType(String))

		Dim drType As DataRow
		Dim i As Integer

        For i = 0 To options.Count - 1
            drType = dTypes.NewRow
            drType("Data Type") = options(i)
			dTypes.Rows.Add(drType)
		Next

		Dim dt As New DataTable("Attributes")
		dt.Columns.Add("AttributeID", GetType(Integer))
		dt.Columns.Add("Attribute", GetType(String))
		dt.Columns.Add("DataType", GetType(String))
		' A row added through the grid's new-item row starts with DataType "string".
		dt.Columns("DataType").DefaultValue = "string"
		dt.AcceptChanges()

		Dim drs As DataRow() = dsAttrib.Tables(1).Select("CategoryID = " & intID)
		Dim dr2 As DataRow
        For Each dr1 As DataRow In drs

            dr2 = dt.NewRow
            dr2("AttributeID") = AlmeVo.xNullFunctions.iNull(dr1("AttributeID"), 0, True)
            dr2("Attribute") = AlmeVo.xNullFunctions.sNull(dr1("Attribute"), 0, True)
            dr2("DataType") = AlmeVo.xNullFunctions.sNull(dr1("DataType"), 0, True)
            dt.Rows.Add(dr2)
		Next

		' Rows start as Unchanged, so only edits made afterwards count as changes.
		dt.AcceptChanges()

		' Clearing the source before binding makes the grid rebind to the new table.
		dgMain.DataSource = Nothing
		dgMain.DataSource = dt

		mDTSource = dt

        Me.gvMain.Columns("DataType").ColumnEdit = BuildRepositoryLookupItem(dTypes, "Data Type", "Data Type", "Data Type")

        dgMain.ManualLoading = True
		For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
			If gc.FieldName = "AttributeID" Then
				gc.Visible = False
			Else
				gc.Visible = True
			End If
		Next
        dgMain.ManualLoading = False
        dgMain.SetProperties(True, gvMain, False, False)
        gvMain.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True
        gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.True
        gvMain.OptionsBehavior.Editable = True
        dgMain.SetProperties(gvMain)
    End Sub

#Region "Context Menus"
    ''' <summary>
    ''' Delete and Edit are enabled only for a selected non-root node; Move Up and Move Down stay
    ''' disabled whenever the menu opens.
    ''' </summary>
    Private Sub CategoryContextMenu_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles CategoryContextMenu.Opening
        cmnuDeleteCategory.Enabled = False
        cmnuEditCategory.Enabled = False
        cmnuMoveUp.Enabled = False
        cmnuMoveDown.Enabled = False

        If (tvMain.SelectedNode IsNot Nothing) AndAlso
           (tvMain.SelectedNode IsNot tvMain.Nodes(0)) Then
            cmnuDeleteCategory.Enabled = True
            cmnuEditCategory.Enabled = True
        End If
    End Sub
#End Region


	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Dim helpLocation As Point = MousePosition
		ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
	End Sub
	Private Sub frmAttributeDataSetup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		ThemeTools.PaintGradient(Me.ClientRectangle, e)
	End Sub
#End Region

    Private Sub gvMain_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvMain.CellValueChanged
        bCancelThisChange = False
        ' A blank value shows the message and leaves the row unsaved; any other value, in any
        ' column, saves the whole row.
        If Not e.Value Is Nothing And Not bCancelThisChange Then

            If e.Value.ToString.Trim = "" Then
                MsgBox("Attribute name cannot be blank.  You must enter an attribute name before this can be saved",
                       MsgBoxStyle.Exclamation, "Validation Error")
                bCancelThisChange = True

                Exit Sub
            End If
            SaveAttribute(e.RowHandle)

        End If

    End Sub
    Private Sub gvMain_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvMain.CellValueChanging

    End Sub

    ''' <summary>
    ''' The row's values are copied into a clone of the table before removal so they survive it,
    ''' then a new row with those values is inserted at iRow + stepval; e.g. a row at 3 moved up is
    ''' re-inserted at 2. Only the grid order changes here, nothing is written, and any exception is
    ''' ignored.
    ''' </summary>
    Public Sub MoveRow(ByVal dr As DataRow, ByVal stepval As Integer)
        Try
            Dim iRow As Integer = mDTSource.Rows.IndexOf(dr)

            Dim dt As DataTable = mDTSource.Clone
            dt.Rows.Add(dr.ItemArray)

            If Not dr Is Nothing Then
                mDTSource.Rows.Remove(dr)
            End If

            Dim drNew As DataRow = mDTSource.NewRow
            drNew.ItemArray = dt.Rows(0).ItemArray
            ' DataRowCollection.InsertAt appends when the position is past the end, so moving the
            ' last row down leaves it last.
            mDTSource.Rows.InsertAt(drNew, iRow + stepval)
            gvMain.RefreshData()

            dt.Dispose()
            dt = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub gvMain_RowDeleted(ByVal sender As Object, ByVal e As DevExpress.Data.RowDeletedEventArgs) Handles gvMain.RowDeleted

    End Sub
    Private Sub gvMain_RowDeleting(ByVal sender As Object, ByVal e As DevExpress.Data.RowDeletingEventArgs) Handles gvMain.RowDeleting

    End Sub

#Region "Grid Context Menu"
    Private Sub DeleteRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRowToolStripMenuItem.Click
		Dim selectedRowHandle As Integer = gvMain.FocusedRowHandle

        If Not Me.gvMain.GetRow(selectedRowHandle) Is Nothing Then
            ' The focused row handle is used as an index into mDTSource, which holds only while
            ' grid rows appear in table order.
            Dim dr As DataRow = mDTSource.Rows(selectedRowHandle)
            DeleteAttribute(gvMain.GetDataRow(selectedRowHandle))
            mDTSource.Rows.Remove(dr)

            gvMain.RefreshData()

            ' Each remaining row is saved again so its stored DisplayOrder matches its new
            ' position.
            For i As Integer = 0 To mDTSource.Rows.Count - 1
                SaveAttribute(i)
            Next
        End If

        NodeChanged(tvMain.SelectedNode)

	End Sub

    Private Sub MoveUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuItem.Click
        Dim selectedRowHandle As Integer = gvMain.FocusedRowHandle
        If Not Me.gvMain.GetRow(selectedRowHandle) Is Nothing Then
            ' Row 0 cannot move up.
            If selectedRowHandle > 0 Then
                MoveRow(gvMain.GetDataRow(selectedRowHandle), -1)
            End If
        End If
    End Sub

	Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        Dim selectedRowHandle As Integer = gvMain.FocusedRowHandle
        ' Handles at or beyond the table's row count are not moved; the last row passes this check
        ' and stays last in MoveRow.
        If Not selectedRowHandle >= mDTSource.Rows.Count Then
            If Not Me.gvMain.GetRow(selectedRowHandle) Is Nothing Then
                MoveRow(gvMain.GetDataRow(selectedRowHandle), 1)
            End If
        End If
    End Sub
#End Region


#Region "Grid Specific"
    ''' <summary>
    ''' Builds a lookup editor over dts that shows only the display column, sorted by its text, and
    ''' filters by prefix while typing; an empty value shows as blank.
    ''' </summary>
    Private Function BuildRepositoryLookupItem(dts As DataTable, displaymember As String, valuemember As String, colname As String) As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        Dim riLink As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        riLink.DataSource = dts
        riLink.DisplayMember = displaymember
        riLink.ValueMember = valuemember
        riLink.Name = "ril" & colname
        riLink.NullText = ""
        riLink.ImmediatePopup = True
        riLink.AutoComplete = True
        riLink.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard

        riLink.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith

        riLink.PopulateViewColumns()
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = riLink.View

        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns

            If Not gc.FieldName = displaymember Then
                gc.Visible = False
            Else
                gc.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
            End If
        Next

        Return riLink
    End Function

    Private Sub MoveAttributeUp()
        MsgBox("Move attribute UP")
    End Sub

    Private Sub MoveAttributeDown()
        MsgBox("Move attribute DOWN")
    End Sub

    ''' <summary>
    ''' The row is read by grid handle; a null AttributeID becomes 0. CategoryID comes from the
    ''' selected node's DataRow Tag, so a node with an Integer Tag throws here and the exception is
    ''' caught, leaving nothing saved.
    ''' </summary>
    Private Sub SaveAttribute(ByVal rowhandle As Integer)
        Try
            Dim dr As DataRow = gvMain.GetDataRow(rowhandle)

            Dim attid As Integer = AlmeVo.xNullFunctions.iNull(dr("AttributeID"), 0, True)
            Dim att As String = AlmeVo.xNullFunctions.sNull(dr("Attribute"), 0, True)
            Dim datatype As String = AlmeVo.xNullFunctions.sNull(dr("DataType"), 0, True)

            Dim attr As New Common_Objects.Attribute
            attr.AttributeID = attid
            attr.Attribute = att
            attr.DataType = datatype

            attr.CategoryID = CInt(CType(tvMain.SelectedNode.Tag, DataRow)("CategoryID"))
            ' A negative handle (the grid's new-item row) takes the current row count as its
            ' order; with 3 rows, a new attribute gets DisplayOrder 3.
            attr.DisplayOrder = CInt(IIf(rowhandle < 0, mDTSource.Rows.Count, rowhandle))
            Dim err As String = ""

            attr.Save(err)
            If err <> "" Then
                MsgBox(err, MsgBoxStyle.Exclamation, "Save Error")
            End If
            ' Data is reloaded and NodeChanged rebinds the grid to a new mDTSource, after which
            ' the selected node is set again.
            UpdateAttributeData()

            With tvMain
                Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = .SelectedNode
                NodeChanged(n)
                .SelectedNode = n
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only AttributeID is set before Delete is called, and err is not shown.
    ''' </summary>
    Private Sub DeleteAttribute(ByVal dr As DataRow)

        Dim attid As Integer = AlmeVo.xNullFunctions.iNull(dr("AttributeID"), 0, True)

        Dim attr As New Common_Objects.Attribute
        attr.AttributeID = attid
        Dim err As String = ""

        attr.Delete(err)

    End Sub

#End Region

End Class
