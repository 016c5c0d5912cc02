' Routes main-form menu and toolbar clicks to their actions. Two items open the same web page in
' the default browser and show any failure in a message box. Two items share AlliButtonHandler,
' one calls SuiteManagerButtonHandler, and one opens a modal dialog. Dispose releases the designer
' components before the base form.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports APVBCheckPrinting
Imports Caliber.Delinquency
Imports CaliberPrinting
Imports MCB = Caliber.Hydra.MCB
Imports DevExpress.XtraBars
Imports Caliber.Base

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer

    Private Sub mniTechCollect_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mniTechCollect.ItemClick
        ' Process.Start with a URL hands it to the shell's default handler. Any exception is
        ' caught so the click never crashes the form, and its message is appended to the error
        ' text.
        Try
            Process.Start("https://partners.techcollect.ai/p/melribex/info/free-trial?params=eyJjb21wYW55X2lkIjo4MjEsImNvbXBhbnlfbmFtZSI6IkhhcmxlbSBQcm9wZXJ0eSBNYW5hZ2VtZW50LCBJbmMuIiwiZmlyc3RfbmFtZSI6IkNhbGliZXIiLCJsYXN0X25hbWUiOiJUZWNoIFN1cHBvcnQiLCJlbWFpbCI6IlN1cHBvcnRAQ2FsaWJlclNvZnR3YXJlLmNvbSIsInV0bV9zb3VyY2UiOiJDYWxpYmVyIn0=")
        Catch ex As Exception
            XtraMessageBox.Show("An error occurred while opening Tech Collect. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Both this menu item and BtnAlli call AlliButtonHandler, so the two entry points behave the
    ''' same.
    ''' </summary>
    Private Sub mniAlli_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mniAlli.ItemClick
        AlliButtonHandler()
    End Sub

    Private Sub APAutomationBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles APAutomationBarButtonItem.ItemClick
        ' Using disposes the dialog once ShowDialog returns, because a form shown modally is not
        ' disposed when it closes.
        Using APAutomationMgmt As New frmAPAutomation
            APAutomationMgmt.ShowDialog()
        End Using
    End Sub

    Private Sub BtnSuiteManager_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnSuiteManager.ItemClick
        SuiteManagerButtonHandler()
    End Sub

    ''' <summary>
    ''' This has the same target and error handling as mniTechCollect_ItemClick, so both copies must
    ''' change together.
    ''' </summary>
    Private Sub BtnTechCollect_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnTechCollect.ItemClick
        Try
            Process.Start("https://partners.techcollect.ai/p/melribex/info/free-trial?params=eyJjb21wYW55X2lkIjo4MjEsImNvbXBhbnlfbmFtZSI6IkhhcmxlbSBQcm9wZXJ0eSBNYW5hZ2VtZW50LCBJbmMuIiwiZmlyc3RfbmFtZSI6IkNhbGliZXIiLCJsYXN0X25hbWUiOiJUZWNoIFN1cHBvcnQiLCJlbWFpbCI6IlN1cHBvcnRAQ2FsaWJlclNvZnR3YXJlLmNvbSIsInV0bV9zb3VyY2UiOiJDYWxpYmVyIn0=")
        Catch ex As Exception
            XtraMessageBox.Show("An error occurred while opening Tech Collect. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnAlli_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BtnAlli.ItemClick
        AlliButtonHandler()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on explicit disposal, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form still cleans up even if component disposal
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
