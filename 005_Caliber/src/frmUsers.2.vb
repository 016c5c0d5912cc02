' Prepares the users form: on load it sets the icon and shows or hides controls based on the
' Windows account and the clock, and LoadForm fills cost centers, roles and users while a loading
' flag is held.
Imports APApplicationLayer
Imports APClasses
Imports CaliberData
Imports CaliberData.Enum
Imports CaliberPrinting
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports ControlsLib
Imports Integrations
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn

#Region "Form Events"

    Private Sub frmUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = Favicon

        ' Name and domain are trimmed and lower-cased, so letter case and padding don't affect the
        ' match.
        If Environment.UserName.Trim.ToLower = "dev.user" And Environment.UserDomainName.Trim.ToLower = "devdomain" Then
            btnExport.Visible = True
        End If

        Dim _CutoffForOldUserPermissions As Date = New DateTime(2018, 4, 30, 12, 0, 0)

        ' Past the cutoff, both support checkboxes are hidden; before it they keep their designer
        ' visibility.
        If Date.Now > _CutoffForOldUserPermissions Then
            chkSupportAdmin.Visible = False
            chkSupportUser.Visible = False
        End If

    End Sub

#End Region

#Region "Methods"

    Public Sub LoadForm()
        ' The flag is reset only after all loads finish, so an exception leaves it True.
        bIsLoading = True
        If gMgmtCO.AssignUsersBasedOnCostCenters = True Then
            LoadCostCenters()
        Else
            ' Without cost-center assignment, the tab is removed instead of being filled.
            tabMain.TabPages.Remove(tpCostCenters)
        End If
        State = Enums.FormStates.None
        LoadRoles()
        LoadUsers(Nothing)
        bIsLoading = False
    End Sub

#End Region

End Class
