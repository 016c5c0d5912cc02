''' <summary>
''' Defines a custom field (a CFType) for the given kind of object: its display name, template code and
''' data type. On OK the caller reads the field back from CustomDataField and saves it.
''' </summary>
Public Class frmCustomField
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The form edits this CFType, and CustomDataField returns it.
    ''' </summary>
    Private ReadOnly mField As CFType
    Private ReadOnly txtName As New TextBox With {.Width = 260}
    Private ReadOnly txtTemplateCode As New TextBox With {.Width = 260}
    Private ReadOnly cboDataType As New ComboBox With {.Width = 260, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnOK As New Button With {.Text = "OK"}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal cf As CFType, ByVal targetType As Enums.ObjectTypes)
        mField = cf
        ' The target type is set when the form is built, so it is already changed if the form is
        ' cancelled.
        mField.TargetType = CInt(targetType)
        Text = "Custom Field"
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        Icon = SharedObjects.Globals.Favicon
        Dim grid As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        ' The array alternates caption and control. With two columns, the TableLayoutPanel fills
        ' row by row, so each caption goes in column 0 and its control in column 1.
        For Each pair In New Object() {"Field name", txtName, "Template code", txtTemplateCode, "Data type", cboDataType}
            If TypeOf pair Is String Then
                grid.Controls.Add(New Label With {.Text = CStr(pair), .AutoSize = True, .Anchor = AnchorStyles.Left})
            Else
                grid.Controls.Add(CType(pair, Control))
            End If
        Next
        ' RightToLeft with Cancel added first puts OK on the left and Cancel on the right.
        Dim bottom As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        ' An empty label takes column 0 of the last row, so the buttons line up under the inputs
        ' in column 1.
        grid.Controls.Add(New Label)
        grid.Controls.Add(bottom)
        Controls.Add(grid)
        AcceptButton = btnOK
        CancelButton = btnCancel
        ' The Contains check keeps one entry per enum value even when GetValues lists several
        ' names with the same value.
        For Each t As Enums.CustomFieldTypes In [Enum].GetValues(GetType(Enums.CustomFieldTypes))
            If Not cboDataType.Items.Contains(t) Then cboDataType.Items.Add(t)
        Next
        txtName.Text = mField.CFDisplayName1
        txtTemplateCode.Text = mField.CFTemplateCode
        ' If DataType matches no list entry, nothing is selected, and OK then asks for a data
        ' type.
        cboDataType.SelectedItem = mField.DataType
    End Sub

    ''' <summary>
    ''' btnOK has no DialogResult, so the form stays open until both checks pass.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' A name made only of spaces counts as empty.
        If txtName.Text.Trim = "" OrElse cboDataType.SelectedItem Is Nothing Then
            MsgBox("The field needs a name and a data type.", MsgBoxStyle.Information, Globals.gBrandName)
            Return
        End If
        ' The field is written only after validation, so a cancelled form leaves these three
        ' values unchanged.
        mField.CFDisplayName1 = txtName.Text.Trim
        mField.CFTemplateCode = txtTemplateCode.Text.Trim
        mField.DataType = CType(cboDataType.SelectedItem, Enums.CustomFieldTypes)
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>The field as edited.</summary>
    Public ReadOnly Property CustomDataField As CFType
        Get
            Return mField
        End Get
    End Property
End Class
