' Core keeps one in-memory hierarchy of divisions, clients, groups, units, common areas and unit
' accounts, and tracks the current selection at each level. The constructor stores the Data object
' in the module-wide gDT, which the template, corporate-client and logo queries then use.
' LoadStubs fills the division, client and group collections and wires each parent to its
' children. Event handlers on those collections and on units link added items into their parent's
' list, and cascade deletions one level down. Lookups by ID serve cached objects and, for units
' and common areas, load the owning group's items on a miss.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports CaliberObjectTypes
Imports System.IO
Imports System.Drawing
Imports SharedObjects.Globals

Imports Common_Objects.CommonFunctions
Imports Common_Objects.Enums

Public Class Core


    ''' <summary>
    ''' Sets gDT first, so every later data call made through this class uses this connection;
    ''' AllUnits is not created here and stays Nothing until a caller assigns it.
    ''' </summary>
    Public Sub New(ByVal dt As Data)
        gDT = dt
        mDivisions = New Divisions
        mClients = New Clients
        mGroups = New Groups
        mUnits = New Units
        mCommonAreas = New CommonAreas
        mUnitAccounts = New UnitAccounts
    End Sub

    ''' <summary>
    ''' Selects the branch in GetObjectFromID and GetObjectFromIDFull. Aliases share the base
    ''' member's value, so BMUnit, Units and Unit all equal 3 and take the same Unit branch.
    ''' </summary>
    Public Enum MainObjectTypes
        Division = 0
        Client = 1
        Group = 2
        Unit = 3
        CommonArea = 4
        UnitAccount = 5
        Contact = 6
        Employee = 7
        ' Names the 005 (Caliber) files use.
        TDClient = Client
        ' Names the 005 (Caliber) files use.
        Clients = Client
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Groups = Group
        Units = Unit
        ' Names the program (005) uses (BM = the business-model object of that level).
        BMClient = Client
        BMGroup = Group
        BMUnit = Unit
    End Enum

    ''' <summary>
    ''' Declared WithEvents so mDivisions_DivisionDeleted runs for this collection; assigning a new
    ''' collection through the property moves that handler to it.
    ''' </summary>
    Private WithEvents mDivisions As Divisions
    Public Property Divisions() As Divisions
        Get
            Return mDivisions
        End Get
        Set(ByVal Value As Divisions)
            mDivisions = Value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents so the ClientAdded and ClientDeleted handlers below follow this collection,
    ''' including one assigned later through the property.
    ''' </summary>
    Private WithEvents mClients As Clients
    Public Property Clients() As Clients
        Get
            Return mClients
        End Get
        Set(ByVal Value As Clients)
            mClients = Value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents so the GroupAdded and GroupDeleted handlers below follow this collection.
    ''' </summary>
    Private WithEvents mGroups As Groups
    Public Property Groups() As Groups
        Get
            Return mGroups
        End Get
        Set(ByVal Value As Groups)
            mGroups = Value
        End Set
    End Property

    ''' <summary>
    ''' WithEvents so UnitAdded and UnitDeleted keep the group lists and unit accounts in step with
    ''' this collection.
    ''' </summary>
    Private WithEvents mUnits As Units
    Public Property Units() As Units
        Get
            Return mUnits
        End Get
        Set(ByVal Value As Units)
            mUnits = Value
        End Set
    End Property

    Private WithEvents mAllUnits As Units
    Public Property AllUnits() As Units
        Get
            Return mAllUnits
        End Get
        Set(ByVal Value As Units)
            mAllUnits = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain field with no handler, so changes to common areas trigger nothing in this class.
    ''' </summary>
    Private mCommonAreas As CommonAreas
    Public Property CommonAreas() As CommonAreas
        Get
            Return mCommonAreas
        End Get
        Set(ByVal Value As CommonAreas)
            mCommonAreas = Value
        End Set
    End Property

    Private mUnitAccounts As UnitAccounts
    Public Property UnitAccounts() As UnitAccounts
        Get
            Return mUnitAccounts
        End Get
        Set(ByVal Value As UnitAccounts)
            mUnitAccounts = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object and only stored here; nothing in this class reads it.
    ''' </summary>
    Private mCurrentDashboard As Object
    Public Property CurrentDashboard() As Object
        Get
            Return mCurrentDashboard
        End Get
        Set(ByVal Value As Object)
            mCurrentDashboard = Value
        End Set
    End Property

    Public ReadOnly Property CurrentDivision() As Common_Objects.Division
        Get
            Return mDivisions.CurrentDivision
        End Get
    End Property

    Public ReadOnly Property CurrentClient() As Common_Objects.Client
        Get
            Return mClients.CurrentClient
        End Get
    End Property

    ''' <summary>
    ''' Filled by LoadStubs; it may hold a blank client built only from connection settings, which
    ''' GetCorporateAccountingClient screens out.
    ''' </summary>
    Private mCorporateAccountingClient As Common_Objects.Client
    Public Property CorporateAccountingClient() As Common_Objects.Client
        Get
            Return mCorporateAccountingClient
        End Get
        Set(ByVal Value As Common_Objects.Client)
            mCorporateAccountingClient = Value
        End Set
    End Property

    Private mCurrentMgmtClient As Common_Objects.Client
    Public Property CurrentMgmtClient() As Common_Objects.Client
        Get
            Return mCurrentMgmtClient
        End Get
        Set(ByVal Value As Common_Objects.Client)
            mCurrentMgmtClient = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads full detail only once; later reads return the same object without reloading. Returns
    ''' Nothing when no client is current.
    ''' </summary>
    Public ReadOnly Property CurrentClientFull() As Common_Objects.Client
        Get
            If mClients.CurrentClient IsNot Nothing Then
                If Not mClients.CurrentClient.IsFullyLoaded Then
                    mClients.CurrentClient.LoadFull()
                End If
            End If
            Return mClients.CurrentClient
        End Get
    End Property

    Public ReadOnly Property CurrentGroup() As Common_Objects.Group
        Get
            Return mGroups.CurrentGroup
        End Get

    End Property

    ''' <summary>
    ''' Adds the group when it is not in the collection, so the current group is always a member.
    ''' Current client and division are left as they are.
    ''' </summary>
    Public Sub SetCurrentGroup(ByVal grp As Common_Objects.Group)
        If Not mGroups.Contains(grp) Then
            mGroups.Add(grp)
        End If
        mGroups.CurrentGroup = grp
    End Sub

    ''' <summary>
    ''' The setter changes only the unit; the current group, client and division are not re-derived
    ''' from it.
    ''' </summary>
    Public Property CurrentUnit() As Common_Objects.Unit
        Get
            Return mUnits.CurrentUnit
        End Get
        Set(ByVal Value As Common_Objects.Unit)
            mUnits.CurrentUnit = Value
        End Set
    End Property

    Public ReadOnly Property CurrentUnitFull() As Common_Objects.Unit
        Get
            If mUnits.CurrentUnit IsNot Nothing Then
                If Not mUnits.CurrentUnit.IsFullyLoaded Then
                    mUnits.CurrentUnit.LoadFull()
                End If
            End If
            Return mUnits.CurrentUnit
        End Get
    End Property

    Public Property CurrentCommonArea() As Common_Objects.CommonArea
        Get
            Return mCommonAreas.CurrentCommonArea
        End Get
        Set(ByVal Value As Common_Objects.CommonArea)
            mCommonAreas.CurrentCommonArea = Value
        End Set
    End Property

    Public Property CurrentUnitAccount() As Common_Objects.UnitAccount
        Get
            Return mUnitAccounts.CurrentUnitAccount
        End Get
        Set(ByVal Value As Common_Objects.UnitAccount)
            mUnitAccounts.CurrentUnitAccount = Value
        End Set
    End Property

    ''' <summary>
    ''' All three collections must be loaded before the loops run, because each loop looks up
    ''' children across a whole collection by parent ID. Each child list is cleared before it is
    ''' reassigned, which also empties any list object other code still holds.
    ''' </summary>
    Public Sub LoadStubs()
        mDivisions.LoadStubs("")
        mClients.LoadStubs(0, 0, "")
        mGroups.LoadStubs(0)
        mCorporateAccountingClient = LoadCorporateClient()
        Dim d As Common_Objects.Division
        Dim c As Common_Objects.Client
        Dim g As Common_Objects.Group

        For Each d In mDivisions
            d.Divisions.Clear()
            d.Clients.Clear()
            d.Divisions = mDivisions.GetDivisionsForDivisionID(d.DivisionID)
            d.Clients = mClients.GetClientsForDivisionID(d.DivisionID)
        Next
        For Each c In mClients
            c.Clients.Clear()
            c.Groups.Clear()
            c.Clients = mClients.GetClientsForClientID(c.ClientID)
            c.Groups = mGroups.GetGroupsForClientID(c.ClientID)
        Next
        ' Only subgroup links are built here; units are loaded later per group, for example by
        ' GetSubGroupUnits.
        For Each g In mGroups
            g.Groups.Clear()
            g.Groups = mGroups.GetGroupsForGroupID(g.ID)
        Next

    End Sub

    ''' <summary>
    ''' Returns the units of every descendant group of pg, depth first, but not pg's own units.
    ''' Example: pg has child A with units u1 and u2, and A has child B with u3, so the result is
    ''' u1, u2, u3.
    ''' </summary>
    Default Public ReadOnly Property SubGroupUnits(ByVal pg As Common_Objects.Group) As ArrayList
        Get
            Dim ar As ArrayList = New ArrayList
            GetSubGroupUnits(pg, ar)
            Return ar
        End Get
    End Property

    ''' <summary>
    ''' Appends into ar in place. A child group whose unit list is empty is loaded before it is
    ''' read, so a group with no units at all is queried again on every call.
    ''' </summary>
    Public Sub GetSubGroupUnits(ByVal pg As Common_Objects.Group, ByRef ar As ArrayList)
        Dim g As Common_Objects.Group
        For Each g In pg.Groups
            If g.Units.Count = 0 Then
                Units.GetUnitsForGroup(g, "")
            End If
            Dim u As Common_Objects.Unit
            For Each u In g.Units
                ar.Add(u)
            Next
            GetSubGroupUnits(g, ar)
        Next
    End Sub


    ''' <summary>
    ''' Divisions, clients and groups come only from the cache. For a unit or common area missing
    ''' from its collection, the owning group is found and that group's items are loaded into the
    ''' collection, then the lookup is repeated. Contact, Employee and UnitAccount fall through to
    ''' Nothing.
    ''' </summary>
    Public Function GetObjectFromID(ByVal objType As MainObjectTypes, id As Integer) As Object
        Select Case objType
            Case MainObjectTypes.Division
                Return mDivisions.GetDivisionFromID(id)
            Case MainObjectTypes.Client
                Return mClients.GetClientFromID(id)
            Case MainObjectTypes.Group
                Return mGroups.GetGroupFromID(id)
            Case MainObjectTypes.Unit
                Dim u As Common_Objects.Unit
                u = mUnits.GetUnitFromID(id)
                If u Is Nothing Then
                    ' not found in current collection, let's try to load it
                    ' must find what group first
                    Dim g As Common_Objects.Group = mGroups.GetGroupFromChildUnitID(id)
                    Units.GetUnitsForGroup(g, "")
                    u = mUnits.GetUnitFromID(id)
                End If
                Return u
            Case MainObjectTypes.CommonArea
                Dim ca As Common_Objects.CommonArea
                ca = mCommonAreas.GetCommonAreaFromID(id)
                If ca Is Nothing Then
                    ' not found in current collection, let's try to load it
                    ' must find what group first
                    Dim g As Common_Objects.Group = mGroups.GetGroupFromChildCAID(id)
                    CommonAreas.GetCommonAreasForGroup(g, "")
                    ca = mCommonAreas.GetCommonAreaFromID(id)
                End If
                Return ca
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' The id is appended to the procedure call as text. Only the first returned row is used, and
    ''' an empty string is returned when the query yields no rows.
    ''' </summary>
    Public Function LoadTemplateName(ByVal templateID As Long) As String
        Dim sSQL As String = "EXEC LoadTemplate " & templateID
        Dim ds As New DataSet
        Dim eMsg As String
        If gDT.SelectFill(sSQL, "Template", ds, eMsg) Then
            Dim t As Common_Objects.Template = Nothing

            For Each dr As DataRow In ds.Tables("Template").Rows
                t = New Common_Objects.Template(dr, gUsr)
                Exit For
            Next
            If t IsNot Nothing Then
                Return t.Name
            Else
                Return String.Empty
            End If
        End If
    End Function


    ''' <summary>
    ''' Returns a client built from the first row. When there is no row or an exception occurs, it
    ''' returns a blank client built from connection settings alone, and an exception's message goes
    ''' back in eMsg.
    ''' </summary>
    Public Function LoadCorporateClient(Optional ByRef eMsg As String = "") As Common_Objects.Client
        Dim ds As New DataSet
        Dim sSQL As String = ""
        Try
            sSQL = "EXEC LoadCorporateClient"
            If gDT.SelectFill(sSQL, "CAClient", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("CAClient").Rows
                    ' Returning inside the loop means any further rows are ignored.
                    Return New Common_Objects.Client(dr, gDT.ConnectionString, gDT.URL, gDT.ConnectionType, gUsr.RefID, True)
                Next
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return New Common_Objects.Client(gDT.ConnectionString, gDT.URL, gDT.ConnectionType, gUsr.RefID)
        End Try

        Return New Common_Objects.Client(gDT.ConnectionString, gDT.URL, gDT.ConnectionType, gUsr.RefID)
    End Function

    ''' <summary>
    ''' Differs from GetObjectFromID in three ways. An id of zero or below returns Nothing at once;
    ''' clients, groups and units that are not fully loaded are loaded; and divisions and common
    ''' areas come from the cache with no load on a miss. Messages from LoadFull are not returned to
    ''' the caller.
    ''' </summary>
    Public Function GetObjectFromIDFull(ByVal objType As MainObjectTypes, id As Integer) As Object
        Dim eMsg As String
        If id > 0 Then
            Select Case objType
                Case MainObjectTypes.Division
                    Return mDivisions.GetDivisionFromID(id)
                Case MainObjectTypes.Client
                    Dim c As Common_Objects.Client = mClients.GetClientFromID(id)
                    If c IsNot Nothing AndAlso Not c.IsFullyLoaded Then
                        c.LoadFull(eMsg)
                    End If
                    Return c

                Case MainObjectTypes.Group
                    Dim g As Common_Objects.Group = mGroups.GetGroupFromID(id)
                    If g IsNot Nothing AndAlso Not g.IsFullyLoaded Then
                        g.LoadFull(eMsg)
                    End If
                    Return g
                Case MainObjectTypes.Unit
                    Dim u As Common_Objects.Unit
                    u = mUnits.GetUnitFromID(id)
                    If u Is Nothing Then
                        ' not found in current collection, let's try to load it
                        ' must find what group first
                        Dim g As Common_Objects.Group = mGroups.GetGroupFromChildUnitID(id)
                        Units.GetUnitsForGroup(g)
                        u = mUnits.GetUnitFromID(id)
                    End If
                    If u IsNot Nothing AndAlso Not u.IsFullyLoaded Then
                        u.LoadFull(eMsg)
                    End If
                    Return u
                Case MainObjectTypes.CommonArea
                    Return mCommonAreas.GetCommonAreaFromID(id)
                Case Else
                    Return Nothing
            End Select
        Else
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Returns Nothing both when no corporate client is set and when its ClientID is not positive,
    ''' such as a blank placeholder.
    ''' </summary>
    Public Function GetCorporateAccountingClient() As Common_Objects.Client
        If mCorporateAccountingClient IsNot Nothing Then
            If mCorporateAccountingClient.ClientID > 0 Then
                Return mCorporateAccountingClient
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Clears the current division, client and group, sets the one matching obj, and walks up
    ''' through parent IDs to fill its ancestors. The current unit, unit account and common area are
    ''' cleared only when reset is set. Example: selecting group 12 while group 12 is current keeps
    ''' them, while selecting group 15 clears them. Selecting a unit sets the unit and its ancestors
    ''' and clears nothing below. Nothing, or another type, leaves all three levels empty.
    ''' </summary>
    Public Sub SetCurrentDataHierarchyObjects(ByVal obj As Object)
        ' Captured before the current group is cleared below, since the comparison for a group
        ' selection needs the earlier value.
        Dim lastGroupID As Integer = 0
        If mGroups.CurrentGroup IsNot Nothing Then
            lastGroupID = mGroups.CurrentGroup.ID
        End If
        Dim reset As Boolean = False

        mDivisions.CurrentDivision = Nothing
        mClients.CurrentClient = Nothing
        mGroups.CurrentGroup = Nothing


        If obj IsNot Nothing Then
            If TypeOf (obj) Is Common_Objects.CompanyHomeObject Then
                reset = True
            ElseIf TypeOf (obj) Is Common_Objects.Division Then
                mDivisions.CurrentDivision = CType(obj, Common_Objects.Division)
                reset = True
            ElseIf TypeOf (obj) Is Common_Objects.Client Then
                mClients.CurrentClient = CType(obj, Common_Objects.Client)
                mDivisions.CurrentDivision = mDivisions.GetDivisionFromID(mClients.CurrentClient.DivisionID)
                reset = True
            ElseIf TypeOf (obj) Is Common_Objects.Group Then
                mGroups.CurrentGroup = CType(obj, Common_Objects.Group)
                ' Ancestor lookups go through the loaded collections, so the parent client and
                ' division must already be cached, as LoadStubs does.
                mClients.CurrentClient = mClients.GetClientFromID(mGroups.CurrentGroup.ClientID)
                mDivisions.CurrentDivision = mDivisions.GetDivisionFromID(mClients.CurrentClient.DivisionID)
                If mGroups.CurrentGroup.ID <> lastGroupID Then
                    reset = True
                End If
            ElseIf TypeOf (obj) Is Common_Objects.Unit Then
                mUnits.CurrentUnit = CType(obj, Common_Objects.Unit)
                mGroups.CurrentGroup = mGroups.GetGroupFromID(mUnits.CurrentUnit.GroupID)

                mClients.CurrentClient = mClients.GetClientFromID(mGroups.CurrentGroup.ClientID)
                mDivisions.CurrentDivision = mDivisions.GetDivisionFromID(mClients.CurrentClient.DivisionID)

            End If
        End If

        If reset Then
            mUnits.CurrentUnit = Nothing
            mUnitAccounts.CurrentUnitAccount = Nothing
            mCommonAreas.CurrentCommonArea = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deleting a division removes its clients from the client collection; the client and group
    ''' handlers below do the same one level further down.
    ''' </summary>
    Private Sub mDivisions_DivisionDeleted(ByRef d As Common_Objects.Division) Handles mDivisions.DivisionDeleted
        Dim c As Common_Objects.Client
        For Each c In d.Clients
            mClients.Remove(c)

        Next
    End Sub

    ''' <summary>
    ''' Links a new client into its parent division's or parent client's child list by ParentType;
    ''' any other parent type is ignored.
    ''' </summary>
    Private Sub mClients_ClientAdded(ByRef c As Common_Objects.Client) Handles mClients.ClientAdded
        If c.ParentType = ObjectTypes.Division Then
            mDivisions.AddClientToDivisionList(c)
        ElseIf c.ParentType = ObjectTypes.Client Then
            mClients.AddClientToClientList(c)
        End If
    End Sub

    ''' <summary>
    ''' Removes the deleted client's groups from the group collection.
    ''' </summary>
    Private Sub mClients_ClientDeleted(ByRef c As Common_Objects.Client) Handles mClients.ClientDeleted
        Dim g As Common_Objects.Group
        For Each g In c.Groups
            mGroups.Remove(g)
        Next
    End Sub

    ''' <summary>
    ''' Same linking rule as for clients, applied to groups under a client or a parent group.
    ''' </summary>
    Private Sub mGroups_GroupAdded(ByRef g As Common_Objects.Group) Handles mGroups.GroupAdded
        If g.ParentType = ObjectTypes.Client Then
            mClients.AddGroupToClientList(g)
        ElseIf g.ParentType = ObjectTypes.Group Then
            mGroups.AddGroupToGroupList(g)
        End If
    End Sub

    Private Sub mGroups_GroupDeleted(ByRef g As Common_Objects.Group) Handles mGroups.GroupDeleted
        Dim u As Common_Objects.Unit
        For Each u In g.Units
            mUnits.Remove(u)

        Next
    End Sub

    ''' <summary>
    ''' Every added unit is linked into its group's unit list; there is no check on parent type.
    ''' </summary>
    Private Sub mUnits_UnitAdded(ByRef u As Common_Objects.Unit) Handles mUnits.UnitAdded
        mGroups.AddUnitToGroupList(u)
    End Sub

    ''' <summary>
    ''' Removes the deleted unit's accounts from the unit account collection.
    ''' </summary>
    Private Sub mUnits_UnitDeleted(ByRef u As Common_Objects.Unit) Handles mUnits.UnitDeleted
        Dim ua As Common_Objects.UnitAccount
        For Each ua In u.UnitAccounts
            mUnitAccounts.Remove(ua)
        Next
    End Sub

    ''' <summary>
    ''' Finds the first client in mClients flagged as the training client and keeps it. If none is
    ''' found, the field stays Nothing and the search runs again on the next read.
    ''' </summary>
    Private mTrainingClient As Common_Objects.Client
    Public Property TrainingClient() As Common_Objects.Client
        Get
            If mTrainingClient Is Nothing Then
                Dim c As Common_Objects.Client
                For Each c In mClients
                    If c.IsTrainingClient Then
                        mTrainingClient = c
                        Exit For
                    End If
                Next
            End If
            Return mTrainingClient
        End Get
        Set(ByVal Value As Common_Objects.Client)
            mTrainingClient = Value
        End Set
    End Property

    ''' <summary>
    ''' Downloads the ClientLogo bytes from ClientDetails for ClientID and returns Nothing when no
    ''' bytes come back.
    ''' </summary>
    Public Function GetClientLogoFromID(ClientID As Integer) As Bitmap
        Dim eMsg As String = ""
        Dim Logo() As Byte = Nothing
        If gDT.DownloadObject(Logo, "ClientDetails", "ClientID", "ClientLogo", ClientID, eMsg) Then


            If Logo IsNot Nothing Then
                Dim ms As New MemoryStream
                ms.Write(Logo, 0, Logo.Length)
                ms.Position = 0
                Dim lb As Bitmap
                ' A GDI+ bitmap read from a stream needs that stream for its lifetime, so it is
                ' copied into a new Bitmap; the copy stays valid after the source and stream are
                ' disposed.
                Using src As New Bitmap(ms)
                    lb = New Bitmap(src)
                End Using

                ms.Flush()
                ms.Close()
                ms.Dispose()
                Return lb
            Else
                Return Nothing
            End If
        End If

    End Function

End Class
