' Shows a dialog for choosing who can see a web item. A packed access value is decoded into the
' owner and client-contact checkboxes. The client's contact groups fill a checked list, and the
' groups already linked to this item are then ticked. The Save and Cancel buttons only set
' DialogResult, so the chosen settings stay on the form's controls.
Imports SharedObjects
Imports Common_Objects
Imports AlmeVo

Public Class frmWebDocSecurity
    ''' <summary>
    ''' A client ID of zero or less disables the choice of specific groups and skips loading the
    ''' existing links.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mAuthType As Integer
    Private mItemType As Integer
    Private mCategoryID As Integer

    ''' <summary>
    ''' authType is a packed value of flags, where 4 means client contacts and 2 means owners.
    ''' </summary>
    Public Sub New(ByVal authType As Integer, ByVal cID As Integer, ByVal itemType As Integer, CategoryID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mClientID = cID
        mAuthType = authType
        mItemType = itemType
        mCategoryID = CategoryID

    End Sub

    Private Sub frmWebDocSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The groups are loaded in both branches; only whether the selected-groups option can be
        ' used depends on having a client.
        If mClientID > 0 Then
            LoadClientContactGroups()
            rSelectedGroups.Enabled = True
        Else
            rSelectedGroups.Enabled = False
            LoadClientContactGroups()
        End If

        Dim tempAuthType As Integer = mAuthType

        Me.chkOwners.Checked = False
        Me.chkClientContacts.Checked = False

        ' The flags are taken off from highest to lowest by subtraction. For example, 6 checks
        ' client contacts, leaves 2, and then checks owners. A value of 2 checks only owners, and
        ' 1 checks neither.
        If tempAuthType >= 4 Then
            Me.chkClientContacts.Checked = True
            tempAuthType = tempAuthType - 4
        End If
        If tempAuthType >= 2 Then
            Me.chkOwners.Checked = True
            tempAuthType = tempAuthType - 2
        End If

        ' This must run after LoadClientContactGroups, because it ticks items that are already in
        ' the list.
        If Me.chkClientContacts.Checked And mClientID > 0 Then
            LoadCurrentSecuritySettings()
        End If

    End Sub

    Private Sub LoadCurrentSecuritySettings()
        Dim linkSet As New DataSet
        Dim dtErrMsg As String = ""
        Dim hasSelect As Boolean = False
        Dim sql$ = ""

        sql = "SELECT * FROM LinkClientContactGroupToWebItem " & _
        "WHERE ClientID = " & xNullFunctions.iNull(mClientID, 1, True) & " AND ItemType = " & xNullFunctions.iNull(mItemType, 1, True) & " AND ItemID = " & xNullFunctions.iNull(mCategoryID, 1, True)

        If Globals.DT.SelectFill(sql, "L", linkSet, dtErrMsg) Then
            ' Each link row is matched by group ID against the list item values, and only the
            ' first matching item is ticked. Rows with no matching item are ignored.
            For Each tDr As DataRow In linkSet.Tables("L").Rows
                Dim contactGroupID As Integer = xNullFunctions.iNull(tDr.Item("ContactGroupID"), 0, True)
                For Each lItem As ListItem In Me.clstGroups.Items
                    If lItem.Value = contactGroupID Then
                        clstGroups.SetItemChecked(clstGroups.Items.IndexOf(lItem), True)
                        hasSelect = True
                        Exit For
                    End If
                Next
            Next
        End If

        ' The radio button is checked only when at least one item matched. Its CheckedChanged
        ' handler then turns the list and the bulk buttons on or off to match.
        Me.rSelectedGroups.Checked = hasSelect
    End Sub


    Private Sub LoadClientContactGroups()
        Dim groupSet As New DataSet
        Dim dtErrMsg As String = ""
        Dim lItem As ListItem
        Dim checkedGroups As New ArrayList
        Dim sql$ = ""

        ' The list is cleared first so that loading again does not add duplicate items.
        Me.clstGroups.Items.Clear()

        sql = "SELECT GroupID, GroupName FROM ContactGroups WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True) & " ORDER BY GroupName"
        If Globals.DT.SelectFill(sql, "CG", groupSet, dtErrMsg) Then
            For Each tDr As DataRow In groupSet.Tables("CG").Rows
                ' The visible text is the group name and the value is the group ID, which
                ' LoadCurrentSecuritySettings compares against.
                lItem = New ListItem( _
                xNullFunctions.sNull(tDr.Item("GroupName"), 0, True), _
                xNullFunctions.iNull(tDr.Item("GroupID"), 0, True))
                With clstGroups
                    .Items.Add(lItem, checkedGroups.Contains(lItem.Value))
                End With
            Next
        End If

    End Sub

    Private Sub chkClientContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientContacts.CheckedChanged
        ' Setting Checked in Load also fires this handler, so the panel's state always follows the
        ' checkbox.
        Me.pnlCC.Enabled = chkClientContacts.Checked
    End Sub

    Private Sub rSelectedGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rSelectedGroups.CheckedChanged
        ' The group list and the check-all and uncheck-all buttons are usable only while specific
        ' groups are chosen.
        Me.clstGroups.Enabled = rSelectedGroups.Checked
        Me.pbCheckAll.Enabled = rSelectedGroups.Checked
        Me.pbUncheckAll.Enabled = rSelectedGroups.Checked
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Nothing is saved here, and a modal dialog closes once DialogResult is set.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub pbCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCheckAll.Click
        For i As Integer = 0 To clstGroups.Items.Count - 1
            clstGroups.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub pbUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbUncheckAll.Click
        For i As Integer = 0 To clstGroups.Items.Count - 1
            clstGroups.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub frmWebDocSecurity_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The background gradient is drawn again on every paint so that it covers the current
        ' client area.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
