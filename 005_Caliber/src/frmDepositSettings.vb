' Dialog for editing two deposit flags held in the shared gDepositSettings object. Load copies the
' flags into check boxes, Save writes them back, persists them and returns OK, and Cancel returns
' Cancel without writing anything. Allow-multiple is tied to deposit slips and is disabled and
' cleared whenever slips are unchecked.
Imports DevExpress.XtraEditors

Public Class frmDepositSettings

#Region " Form Controls and Variables"

#End Region

#Region " Form Load"

    Private Sub frmDepositSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the check values based on settings
        chkUseDepositSlips.Checked = gDepositSettings.UseDepositSlips
        chkAllowMultiple.Checked = gDepositSettings.AllowMultiple

        Exit Sub
    End Sub

#End Region

#Region " Form Buttons"

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Set the Deposit Settings to match the check boxes
        gDepositSettings.UseDepositSlips = chkUseDepositSlips.Checked
        gDepositSettings.AllowMultiple = chkAllowMultiple.Checked

        ' Save the settings
        gDepositSettings.Save()

        ' Assigning DialogResult closes the modal form and reports the outcome to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK

        Exit Sub
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel

        Exit Sub
    End Sub

#End Region

#Region " Form State Control"

#End Region

#Region " Deposit Slip Events"
    Private Sub chkUseDepositSlips_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseDepositSlips.CheckedChanged
        ' Toggle allow multiple checkbox
        chkAllowMultiple.Enabled = chkUseDepositSlips.Checked
        ' Unchecking slips also clears allow-multiple, so Save never stores it as True without
        ' slips.
        If chkUseDepositSlips.Checked = False Then chkAllowMultiple.Checked = False
    End Sub
#End Region

#Region " Painting"

    Private Sub frmDepositSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' This runs on every repaint and fills the client area with the shared gradient.
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub

#End Region
End Class
