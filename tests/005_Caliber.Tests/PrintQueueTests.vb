Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The stand-in services of 005_Caliber/services.sh (the print queue and the mail server), started for
' the tests with a settings folder and ports of their own: what the program prints lands as PDF files in
' <Folder>/Caliber/printed, the mail it sends in <Folder>/Caliber/mail/new.
Public Class StandInServices
    Implements IDisposable
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "print-queue-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly SmtpPort As Integer = FreePort()
    Private ReadOnly mCupsPort As Integer = FreePort()
    Private ReadOnly mScript As String

    Public Sub New()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(dir, "005_Caliber/services.sh"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        mScript = IO.Path.Combine(dir, "005_Caliber/services.sh")
        Dim out As String = Run("start")
        Dim server = out.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).First(Function(l) l.StartsWith("export CUPS_SERVER="))
        Environment.SetEnvironmentVariable("CUPS_SERVER", server.Substring(server.IndexOf("="c) + 1))
        ' The services stop with the test run: Mono keeps the printers it has found, so a queue gone before then would
        ' leave the later tests' print dialogs a printer that no longer answers.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Run("stop")
    End Sub

    Public ReadOnly Property Printed As String()
        Get
            Dim dir = IO.Path.Combine(Folder, "Caliber/printed")
            Return If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.pdf"), New String() {})
        End Get
    End Property

    Public ReadOnly Property Mails As String()
        Get
            Dim dir = IO.Path.Combine(Folder, "Caliber/mail/new")
            Return If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir), New String() {})
        End Get
    End Property

    ' Waits (at most 30 s) for COUNT files to land.
    Public Shared Function WaitFor(files As Func(Of String()), count As Integer) As String()
        Dim giveUp = Date.Now.AddSeconds(30)
        Do While files().Length < count AndAlso Date.Now < giveUp : Threading.Thread.Sleep(250) : Loop
        Threading.Thread.Sleep(500)
        Return files()
    End Function

    ' The number of pages of a PDF file (pdfinfo).
    Public Shared Function Pages(pdf As String) As Integer
        Dim line = Tool("pdfinfo", pdf).Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Pages:"))
        Return CInt(line.Substring(6).Trim())
    End Function
    ' The pictures of a PDF file, a row of columns each (pdfimages -list: page num type width height color comp bpc enc
    ' interp object ID x-ppi y-ppi ...).
    Public Shared Function ImageList(pdf As String) As String()()
        Return Tool("pdfimages", "-list """ & pdf & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(2).
            Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).ToArray()
    End Function
    Private Shared Function Tool(name As String, args As String) As String
        Dim p = Process.Start(New ProcessStartInfo(name, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    Private Function Run(verb As String) As String
        Dim psi As New ProcessStartInfo("bash", mScript & " " & verb) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = Folder
        psi.EnvironmentVariables("SENDGRID_HOST") = "http://localhost:1"
        psi.EnvironmentVariables.Remove("CUPS_SERVER")
        psi.EnvironmentVariables("CALIBER_CUPS_PORT") = mCupsPort.ToString()
        psi.EnvironmentVariables("CALIBER_SMTP_PORT") = SmtpPort.ToString()
        Dim p = Process.Start(psi)
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function
    Private Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

' With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class PrintQueueTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mQueue As StandInServices

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        mQueue = queue
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' The print dialog a job opens is answered with OK (the queue chosen: the default printer), a message with OK.
    Private Shared Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If TypeOf f Is SharedObjects.frmSelectDate Then
                CType(f.GetType().GetField("_btnSave", Any).GetValue(f), Button).PerformClick()
            ElseIf f.AcceptButton IsNot Nothing Then
                f.AcceptButton.PerformClick()
            Else
                Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK"))
                If ok IsNot Nothing Then ok.PerformClick()
            End If
        Next
    End Sub

    ' Coupon Layouts opens with the queue as its printer, and the printer's saved offsets load (the form names the
    ' printer unquoted in its SQL, as SQL Server takes a bare word).
    <Fact>
    Public Sub CouponLayouts_OpenWithTheQueueAsPrinter()
        Sta.Run(Sub()
                    Using f As New Caliber.frmCouponLayout
                        f.Show()
                        Assert.Equal("CaliberPDF", CStr(f.cboPrinters.SelectedItem))
                        Assert.Equal(0D, f.nudUpDown.Value)
                    End Using
                End Sub)
    End Sub

    ' Check Layouts > Print Alignment Test: the layout form lists the queue as the default printer, and the test check
    ' lands as a one-page PDF holding the drawn check and stubs at their own resolution, 304 dots an inch.
    <Fact>
    Public Sub CheckLayoutTestPrint_LandsAsAPdf()
        Sta.Run(Sub()
                    Using f As New Caliber.frmCheckLayout, answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Assert.Equal("CaliberPDF", CStr(f.cboPrinters.SelectedItem))
                        f.btnTest.PerformClick()
                    End Using
                End Sub)
        Dim pdf = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed, 1))
        Assert.Equal(1, StandInServices.Pages(pdf))
        Assert.Equal({"304x304"}, StandInServices.ImageList(pdf).Select(Function(i) i(12) & "x" & i(13)).Distinct().ToArray())
    End Sub

End Class
