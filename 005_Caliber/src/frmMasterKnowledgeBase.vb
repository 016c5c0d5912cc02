''' <summary>
''' Edits the master knowledge base: the violation and maintenance categories (LoadMasterKBCategories)
''' and their items (LoadMasterKBItems). The selected category or item is edited in the property grid
''' and written through its Save; a change is announced through
''' EventFactory.Factory.RaiseMasterKnowledgeBaseItemsChanged so open client settings reload.
''' </summary>
Public Class frmMasterKnowledgeBase
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboType As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents lstCategories As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Friend WithEvents lstItems As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Friend WithEvents pgEdit As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
    Friend WithEvents btnNewCategory As New Button With {.Text = "New Category", .AutoSize = True}
    Friend WithEvents btnNewItem As New Button With {.Text = "New Item", .AutoSize = True}
    Friend WithEvents btnSave As New Button With {.Text = "Save", .AutoSize = True}
    Friend WithEvents btnDelete As New Button With {.Text = "Delete", .AutoSize = True}
    Friend WithEvents btnClose As New Button With {.Text = "Close", .AutoSize = True, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Dim grid As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .RowCount = 1}
        For i As Integer = 1 To 3
            grid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.3F))
        Next
        Dim pnlCat As New Panel With {.Dock = DockStyle.Fill}
        ' The list is added before the combo on purpose. WinForms docks the control added last
        ' first, so the combo takes the top edge and the list fills the space under it. In the
        ' other order the list would run underneath the combo.
        pnlCat.Controls.Add(lstCategories)
        pnlCat.Controls.Add(cboType)
        grid.Controls.Add(pnlCat, 0, 0)
        grid.Controls.Add(lstItems, 1, 0)
        grid.Controls.Add(pgEdit, 2, 0)
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
        pnl.Controls.AddRange(New Control() {btnNewCategory, btnNewItem, btnSave, btnDelete, btnClose})
        ' The same docking order applies here. The button panel, added last, claims the bottom
        ' edge first, and the grid fills what remains above it.
        Controls.Add(grid)
        Controls.Add(pnl)
        cboType.Items.AddRange(New Object() {Common_Objects.KBCategory.KBCategoryTypes.Violation, Common_Objects.KBCategory.KBCategoryTypes.Maintenance})
        Text = "Master Knowledge Base"
        Size = New Size(900, 560)
        StartPosition = FormStartPosition.CenterParent
        ' btnClose already returns DialogResult.Cancel, so making it the CancelButton lets Escape
        ' close the form without a click handler.
        CancelButton = btnClose
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Private ReadOnly Property CurrentType As Common_Objects.KBCategory.KBCategoryTypes
        Get
            ' This depends on the combo having a selection. Load selects the first entry,
            ' Violation, before any category work runs.
            Return CType(cboType.SelectedItem, Common_Objects.KBCategory.KBCategoryTypes)
        End Get
    End Property

    Private Sub frmMasterKnowledgeBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Changing the index raises cboType_SelectedIndexChanged, which does the first category
        ' load. Until then both lists are empty.
        cboType.SelectedIndex = 0
    End Sub

    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged
        LoadCategories(0)
    End Sub

    ''' <summary>
    ''' selectID lets a reload keep the category just saved selected. Callers pass 0 when nothing
    ''' should be reselected.
    ''' </summary>
    Private Sub LoadCategories(selectID As Integer)
        Dim ds As New DataSet
        Dim er As String = ""
        ' Clearing both lists and the grid first drops unsaved new entries and anything from the
        ' other type. After a failed load everything stays empty.
        lstCategories.Items.Clear()
        lstItems.Items.Clear()
        pgEdit.SelectedObject = Nothing
        Dim params() As OleDb.OleDbParameter = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, CInt(CurrentType), "@KBCatType", ParameterDirection.Input)}
        If Not DT.ExecuteSPFill("[LoadMasterKBCategories]", params, "Categories", ds, er) Then
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        For Each dr As DataRow In ds.Tables("Categories").Rows
            Dim cat As New Common_Objects.KBCategory(dr)
            lstCategories.Items.Add(cat)
            ' Setting SelectedItem raises lstCategories_SelectedIndexChanged, which shows the
            ' category in the grid and loads its items.
            If cat.KBCatID = selectID Then lstCategories.SelectedItem = cat
        Next
    End Sub

    Private Sub LoadItems(cat As Common_Objects.KBCategory, selectID As Integer)
        Dim ds As New DataSet
        Dim er As String = ""
        lstItems.Items.Clear()
        Dim params() As OleDb.OleDbParameter = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, cat.KBCatID, "@KBCatID", ParameterDirection.Input)}
        If Not DT.ExecuteSPFill("[LoadMasterKBItems]", params, "Items", ds, er) Then
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        For Each dr As DataRow In ds.Tables("Items").Rows
            Dim itm As New Common_Objects.KBItem(dr)
            lstItems.Items.Add(itm)
            ' Setting SelectedItem raises lstItems_SelectedIndexChanged, so the reselected item
            ' replaces the category in the property grid.
            If itm.KBItemID = selectID Then lstItems.SelectedItem = itm
        Next
    End Sub

    Private Sub lstCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategories.SelectedIndexChanged
        Dim cat As Common_Objects.KBCategory = TryCast(lstCategories.SelectedItem, Common_Objects.KBCategory)
        pgEdit.SelectedObject = cat
        If cat Is Nothing Then
            lstItems.Items.Clear()
        ElseIf cat.KBCatID > 0 Then
            LoadItems(cat, 0)
        End If
    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        ' Losing the selection leaves the grid on the last object rather than clearing it.
        If lstItems.SelectedItem IsNot Nothing Then pgEdit.SelectedObject = lstItems.SelectedItem
    End Sub

    Private Sub btnNewCategory_Click(sender As Object, e As EventArgs) Handles btnNewCategory.Click
        ' The new category exists only in the list until Save. Any reload, such as switching the
        ' type, discards it.
        Dim cat As New Common_Objects.KBCategory With {.KBCatType = CurrentType, .CategoryName = "New Category"}
        lstCategories.Items.Add(cat)
        lstCategories.SelectedItem = cat
    End Sub

    Private Sub btnNewItem_Click(sender As Object, e As EventArgs) Handles btnNewItem.Click
        Dim cat As Common_Objects.KBCategory = TryCast(lstCategories.SelectedItem, Common_Objects.KBCategory)
        ' A new item stores its category's database ID, so the category must be saved first. ID 0
        ' marks an unsaved one.
        If cat Is Nothing OrElse cat.KBCatID = 0 Then
            MsgBox("Select a saved category first.", MsgBoxStyle.Information, gBrandName)
            Return
        End If
        ' The item type is the category type taken as an integer, so items always follow their
        ' category's type.
        Dim itm As New Common_Objects.KBItem With {.KBCatID = cat.KBCatID, .KBItemType = CInt(cat.KBCatType), .ItemName = "New Item"}
        lstItems.Items.Add(itm)
        lstItems.SelectedItem = itm
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim er As String = ""
        Dim cat As Common_Objects.KBCategory = TryCast(pgEdit.SelectedObject, Common_Objects.KBCategory)
        Dim itm As Common_Objects.KBItem = TryCast(pgEdit.SelectedObject, Common_Objects.KBItem)
        ' The grid holds a single object, so at most one of cat and itm is set. A failed Save
        ' falls through to the Else branch: nothing reloads and no change event is raised.
        If cat IsNot Nothing AndAlso cat.Save(er) Then
            ' Reloading by the category's ID reselects it. That in turn reloads its items through
            ' the selection handler.
            LoadCategories(cat.KBCatID)
        ElseIf itm IsNot Nothing AndAlso itm.Save(er) Then
            ' The item is reloaded under the category still selected in the left list, with the
            ' saved item reselected.
            Dim owner As Common_Objects.KBCategory = TryCast(lstCategories.SelectedItem, Common_Objects.KBCategory)
            If owner IsNot Nothing Then LoadItems(owner, itm.KBItemID)
        Else
            Return
        End If
        ' This is reached only after a successful save, so listeners reload only on a real change.
        EventFactory.Factory.RaiseMasterKnowledgeBaseItemsChanged()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim er As String = ""
        Dim obj As Object = pgEdit.SelectedObject
        If obj Is Nothing Then Return
        If MsgBox("Delete '" & obj.ToString & "'?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName) <> MsgBoxResult.Yes Then Return
        Dim cat As Common_Objects.KBCategory = TryCast(obj, Common_Objects.KBCategory)
        Dim itm As Common_Objects.KBItem = TryCast(obj, Common_Objects.KBItem)
        ' A category with ID 0 was never saved. It is removed just by reloading the list, with no
        ' database call.
        If cat IsNot Nothing AndAlso (cat.KBCatID = 0 OrElse cat.Delete(er)) Then
            LoadCategories(0)
        ElseIf itm IsNot Nothing AndAlso (itm.KBItemID = 0 OrElse itm.Delete(er)) Then
            Dim owner As Common_Objects.KBCategory = TryCast(lstCategories.SelectedItem, Common_Objects.KBCategory)
            If owner IsNot Nothing Then LoadItems(owner, 0)
        Else
            ' er is filled only when a Delete call fails. With nothing to delete there is no
            ' message.
            If er <> "" Then MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        EventFactory.Factory.RaiseMasterKnowledgeBaseItemsChanged()
    End Sub
End Class
