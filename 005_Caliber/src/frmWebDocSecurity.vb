' Shows which client contact groups can see a web item and lets the user change that. The
' constructor keeps an access bitmask, a client ID, an item type and an item ID. Load fills the
' group list, decodes bits 4 and 2 of the mask into two checkboxes, then ticks groups already
' linked to the item. That order matters because ticking matches rows against the list's
' DataSource. Save and Cancel only set DialogResult and write nothing to the database.
Imports AlmeVo

Public Class frmWebDocSecurity
    Private mClientID As Integer = 0
    Private mAuthType As Integer
    Private mItemType As Integer
    Private mCategoryID As Integer

    Public Sub New(ByVal authType As Integer, ByVal cID As Integer, ByVal itemType As Integer, ByVal CategoryID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mClientID = cID
        mAuthType = authType
        mItemType = itemType
        mCategoryID = CategoryID
    End Sub

    Private Sub frmWebDocSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a client, item 1 of rgCC (the option that enables picking groups) is disabled;
        ' the group list is loaded in both branches.
        If mClientID > 0 Then
            LoadClientContactGroups()
            rgCC.Properties.Items(0).Enabled = True
        Else
            rgCC.Properties.Items(1).Enabled = False
            LoadClientContactGroups()
        End If

        ' The mask is decoded by subtracting the higher bit first. For 6: 6 >= 4 ticks client
        ' contacts and leaves 2, and 2 >= 2 ticks owners. For 5, only client contacts is ticked
        ' and the remaining 1 is ignored.
        Dim rch As Integer = mAuthType
        chkOwners.Checked = False
        chkClientContacts.Checked = False
        If rch >= 4 Then
            chkClientContacts.Checked = True
            rch = rch - 4
        End If
        If rch >= 2 Then
            chkOwners.Checked = True
            rch = rch - 2
        End If

        ' Existing links are read only when contacts are allowed and a real client is set, and
        ' only after the group list has been bound.
        If chkClientContacts.Checked And mClientID > 0 Then
            LoadCurrentSecuritySettings()
        End If
    End Sub

    ''' <summary>
    ''' Matches each linked ContactGroupID against the bound list items and ticks the one found at
    ''' that index. Any match switches rgCC to index 1, the specific-groups choice.
    ''' </summary>
    Private Sub LoadCurrentSecuritySettings()
        Dim ds As New DataSet
        Dim Err As String = ""
        Dim selcChecked As Boolean = False
        Dim tmpStr As String = ""

        tmpStr = "SELECT * FROM LinkClientContactGroupToWebItem WHERE ClientID = " & xNullFunctions.iNull(mClientID, 1, True) & _
                " AND ItemType = " & xNullFunctions.iNull(mItemType, 1, True) & _
                " AND ItemID = " & xNullFunctions.iNull(mCategoryID, 1, True)
        If Globals.DT.SelectFill(tmpStr, "L", ds, Err) Then
            For Each row As DataRow In ds.Tables("L").Rows
                Dim GroupID As Integer = AlmeVo.xNullFunctions.iNull(row("ContactGroupID"), 0, True)
                ' The search stops at the first item with that value; linked IDs with no listed
                ' group are skipped.
                For Each item As Common_Objects.ListItem In clstGroups.DataSource
                    If item.Value = GroupID Then
                        clstGroups.SetItemChecked(clstGroups.DataSource.IndexOf(item), True)
                        selcChecked = True
                        Exit For
                    End If
                Next
            Next
        End If
        ' With no match, rgCC keeps whatever selection it already had.
        If selcChecked Then
            rgCC.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Binds the client's non-deleted groups, sorted by name, as text/value items, so the item
    ''' indexes follow that sort order.
    ''' </summary>
    Private Sub LoadClientContactGroups()
        Dim ds As New DataSet
        Dim Err As String = ""
        Dim lstExisting As New ArrayList
        Dim tmpStr As String = ""

        clstGroups.Items.Clear()
        tmpStr = "SELECT GroupID, GroupName FROM ContactGroups " & _
            "WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True) & " ORDER BY GroupName"
        If Globals.DT.SelectFill(tmpStr, "CG", ds, Err) Then
            Dim lst As New List(Of Common_Objects.ListItem)
            For Each row As DataRow In ds.Tables("CG").Rows
                lst.Add(New Common_Objects.ListItem(xNullFunctions.sNull(row("GroupName"), 0, True), AlmeVo.xNullFunctions.iNull(row("GroupID"), 0, True)))
            Next
            clstGroups.DataSource = lst
            clstGroups.DisplayMember = "Text"
            clstGroups.ValueMember = "Value"
            For Each item As Object In clstGroups.Items
                If lstExisting.Contains(CType(item, Common_Objects.ListItem).Value) Then
                    clstGroups.SetItemChecked(clstGroups.Items.IndexOf(item), True)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' This also runs when Load changes Checked, so the panel follows the decoded mask.
    ''' </summary>
    Private Sub chkClientContacts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClientContacts.CheckedChanged
        pnlCC.Enabled = chkClientContacts.Checked
    End Sub

    ''' <summary>
    ''' The group list and the check-all and uncheck-all buttons work only while the specific-groups
    ''' option (index 1) is selected.
    ''' </summary>
    Private Sub rSelectedGroups_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rgCC.SelectedIndexChanged
        clstGroups.Enabled = (rgCC.SelectedIndex = 1)
        pbCheckAll.Enabled = rgCC.SelectedIndex = 1
        pbUncheckAll.Enabled = rgCC.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Returning OK closes the modal dialog; any saving has to happen outside this class.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Ticks every row by index, whatever the list's enabled state.
    ''' </summary>
    Private Sub pbCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCheckAll.Click
        For i As Integer = 0 To clstGroups.Items.Count - 1
            clstGroups.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub pbUncheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbUncheckAll.Click
        For i As Integer = 0 To clstGroups.Items.Count - 1
            clstGroups.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Redraws the gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmWebDocSecurity_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
