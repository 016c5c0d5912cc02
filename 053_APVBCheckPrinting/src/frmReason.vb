' Dialog that collects a reason and a posting date before a check is reprinted or a payment or
' invoice is voided. The caller passes a reason code and an accounting basis to the constructor
' and shows the form, then reads SelectedDate and ReasonText once the result is OK. The load
' handler sets the prompt from the code, and Continue returns OK only when the date box is checked
' and the reason is not blank.
Imports AlmeVo

Public Class frmReason

    ''' <summary>
    ''' The alias members share values with the first three, so VoidComments behaves exactly like
    ''' PaymentVoid; only EnterDateAndReason, value 3, is distinct.
    ''' </summary>
    Enum ReasonCodes
        PaymentReprint
        PaymentVoid
        InvoiceVoid
        ' Names the 005 (Caliber) files use.
        VoidInvoice = InvoiceVoid
        EnterDateAndReason = 3
        ' The names the 005 payment viewer and main window (g4's) open it with.
        ReprintComments = PaymentReprint
        VoidComments = PaymentVoid
        Void_New_Entry = InvoiceVoid
    End Enum

    Public ReadOnly Property SelectedDate As Date
        Get
            Return dtpPostingDate.Value
        End Get
    End Property

    Public ReadOnly Property ReasonText As String
        Get
            Return txtReason.Text
        End Get
    End Property

    Private mReasonCode As ReasonCodes
    Public Sub New(ByVal rc As ReasonCodes, ByVal APBasis As Enums.AccountingBasis)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mReasonCode = rc

        pnlPostingDate.Visible = mReasonCode = ReasonCodes.PaymentVoid Or
            mReasonCode = ReasonCodes.InvoiceVoid And APBasis = Enums.AccountingBasis.CashBasis
        pnlPostingDate.Visible = True

        ' For reprint and EnterDateAndReason the checkbox is hidden and pre-checked, so Continue's
        ' date check passes unaided; voids require the user to tick it.
        If mReasonCode <> ReasonCodes.InvoiceVoid And mReasonCode <> ReasonCodes.PaymentVoid Then
            dtpPostingDate.ShowCheckBox = False
            dtpPostingDate.Checked = True
        End If

    End Sub

    Private Function GetReasonText() As String
        ' EnterDateAndReason matches no case and gets the generic prompt.
        Select Case mReasonCode
            Case ReasonCodes.PaymentReprint
                Return "What is the reason for reprinting this check?"
            Case ReasonCodes.PaymentVoid
                Return "What is the reason for voiding this payment?"
            Case ReasonCodes.InvoiceVoid
                Return "What is the reason for voiding this invoice?"
            Case Else
                Return "What is the reason for this action?"
        End Select
    End Function

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        If dtpPostingDate.Checked = False Then
            MsgBox("You must choose and verify the posting date by checking the check box next to the date, before proceeding", MsgBoxStyle.Information, "Validation")
        ElseIf txtReason.Text.Trim() = "" Then
            MsgBox("You must enter a reason for this action.", MsgBoxStyle.Information, "Caliber")
        Else
            ' Setting DialogResult on a modal form closes it and hands this value back to the
            ' caller.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmReason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblReason.Text = GetReasonText()
    End Sub

    Private Sub dtpPostingDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPostingDate.ValueChanged
        ' Picking any date ticks the box, which Continue then treats as a verified date.
        dtpPostingDate.Checked = True
    End Sub
End Class
