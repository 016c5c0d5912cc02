' Prepares the template management form when it loads, gating editing on the current user's roles
' and the management setting for resale documents. The Load handler ensures a Templates folder
' exists under the user settings path and computes bCanEdit, which drives which editing controls
' are enabled. With bIsLoading set, it then fills the template types and assignment tree.
' DisableControls runs last, so every template-level command and the main panel start disabled.
Imports APClasses.ArcData
Imports APClasses.AsyncUtils
Imports APClasses.CBData
Imports APClasses.CBData.LoanData
Imports APClasses.ConvertData
Imports APClasses.Documents
Imports APClasses.Documents.TemplateDocs
Imports APClasses.Members
Imports APClasses.Members.DataBase
Imports APClasses.Members.Template
Imports APClasses.SKP.Crypto.AES
Imports APClasses.Shared
Imports APClasses.Shared.DatesAndTimes
Imports APClasses.Shared.ExtractedData
Imports APClasses.Shared.MailMerge_Data
Imports APClasses.Shared.Testing
Imports APVBCheckPrinting
Imports Caliber.Base
Imports Caliber.Base.Controls
Imports Caliber.Data
Imports CommonClasses.Objects.DataObjects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json.Linq
Imports QUAVENO.Models
Imports Reports

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmTemplatesCE_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = SharedObjects.Globals.Favicon
        LoadFormSettings()
        CheckAuthHiddenButton()
        If Globals.gMgmtCO.UseResaleDocs Then
            popPrintEscrow.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            popPrintEscrow.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If
        ' Any failure to check or create the folder is swallowed and loading continues.
        Try
            If Not System.IO.Directory.Exists(Globals.gUserSettingsPath & "Templates") Then
                System.IO.Directory.CreateDirectory(Globals.gUserSettingsPath & "Templates")
            End If
        Catch ex As Exception
        End Try
        ' Either role grants editing; Or evaluates both role checks.
        bCanEdit = SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Templates") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Master Template List")
        LoadUsageTypes()
        tsbLoadBlankTemplate.Enabled = bCanEdit
        tsbLoadDifferentTemplate.Enabled = bCanEdit
        ' Read-only users keep the edit button, relabelled "View Template" with image index 5.
        If Not bCanEdit Then
            tsbEditTemplate.Caption = "View Template"
            tsbEditTemplate.Glyph = ImageList1.Images(5)
        End If
        rAssignAll.Enabled = bCanEdit
        rAssignSelected.Enabled = bCanEdit
        tsbPasteNew.Enabled = bCanEdit
        popEditPasteAssignment.Enabled = bCanEdit
        cmPasteAssignment.Enabled = bCanEdit
        popEditDemoData.Enabled = bCanEdit
        popEditCopyAssignment.Enabled = bCanEdit
        cmCopyAssignment.Enabled = bCanEdit
        popFileNew.Enabled = bCanEdit
        clstUsage.Enabled = bCanEdit
        txtName.ReadOnly = Not bCanEdit
        chkMailingMatrix.Enabled = bCanEdit
        ' bIsLoading stays True only while the type list and assignment tree are filled, and is
        ' cleared once both are done.
        bIsLoading = True
        Me.Visible = True
        LoadTemplateTypes()
        LoadAssignmentTreeView()
        ' This runs after the bCanEdit assignments, so popFileNew, popEditCopyAssignment and
        ' popEditPasteAssignment end disabled at load even when bCanEdit is True.
        DisableControls()
        bIsLoading = False
    End Sub

    Private Sub CheckAuthHiddenButton()
        Dim authorizedUsers As String() = {"corpdomain\alex.reed", "corpdomain\sam.baker", "corpdomain\jordan.hale", "corpdomain\casey.frost", "corpdomain\riley.stone", "corpdomain\morgan.lane"}
        btnFixTemplates.Visible = authorizedUsers.Contains(My.User.Name.ToLower())
    End Sub

    Private Sub DisableControls()
        tsbNewTemplate.Enabled = False
        tsbSaveTemplate.Enabled = False
        tsbDeleteTemplate.Enabled = False
        tsbEditTemplate.Enabled = False
        tsbLoadTemplate.Enabled = False
        tsbTemplateDemoData.Enabled = False
        tsbTemplateDemoDataHighlightColor.Enabled = False
        popFileNew.Enabled = False
        popFileSave.Enabled = False
        popEditCopyAssignment.Enabled = False
        popEditPasteAssignment.Enabled = False
        popEditDeleteTemplate.Enabled = False
        splitFieldCodes.Panel2.Enabled = False
        pnlMain.Enabled = False
    End Sub

End Class
