' Collects statement options in a dialog. The constructor seeds the begin date from the caller and
' sets the end and due dates to today, and it shows the force-print checkbox only when asked to.
' Save and Cancel set DialogResult, and the caller then reads the choices through the properties.
' The coupon note box is editable only while the coupon checkbox is ticked.
Imports ThemeTools.Functions

Public Class frmSelStatementDates
   Sub New(ByVal BeginDate As Date, ByVal ShowDueUponRecieptCheckbox As Boolean, ByVal bShowForcePrint As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
      Me.Icon = Globals.Favicon
      calBeginDate.SelectedDate = BeginDate
      CalEndDate.SelectedDate = Date.Today
      calStatementDueDate.SelectedDate = Date.Today
      ' Pressing Enter anywhere on the form acts as Save and returns OK.
      Me.AcceptButton = btnSave
      chkUponReceipt.Visible = True

      If bShowForcePrint Then
         chkOverrideMM.Visible = True
      Else
         chkOverrideMM.Visible = False
      End If

   End Sub

   Public ReadOnly Property OverrideMailMatrix As Boolean
      Get
         Return chkOverrideMM.Checked
      End Get
   End Property

   Public ReadOnly Property IncludeCoupon As Boolean
      Get
         Return chkIncludeCoupon.Checked
      End Get
   End Property

   Public Property StatementBeginDate As Date
      Get
         Return calBeginDate.SelectedDate
      End Get
      Set(value As Date)
         calBeginDate.SelectedDate = value
      End Set
   End Property

   Public Property StatementEndDate As Date
      Get
         Return CalEndDate.SelectedDate
      End Get
      Set(value As Date)
         CalEndDate.SelectedDate = value
      End Set
   End Property

   Public Property StatementDueDate
      Get
         ' With upon-receipt checked, the fixed date 1 Jan 2000 is returned instead of the
         ' calendar's selection.
         If chkUponReceipt.Checked Then
            Return New Date(2000, 1, 1)
         Else
            Return calStatementDueDate.SelectedDate
         End If
      End Get
      Set(value)
         ' CDate converts the untyped value and throws if it cannot become a Date.
         calStatementDueDate.SelectedDate = CDate(value)
      End Set
   End Property

   Public ReadOnly Property PrintAsInvoices As Boolean
      Get
         Return chkPrintAsINvoices.Checked
      End Get
   End Property

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      Me.DialogResult = DialogResult.Cancel
   End Sub

   Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
      Me.DialogResult = DialogResult.OK
   End Sub

   Private Sub txtNote_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNote.KeyPress
      ' Once the note holds 40 characters, printable keys are swallowed, but control keys such as
      ' Backspace still pass so the note can be shortened.
      If txtNote.Text.Length >= 40 AndAlso Not Char.IsControl(e.KeyChar) Then
         e.Handled = True
      End If
   End Sub

   Public ReadOnly Property CouponNote As String
      Get
         Return txtNote.Text.Trim
      End Get
   End Property

   Private Sub chkIncludeCoupon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncludeCoupon.CheckedChanged
      If chkIncludeCoupon.Checked = True Then
         txtNote.Enabled = True
      Else
         txtNote.Enabled = False
         ' Clearing the text when the coupon is unticked leaves CouponNote empty.
         txtNote.Text = ""
      End If

   End Sub

   Private Sub frmSelStatementDates_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
      ' PaintGradient from the imported module redraws the gradient over the client area on each
      ' paint.
      PaintGradient(Me.ClientRectangle, e)
   End Sub

End Class
