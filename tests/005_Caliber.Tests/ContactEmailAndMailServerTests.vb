Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' E-mail jobs on the sample book, behind the edition check as the other tests here.
' With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class ContactEmailAndMailServerTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mServices As StandInServices

    ''' <summary>
    ''' Login is asserted before MgmtCo and Core are built from it, so a failed login stops the test
    ''' with its message er.
    ''' </summary>
    Public Sub New(db As LocalDatabase, services As StandInServices)
        mDB = db
        mServices = services
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Contacts > Edit (frmContact, as the unit's contact list opens it for James Carter) > Email > New: the address
    ' typed in the e-mail dialog and saved with the contact is stored among the contact's addresses.
    <Fact>
    Public Sub ContactEdit_ANewEmailAddress_IsStoredWithTheContact()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadUnitAccountContacts 1", "Con", ds, er), er)
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        ' First throws if unit account 1 has no contact named James Carter, so the test stops
        ' before any form opens.
        Dim con As New CommonClasses.Contact(cp, ds.Tables("Con").Rows.Cast(Of DataRow)().First(Function(r) CStr(r("DisplayName")) = "James Carter"))
        Sta.Run(Sub()
                    Using f As New Caliber.frmContact(1), answer As New Timer With {.Interval = 200, .Enabled = True}
                        ' On each tick, every open e-mail dialog gets the address and is saved.
                        ' This is how the dialog opened by the New click below gets answered.
                        AddHandler answer.Tick, Sub()
                                                    For Each d As Caliber.frmEmail In Application.OpenForms.OfType(Of Caliber.frmEmail)().ToList()
                                                        d.txtEmail.Text = "jim.carter@example.org"
                                                        d.btnSave.PerformClick()
                                                    Next
                                                End Sub
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        f.LoadForm(con, Nothing)
                        f.Show()
                        ' The e-mail tab is selected before New is clicked. The contact's Save
                        ' comes last, so the address the dialog added is stored with the contact.
                        f.uCnt.tabMain.SelectedTabPage = f.uCnt.pEmail
                        f.uCnt.uEmail.tsbNew.PerformClick()
                        f.btnSave.PerformClick()
                    End Using
                End Sub)
        Dim stored = mDB.Read("EXEC LoadEmails 24, ?", con.ContactID)
        ' Exactly one stored address must match: a second row, or a missing one, fails the test.
        Assert.Equal({"jim.carter@example.org"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Email"))).ToArray())
    End Sub

    ''' <summary>
    ''' Depth first: each child is followed by all of its own descendants. This finds text boxes and
    ''' buttons nested inside panels.
    ''' </summary>
    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ' E-mail Settings pointed at the local mail server (SMTP server localhost, its port, no SSL), Send Test: the To
    ' address asked for gets the test mail with the settings' From, subject and body.
    <Fact>
    Public Sub EmailSettingsSendTest_ArrivesAtTheLocalMailServer()
        Sta.Run(Sub()
                    Using f As New Caliber.frmEmailSettings(True), answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    ' Forms are not marked as answered, so a dialog
                                                    ' still open on the next tick is filled and clicked
                                                    ' again. The ?. skips any dialog that has no OK
                                                    ' button.
                                                    For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                                        If d.Text = "To: Address" Then Descendants(d).OfType(Of TextBox)().First().Text = "board@willowcreek.example"
                                                        Descendants(d).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")?.PerformClick()
                                                    Next
                                                End Sub
                        f.LoadForm()
                        f.Show()
                        f.txtSMTPServer.Text = "localhost"
                        f.txtSMTPPortNumber.Text = mServices.SmtpPort.ToString()
                        f.chkSSL.Checked = False
                        f.chkRequiresAuth.Checked = False
                        f.txtFrom.Text = "office@willowcreek.example"
                        f.txtSubject.Text = "Test of the e-mail settings"
                        f.txtBody.Text = "This is a test mail."
                        f.btnSendTest.PerformClick()
                    End Using
                End Sub)
        ' Assert.Single fails unless exactly one mail file is returned. Its X-RcptTo and
        ' X-MailFrom headers carry the envelope addresses checked below.
        Dim mail = IO.File.ReadAllText(Assert.Single(StandInServices.WaitFor(Function() mServices.Mails, 1)))
        Assert.Contains("X-RcptTo: board@willowcreek.example", mail)
        Assert.Contains("X-MailFrom: office@willowcreek.example", mail)
        Assert.Contains("Subject: Test of the e-mail settings", mail)
        Assert.Contains("This is a test mail.", mail)
    End Sub

End Class

