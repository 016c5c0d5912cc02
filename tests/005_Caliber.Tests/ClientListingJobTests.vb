' Marks one client inactive in the shared fixture database, then hosts the client listing control
' on a plain form on an STA thread. It records the first root's child names twice: after LoadForm,
' and again after clicking the show/hide toggle. The assertions run after Sta.Run returns, on the
' captured lists, so the inactive client must be missing from the first list and present in the
' second.
Imports System.Windows.Forms
Imports Xunit

' The company's client list (frmMgmtClientListing, docked on the company dashboard): an inactive
' association is listed only while "Show Inactive Clients" is pressed.
Public Class ClientListingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
    End Sub

    <Fact>
    Public Sub InactiveClients_AreListedOnlyWhileTheToggleIsPressed()
        Dim er As String = ""
        ' The update stays in the database that IClassFixture shares across this class's tests, so
        ' any later test here sees this client as inactive.
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Clients SET InActive = true WHERE ClientName = 'Harbor View Rentals'", er), er)
        Dim listed As New List(Of String())
        Sta.Run(Sub()
                    Using f As New Form(), l As New Caliber.frmMgmtClientListing()
                        f.Controls.Add(l)
                        f.Show()
                        ' A lambda rather than a value, so the second call reads the tree as
                        ' rebuilt after the toggle.
                        Dim names = Function() Field(Of DevExpress.XtraTreeList.TreeList)(l, "treeMain").Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) n.GetDisplayText(0)).ToArray()
                        l.LoadForm()
                        listed.Add(names())
                        Click(l, "tsbShowHide")
                        listed.Add(names())
                    End Using
                End Sub)
        Assert.DoesNotContain("Harbor View Rentals", listed(0))
        Assert.Contains("Willow Creek HOA", listed(0))
        Assert.Contains("Harbor View Rentals", listed(1))
    End Sub

End Class
