' Event handlers that keep the invoice options and the AvidPay automation controls consistent with
' one another on the settings form. The invoice amount checkbox can be used only while the invoice
' number checkbox is checked. The AvidPay automation checkbox shows or hides three rows, each made
' of a label, a checkbox and a date combo box. Each row's checkbox resets its combo box and turns
' it on or off.
Imports System.Object
Imports Caliber.Integration.AllianceAPI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub chkIncludeInvoiceNumber_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIncludeInvoiceNumber.CheckStateChanged
        chkIncludeInvoiceAmount.Enabled = chkIncludeInvoiceNumber.Checked

        ' Clearing the amount stops it from staying checked after its prerequisite is turned off.
        ' Setting Checked here also raises chkIncludeInvoiceAmount's own change events.
        If Not chkIncludeInvoiceNumber.Checked Then
            chkIncludeInvoiceAmount.Checked = False
        End If

    End Sub
    Private Sub ToogleEnableAvidPayAutomation()
        ' When automation is off, the combo boxes keep their current enabled state, since they are
        ' hidden anyway. When it is on, each combo box is enabled to match its checkbox, and its
        ' selection is left as it was.
        If chkEnableAvidPayAutomation.Checked Then
            If chkEnablePostToGL.Checked Then
                cboPostToGLDate.Enabled = True

            Else
                cboPostToGLDate.Enabled = False
            End If

            If chkEnableAPApproval.Checked Then
                cboAPApprovalDate.Enabled = True
            Else
                cboAPApprovalDate.Enabled = False
            End If

            If chkEnableManagerApproval.Checked Then
                cboManagerApprovalDate.Enabled = True
            Else
                cboManagerApprovalDate.Enabled = False
            End If

        End If

        ShowHideAvidPayAutomation(chkEnableAvidPayAutomation.Checked)
    End Sub

    ''' <summary>
    ''' All nine controls change visibility together. Hiding them leaves their checked state and
    ''' selected values in place.
    ''' </summary>
    Private Sub ShowHideAvidPayAutomation(ByVal enableAvidPayAutomation As Boolean)
        lblPostToGL.Visible = enableAvidPayAutomation
        chkEnablePostToGL.Visible = enableAvidPayAutomation
        cboPostToGLDate.Visible = enableAvidPayAutomation
        lblAPApproval.Visible = enableAvidPayAutomation
        chkEnableAPApproval.Visible = enableAvidPayAutomation
        cboAPApprovalDate.Visible = enableAvidPayAutomation
        lblManagerApproval.Visible = enableAvidPayAutomation
        chkEnableManagerApproval.Visible = enableAvidPayAutomation
        cboManagerApprovalDate.Visible = enableAvidPayAutomation
    End Sub

    Private Sub chkEnableAvidPayAutomation_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableAvidPayAutomation.CheckedChanged
        ToogleEnableAvidPayAutomation()
    End Sub

    Private Sub chkEnablePostToGL_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePostToGL.CheckedChanged
        ' Both branches reset the selection to the first item, so switching the checkbox throws
        ' away any earlier date choice.
        If chkEnablePostToGL.Checked Then
            cboPostToGLDate.SelectedIndex = 0
            cboPostToGLDate.Enabled = True
        Else
            cboPostToGLDate.SelectedIndex = 0
            cboPostToGLDate.Enabled = False
        End If
    End Sub

    Private Sub chkEnableAPApproval_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableAPApproval.CheckedChanged
        ' Same pattern as the post-to-GL row: the selection goes back to the first item, and the
        ' combo box is enabled only while the box is checked.
        If chkEnableAPApproval.Checked Then
            cboAPApprovalDate.SelectedIndex = 0
            cboAPApprovalDate.Enabled = True
        Else
            cboAPApprovalDate.SelectedIndex = 0
            cboAPApprovalDate.Enabled = False
        End If
    End Sub

    Private Sub chkEnableManagerApproval_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableManagerApproval.CheckedChanged
        ' Same reset-and-enable pattern for the manager approval row.
        If chkEnableManagerApproval.Checked Then
            cboManagerApprovalDate.SelectedIndex = 0
            cboManagerApprovalDate.Enabled = True
        Else
            cboManagerApprovalDate.SelectedIndex = 0
            cboManagerApprovalDate.Enabled = False
        End If
    End Sub

End Class
