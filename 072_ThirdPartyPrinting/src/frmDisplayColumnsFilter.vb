' Lets the user choose and order the columns for a print job in a checked list built from a
' PrintJobFormSettings. On load, the saved display columns appear first and checked, followed by
' the rest of the columns unchecked. The up and down buttons move the selected item while keeping
' its check state. DisplayColumns reads back the checked items in their current order, and the
' Save and Cancel buttons set the dialog result.
Imports System.Collections.Generic
Imports DevExpress.XtraEditors

Imports ControlsLib
Imports SharedObjects

Public Class frmDisplayColumnsFilter

    Private bIsLoading As Boolean = True
    Private settings As PrintJobFormSettings

    ''' <summary>
    ''' The list is rebuilt on every read from the list's current order, so it reflects any up or
    ''' down moves and leaves out unchecked items. For example, a list of A checked, C, B checked
    ''' returns A and B.
    ''' </summary>
    Public ReadOnly Property DisplayColumns() As List(Of String)
        Get
            Dim lstColumns As New List(Of String)
            For indexCount As Integer = 0 To clstFields.Items.Count - 1
                If clstFields.GetItemChecked(indexCount) Then
                    lstColumns.Add(clstFields.Items(indexCount).ToString)
                End If
            Next
            Return lstColumns
        End Get
    End Property

    Public Sub New(ByVal fset As PrintJobFormSettings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        settings = fset
    End Sub

    Private Sub frmDisplayColumnsFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no settings the list stays empty, so DisplayColumns returns an empty list.
        If settings IsNot Nothing Then
            Dim strColumns() As String = settings.AllColumns
            Dim lstSelCols As List(Of String) = settings.DisplayColumns
            'get all columns and remove the selected columns. 
            Dim alColumns As New ArrayList
            For count As Integer = 0 To strColumns.Length - 1
                alColumns.Add(strColumns(count))
            Next
            'first add the userselected columns to the list and mark them as checked.
            'all the added user selected columns are removed from the master list.
            For Each item As String In lstSelCols
                ' Saved columns keep their stored order and are added even if AllColumns lacks
                ' them. For example, all columns A, B, C with saved C, A give C checked, A
                ' checked, B.
                clstFields.Items.Add(item, True)
                If alColumns.Contains(item) Then
                    alColumns.Remove(item)
                End If
            Next

            For Each na As String In alColumns
                'display all the avialable columns that are not in the list.
                clstFields.Items.Add(na)
            Next

        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        'move an item in the list
        If clstFields.SelectedIndex > 0 Then
            Dim iIndex As Integer = clstFields.SelectedIndex
            Dim sltext As String = CStr(clstFields.SelectedItem)
            Dim isselected As Boolean = clstFields.GetItemChecked(clstFields.SelectedIndex)
            ' A reinserted item comes back unchecked, so the captured text and check state are
            ' applied again. Restoring the selection lets repeated clicks keep moving the same
            ' item.
            clstFields.Items.RemoveAt(iIndex)
            clstFields.Items.Insert(iIndex - 1, sltext)
            clstFields.SetItemChecked(iIndex - 1, isselected)
            clstFields.SelectedIndex = iIndex - 1
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        'move an item down in the list
        If clstFields.SelectedIndex >= 0 AndAlso clstFields.SelectedIndex < clstFields.Items.Count - 1 Then
            Dim iIndex As Integer = clstFields.SelectedIndex
            Dim sltext As String = CStr(clstFields.SelectedItem)
            Dim isselected As Boolean = clstFields.GetItemChecked(clstFields.SelectedIndex)
            clstFields.Items.RemoveAt(iIndex)
            clstFields.Items.Insert(iIndex + 1, sltext)
            clstFields.SetItemChecked(iIndex + 1, isselected)
            clstFields.SelectedIndex = iIndex + 1
        End If
    End Sub

    Private Sub clstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstFields.SelectedIndexChanged
        btnUp.Enabled = (clstFields.SelectedIndex > 0)
        ' With no selection the index is -1, so Down can stay enabled; the click handler's own
        ' bounds check covers that case.
        btnDown.Enabled = (clstFields.SelectedIndex < clstFields.Items.Count - 1)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a modally shown form with that result.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    
    Private Sub frmDisplayColumnsFilter_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient background over the whole client area on each paint.
        Globals.PaintGradient(ClientRectangle, e)
    End Sub
End Class
