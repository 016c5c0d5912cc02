' Part of the main tree-view user control: it holds saved view settings, the icon order for node
' kinds, and helpers that link tree nodes to their owning client and fetch client and group IDs
' for the current user. The node helpers read the runtime type name of each node's Tag and climb
' parent links. The ID helpers call stored procedures with the current user's ID and the global
' show-inactive flag, and they return success as a Boolean with any error text in erMsg. The
' report menu only enables group management for administrators.
Imports Hydra
Imports [Try] = Validation.Try
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraSpellChecker
Imports EmailLibrary.Classes
Imports RentManager.AllianceAPI
Imports Caliber.Common_Objects
Imports Newtonsoft.Json
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Serializable settings for this control. Each property setter saves the whole object at once,
    ''' so changing one value persists every setting.
    ''' </summary>
    <Serializable>
    Public Class Settings
        Inherits FormSettings


        Public Sub New()
            MyBase.New
            
        End Sub

        ''' <summary>
        ''' Defaults to True, so a new settings object shows the hierarchy view until it is changed.
        ''' </summary>
        Private mShowHierarchyView As Boolean = True
        Public Property ShowHierarchyView() As Boolean
            Get
                Return mShowHierarchyView
            End Get

            Set(ByVal value As Boolean)
                mShowHierarchyView = value

                SaveFormSettings(Me)
            End Set
        End Property

        Private mShowHideInactiveClients As Boolean
        Public Property ShowHideInactiveClients() As Boolean
            Get
                Return mShowHideInactiveClients
            End Get

            Set(ByVal value As Boolean)
                mShowHideInactiveClients = value

                SaveFormSettings(Me)
            End Set
        End Property

    End Class

#Region "Enumerations"

    ''' <summary>
    ''' Values are implicit and follow declaration order, from Home = 0 to CompanyMgmt = 7.
    ''' Reordering or inserting members shifts every later value.
    ''' </summary>
    Private Enum IconIndex
        Home
        Division
        Client
        RentalClient
        Group
        InactiveClient
        TestClient
        CompanyMgmt
    End Enum

    Public Delegate Sub NodeChangedEventHandler(ByVal n As TreeListNode)

#End Region

#Region "Utility"

    ''' <summary>
    ''' True only when both nodes resolve to a client node and it is the same node instance. A
    ''' Division or Home node, or a group with no client above it, gives False.
    ''' </summary>
    Private Function ClientNodesMatch(ByVal src As TreeListNode, _
                                        ByVal tgt As TreeListNode) As Boolean
        Dim srcClient As TreeListNode = GetClientNode(src)
        Dim tgtClient As TreeListNode = GetClientNode(tgt)

        If srcClient IsNot Nothing And tgtClient IsNot Nothing Then
            Return srcClient Is tgtClient
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the node itself for a Client and climbs through nested Group nodes to the first
    ''' Client ancestor; anything else gives Nothing. Example: a Group under a Group under a Client
    ''' returns that Client. A Group directly under a Division recurses once and gets Nothing,
    ''' because Division is neither kind.
    ''' </summary>
    Private Function GetClientNode(ByVal cn As TreeListNode) As TreeListNode
        If cn.Tag.GetType().Name = "Group" Then
            If cn.ParentNode Is Nothing Then
                Return Nothing
            ElseIf cn.ParentNode.Tag.GetType().Name = "Client" Then
                Return cn.ParentNode
            Else
                Return GetClientNode(cn.ParentNode)
            End If
        ElseIf cn.Tag.GetType().Name = "Client" Then
            Return cn
        Else
            Return Nothing
        End If
    End Function


    Private Function GetClientIDsAndGroupIDsFromDivisionID(ByVal iDivisionID As Integer, ByRef arClientIDs As ArrayList, ByRef arGroupIDs As ArrayList, ByRef erMsg As String) As Boolean
        Try
            Dim fds As DataSet


            ' Inactive clients are included or excluded by the global gShowInactiveClients flag.
            Dim parms() As OleDbParameter = New ArrayList From {BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
                                                                BuildParam(OleDb.OleDbType.Integer, iDivisionID, "@DivisionID"),
                                                                BuildParam(OleDb.OleDbType.Integer, gShowInactiveClients, "@ShowInactive")
                                                                }.ToArray(GetType(OleDbParameter))


            fds = New DataSet
            ' If the fill fails, erMsg comes from ExecuteSPFill and the caller's lists are left as
            ' they were, because they are only replaced after this point.
            If DT.ExecuteSPFill("[GetClientIDsAndGroupIDsFromDivisionID]", parms, "ClientGroupIDs", fds, erMsg) = False Then
                Return False
            End If

            arClientIDs = New ArrayList
            arGroupIDs = New ArrayList
            Dim dr As DataRow
            For Each dr In fds.Tables("ClientGroupIDs").Rows
                ' A null IsGroup counts as False, so that row is treated as a client, and a null
                ' ID becomes 0. The Contains checks keep each ID once; for example, client rows 5,
                ' 5, 7 give [5, 7].
                If xNullFunctions.bNull(dr("IsGroup"), 0) = True Then
                    If arGroupIDs.Contains(xNullFunctions.iNull(dr("ID"), 0)) = False Then arGroupIDs.Add(xNullFunctions.iNull(dr("ID"), 0))
                Else
                    If arClientIDs.Contains(xNullFunctions.iNull(dr("ID"), 0)) = False Then arClientIDs.Add(xNullFunctions.iNull(dr("ID"), 0))
                End If
            Next dr
        Catch ex As Exception
            ' Any exception is returned as its full text in erMsg with a False result. By then the
            ' lists may already be replaced and partly filled.
            erMsg = ex.ToString()
            Return False
        End Try

        Return True

    End Function

    Private Function GetGroupIDsFromClientID(ByVal iClientID As Integer, ByRef arGroupIDs As ArrayList, ByRef erMsg As String) As Boolean
        Try
            Dim fds As DataSet


            Dim parms() As OleDbParameter = New ArrayList From {BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
                                                                BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID"),
                                                                BuildParam(OleDb.OleDbType.Integer, gShowInactiveClients, "@ShowInactive")
                                                                }.ToArray(GetType(OleDbParameter))


            fds = New DataSet
            If DT.ExecuteSPFill("[GetAssignedGroupIDsFromClientID]", parms, "GroupIDs", fds, erMsg) = False Then
                Return False
            End If

            arGroupIDs = New ArrayList
            Dim dr As DataRow
            For Each dr In fds.Tables("GroupIDs").Rows
                ' A null GroupID is stored as 0, and repeated IDs are added only once.
                If arGroupIDs.Contains(xNullFunctions.iNull(dr("GroupID"), 0)) = False Then arGroupIDs.Add(xNullFunctions.iNull(dr("GroupID"), 0))
            Next dr
        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        Return True

    End Function

#End Region


    Private Sub cmuReportRunner_Popup(sender As Object, e As EventArgs) Handles cmuReportRunner.Popup
        ' This is checked each time the menu opens, so the current user's role applies at every
        ' popup.
        cmuManageReportGroups.Enabled = gUsr.CheckRoleProperty("Administrator")
    End Sub

    Private Sub tvMain_AfterCollapse(sender As Object, e As NodeEventArgs) Handles tvMain.AfterCollapse

    End Sub

End Class
