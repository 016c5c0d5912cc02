''' <summary>
''' Enters or shows one cost center: name, number and description. Opened with editable False it
''' only shows them (OK closes it).
''' </summary>
Public Class frmCostCenter
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly txtName As New TextBox With {.Location = New Point(110, 12), .Width = 240, .MaxLength = 50}
    ''' <summary>
    ''' The default Minimum is 0 and there are no decimal places, while Maximum is Integer.MaxValue,
    ''' so CInt in CostCenterNumber cannot overflow.
    ''' </summary>
    Private ReadOnly numNumber As New NumericUpDown With {.Location = New Point(110, 40), .Width = 100, .Maximum = Integer.MaxValue}
    Private ReadOnly txtDescription As New TextBox With {.Location = New Point(110, 68), .Size = New Size(240, 60), .Multiline = True}

    Public Sub New(ByVal editable As Boolean)
        Text = "Cost Center"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(364, 172)
        Controls.Add(New Label With {.Text = "Name:", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Number:", .Location = New Point(12, 43), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Description:", .Location = New Point(12, 71), .AutoSize = True})
        Controls.AddRange({txtName, numNumber, txtDescription})
        ' In view-only mode the text boxes are made read-only, which still lets their text be
        ' selected and copied.
        txtName.ReadOnly = Not editable
        ' The number box is disabled rather than made read-only, which stops both typing and the
        ' spin buttons.
        numNumber.Enabled = editable
        txtDescription.ReadOnly = Not editable

        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(194, 138), .DialogResult = DialogResult.OK}
        ' When not editable only OK shows, so the form is just closed. OK performs no checks in
        ' either mode.
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(275, 138), .DialogResult = DialogResult.Cancel, .Visible = editable}
        Controls.AddRange({btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public Property CostCenterName As String
        Get
            ' The name is trimmed on read but stored as given on write.
            Return txtName.Text.Trim
        End Get
        Set(value As String)
            txtName.Text = value
        End Set
    End Property

    Public Property CostCenterNumber As Integer
        Get
            ' The Value is a whole number between 0 and Integer.MaxValue, so the conversion is
            ' exact.
            Return CInt(numNumber.Value)
        End Get
        Set(value As Integer)
            ' Negative numbers would be below the box's Minimum of 0 and throw, so they are shown
            ' as 0.
            numNumber.Value = Math.Max(0, value)
        End Set
    End Property

    Public Property Description As String
        Get
            ' Trailing spaces and line breaks are removed from the multiline text.
            Return txtDescription.Text.Trim
        End Get
        Set(value As String)
            txtDescription.Text = value
        End Set
    End Property
End Class
