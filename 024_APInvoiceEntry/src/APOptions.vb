''' <summary>
''' The user's own invoice entry options (Globals.APUserOptions), kept in the user settings folder as the
''' form settings are. AllowRecurringPopup: offer the recurring invoice pick list when a vendor is chosen.
''' </summary>
<Serializable()> Public Class APOptions
    Inherits FormSettings

    Public Property AllowRecurringPopup As Boolean = True

    ''' <summary>Reads the saved options; with none saved the defaults stay.</summary>
    Public Sub Load()
        Dim saved As Object = Me
        LoadFormSettings(saved)
        If saved IsNot Me AndAlso TypeOf saved Is APOptions Then AllowRecurringPopup = CType(saved, APOptions).AllowRecurringPopup
    End Sub

    Public Sub Save()
        SaveFormSettings(Me)
    End Sub
End Class

''' <summary>
''' The invoice entry options dialog: the form settings the caller passes (vendor address shown, Enter as
''' Tab) and the user's recurring pop-up option (CheckBox1), which OK saves to Globals.APUserOptions.
''' </summary>
Public Class frmAPOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkShowVendorAddress As New CheckBox With {.Text = "Show the vendor's address", .AutoSize = True}
    Friend WithEvents chkUseEnterKeyAsTabKey As New CheckBox With {.Text = "Use the Enter key as the Tab key", .AutoSize = True}
    Friend WithEvents CheckBox1 As New CheckBox With {.Text = "Offer recurring invoices when a vendor is chosen", .AutoSize = True}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(bShowVendorAddress As Boolean, bUseEnterKeyAsTabKey As Boolean)
        Text = "Invoice Entry Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(340, 150)
        Dim lay As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(10)}
        lay.Controls.AddRange(New Control() {chkShowVendorAddress, chkUseEnterKeyAsTabKey, CheckBox1})
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        buttons.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(lay)
        Controls.Add(buttons)
        AcceptButton = btnOK : CancelButton = btnCancel
        chkShowVendorAddress.Checked = bShowVendorAddress
        chkUseEnterKeyAsTabKey.Checked = bUseEnterKeyAsTabKey
    End Sub

    Public ReadOnly Property ShowVendorAddress As Boolean
        Get
            Return chkShowVendorAddress.Checked
        End Get
    End Property

    Public ReadOnly Property UseEnterKeyAsTabKey As Boolean
        Get
            Return chkUseEnterKeyAsTabKey.Checked
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Globals.APUserOptions.AllowRecurringPopup = CheckBox1.Checked
        Globals.APUserOptions.Save()
    End Sub
End Class
