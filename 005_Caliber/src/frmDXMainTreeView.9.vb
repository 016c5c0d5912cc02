' Builds recipient lists for email alerts and letters, and sets up the tree view's context menu
' and the client-count caption. Both loaders read the current group, client and division from
' gCore, build an EXEC statement for a stored procedure, fill a DataSet table named "E" through
' Globals.DT.SelectFill, and wrap each row in a recipient object, timing and logging every call.
' ConfigureMenuOptions first sets defaults and then overrides them from the user's role properties
' and the type of object on the focused tree node, so its blocks must keep their order.
' GetDisplayedClientCount writes how many clients the inactive-client toggle leaves visible to the
' status bar.
Imports System.ComponentModel.Design
Imports System.Reflection
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraSpellChecker.Parser
Imports DevExpress.XtraTreeList
Imports EmailLibrary.Classes
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports APVendorManagement
Imports APVendorManagement.Classes
Imports APApplicationLayer.Objects
Imports Common_Objects
Imports CaliberPrinting.Configurations
Imports Common_Objects.CaliberEnums
Imports Common_Objects.Reports.EmailAlerts
Imports Common_Objects.Reports.SendLetters
Imports AutoUpdaterDotNET
Imports APClasses.Classes
Imports QRCoder
Imports QUAVENO.Classes
Imports CaliberData.Extensions
Imports SharedObjects

Partial Public Class frmDXMainTreeView
    Inherits XtraUserControl

    Private Function LoadEmailAlertRecipients2(arGroups As ArrayList,
                                          arClients As ArrayList,
                                          bOwners As Boolean,
                                          bAllOwners As Boolean,
                                          bOccupants As Boolean,
                           bClientContacts As Boolean,
                           bAllClientContacts As Boolean,
                           iClientContactGroupID As Integer,
                                          sClientContactGroupName As String,
                                          bVendors As Boolean,
                                          bExpiredInsurance As Boolean,
                                          bExpiringInsurance As Boolean,
                                          iExpiringDays As Integer,
                                          ACHFilter As ACHFilterOptions,
                                          DistrictNumber As String,
                                          bThirdParty As Boolean) As List(Of EmailAlertRecipient)
        ' The stopwatch starts before the Try so the Finally can always stop it and log the
        ' elapsed time, whether the query succeeds, fails or throws.
        Dim swTimed As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Data Hierarchy.Email Alert", arGroups, arClients, bOwners, bAllOwners, bOccupants, bClientContacts, bAllClientContacts, iClientContactGroupID, sClientContactGroupName, bVendors, bExpiredInsurance, bExpiringInsurance, iExpiringDays, ACHFilter, DistrictNumber, bThirdParty)
        Try
            Dim Recipients As New List(Of EmailAlertRecipient)
            Dim DS As New DataSet
            Dim sMsg As String = ""
            Dim iGroupID As Integer = 0
            Dim iClientID As Integer = 0
            Dim iDivisionID As Integer = 0

            ' Each ID stays 0 when nothing of that kind is currently selected, so the procedure
            ' still gets a value in that position.
            If Not Globals.gCore.CurrentGroup Is Nothing Then iGroupID = Globals.gCore.CurrentGroup.ID
            If Not Globals.gCore.CurrentClient Is Nothing Then iClientID = Globals.gCore.CurrentClient.ClientID
            If Not Globals.gCore.CurrentDivision Is Nothing Then iDivisionID = Globals.gCore.CurrentDivision.DivisionID
            ' The district picker's catch-all entry becomes an empty string here, before it is
            ' formatted into the SQL text.
            If DistrictNumber = "[All Districts]" Then DistrictNumber = ""

            Dim sql As String = ""
            ' The arguments are positional, so their order must match the procedure's parameter
            ' list. The current user's RefID is the 17th argument, and the ACHFilter enum is
            ' passed where an integer is expected. Adding or moving a filter means changing this
            ' string and the procedure together.
            sql = "EXEC LoadEmailAlertRecipients2 " & xNullFunctions.iNull(iGroupID) & ", " & xNullFunctions.iNull(iClientID) & ", " & xNullFunctions.iNull(iDivisionID) & ", " & xNullFunctions.bNull(bOwners) & ", " & xNullFunctions.bNull(bAllOwners) & ", " & xNullFunctions.bNull(bOccupants) & ", " & xNullFunctions.bNull(bClientContacts) & ", " & xNullFunctions.bNull(bAllClientContacts) & ", " & xNullFunctions.iNull(iClientContactGroupID) & ", " & xNullFunctions.sNull(sClientContactGroupName, 1) & ", " & xNullFunctions.bNull(bVendors) & ", " & xNullFunctions.bNull(bExpiredInsurance) & ", " & xNullFunctions.bNull(bExpiringInsurance) & ", " & xNullFunctions.iNull(iExpiringDays) & ", " & xNullFunctions.iNull(ACHFilter) & ", " & xNullFunctions.sNull(DistrictNumber, 1) & ", " & xNullFunctions.iNull(gUsr.RefID) & ", " & xNullFunctions.bNull(bThirdParty, , 0)

#If DEBUG Then
            Debug.WriteLine(sql)
#End If

            ' If SelectFill reports failure, its message is shown and the caller gets an empty
            ' list. Only exceptions reach the Catch.
            If Globals.DT.SelectFill(sql, "E", DS, sMsg) Then
                ' Each row of table "E" becomes one EmailAlertRecipient. The constructor reads the
                ' columns, so it depends on the procedure's result shape.
                For Each R As DataRow In DS.Tables("E").Rows
                    Recipients.Add(New EmailAlertRecipient(R))
                Next
            Else
                MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If

            Return Recipients
        Catch ex As Exception
            ' The fault is logged and then rethrown with Throw, which keeps the original stack
            ' trace, so callers must handle the exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' This runs on success and on exception alike, so every call gets a timing entry under
            ' the same category name used by Enter.
            swTimed.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimed.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    Private Function LoadSendLetterRecipients(arClients As ArrayList, arGroups As ArrayList,
                                              bOwners As Boolean, bAllOwners As Boolean, bOccupants As Boolean, bClientContacts As Boolean,
                                              bAllClientContacts As Boolean, iClientContactGroupID As Integer, sClientContactGroupName As String, bVendors As Boolean, bExpiredInsurance As Boolean, bExpiringInsurance As Boolean, iExpiringDays As Integer, ACHFilter As ACHFilterOptions, ByRef DSEmails As DataSet, DistrictNumber As String, bThirdParty As Boolean) As List(Of SendLetterRecipient)
        ' The timing and logging pattern matches LoadEmailAlertRecipients2, with its own category
        ' name.
        Dim swTimed As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Data Hierarchy.Send Letter", arClients, arGroups, bOwners, bAllOwners, bOccupants, bClientContacts, bAllClientContacts, iClientContactGroupID, sClientContactGroupName, bVendors, bExpiredInsurance, bExpiringInsurance, iExpiringDays, ACHFilter, DSEmails, DistrictNumber, bThirdParty)
        Try
            Dim arRecipients As New List(Of SendLetterRecipient)
            Dim DS As New DataSet
            Dim sMsg As String = ""
            Dim iGroupID As Integer = 0
            Dim iClientID As Integer = 0
            Dim iDivisionID As Integer = 0

            If Not Globals.gCore.CurrentGroup Is Nothing Then iGroupID = Globals.gCore.CurrentGroup.ID
            If Not Globals.gCore.CurrentClient Is Nothing Then iClientID = Globals.gCore.CurrentClient.ClientID
            If Not Globals.gCore.CurrentDivision Is Nothing Then iDivisionID = Globals.gCore.CurrentDivision.DivisionID
            If DistrictNumber = "[All Districts]" Then DistrictNumber = ""

            ' The argument list has the same 18 positions in the same order as the email alert
            ' query, but it calls a different procedure and passes bThirdParty without the extra
            ' arguments used there.
            Dim sql As String = "EXEC LoadSendLetterRecipients " & xNullFunctions.iNull(iGroupID) & ", " & xNullFunctions.iNull(iClientID) & ", " & xNullFunctions.iNull(iDivisionID) & ", " & xNullFunctions.bNull(bOwners) & ", " & xNullFunctions.bNull(bAllOwners) & ", " & xNullFunctions.bNull(bOccupants) & ", " & xNullFunctions.bNull(bClientContacts) & ", " & xNullFunctions.bNull(bAllClientContacts) & ", " & xNullFunctions.iNull(iClientContactGroupID) & ", " & xNullFunctions.sNull(sClientContactGroupName, 1) & ", " & xNullFunctions.bNull(bVendors) & ", " & xNullFunctions.bNull(bExpiredInsurance) & ", " & xNullFunctions.bNull(bExpiringInsurance) & ", " & xNullFunctions.iNull(iExpiringDays) & ", " & xNullFunctions.iNull(ACHFilter) & ", " & xNullFunctions.sNull(DistrictNumber, 1) & ", " & xNullFunctions.iNull(gUsr.RefID) & ", " & xNullFunctions.bNull(bThirdParty)
#If DEBUG Then
            Debug.WriteLine(sql)
#End If
            ' Unlike the email alert loader, a SelectFill failure shows no message here. The
            ' caller simply gets an empty list and can't tell it apart from a query that matched
            ' no one.
            If Globals.DT.SelectFill(sql, "E", DS, sMsg) Then
                For Each R As DataRow In DS.Tables("E").Rows
                    arRecipients.Add(New SendLetterRecipient(R))
                Next
            End If

            ' The list is returned even when empty. Only exceptions reach the Catch and are
            ' rethrown.
            Return arRecipients
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimed.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimed.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    Private Sub ConfigureMenuOptions()
        ' A Nothing result means no corporate accounting client exists yet. That is the only case
        ' in which creating one is offered.
        Dim CorpClient = gCore.GetCorporateAccountingClient()

        ' The item is hidden when the user lacks the role or a corporate client already exists.
        ' Nothing in this method sets it visible again, so once hidden it stays hidden.
        If Not gUsr.AllowedRoleProperties.Contains("Corporate Accounting Administrator") Or Not CorpClient Is Nothing Then
            cmuAddNewCorporateClient.Visibility = BarItemVisibility.Never
        End If


        ' These are role-based defaults. The focused-node blocks below overwrite them, so the
        ' final state depends on the node type.
        cmuAddNewClient.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")

        ' Division admins can't add divisions from this default, even when they hold the
        ' add/delete role.
        cmuAddNewDivision.Enabled = gUsr.CheckRoleProperty("Add/Delete Divisions") And Not gUsr.CheckIsDivisionAdminProperty

        ' Drag and drop can only be enabled while the hierarchical view toggle is checked. Whether
        ' it is shown depends on the Administrator role further down.
        cmuEnableDragDrop.Enabled = tsbShowHideHierarchicalView.Checked
        ' These items start hidden, and only the Client and Group branches below turn them back
        ' on.
        cmuPrintAddressLabels.Visibility = BarItemVisibility.Never
        cmuGenerateSignInSheet.Visibility = BarItemVisibility.Never
        cmuCopyClient2.Visibility = BarItemVisibility.Never

        ' The report and messaging items are reset to visible on every call. Without this, hiding
        ' them for a corporate client would carry over after focus moves to another node.
        cmuReportRunner.Visibility = BarItemVisibility.Always
        cmuReportRunner.Visibility = BarItemVisibility.Always
        cmuEmailAlert.Visibility = BarItemVisibility.Always
        cmuSendLetter.Visibility = BarItemVisibility.Always
        cmuManageReportGroups.Visibility = BarItemVisibility.Always
        cmuRunReportGroup.Visibility = BarItemVisibility.Always
        cmuRunAdHocReportGroup.Visibility = BarItemVisibility.Always
        cmuPDFReportViewer.Visibility = BarItemVisibility.Always
        cmnuEmailPreviousReports.Visibility = BarItemVisibility.Always

        BarSubItem1.Visibility = BarItemVisibility.Always

        ' For division admins, Add Client is allowed only on a Division or Client node. It is
        ' turned off when no node is focused, the node has no tag, or the tag is the company home
        ' object.
        If gUsr.CheckIsDivisionAdminProperty Then
            If Not tvMain.FocusedNode Is Nothing Then
                If Not tvMain.FocusedNode.Tag Is Nothing Then
                    If TypeOf tvMain.FocusedNode.Tag Is Division Then

                        cmuAddNewClient.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")
                    ElseIf TypeOf tvMain.FocusedNode.Tag Is Client Then
                        cmuAddNewClient.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")


                    ElseIf TypeOf tvMain.FocusedNode.Tag Is CompanyHomeObject Then
                        cmuAddNewClient.Enabled = False

                    End If
                Else
                    cmuAddNewClient.Enabled = False
                End If
            Else
                cmuAddNewClient.Enabled = False
            End If
        End If


        ' This block runs after the division-admin block and overrides it. For example, a division
        ' admin on the company home node ends up with Add Client set from the role, not False.
        If Not tvMain.FocusedNode Is Nothing Then
            If TypeOf tvMain.FocusedNode.Tag Is CompanyHomeObject Then

                cmuAddNewDivision.Enabled = gUsr.CheckRoleProperty("Add/Delete Divisions")
                cmuAddNewClient.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")
                cmuAddNewGroup.Enabled = False
                cmuDelete.Enabled = False
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Division Then

                cmuAddNewDivision.Enabled = gUsr.CheckRoleProperty("Add/Delete Divisions")
                cmuAddNewClient.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")
                cmuAddNewGroup.Enabled = False
                cmuDelete.Enabled = gUsr.CheckRoleProperty("Add/Delete Divisions")

            ElseIf TypeOf tvMain.FocusedNode.Tag Is Client Then
                'Hide things if it's a corporate account
                Dim CorpAccount As Boolean = False
                Try
                    ' The empty Catch leaves CorpAccount False if the cast or the MainModule read
                    ' throws, so such a node gets the ordinary client menu.
                    If (CType(tvMain.FocusedNode.Tag, Common_Objects.Client)).MainModule = CaliberMainModules.mmCorporateDiv Then
                        CorpAccount = True
                    End If
                Catch ex As Exception

                End Try

                ' A corporate accounting client gets no add actions and none of the reporting or
                ' messaging items. Only Delete remains, and only with the Add/Delete Clients role.
                If CorpAccount Then
                    cmuAddNewCorporateClient.Enabled = False
                    cmuAddNewDivision.Enabled = False
                    cmuAddNewClient.Enabled = False
                    cmuAddNewGroup.Enabled = False
                    cmuDelete.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")

                    cmuPrintAddressLabels.Visibility = BarItemVisibility.Never
                    cmuGenerateSignInSheet.Visibility = BarItemVisibility.Never
                    cmuReportRunner.Visibility = BarItemVisibility.Never
                    cmuReportRunner.Visibility = BarItemVisibility.Never
                    cmuEmailAlert.Visibility = BarItemVisibility.Never
                    cmuSendLetter.Visibility = BarItemVisibility.Never
                    cmuManageReportGroups.Visibility = BarItemVisibility.Never
                    cmuRunReportGroup.Visibility = BarItemVisibility.Never
                    cmuRunAdHocReportGroup.Visibility = BarItemVisibility.Never
                    cmuPDFReportViewer.Visibility = BarItemVisibility.Never
                    cmnuEmailPreviousReports.Visibility = BarItemVisibility.Never

                    BarSubItem1.Visibility = BarItemVisibility.Never
                Else
                    ' An ordinary client allows adding clients and groups beneath it but not
                    ' divisions, and it brings back the label and sign-in sheet items hidden at
                    ' the top.
                    cmuAddNewDivision.Enabled = False
                    cmuAddNewClient.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")
                    cmuAddNewGroup.Enabled = gUsr.CheckRoleProperty("Add/Delete Groups")
                    cmuDelete.Enabled = gUsr.CheckRoleProperty("Add/Delete Clients")
                    cmuPrintAddressLabels.Visibility = BarItemVisibility.Always
                    cmuGenerateSignInSheet.Visibility = BarItemVisibility.Always
                End If


            ElseIf TypeOf tvMain.FocusedNode.Tag Is Group Then

                ' A group node allows only group-level add and delete. Address labels are shown,
                ' but the sign-in sheet stays hidden.
                cmuAddNewDivision.Enabled = False
                cmuAddNewClient.Enabled = False
                cmuAddNewGroup.Enabled = gUsr.CheckRoleProperty("Add/Delete Groups")
                cmuDelete.Enabled = gUsr.CheckRoleProperty("Add/Delete Groups")
                cmuPrintAddressLabels.Visibility = BarItemVisibility.Always
            End If
        End If

        'Only show drag/drop hierarchy for you know who....
        If gUsr.CheckRoleProperty("Administrator") Then
            ' Only visibility depends on the Administrator role. Whether the item is enabled still
            ' comes from the hierarchical view toggle set earlier.
            cmuEnableDragDrop.Visibility = BarItemVisibility.Always
        Else
            cmuEnableDragDrop.Visibility = BarItemVisibility.Never
        End If

        'Only show copy client for me to copy fault clients...
        If Environment.UserName.Trim.ToLower = "jordan smith" AndAlso
               Environment.MachineName.Trim.ToLower = "jordan" AndAlso
               Not tvMain.FocusedNode Is Nothing AndAlso
               TypeOf tvMain.FocusedNode.Tag Is Client Then
            ' The copy item appears only when the operating system's user name and machine name,
            ' trimmed and lower-cased, both equal fixed values and a Client node is focused.
            ' Otherwise it stays hidden from the top of the method.
            cmuCopyClient2.Visibility = BarItemVisibility.Always
        End If


    End Sub

    Private Sub GetDisplayedClientCount()

        ' The count starts from every client in gCore.Clients and is reduced below only when
        ' inactive clients are hidden.
        Dim iCount As Integer = gCore.Clients.Count
        ' When the toggle's caption offers to show inactive clients, they are currently hidden, so
        ' each inactive client is taken off the total. For example, 10 clients with 3 inactive
        ' gives 7.
        If tsbShowHideInactiveClients.Caption = "Show Inactive Clients" Then
            For Each FClient As Client In gCore.Clients
                If Not FClient.IsActive Then
                    iCount -= 1
                End If
            Next
        End If
        ' IIf picks the plural suffix, so a count of 1 reads "1 client" and a count of 0 or 7
        ' reads "0 clients" or "7 clients".
        sbMain.Caption = iCount & " client" & IIf(iCount = 1, "", "s")

    End Sub
End Class
