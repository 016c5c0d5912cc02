''' <summary>
''' A modal dialog that edits AP GL posting options: the constructor copies five include flags into
''' checkboxes and keeps the client ID. Save builds a new settings object from the checkboxes. Reset
''' builds a default object with ClientID 0. Both return OK, so callers read APGLSetting after an OK
''' result. Cancel leaves APGLSetting as Nothing.
''' </summary>
Public Class frmAPGLPostingSettings
    Sub New(ByVal apgl As Common_Objects.CashAPGLPostSettings, ClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        chkIncludeCheckNumber.Checked = apgl.IncludeCheckNumber
        chkIncludeInvoiceNumber.Checked = apgl.IncludeInvoiceNumber
        chkIncludeLineItemDescription.Checked = apgl.IncludeLineItemDesc
        chkIncludePayee.Checked = apgl.IncludePayee
        chkIncludePaymentString.Checked = apgl.IncludePaymentString
        mClientID = ClientID
    End Sub
    Private mClientID As Integer = 0
    Private mapgl As Common_Objects.CashAPGLPostSettings
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A fresh object is built each time, so the instance passed to the constructor is never
        ' changed.
        mapgl = New Common_Objects.CashAPGLPostSettings
        mapgl.IncludeCheckNumber = chkIncludeCheckNumber.Checked
        mapgl.IncludeInvoiceNumber = chkIncludeInvoiceNumber.Checked
        mapgl.IncludeLineItemDesc = chkIncludeLineItemDescription.Checked
        mapgl.IncludePayee = chkIncludePayee.Checked
        mapgl.IncludePaymentString = chkIncludePaymentString.Checked
        mapgl.ClientID = mClientID
        ' Setting DialogResult closes the modal form, and ShowDialog returns this value.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        mapgl = New Common_Objects.CashAPGLPostSettings
        ' Reset also returns OK, so a caller can tell it apart from Save only by this object's
        ' values.
        mapgl.ClientID = 0
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Public ReadOnly Property APGLSetting As Common_Objects.CashAPGLPostSettings
        Get
            Return mapgl
        End Get
    End Property

    Private Sub frmAPGLPostingSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub
End Class
