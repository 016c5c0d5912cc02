''' <summary>
''' Enters or edits one labour, material or service item of a maintenance company. The callers
''' fill and read the text boxes and TimeMaterialType themselves; OK needs a part number.
''' </summary>
Public Class frmMaterials
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPartNumber As New TextBox With {.Location = New Point(100, 12), .Width = 240}
    Friend WithEvents txtDescription As New TextBox With {.Location = New Point(100, 40), .Width = 240}
    ''' <summary>
    ''' Its items are the three boxed enum values, so TimeMaterialType can cast SelectedItem
    ''' straight back. DropDownList prevents typed values that would not cast.
    ''' </summary>
    Friend WithEvents cboType As New ComboBox With {.Location = New Point(100, 68), .Width = 140, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txtUnitPrice As New TextBox With {.Location = New Point(100, 96), .Width = 100}
    Friend WithEvents chkTaxable As New CheckBox With {.Text = "Taxable", .Location = New Point(220, 96), .AutoSize = True}
    Friend WithEvents txtNotes As New TextBox With {.Location = New Point(100, 124), .Size = New Size(240, 70), .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(184, 206)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(265, 206), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Dim captions() As String = {"Part number:", "Description:", "Type:", "Unit price:", "Notes:"}
        For i As Integer = 0 To captions.Length - 1
            ' The labels start at 15 + i*28 so they line up with the controls at 12, 40, 68, 96
            ' and 124. For example, i = 3 gives 99 beside the unit price box at 96.
            Controls.Add(New Label With {.Text = captions(i), .Location = New Point(12, 15 + i * 28), .AutoSize = True})
        Next
        For Each t As Common_Objects.TimeMaterialEntry.TimeMaterialTypes In {Common_Objects.TimeMaterialEntry.TimeMaterialTypes.Time, Common_Objects.TimeMaterialEntry.TimeMaterialTypes.Materials, Common_Objects.TimeMaterialEntry.TimeMaterialTypes.Services}
            cboType.Items.Add(t)
        Next
        ' Time is selected by default, so TimeMaterialType has a value even when the caller never
        ' sets one.
        cboType.SelectedIndex = 0
        Controls.AddRange(New Control() {txtPartNumber, txtDescription, cboType, txtUnitPrice, chkTaxable, txtNotes, btnOK, btnCancel})
        Text = "Labor / Materials / Services"
        ClientSize = New Size(356, 242)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ' With Enter mapped to OK, the part-number check runs on Enter as well as on a click.
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Property TimeMaterialType As Common_Objects.TimeMaterialEntry.TimeMaterialTypes
        Get
            Return CType(cboType.SelectedItem, Common_Objects.TimeMaterialEntry.TimeMaterialTypes)
        End Get
        Set(value As Common_Objects.TimeMaterialEntry.TimeMaterialTypes)
            cboType.SelectedItem = value
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only the part number is checked, and whitespace alone counts as empty.
        If txtPartNumber.Text.Trim = "" Then
            MsgBox("Please enter a part number.", MsgBoxStyle.Exclamation, gBrandName)
            txtPartNumber.Focus()
            Return
        End If
        ' Setting DialogResult closes the modal dialog. After a failed check it stays open with
        ' focus in the part-number box.
        DialogResult = DialogResult.OK
    End Sub
End Class
