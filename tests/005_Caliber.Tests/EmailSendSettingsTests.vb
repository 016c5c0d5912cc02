Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Mail sent with the user's e-mail settings: the names the program's mail jobs pass for the provider and the sender kind.
' The mail goes to the SendGrid stand-in (stubs/SendGrid) on a port of this test's own, as the program's host.
Public Class EmailSendSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase
    Private Shared mHost As Process
    Private Shared ReadOnly mKept As String = IO.Path.Combine(IO.Path.GetTempPath(), "sent-mail-" & Guid.NewGuid().ToString("N") & ".jsonl")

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

    ' With the program's own mail form on (Email_beta), the unit's Contacts window > Email > Send: the mail to James Carter
    ' goes out through the mail service (provider EmailProviders.Caliber) under the sender set in E-mail Settings (the
    ' User kind, which the window asks for as EmailSettingTypes.EmailSettings): its subject is that setting's.
    <Fact>
    Public Sub ContactsEmail_IsSentWithTheUsersEmailSettings()
        Dim sent = SentMail(1, "james.carter@example.com", Sub()
                                                                 Using f As New Caliber.frmContacts
                                                                     Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = 1, .ClientID = 1, .GroupID = 1}
                                                                     f.Show()
                                                                     f.SelectUnitAccount()
                                                                     CType(f.dgMain.MainView, DevExpress.XtraGrid.Views.Grid.GridView).SelectRow(0)
                                                                     f.tsbEmail.PerformClick()
                                                                     ClickSend()
                                                                 End Using
                                                             End Sub)
        Assert.Equal({"james.carter@example.com", "delivered", "A note from Willow Creek"}, sent)
    End Sub

    ' Owner Accounts > Email > Send (provider Default, sender kind EmailSettings): Ana Silva's mail carries the sender
    ' set in E-mail Settings, not the library's fallback sender for a kind no form sets.
    <Fact>
    Public Sub OwnerAccountsEmail_IsSentWithTheUsersEmailSettings()
        Dim sent = SentMail(2, "ana.silva@example.com", Sub()
                                                              Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
                                                              Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
                                                              Using f As New Caliber.frmOwnerAccounts
                                                                  f.Show()
                                                                  f.SelectUnit(False, False)
                                                                  f.SelectUnitAccount(2)
                                                                  f.bbiEmail.PerformClick()
                                                                  ClickSend()
                                                              End Using
                                                          End Sub)
        Assert.Equal({"ana.silva@example.com", "delivered", "A note from Willow Creek"}, sent)
    End Sub

    ' The library keeps the Email_beta flag it read for the process; the other tests run without it.
    Private Shared Sub ForgetBeta()
        GetType(EmailLibrary.Email).GetField("_cached_isBeta", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    Private Shared Sub ClickSend()
        Dim mail = Application.OpenForms.OfType(Of EmailFormsLibrary.Forms.frmMain)().Single()
        CType(mail.GetType().GetField("btnSend", Any).GetValue(mail), Button).PerformClick()
        ' A mail not sent leaves its form open.
        If Not mail.IsDisposed Then mail.Close()
    End Sub

    ' Gives the contact the address and the user an E-mail Settings sender, runs the job with the SendGrid stand-in on a
    ' port of its own, and returns what the one mail it took was: recipient, event, subject.
    Private Function SentMail(contactID As Integer, address As String, job As Action) As String()
        Dim er As String = ""
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Assert.True(mDB.Data.SetSetting("Email_beta", "true", er), er)
        ForgetBeta()
        Assert.True(New CommonClasses.EmailAddress With {.RefType = AlmeVo.Enums.ObjectTypes.Contact, .RefID = contactID, .Email = address}.Save(cp, er), er)
        Dim mine As New EmailLibrary.Classes.EmailSetting(EmailLibrary.Email.EmailSettingTypes.User, False, SharedObjects.Globals.gUsr.RefID) With {
            .FromEmail = "office", .FromDomain = "@willowcreek.example", .FromDisplayName = "Willow Creek Office", .Subject = "A note from Willow Creek"}
        Assert.True(mine.Save(cp, er), er)

        If mHost Is Nothing Then
            ' One stand-in for the class: the SendGrid client the library makes is kept for the process with the host it
            ' was made for.
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start() : Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until IO.File.Exists(IO.Path.Combine(dir, "stubs/SendGrid/bin/Debug/SendGridStandIn.exe"))
                dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
            Loop
            ' Its own output pipes: the test runner's output is not held open by it should the runner die.
            mHost = Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(dir, "stubs/SendGrid/bin/Debug/SendGridStandIn.exe") & " http://localhost:" & port & "/ " & mKept) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() mHost.Kill()
            Environment.SetEnvironmentVariable("SENDGRID_HOST", "http://localhost:" & port)
            Threading.Thread.Sleep(2000)
        End If
        Try
            Sta.Run(Sub()
                        Using answer As New Timer With {.Interval = 200, .Enabled = True}
                            AddHandler answer.Tick, Sub()
                                                        For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                                            d.Close()
                                                        Next
                                                    End Sub
                            job()
                        End Using
                    End Sub)
        Finally
            mDB.Data.SetSetting("Email_beta", "false", er)
            ForgetBeta()
        End Try
        Dim mails = If(IO.File.Exists(mKept), IO.File.ReadAllLines(mKept), New String() {}).Select(Function(x) Newtonsoft.Json.Linq.JObject.Parse(x))
        Dim one = Assert.Single(mails.Where(Function(m) CStr(m("email")) = address))
        Return {CStr(one("email")), CStr(one("event")), CStr(one("subject"))}
    End Function

End Class
