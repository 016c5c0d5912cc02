Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' An e-mail address added to an association's contact (the association's Contacts tool window >
' Edit Client Contact > the addresses' New > Save) is stored with that client contact.
Public Class ClientContactEmailTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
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
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    <Fact>
    Public Sub ClientContactEdit_ANewEmailAddress_IsStoredWithTheClientContact()
        Sta.Run(Sub()
                    Using f As New Caliber.frmDXClientContacts, answer As New Timer With {.Interval = 200, .Enabled = True}
                        Dim opened As Boolean = False, ticks As Integer = 0
                        AddHandler answer.Tick, Sub()
                                                    ticks += 1
                                                    For Each d As Caliber.frmEmail In Application.OpenForms.OfType(Of Caliber.frmEmail)().Where(Function(x) x.Visible).ToList()
                                                        d.txtEmail.Text = "board.linda@willowcreek.example"
                                                        d.btnSave.PerformClick()
                                                    Next
                                                    For Each c As Caliber.frmDXClientContact In Application.OpenForms.OfType(Of Caliber.frmDXClientContact)().ToList()
                                                        If Not c.Visible OrElse Application.OpenForms.OfType(Of Caliber.frmEmail)().Any() Then Continue For
                                                        Dim u = CType(c.GetType().GetField("_uEmail", Any).GetValue(c), Caliber.ucDXEmail)
                                                        If u.gvMain.RowCount = 2 OrElse ticks > 150 Then
                                                            CType(c.GetType().GetField("_btnSave", Any).GetValue(c), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                        ElseIf Not opened Then
                                                            opened = True
                                                            c.BeginInvoke(New Action(Sub() u.tsbNew.PerformClick()))
                                                        End If
                                                    Next
                                                End Sub
                        f.Show()
                        f.LoadForm(1, "Willow Creek HOA")
                        Dim giveUp = Date.Now.AddSeconds(20)
                        Do While f.gvMain.RowCount = 0 AndAlso Date.Now < giveUp : Application.DoEvents() : Loop
                        f.gvMain.FocusedRowHandle = 0
                        f.tsbEdit.PerformClick()
                    End Using
                End Sub)
        Dim stored = mDB.Read("SELECT e.Email FROM Emails e JOIN ClientContacts cc ON e.RefType = 25 AND e.RefID = cc.ClientContactID WHERE cc.Name = ? ORDER BY e.EmailID", "Linda Park")
        Assert.Equal({"linda.park@example.com", "board.linda@willowcreek.example"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
    End Sub

End Class
