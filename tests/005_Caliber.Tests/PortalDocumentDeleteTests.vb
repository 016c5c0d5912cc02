' Drives the portal settings form for client 2 to delete a master-folder web document, answering
' Yes to the confirmation, then reads the database to check the outcome. Each test first inserts
' its own folder, a document marked for the web, and one WebDocs row for each client it lists. The
' shared helper finds the folder in the tree, deletes the grid's single row and checks that the
' grid empties. The tests differ only in which clients link the document.
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Xunit

' The client's Caliber Portal settings (frmCaliberWebClient), Documents tab, Delete Document (Yes) on a
' document of a master folder: the document leaves this client's portal; it stays shown on the web for
' the other clients that list it, and leaves the web once no one lists it. The client is the sample's
' Harbor View Rentals.
Public Class PortalDocumentDeleteTests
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

    ' A master folder (client 0) holding a web document, filed for each of the clients given.
    Private Function NewWebDocument(folder As String, title As String, ParamArray clients As Integer()) As Integer
        Dim category As Integer = CInt(mDB.Read("INSERT INTO CaliberWebHierarchy (CategoryName, ClientID, HierarchyType) VALUES (?, 0, 0) RETURNING CategoryID", folder).Rows(0)(0))
        Dim doc As Integer = CInt(mDB.Read("INSERT INTO Documents (ItemType, ItemID, DocTitle, Extension, AddedBy, UploadDate, DocType, DisplayOnWeb) VALUES (73, 0, ?, 'pdf', 'Maria Lopez', now(), 0, true) RETURNING DocumentID", title).Rows(0)(0))
        ' With no clients given, no WebDocs rows are written and nobody links the document.
        For Each c In clients
            mDB.Read("INSERT INTO WebDocs (ClientID, CategoryID, DocID) VALUES (?, ?, ?)", c, category, doc)
        Next
        Return doc
    End Function

    ''' <summary>
    ''' Depth-first search on the first column's display text, checking a node before its children,
    ''' so the first match in tree order wins; it returns Nothing when no node matches.
    ''' </summary>
    Private Shared Function NodeOf(nodes As TreeListNodes, text As String) As TreeListNode
        For Each n As TreeListNode In nodes
            If n.GetDisplayText(0) = text Then Return n
            Dim found As TreeListNode = NodeOf(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' Harbor View Rentals' portal settings, the folder's first document deleted (Yes to the confirmation).
    Private Sub DeleteFromHarborView(folder As String)
        ' Both the constructor's last argument and ClientID are 2, and this client is made current
        ' before the form is built.
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 2) With {.ClientID = 2}
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(client)
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 200, .Enabled = True}, f As New Caliber.frmCaliberWebClient(client)
                        AddHandler answerer.Tick, Sub()
                                                      ' Every 200 ms each visible modal form other than
                                                      ' the settings form is answered by clicking a Yes
                                                      ' button, matched with its mnemonic ampersand
                                                      ' removed, or else by closing the form; ToArray
                                                      ' takes a copy first because closing forms changes
                                                      ' OpenForms.
                                                      For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x IsNot f).ToArray()
                                                          Dim yes = d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                                          If yes IsNot Nothing Then yes.PerformClick() Else d.Close()
                                                      Next
                                                  End Sub
                        f.Show()
                        Dim tree = Field(Of TreeList)(f, "tlDocs")
                        tree.FocusedNode = NodeOf(tree.Nodes, folder)
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvDocs")
                        ' The folder holds only this test's document, so one row before the delete
                        ' and none after show that it left the list.
                        Assert.Equal(1, gv.RowCount)
                        gv.FocusedRowHandle = 0
                        Click(f, "tsFilesDelete")
                        Assert.Equal(0, gv.RowCount)
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub DocumentListedForOtherClients_StaysOnTheWebForThem()
        Dim doc As Integer = NewWebDocument("Governing Documents", "Bylaws", 0, 1, 2)
        DeleteFromHarborView("Governing Documents")
        Assert.True(CBool(mDB.Read("SELECT DisplayOnWeb FROM Documents WHERE DocumentID = ?", doc).Rows(0)(0)))
        ' Only client 2's link is flagged deleted, clients 0 and 1 keep theirs, and DisplayOnWeb
        ' stays true because they still list it.
        Assert.Equal({"0:False", "1:False", "2:True"}, mDB.Read("SELECT ClientID, IsDeleted FROM WebDocs WHERE DocID = ? ORDER BY ClientID", doc).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString() & ":" & r(1).ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub DocumentListedForThisClientOnly_LeavesTheWeb()
        Dim doc As Integer = NewWebDocument("Pool Rules", "Pool Hours", 2)
        DeleteFromHarborView("Pool Rules")
        Assert.False(CBool(mDB.Read("SELECT DisplayOnWeb FROM Documents WHERE DocumentID = ?", doc).Rows(0)(0)))
    End Sub
End Class
