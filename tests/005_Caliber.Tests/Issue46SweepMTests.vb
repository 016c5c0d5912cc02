Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 46's sweep of the e-mail enums: the names the program's mail jobs pass for the provider and the sender kind.
' The mail goes to the SendGrid stand-in (stubs/SendGrid) on a port of this test's own, as the program's host.
Public Class Issue46SweepMTests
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

    ' With the program's own mail form on (Email_beta), the unit's Contacts window > Email > Send: the mail to James Carter
    ' goes out through the mail service (provider EmailProviders.Caliber) under the sender set in E-mail Settings (the
    ' User kind, which the window asks for as EmailSettingTypes.EmailSettings): its subject is that setting's.
    <Fact>
    Public Sub ContactsEmail_IsSentWithTheUsersEmailSettings()
        Dim er As String = ""
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Assert.True(mDB.Data.SetSetting("Email_beta", "true", er), er)
        Dim address As New CommonClasses.EmailAddress With {.RefType = AlmeVo.Enums.ObjectTypes.Contact, .RefID = 1, .Email = "james.carter@example.com"}
        Assert.True(address.Save(cp, er), er)
        Dim mine As New EmailLibrary.Classes.EmailSetting(EmailLibrary.Email.EmailSettingTypes.User, False, SharedObjects.Globals.gUsr.RefID) With {
            .FromEmail = "office", .FromDomain = "@willowcreek.example", .FromDisplayName = "Willow Creek Office", .Subject = "A note from Willow Creek"}
        Assert.True(mine.Save(cp, er), er)

        Dim kept As String = IO.Path.Combine(IO.Path.GetTempPath(), "s46m-" & Guid.NewGuid().ToString("N") & ".jsonl")
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(dir, "stubs/SendGrid/bin/Debug/SendGridStandIn.exe"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Using host = Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(dir, "stubs/SendGrid/bin/Debug/SendGridStandIn.exe") & " http://localhost:" & port & "/ " & kept) With {.UseShellExecute = False})
            Try
                Environment.SetEnvironmentVariable("SENDGRID_HOST", "http://localhost:" & port)
                Threading.Thread.Sleep(2000)
                Sta.Run(Sub()
                            Using f As New Caliber.frmContacts, answer As New Timer With {.Interval = 200, .Enabled = True}
                                AddHandler answer.Tick, Sub()
                                                            For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                                                d.Close()
                                                            Next
                                                        End Sub
                                Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = 1, .ClientID = 1, .GroupID = 1}
                                f.Show()
                                f.SelectUnitAccount()
                                CType(f.dgMain.MainView, DevExpress.XtraGrid.Views.Grid.GridView).SelectRow(0)
                                f.tsbEmail.PerformClick()
                                Dim mail = Application.OpenForms.OfType(Of EmailFormsLibrary.Forms.frmMain)().Single()
                                CType(mail.GetType().GetField("btnSend", Any).GetValue(mail), Button).PerformClick()
                            End Using
                        End Sub)
                Dim sent = If(IO.File.Exists(kept), IO.File.ReadAllLines(kept), New String() {})
                Dim one = Newtonsoft.Json.Linq.JObject.Parse(Assert.Single(sent))
                Assert.Equal({"james.carter@example.com", "delivered", "A note from Willow Creek"}, {CStr(one("email")), CStr(one("event")), CStr(one("subject"))})
            Finally
                host.Kill()
                mDB.Data.SetSetting("Email_beta", "false", er)
            End Try
        End Using
    End Sub

End Class
