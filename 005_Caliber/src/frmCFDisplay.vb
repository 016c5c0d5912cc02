''' <summary>
''' Sets how a custom field is flagged on the unit display: whether it shows, under what name, and
''' the colour used when the unit's value compares (equality type) with the display value.
''' CustomField holds the field with the choices applied on OK.
''' </summary>
Public Class frmCFDisplay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' This is the field passed in, and Accept changes it directly. Nothing is written to it before
    ''' OK, so Cancel leaves it untouched.
    ''' </summary>
    Private ReadOnly mCF As Common_Objects.CustomField
    Private ReadOnly chkDisplay As New CheckBox With {.Text = "Display on units", .Location = New Point(12, 12), .AutoSize = True}
    Private ReadOnly txtName As New TextBox With {.Location = New Point(110, 40), .Width = 220}
    Private ReadOnly cboEquality As New ComboBox With {.Location = New Point(110, 68), .Width = 140, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly txtValue As New TextBox With {.Location = New Point(110, 96), .Width = 220}
    ''' <summary>
    ''' The button's BackColor is the only place the chosen colour is kept between PickColor and
    ''' Accept.
    ''' </summary>
    Private ReadOnly btnColor As New Button With {.Location = New Point(110, 124), .Size = New Size(60, 23)}

    Public Sub New(ByVal cf As Common_Objects.CustomField)
        mCF = cf
        Text = "Display Options - " & cf.Name
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(344, 194)
        Controls.Add(New Label With {.Text = "Display name:", .Location = New Point(12, 43), .AutoSize = True})
        Controls.Add(New Label With {.Text = "When value is:", .Location = New Point(12, 71), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Value:", .Location = New Point(12, 99), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Colour:", .Location = New Point(12, 128), .AutoSize = True})
        ' The list holds the enum member names, so the current value is selected by its ToString
        ' and Accept parses the name back. A value that is not a named member selects nothing.
        cboEquality.Items.AddRange([Enum].GetNames(GetType(Common_Objects.CustomField.EqualityTypes)))
        chkDisplay.Checked = cf.Display
        txtName.Text = cf.DisplayName
        cboEquality.SelectedItem = cf.DisplayEquality.ToString
        txtValue.Text = cf.DisplayValue
        btnColor.BackColor = cf.DisplayColor
        AddHandler btnColor.Click, AddressOf PickColor
        ' OK has no DialogResult; Accept sets it after copying the choices, so the form closes
        ' only once the field has been updated.
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(176, 160)}
        AddHandler btnOK.Click, AddressOf Accept
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(257, 160), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({chkDisplay, txtName, cboEquality, txtValue, btnColor, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property CustomField As Common_Objects.CustomField
        Get
            Return mCF
        End Get
    End Property

    Private Sub PickColor(sender As Object, e As EventArgs)
        ' The dialog starts at the current colour, so closing it without a change keeps that
        ' colour.
        Using cd As New ColorDialog With {.Color = btnColor.BackColor}
            If cd.ShowDialog(Me) = DialogResult.OK Then btnColor.BackColor = cd.Color
        End Using
    End Sub

    Private Sub Accept(sender As Object, e As EventArgs)
        mCF.Display = chkDisplay.Checked
        mCF.DisplayName = txtName.Text.Trim
        ' With no item selected, the field keeps its existing equality type rather than having it
        ' reset.
        If cboEquality.SelectedItem IsNot Nothing Then
            mCF.DisplayEquality = CType([Enum].Parse(GetType(Common_Objects.CustomField.EqualityTypes), cboEquality.SelectedItem.ToString), Common_Objects.CustomField.EqualityTypes)
        End If
        ' Unlike the display name, the value is saved untrimmed, so any spaces stay part of the
        ' value compared against.
        mCF.DisplayValue = txtValue.Text
        mCF.DisplayColor = btnColor.BackColor
        DialogResult = DialogResult.OK
    End Sub
End Class
