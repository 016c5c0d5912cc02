' Dialog for choosing one scheduled task type from a fixed list; the caller reads SelectedTaskTYpe
' after the dialog closes.
Imports AlmeVo
Imports ThemeTools
Public Class frmSchedTaskType
    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Each ComboObj pairs a numeric ID, later cast to TaskTypes, with its label; only these
        ' seven IDs are offered.
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(5, "Generate Lockbox Validation Files"))
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(7, "Application of Payments Process"))
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(8, "Generate Positive Pay Files"))
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(9, "Download Auto Reconciliation File"))
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(10, "Generate Coupon Queue Files"))
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(12, "Bank Statement Download"))
        cmbTaskType.Items.Add(New SharedObjects.ComboObj(15, "Automated Banking Integration"))
    End Sub
    Public ReadOnly Property SelectedTaskTYpe As AlmeVo.Enums.TaskTypes
        Get
            If cmbTaskType.SelectedItem IsNot Nothing Then
                ' For example, choosing "Generate Positive Pay Files" yields TaskTypes value 8.
                Return CType(CType(cmbTaskType.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.TaskTypes)
            End If
            ' No selection gives -1, even after OK, so callers must check for it.
            Return -1
        End Get
    End Property
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' On a modally shown form this closes it and becomes ShowDialog's return value.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub frmSchedTaskType_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
