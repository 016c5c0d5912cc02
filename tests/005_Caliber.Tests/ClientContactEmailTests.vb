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
                        ' only this test's windows, once shown (a window of an earlier test stays listed on its own thread)
                        Dim opened As Boolean = False, saveBy As Date = Date.MaxValue
                        AddHandler answer.Tick, Sub()
                                                    Dim shown = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso Not x.InvokeRequired).ToList()
                                                    For Each d As Caliber.frmEmail In shown.OfType(Of Caliber.frmEmail)()
                                                        d.txtEmail.Text = "board.linda@willowcreek.example"
                                                        d.btnSave.PerformClick()
                                                    Next
                                                    For Each c As Caliber.frmDXClientContact In shown.OfType(Of Caliber.frmDXClientContact)()
                                                        If shown.OfType(Of Caliber.frmEmail)().Any() Then Continue For
                                                        Dim u = CType(c.GetType().GetField("_uEmail", Any).GetValue(c), Caliber.ucDXEmail)
                                                        ' New once the stored address is listed, Save once the new one is listed beside it
                                                        If u.gvMain.RowCount = 2 OrElse Date.Now > saveBy Then
                                                            CType(c.GetType().GetField("_btnSave", Any).GetValue(c), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                        ElseIf Not opened AndAlso u.gvMain.RowCount = 1 Then
                                                            opened = True
                                                            saveBy = Date.Now.AddSeconds(30)
                                                            c.BeginInvoke(New Action(Sub() u.tsbNew.PerformClick()))
                                                        End If
                                                    Next
                                                End Sub
                        f.Show()
                        f.LoadForm(1, "Willow Creek HOA")
                        Dim giveUp = Date.Now.AddSeconds(20)
                        ' the contacts listed, the first focused and Edit enabled for it
                        Do Until (f.gvMain.RowCount > 0 AndAlso f.tsbEdit.Enabled AndAlso Not Field(Of Control)(f, "lblProgress").Visible) OrElse Date.Now > giveUp
                            If f.gvMain.RowCount > 0 Then f.gvMain.FocusedRowHandle = 0
                            Application.DoEvents()
                        Loop
                        f.tsbEdit.PerformClick()
                        ' the contacts listed anew after the Save (on the form's load worker) before the form is closed
                        WaitFor(Function() Not Field(Of Control)(f, "lblProgress").Visible)
                    End Using
                End Sub)
        Dim stored = mDB.Read("SELECT e.Email FROM Emails e JOIN ClientContacts cc ON e.RefType = 25 AND e.RefID = cc.ClientContactID WHERE cc.Name = ? ORDER BY e.EmailID", "Linda Park")
        Assert.Equal({"linda.park@example.com", "board.linda@willowcreek.example"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
    End Sub

End Class
