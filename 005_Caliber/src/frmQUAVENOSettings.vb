' A dialog for three settings of a Bank: API code, password and BEB company ID, prefilled from the
' given object. Save stays disabled until any of the fields is edited. It closes with OK only when
' all three fields are non-blank, and Cancel closes it with Cancel. Nothing is written back to the
' Bank, so edited values exist only in the text boxes.
Imports Common_Objects

Public Class frmQUAVENOSettings

    Public Sub New(ByRef bank As Bank)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        Me.txtPPBIAPICode.Text = bank.PPBIAPICode
        Me.txtPPBIPWD.Text = bank.PPBIPWD
        Me.txtPPBIBEBCompanyID.Text = bank.PPBIBEBCompanyID
        ' This must come after the assignments above, because setting Text raises the TextChanged
        ' handler. Without it, Save would be enabled before any edit.
        Me.btnSave.Enabled = False
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If IsValidated() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Fields are checked in the order company ID, API code, password. The first blank or
    ''' whitespace-only field shows a message and takes focus. False leaves DialogResult unset, so
    ''' the dialog stays open.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Try
            If Me.txtPPBIBEBCompanyID.Text.Trim = "" Then
                MsgBox("You must enter an BEBCompanyID. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.txtPPBIBEBCompanyID.Focus()
                Return False
            End If


            If Me.txtPPBIAPICode.Text.Trim = "" Then
                MsgBox("You must enter an APICode. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.txtPPBIAPICode.Focus()
                Return False
            End If


            If Me.txtPPBIPWD.Text.Trim = "" Then
                MsgBox("You must enter a Password. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Me.txtPPBIPWD.Focus()
                Return False
            End If
        Catch ex As Exception
            MsgBox("An error occurred while attempting to validate these settings. The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Validation Error")
            Return False
        End Try

        Return True
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub llClickHere_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llClickHere.LinkClicked
        System.Diagnostics.Process.Start("https://www.quaveno.com/datavault-caliber")
    End Sub

    ''' <summary>
    ''' One handler serves all three text boxes, so any change re-enables Save. It never disables
    ''' Save again, even if the text is restored.
    ''' </summary>
    Private Sub txtPPBIAPICode_TextChanged(sender As Object, e As EventArgs) Handles txtPPBIAPICode.TextChanged, txtPPBIPWD.TextChanged, txtPPBIBEBCompanyID.TextChanged
        Me.btnSave.Enabled = True
    End Sub
End Class
