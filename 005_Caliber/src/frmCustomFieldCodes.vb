''' <summary>
''' Lists the custom field codes that templates may use; new and edited codes go through
''' frmCustomFieldCodeEntry, a deleted code is removed through CustomFieldCode.Delete.
''' </summary>
Public Class frmCustomFieldCodes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list shows each CustomFieldCode by its Code property.
    ''' </summary>
    Friend WithEvents lstCodes As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "Code", .IntegralHeight = False}
    Friend WithEvents btnNew As New Button With {.Text = "New"}
    Friend WithEvents btnEdit As New Button With {.Text = "Edit"}
    Friend WithEvents btnDelete As New Button With {.Text = "Delete"}
    Friend WithEvents btnClose As New Button With {.Text = "Close"}

    Public Sub New()
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        ' RightToLeft flow with Close added first shows the buttons as New, Edit, Delete, Close
        ' from left to right.
        pnl.Controls.AddRange(New Control() {btnClose, btnDelete, btnEdit, btnNew})
        Controls.Add(lstCodes)
        Controls.Add(pnl)
        Text = "Custom Field Codes"
        Size = New Size(420, 480)
        StartPosition = FormStartPosition.CenterParent
        Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' Codes load when the form is shown, not when it is built.
    ''' </summary>
    Private Sub frmCustomFieldCodes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadCodes()
    End Sub

    ''' <summary>
    ''' Reads the codes again from the database each time and replaces the whole list, so the list
    ''' follows the table after every change.
    ''' </summary>
    Private Sub LoadCodes()
        Dim ds As New DataSet
        Dim er As String = ""
        ' Clearing before the query means a failed read leaves an empty list behind the error
        ' message.
        lstCodes.Items.Clear()
        ' SelectFill reports failure by returning False and puts its message in er. Only rows with
        ' IsDeleted = 0 are listed, sorted by Code.
        If Not DT.SelectFill("SELECT * FROM CustomFieldCodes WHERE IsDeleted = 0 ORDER BY Code", "CFC", ds, er) Then
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        For Each dr As DataRow In ds.Tables("CFC").Rows
            ' Each row is wrapped in a CustomFieldCode, which Edit and Delete take back out of the
            ' list.
            lstCodes.Items.Add(New Common_Objects.CustomFieldCode(dr))
        Next
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Using f As New frmCustomFieldCodeEntry
            ' Only an OK from the entry form reloads the list, so a cancelled entry leaves it as
            ' it was.
            If f.ShowDialog(Me) = DialogResult.OK Then LoadCodes()
        End Using
    End Sub

    ''' <summary>
    ''' Double-clicking a code edits it, the same as the Edit button.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click, lstCodes.DoubleClick
        Dim cfc As Common_Objects.CustomFieldCode = TryCast(lstCodes.SelectedItem, Common_Objects.CustomFieldCode)
        ' With nothing selected, Edit does nothing and shows no message.
        If cfc Is Nothing Then Return
        Using f As New frmCustomFieldCodeEntry(cfc)
            If f.ShowDialog(Me) = DialogResult.OK Then LoadCodes()
        End Using
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim cfc As Common_Objects.CustomFieldCode = TryCast(lstCodes.SelectedItem, Common_Objects.CustomFieldCode)
        If cfc Is Nothing Then Return
        ' Anything but Yes cancels the delete.
        If MsgBox("Delete the field code " & cfc.Code & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName) <> MsgBoxResult.Yes Then Return
        Dim er As String = ""
        ' Delete returns False and fills er on failure; the list then stays as it was.
        If cfc.Delete(er) Then
            LoadCodes()
        Else
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' The dialog returns no result; changes are saved through the entry form and Delete as
        ' they happen.
        Close()
    End Sub
End Class
