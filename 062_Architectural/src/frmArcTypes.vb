' Lets the user maintain architectural status types shown in a list box. The constructor loads
' them, and context-menu items, toolbar buttons and double-click all route to shared add, edit and
' delete routines. The list holds ArcStatusType objects built from rows of the "ST" table filled
' by the LoadArchitecturalStatusTypes procedure. Add and edit go through frmArcStatusConfig
' dialogs, and the list changes only when a dialog returns OK.
Imports ArcClasses

Public Class frmArcTypes
    Public Sub New()

        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        ' The list is filled before the form is shown; a load failure shows a message, and the
        ' form then opens with an empty list.
        LoadExistingTypes()
    End Sub

    ''' <summary>
    ''' Returns False after reporting either a failed fill, which uses the message from sError, or
    ''' an exception; the constructor ignores the result.
    ''' </summary>
    Private Function LoadExistingTypes() As Boolean

        Try
            Dim ds As New DataSet
            Dim sError As String = ""

            'Clear the list
            lstStatusTypes.Items.Clear()

            If Not DT.SelectFill("EXEC [LoadArchitecturalStatusTypes]", "ST", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            For Each dr As DataRow In ds.Tables("ST").Rows
                Dim arType As New ArcStatusType(dr)
                lstStatusTypes.Items.Add(arType)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

        Return True
    End Function
    Private Sub AddStatus()
        Dim frm As New frmArcStatusConfig

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Add the new item to the list
            lstStatusTypes.Items.Add(frm.ArcStatType)
        End If
    End Sub
    Private Sub EditStatus()
        If lstStatusTypes.SelectedItem Is Nothing Then Return

        ' The same object is handed to the dialog, so an edit changes this list entry in place.
        Dim arType = DirectCast(lstStatusTypes.SelectedItem, ArcStatusType)
        Dim frm As New frmArcStatusConfig(arType)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Remove/add the item
            lstStatusTypes.Items.Remove(lstStatusTypes.SelectedItem)
            lstStatusTypes.Items.Add(arType)
        End If
    End Sub
    Private Sub DeleteStatus()
        If lstStatusTypes.SelectedItem Is Nothing Then Return

        Dim arType = DirectCast(lstStatusTypes.SelectedItem, ArcStatusType)
        If MsgBox("Are you sure that you wish to permanently delete " & arType.ToString & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = vbYes Then

            'Genuinely delete the item (no undo)
            arType.IsDeleted = True
            Dim sError As String = ""
            ' If the save fails, the deleted flag is cleared again so the object still in the list
            ' stays unchanged.
            If Not arType.Save(sError) Then
                arType.IsDeleted = False
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If

            lstStatusTypes.Items.Remove(arType)
        End If
    End Sub
    Private Sub mniAddType_Click(sender As Object, e As EventArgs) Handles mniAddType.Click
        AddStatus()
    End Sub

    Private Sub mniEditType_Click(sender As Object, e As EventArgs) Handles mniEditType.Click
        EditStatus()
    End Sub

    Private Sub DeleteFeeTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mniDeleteType.Click
        DeleteStatus()
    End Sub

    Private Sub lstFeeTypes_DoubleClick(sender As Object, e As EventArgs) Handles lstStatusTypes.DoubleClick
        EditStatus()
    End Sub

    Private Sub cmTypes_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmTypes.Opening
        ' Edit and delete are only enabled with a selection; the toolbar buttons are not toggled,
        ' so EditStatus and DeleteStatus check for a selection themselves.
        If lstStatusTypes.SelectedItem Is Nothing Then
            mniDeleteType.Enabled = False
            mniEditType.Enabled = False
        Else
            mniDeleteType.Enabled = True
            mniEditType.Enabled = True
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmArcTypes_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub tsbAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAdd.ItemClick
        AddStatus()
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        EditStatus()
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        DeleteStatus()
    End Sub

End Class
