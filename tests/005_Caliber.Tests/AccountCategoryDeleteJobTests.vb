Imports System.Windows.Forms
Imports Xunit

' Account categories of a client (frmAccountCategories, as the account form opens it for the
' client): deleting a category, on the local database, from the point behind the edition check.
Public Class AccountCategoryDeleteJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' A master category deleted from a client's list: the warning that it serves all clients is
    ' asked, and on Yes the category is deleted and leaves the list.
    <Fact>
    Public Sub AMasterCategoryDeletedFromAClientsList_IsAskedAndDeleted()
        Dim er As String = ""
        Dim master As New Caliber.AccountCategory() With {.ClientID = 0, .CategoryName = "Grounds Upkeep", .DisplayOrder = 3}
        Assert.True(master.Save(er), er)
        Dim asked As New List(Of String)
        Sta.Run(Sub()
                    Using f As New Caliber.frmAccountCategories(1), answer As New Timer With {.Interval = 200}
                        AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal AndAlso m.Visible AndAlso m.AcceptButton IsNot Nothing).ToList().ForEach(
                            Sub(m)
                                asked.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(m)))
                                m.AcceptButton.PerformClick()
                            End Sub)
                        f.Show()
                        Dim list = CType(Member(f, "lstCategories"), ControlsLib.TGListBox)
                        list.SelectedItem = list.Items.Cast(Of Object)().Single(Function(o) o.ToString() = "(M) Grounds Upkeep")
                        answer.Start()
                        Click(f, "tsbDelete")
                        answer.Stop()
                        Assert.DoesNotContain("(M) Grounds Upkeep", list.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                    End Using
                End Sub)
        Assert.Contains(asked, Function(t) t IsNot Nothing AndAlso t.StartsWith("You are attempting to delete a master Account Category name."))
        Assert.True(CBool(mDB.Read("SELECT IsDeleted FROM AccountCategories WHERE AcctCategoryID = ?", master.AcctCategoryID).Rows(0)(0)))
    End Sub
End Class
