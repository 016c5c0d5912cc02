Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Xunit

' The client's Caliber Portal settings (frmCaliberWebClient, the client dashboard's CALIBER PORTAL
' button), Links tab, behind the edition check: the employee logged in, the sample book's rental
' client Harbor View Rentals with link folders of its own.
Public Class CaliberPortalClientJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' A link library or folder of the client, as the portal lists it for the client.
    Private Function NewLinkCategory(parentID As Integer, name As String, categoryType As Integer, authType As Integer) As Integer
        Dim id As Integer = CInt(mDB.Read("INSERT INTO CaliberWebHierarchy (ParentID, CategoryName, CategoryType, DisplayOrder, Show, AuthType, ClientID, HierarchyType) VALUES (?, ?, ?, 0, true, ?, 2, 1) RETURNING CategoryID",
                                          parentID, name, categoryType, authType).Rows(0)(0))
        mDB.Read("INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType) VALUES (?, 2, 0, true, ?)", id, authType)
        Return id
    End Function

    Private Shared Function NodeOf(nodes As TreeListNodes, text As String) As TreeListNode
        For Each n As TreeListNode In nodes
            If n.GetDisplayText(0) = text Then Return n
            Dim found As TreeListNode = NodeOf(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' The portal settings of Harbor View Rentals, open on the Links tab's tree; each modal dialog on
    ' the way goes to reply (messages are closed).
    Private Sub WithPortal(reply As Action(Of Form), work As Action(Of Form, TreeList))
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 2) With {.ClientID = 2}
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(client)
        Using answerer As New Timer With {.Interval = 200, .Enabled = True}, f As New Caliber.frmCaliberWebClient(client)
            AddHandler answerer.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x IsNot f).ToArray()
                                              If TypeOf d Is Caliber.frmWebDocSecurity Then reply(d) Else d.Close()
                                          Next
                                      End Sub
            f.Show()
            work(f, Field(Of TreeList)(f, "tlLinks"))
        End Using
    End Sub

    ' A link folder copied and pasted back into its library stands there twice, the pasted one as
    ' its copy.
    <Fact>
    Public Sub LinkFolder_CopiedAndPastedIntoItsLibrary_StandsThereWithItsCopy()
        Dim library As Integer = NewLinkCategory(0, "Board Links", 0, 6)
        NewLinkCategory(library, "Minutes", 1, 6)
        Sta.Run(Sub()
                    WithPortal(Sub(d) d.Close(),
                               Sub(f, tree)
                                   tree.FocusedNode = NodeOf(tree.Nodes, "Minutes")
                                   Click(f, "CopyLinkToolStripMenuItem")
                                   tree.FocusedNode = NodeOf(tree.Nodes, "Board Links")
                                   Click(f, "PasteLinkToolStripMenuItem")
                                   Assert.Equal({"Minutes", "Copy of Minutes"}, NodeOf(tree.Nodes, "Board Links").Nodes.Cast(Of TreeListNode)().Select(Function(n) n.GetDisplayText(0)).ToArray())
                               End Sub)
                End Sub)
    End Sub

    ' A library open to everyone (AuthType 7: owners and client contacts) takes a folder that the
    ' user's Security dialog opens to owners only.
    <Fact>
    Public Sub LinkFolderInALibraryOpenToAll_TakesOwnersOnlySecurity()
        Dim library As Integer = NewLinkCategory(0, "Owner Links", 0, 7)
        Dim folder As Integer = NewLinkCategory(library, "Pool Rules", 1, 7)
        Sta.Run(Sub()
                    WithPortal(Sub(d)
                                   Field(Of DevExpress.XtraEditors.CheckEdit)(d, "chkOwners").Checked = True
                                   Field(Of DevExpress.XtraEditors.CheckEdit)(d, "chkClientContacts").Checked = False
                                   Click(d, "btnSave")
                               End Sub,
                               Sub(f, tree)
                                   tree.FocusedNode = NodeOf(tree.Nodes, "Pool Rules")
                                   Click(f, "SecurityLinkToolStripMenuItem")
                               End Sub)
                End Sub)
        Assert.Equal(2, CInt(mDB.Read("SELECT AuthType FROM CaliberWebHierarchy WHERE CategoryID = ?", folder).Rows(0)(0)))
    End Sub
End Class
