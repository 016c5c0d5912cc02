' Dialog that collects a positive amount, capped by an original amount, plus a description and a
' note. The caller fills the labels, button caption, original amount and a starting amount through
' the write-side properties before showing it. The transfer button returns OK only when the typed
' amount passes the range check, and cancel returns Cancel without any check. After the dialog
' closes, the caller reads the entered values back through the getters, which trim the text.
Imports AlmeVo.xNullFunctions
Imports ThemeTools.Functions

Public Class frmAcctTransferNewOwner
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click

        ' Accepts amounts above zero and up to and including the label value, with "$" stripped
        ' first. With "$100.00", 100 passes but 0 and 100.01 fail.
        If decNull(txtTransferAmount.Text, 0, True, Nothing) <= decNull(lblOriginalAmount.Text.Replace("$", ""), 0, True, Nothing) And decNull(txtTransferAmount.Text, 0, True, Nothing) > 0 Then
            ' Setting DialogResult closes a dialog shown modally and hands OK back to the caller.
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("The amount to be transferred must be greater than zero and less than " & lblOriginalAmount.Text & ".  Please try again.", vbExclamation + vbOKOnly, "Incorrect Transfer Amount")
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub frmAcctTransferNewOwner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Focusing and selecting the amount lets a value preset through TransferAmount be
        ' overwritten by typing.
        txtTransferAmount.Focus()
        txtTransferAmount.SelectAll()

    End Sub

    Public Property Description() As String
        Get
            Return txtDescription.Text.Trim
        End Get
        Set(ByVal value As String)
            txtDescription.Text = value
        End Set
    End Property

    Public ReadOnly Property Note() As String
        Get
            Return txtNote.Text.Trim
        End Get
    End Property

    Public Property TransferAmount() As Decimal
        Get
            ' Uses the same decNull conversion as the check in btnTransfer_Click, so the caller
            ' reads the value that was validated.
            Return CDec(decNull(txtTransferAmount.Text, 0, True, Nothing))
        End Get
        Set(ByVal value As Decimal)
            txtTransferAmount.Text = CStr(value)
        End Set
    End Property
    Public Property OriginalAmountLabel() As String
        Get
            Return lblOriginalAmount.Text.Trim
        End Get
        Set(ByVal value As String)
            lblOriginalAmount.Text = value
        End Set
    End Property

    Public WriteOnly Property Label1Text() As String
        Set(ByVal value As String)
            Label1.Text = value
        End Set
    End Property

    Public WriteOnly Property Label2Text() As String
        Set(ByVal value As String)
            Label2.Text = value
        End Set
    End Property

    Public WriteOnly Property Label3Text() As String
        Set(ByVal value As String)
            Label3.Text = value
        End Set
    End Property

    Public WriteOnly Property ButtonText() As String
        Set(ByVal value As String)
            btnTransfer.Text = value
        End Set
    End Property

    Private Sub frmAcctTransferNewOwner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient across the whole client area on every Paint event.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
