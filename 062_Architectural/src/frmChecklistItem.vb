' Dialog that edits a checklist item given to its constructor, or a fresh one created on Load when
' given Nothing; Load copies its fields into the controls, Save writes them back only if the name
' isn't blank, and callers read the result from CheckListItem.
Imports SharedObjects

Public Class frmChecklistItem

    ''' <summary>
    ''' Save writes straight into this object, so an item passed in is changed in place, not copied.
    ''' </summary>
    Private curItem As ARC_ChecklistItem
    Public ReadOnly Property CheckListItem() As ARC_ChecklistItem
        Get
            Return curItem
        End Get
    End Property

    Public Sub New(ByVal chklstItem As ARC_ChecklistItem)
        InitializeComponent()

        'Initialize favicon
        Me.Icon = Globals.Favicon

        curItem = chklstItem
    End Sub

    Private Sub frmChecklistItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If curItem Is Nothing Then
            curItem = New ARC_ChecklistItem
            cboRequirementTypes.SelectedIndex = 0
            cboResponsibleParties.SelectedIndex = 0
        Else
            txtName.Text = curItem.Name
            txtDescription.Text = curItem.Description

            ' Combo indices stand directly for the stored values, e.g. RequirementType 2 selects
            ' the third entry, so list order must match.
            cboRequirementTypes.SelectedIndex = curItem.RequirementType
            cboResponsibleParties.SelectedIndex = curItem.ResponsibleParty
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Trim rejects whitespace-only names; exiting without setting DialogResult keeps the
        ' dialog open.
        If txtName.Text.Trim = "" Then
            MsgBox("You must first provide a name for this checklist item. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtName.Focus()
            Exit Sub
        End If

        curItem.Name = txtName.Text
        curItem.Description = txtDescription.Text

        curItem.RequirementType = cboRequirementTypes.SelectedIndex
        curItem.ResponsibleParty = cboResponsibleParties.SelectedIndex

        ' Setting DialogResult closes a modal dialog with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmChecklistItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
