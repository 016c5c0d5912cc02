' Handles deleting or deactivating items in the data hierarchy tree, collecting distinct group and
' client IDs from a subtree, building address label lists, and loading email alert recipients.
' DeleteThisNode works depth first, calling itself on each child before it deletes the parent
' through the DeleteObject procedure. GetChildNodes and GetChildClientNodes expand nodes as they
' recurse and add IDs to an ArrayList that the caller supplies. BuildAddressLabels appends
' AddLabelInfo entries from up to four stored procedures into one shared list, and
' LoadEmailAlertRecipients turns one procedure's rows into recipients scoped by the current group,
' client and division in gCore. Failures are shown in a message box titled with gBrandName.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Threading
Imports Abstracts
Imports BelteLin
Imports Caliber.Core
Imports Common_Objects
Imports DataCore
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList.Nodes
Imports EmailLibrary.Classes
Imports AlmeVo
Imports Reports
Imports SharedObjects

Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl
#Region "Data Hierarchy TreeView Node Functions"
    Private Sub DeleteThisNode(ByVal node As TreeListNode, ByRef bSomethingChanged As Boolean)

        Dim eMsg As String
        Dim bDelete As Boolean
        Dim bSetInactive As Boolean

        eMsg = ""
        bDelete = False
        bSetInactive = False

        Dim ObjectType As AlmeVo.Enums.ObjectTypes
        Dim iTempID As Integer

        ' The Tag object decides the kind of delete; if the Tag is none of these three types,
        ' iTempID stays 0 and ObjectType keeps its default value.
        If TypeOf node.Tag Is Division Then
            ObjectType = AlmeVo.Enums.ObjectTypes.Division
            iTempID = CType(node.Tag, Division).DivisionID
        ElseIf TypeOf node.Tag Is Client Then
            ObjectType = AlmeVo.Enums.ObjectTypes.Client
            iTempID = CType(node.Tag, Client).ClientID
        ElseIf TypeOf node.Tag Is Group Then
            ObjectType = AlmeVo.Enums.ObjectTypes.Group
            iTempID = CType(node.Tag, Group).ID
        End If

        Select Case ObjectType
            Case AlmeVo.Enums.ObjectTypes.Division
                'Division
                Dim iCount As Integer
                Dim arParams As ArrayList

                iCount = 0
                arParams = New ArrayList
                ' The procedure returns how many clients the division holds; any nonzero count
                ' blocks the delete, so a division must be emptied first.
                arParams.Add(BuildParam(OleDbType.Integer, iTempID, "@DivisionID", ParameterDirection.Input))
                ' On a failed count query the method returns at once and leaves bSomethingChanged
                ' untouched.
                If Not DT.ExecuteSPScalarInteger("[GetDivisionClientCount]", arParams.ToArray(GetType(OleDbParameter)), iCount, eMsg) Then
                    MsgBox(eMsg, vbExclamation, gBrandName)
                    Exit Sub
                End If

                If iCount > 0 Then
                    MsgBox("This Division cannot be deleted because it still has items assigned to it.", vbExclamation, gBrandName)
                    bDelete = False
                Else
                    bDelete = True
                End If

            Case AlmeVo.Enums.ObjectTypes.Client
                'Client
                Dim bAllowSet As Boolean : bAllowSet = True
                Dim bAllowDelete As Boolean : bAllowDelete = True
                ' A client that is already inactive skips the offer to deactivate and goes
                ' straight to the delete confirmation.
                If Not CType(node.Tag, Client).IsActive Then bAllowSet = False

                ' Answering Yes here chooses deactivation and suppresses the delete prompt; No
                ' falls through to the delete prompt, and declining that too leaves both flags
                ' false, so nothing is changed.
                If bAllowSet Then
                    Dim rtn As DialogResult = MessageBox.Show("Would you like to make this Client inactive instead of deleting it? Inactive Clients are still accessible for tasks such as running reports.", "Delete Client", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If rtn = DialogResult.Yes Then
                        bDelete = False
                        bSetInactive = True
                        bAllowDelete = False
                    End If
                End If

                If bAllowDelete Then
                    Dim rtn2 As DialogResult = MessageBox.Show("Electing to delete this Client will result in a fee being assessed if the data is required to be recovered by Brightwater Systems. Are you sure you wish to proceed?", "Are you sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    If rtn2 = DialogResult.Yes Then
                        bDelete = True
                        bSetInactive = False
                    End If
                End If

            Case AlmeVo.Enums.ObjectTypes.Group
                'Group
                bDelete = True
        End Select

        If bDelete Then
            ' The caller's flag is set before any child or the node itself is deleted, so it reads
            ' true even if a later DeleteObject call fails.
            bSomethingChanged = True

            'recursive deletion of all nodes beneath this node
            If node.Nodes.Count > 0 Then
                ' Each child goes back through the full type switch, so a child client raises its
                ' own prompts and a child division runs its own client-count check before the
                ' parent row is deleted.
                For Each C As TreeListNode In node.Nodes
                    DeleteThisNode(C, bSomethingChanged)
                Next C
            End If
            ' DeleteObject takes the object type as its integer value, the object's ID, and the
            ' current user's RefID.
            Dim sSQL As String = "EXEC [DeleteObject] " & CType(ObjectType, Integer) & ", " & xNullFunctions.iNull(iTempID) & ", " & xNullFunctions.iNull(gUsr.RefID)
            If Not DT.ExecuteSQL(sSQL, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        ElseIf bSetInactive Then
            'set client inactive
            Dim oClient As Client = CType(node.Tag, Client)
            ' The Client held in the node's Tag is changed in place and persisted through its own
            ' Save; bSomethingChanged is only set once Save succeeds.
            oClient.IsActive = False
            If Not oClient.Save(eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            bSomethingChanged = True
        End If

    End Sub
    Private Sub GetChildNodes(ByRef TN As TreeListNode, ByRef arGroups As ArrayList)
        ' Expanding the node, and letting DoEvents process pending messages, happens before
        ' TN.Nodes is read so that handlers which fill children on expansion have run first.
        If Not TN.Expanded Then
            TN.Expanded = True
            Application.DoEvents()
        End If

        Dim iID As Integer
        For Each TN2 As TreeListNode In TN.Nodes
            ' IDs come either from Group tags or from group-type DataItemObject rows via their
            ' GroupID column; a null GroupID becomes 0, and the Contains check keeps each ID once.
            If TypeOf TN2.Tag Is Group Then
                iID = CType(TN2.Tag, Group).ID
                If Not arGroups.Contains(iID) Then arGroups.Add(iID)
            ElseIf TypeOf TN2.Tag Is DataItemObject AndAlso CType(TN2.Tag, DataItemObject).DataItemType = DataItemObject.DataItemTypes.Group Then
                iID = xNullFunctions.iNull(CType(TN2.Tag, DataItemObject).MyDataRow("GroupID"), 0)
                If Not arGroups.Contains(iID) Then arGroups.Add(iID)
            End If

            ' Recursion goes into every child whatever its type, so the whole subtree ends up
            ' expanded.
            GetChildNodes(TN2, arGroups)
        Next TN2
    End Sub
    Private Sub GetChildClientNodes(ByRef tn As TreeListNode, ByRef arClients As ArrayList)
        ' Same walk as GetChildNodes but for client IDs, taken from Client tags or the ClientID
        ' column of client-type rows; this version expands without calling DoEvents.
        If Not tn.Expanded Then tn.Expanded = True

        Dim iID As Integer
        For Each TN2 As TreeListNode In tn.Nodes
            If TypeOf TN2.Tag Is Client Then
                iID = CType(TN2.Tag, Client).ClientID
                If Not arClients.Contains(iID) Then arClients.Add(iID)
            ElseIf TypeOf TN2.Tag Is DataItemObject AndAlso CType(TN2.Tag, DataItemObject).DataItemType = DataItemObject.DataItemTypes.Client Then
                iID = xNullFunctions.iNull(CType(TN2.Tag, DataItemObject).MyDataRow("ClientID"), 0)
                If Not arClients.Contains(iID) Then arClients.Add(iID)
            End If

            GetChildClientNodes(TN2, arClients)
        Next TN2
    End Sub

#End Region

#Region "Buildling Labels and Lists"
    ''' <summary>
    ''' Each enabled category runs its procedure, or the OmitEmail variant when bExcludeEmail is
    ''' set, fills a named table in one DataSet and appends rows to ar. The first failing query
    ''' returns False with eMsg set, and entries already appended stay in ar.
    ''' </summary>
    Private Function BuildAddressLabels(ByVal ClientID As Integer, ByVal GroupID As Integer, ByRef ar As ArrayList, ByVal lblSet As LabelSetting, _
                               ByVal bIsFirst As Boolean, ByVal ACHOption As Enums.ACHFilterOptions, ByRef eMsg As String, bExcludeEmail As Boolean) As Boolean

        Dim ds As DataSet = New DataSet

        Dim sSQL As String

        If lblSet.Owners Then
            sSQL = "EXEC LoadAddressesForLabels_Owners " & xNullFunctions.iNull(GroupID)
            If bExcludeEmail Then
                sSQL = "EXEC [LoadAddressesForLabels_OwnersOmitEmail] " & xNullFunctions.iNull(GroupID)
            End If
            If DT.SelectFill(sSQL, "Owners", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("Owners").Rows

                    Dim bAllowAdd As Boolean = False
                    ' ACH filter: Both keeps every row, OnlyACH keeps rows whose IsACH converts to
                    ' true, NonACH keeps the rest, and any other option value keeps none.
                    If ACHOption = Enums.ACHFilterOptions.Both Then
                        bAllowAdd = True
                    ElseIf ACHOption = Enums.ACHFilterOptions.OnlyACH Then
                        If xNullFunctions.bNull(dr("IsACH")) Then
                            bAllowAdd = True
                        End If
                    ElseIf ACHOption = Enums.ACHFilterOptions.NonACH Then
                        If Not xNullFunctions.bNull(dr("IsACH")) Then
                            bAllowAdd = True
                        End If
                    End If

                    If bAllowAdd Then
                        ' The second argument is true only when owners are set to list their home
                        ' address.
                        Dim Item As New AddLabelInfo(dr, lblSet.OwnerOption = LabelSetting.OwnerOptions.ListHomeAddress)
                        ar.Add(Item)
                    End If
                Next dr
            Else
                Return False
            End If
        End If

        If lblSet.Occupants Then
            ' ShowResident is passed as the procedure's second argument after the group ID.
            sSQL = "EXEC LoadAddressesForLabels_Occupants " & xNullFunctions.iNull(GroupID) & ", " & xNullFunctions.bNull(lblSet.ShowResident)
            If bExcludeEmail Then
                sSQL = "EXEC [LoadAddressesForLabels_OccupantsOmitEmail] " & xNullFunctions.iNull(GroupID) & ", " & xNullFunctions.bNull(lblSet.ShowResident)
            End If
            If DT.SelectFill(sSQL, "Occupants", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("Occupants").Rows

                    Dim bAllowAdd As Boolean = False
                    If ACHOption = Enums.ACHFilterOptions.Both Then
                        bAllowAdd = True
                    ElseIf ACHOption = Enums.ACHFilterOptions.OnlyACH Then
                        If xNullFunctions.bNull(dr("IsACH")) Then
                            bAllowAdd = True
                        End If
                    ElseIf ACHOption = Enums.ACHFilterOptions.NonACH Then
                        If Not xNullFunctions.bNull(dr("IsACH")) Then
                            bAllowAdd = True
                        End If
                    End If

                    If bAllowAdd Then
                        ' The occupant option is compared against the owner option enum's
                        ' ListHomeAddress value.
                        Dim Item As New AddLabelInfo(dr, lblSet.OccupantOption = LabelSetting.OwnerOptions.ListHomeAddress)
                        ar.Add(Item)
                    End If
                Next dr
            Else
                Return False
            End If
        End If

        ' Client contacts are loaded only when bIsFirst is true, so a caller that builds labels
        ' group by group for one client can add them once. The contact group ID is sent only for
        ' the ListGroupContacts option, otherwise 0.
        If lblSet.ClientContacts And bIsFirst Then
            sSQL = "EXEC LoadAddressesForLabels_ClientContacts " & xNullFunctions.iNull(ClientID) & ", " & xNullFunctions.iNull(IIf(lblSet.ClientContactOption = LabelSetting.ClientContactOptions.ListGroupContacts, lblSet.ClientContactGroupID, 0)) & ", " & lblSet.IncludeExpriredContacts
            If bExcludeEmail Then
                sSQL = "EXEC [LoadAddressesForLabels_ClientContactsOmitEmail] " & xNullFunctions.iNull(ClientID) & ", " & xNullFunctions.iNull(IIf(lblSet.ClientContactOption = LabelSetting.ClientContactOptions.ListGroupContacts, lblSet.ClientContactGroupID, 0)) & ", " & lblSet.IncludeExpriredContacts
            End If
            If DT.SelectFill(sSQL, "CC", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("CC").Rows
                    ' Contact rows skip the ACH filter and are always built with true as the
                    ' second argument.
                    Dim item As New AddLabelInfo(dr, True)
                    ar.Add(item)
                Next dr
            Else
                Return False
            End If
        End If

        If lblSet.ThirdParty Then
            sSQL = "EXEC [LoadAddressesForLabels_ThirdParty] " & xNullFunctions.iNull(GroupID)
            If bExcludeEmail Then
                sSQL = "EXEC [LoadAddressesForLabels_ThirdPartyOmitEmail] " & xNullFunctions.iNull(GroupID)
            End If
            If DT.SelectFill(sSQL, "ThirdParty", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("ThirdParty").Rows
                    Dim bAllowAdd As Boolean = False
                    If ACHOption = Enums.ACHFilterOptions.Both Then
                        bAllowAdd = True
                    ElseIf ACHOption = Enums.ACHFilterOptions.OnlyACH Then
                        If xNullFunctions.bNull(dr("IsACH")) Then
                            bAllowAdd = True
                        End If
                    ElseIf ACHOption = Enums.ACHFilterOptions.NonACH Then
                        If Not xNullFunctions.bNull(dr("IsACH")) Then
                            bAllowAdd = True
                        End If
                    End If

                    If bAllowAdd Then
                        ' Third-party entries use the owner address option, not a setting of their
                        ' own.
                        Dim Item As New AddLabelInfo(dr, lblSet.OwnerOption = LabelSetting.OwnerOptions.ListHomeAddress)
                        ar.Add(Item)
                    End If
                Next dr
            Else
                Return False
            End If
        End If

        ' A SortByIndex of 0 leaves the appended order: owners, occupants, client contacts, then
        ' third parties. Any other index sorts all of ar, including entries added by earlier
        ' calls.
        Dim srt As AddressLabelSorter = New AddressLabelSorter(lblSet.SortByIndex)
        If lblSet.SortByIndex > 0 Then ar.Sort(srt)

        bIsFirst = False
        Return True
    End Function

#End Region

#Region "Email Alerts"
    Private Function LoadEmailAlertRecipients(arGroups As ArrayList, arClients As ArrayList, ByVal bOwners As Boolean, bAllOwners As Boolean,
                                     ByVal bOccupants As Boolean, ByVal bClientContacts As Boolean, bAllClientContacts As Boolean,
                                     ByVal iClientContactGroupID As Integer, ByVal sClientContactGroupName As String, ByVal bVendors As Boolean,
                                     bExpiredInsurance As Boolean, bExpiringInsurance As Boolean, iExpiringDays As Integer, ACHFilter As Enums.ACHFilterOptions,
                                     DistrictNumber As String, bThirdParty As Boolean) As List(Of EmailAlertRecipient)
        ' Entry is logged with every argument under the "Data Hierarchy.Email Alert" category,
        ' matching the elapsed-time log in Finally.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod,
                                              "Data Hierarchy.Email Alert",
                                              arGroups, arClients, bOwners, bAllOwners, bOccupants, bClientContacts, bAllClientContacts, iClientContactGroupID,
                                              sClientContactGroupName, bVendors, bExpiredInsurance, bExpiringInsurance, iExpiringDays, ACHFilter, DistrictNumber, bThirdParty)
        Dim FuncTimer = Stopwatch.StartNew
        Try
            Dim ret As New List(Of EmailAlertRecipient)

            Dim ds As New DataSet
            Dim eMsg As String = ""

            Dim iCGroupID As Integer = 0
            Dim iCClientID As Integer = 0
            Dim iCDivID As Integer = 0

            ' Any current group, client or division that is not set is sent as 0.
            If Not gCore.CurrentGroup Is Nothing Then iCGroupID = gCore.CurrentGroup.ID
            If Not gCore.CurrentClient Is Nothing Then iCClientID = gCore.CurrentClient.ClientID
            If Not gCore.CurrentDivision Is Nothing Then iCDivID = gCore.CurrentDivision.DivisionID

            ' The all-districts choice is sent as an empty district rather than its display text.
            If DistrictNumber = "[All Districts]" Then DistrictNumber = ""

            Dim s As String = ""
            ' Arguments are joined by position, so their order must match the procedure's
            ' parameter list; the user's RefID is passed next to last, and the third-party flag
            ' goes last.
            s = "EXEC LoadEmailAlertRecipients " & xNullFunctions.iNull(iCGroupID) & ", " & xNullFunctions.iNull(iCClientID) & ", " & xNullFunctions.iNull(iCDivID) & ", " & xNullFunctions.bNull(bOwners) & ", " & xNullFunctions.bNull(bAllOwners) & ", " & xNullFunctions.bNull(bOccupants) & ", " & xNullFunctions.bNull(bClientContacts) & ", " & xNullFunctions.bNull(bAllClientContacts) & ", " & xNullFunctions.iNull(iClientContactGroupID) & ", " & xNullFunctions.sNull(sClientContactGroupName, 1) & ", " & xNullFunctions.bNull(bVendors) & ", " & xNullFunctions.bNull(bExpiredInsurance) & ", " & xNullFunctions.bNull(bExpiringInsurance) & ", " & xNullFunctions.iNull(iExpiringDays) & ", " & xNullFunctions.iNull(ACHFilter) & ", " & xNullFunctions.sNull(DistrictNumber, 1) & ", " & xNullFunctions.iNull(gUsr.RefID) & ", " & xNullFunctions.bNull(bThirdParty, 0)
            If DT.SelectFill(s, "E", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("E").Rows
                    ret.Add(New EmailAlertRecipient(dr))
                Next dr
            Else
                ' A failed query is shown to the user and an empty list is returned instead of
                ' raising an error.
                MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If

            Return ret
        Catch Ex As Exception
            ' Exceptions are logged as faults and rethrown unchanged; the Finally block logs the
            ' elapsed milliseconds on every exit path.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod,
                                                  Ex)
            Throw
        Finally
            FuncTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod,
                                                FuncTimer.ElapsedMilliseconds,
                                                "Data Hierarchy.Email Alert")
        End Try
    End Function

#End Region

End Class
