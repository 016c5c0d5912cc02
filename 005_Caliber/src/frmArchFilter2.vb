' A dialog that picks which architectural request types to filter on, and whether to show entries
' created by homeowners or by CalUsers. The constructor loads the type list from a stored
' procedure, then sets its checks and the two creator checkboxes from the given viewer settings.
' After Save sets DialogResult to OK, the caller reads RequestTypes, ShowHomeOwnerEntries and
' ShowCalUserEntries.
Imports AlmeVo

Public Class frmArchFilter2

    Sub New(vs As Common_Objects.ViewerSettings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        ' The list must be loaded before the settings are applied, because matching walks the
        ' loaded items.
        LoadArcTypes()

        ' An empty settings list leaves chkFilter unchanged and every item unchecked.
        If vs.ArchRequestTypes.Count > 0 Then            'Rather than the viewer settings loading the filter, let this form deliver which ones to filter on
            chkFilter.Checked = True
            For i As Integer = 0 To clbRequestTypes.ItemCount - 1
                ' Items are matched by ComboObj.ID. For example, settings [3, 7] check the items
                ' with ID 3 and 7 and clear all others.
                If vs.ArchRequestTypes.Contains(CType(clbRequestTypes.Items(i), SharedObjects.ComboObj).ID) Then
                    clbRequestTypes.SetItemChecked(i, True)
                Else
                    clbRequestTypes.SetItemChecked(i, False)
                End If
            Next
        End If

        chkCreatedByHO.Checked = vs.ArchShowHomeownerEntries
        chkCreatedByCalUser.Checked = vs.ArchShowCalUserEntries
    End Sub

    Private Sub LoadArcTypes()
        Dim ds As New DataSet
        Dim strError As String = ""
        ' If the procedure fails, the error is shown and the list stays empty.
        If Not DT.ExecuteSPFill("[LoadArchitecturalTypes]", "ARCTypes", ds, strError) Then
            MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim types As New List(Of SharedObjects.ComboObj)
        ' DataSet table lookup ignores case when only one table matches, so this finds the
        ' "ARCTypes" table filled above.
        For Each rw As DataRow In ds.Tables("ArcTypes").Rows
            ' A null ID becomes 0.
            clbRequestTypes.Items.Add(New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(rw.Item("ID"), 0, True)), xNullFunctions.sNull(rw.Item("ArchitecturalType"), 0, True)))
        Next
    End Sub

    Private Sub chkChkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkChkAll.CheckedChanged
        ' chkChkAll acts as a button: every change forces it back to checked.
        chkChkAll.Checked = True
    End Sub

    Private Sub chkChkAll_Click(sender As Object, e As EventArgs) Handles chkChkAll.Click
        chkChkAll.Checked = True
        CheckAll(True)
    End Sub

    Private Sub CheckAll(checked As Boolean)
        For i As Integer = 0 To clbRequestTypes.ItemCount - 1
            clbRequestTypes.SetItemChecked(i, checked)
        Next
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        ' chkUncheckAll is likewise pinned to unchecked.
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        chkUncheckAll.Checked = False
        CheckAll(False)
    End Sub

    Private Sub chkFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilter.CheckedChanged
        If chkFilter.Checked Then
            clbRequestTypes.Enabled = True
            chkChkAll.Enabled = True
            chkUncheckAll.Enabled = True
        Else
            clbRequestTypes.Enabled = False
            chkChkAll.Enabled = False
            chkUncheckAll.Enabled = False
            ' Clearing the checks means re-enabling the filter starts with nothing selected.
            CheckAll(False)
        End If
    End Sub

    ReadOnly Property ShowCalUserEntries As Boolean
        Get
            Return chkCreatedByCalUser.Checked
        End Get
    End Property


    ReadOnly Property ShowHomeOwnerEntries As Boolean
        Get
            Return chkCreatedByHO.Checked
        End Get
    End Property

    Public Property ReloadVisible As Boolean
        Get
            Return lblReload.Visible
        End Get
        Set(value As Boolean)
            lblReload.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty list when the filter is off. The constructor reads an empty list as "filter
    ''' off", so the state survives a round trip through the settings.
    ''' </summary>
    ReadOnly Property RequestTypes As List(Of Integer)
        Get
            Dim types As New List(Of Integer)
            If chkFilter.Checked Then
                For i As Integer = 0 To clbRequestTypes.CheckedItemsCount - 1
                    types.Add(CType(clbRequestTypes.CheckedItems()(i), SharedObjects.ComboObj).ID)
                Next
            End If
            Return types
        End Get
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
