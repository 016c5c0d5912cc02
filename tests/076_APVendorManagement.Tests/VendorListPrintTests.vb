' Calls the vendor list's private page-printing handler twice onto one bitmap, so only the second
' page's pixels are left to inspect. The PrintQueue fixture runs a print service script with its
' own ports and settings folder, puts its CUPS server address into this process's environment, and
' stops the script when the app domain unloads. The fixture is built before the test class, so the
' queue is already up when the form asks for its printer's margins.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports Xunit

' Manage Vendors, printing the vendor list: a list longer than one page goes on onto the next page.
' A page asks for its printer's margins: with the stand-in print queue up, a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class VendorListPrintTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of PrintQueue)

    ''' <summary>
    ''' The form's page setup dialog field, its reader field and its handler are all private
    ''' instance members.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase, queue As PrintQueue)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Common_Objects.Globals.DT = db.Data
        ' The part's own Globals keeps a separate DT, which is reached by name and set through
        ' reflection.
        GetType(AP___Vendor_Management.ucVendorInfo).Assembly.GetType("AP___Vendor_Management.Globals").GetProperty("DT").SetValue(Nothing, db.Data)
    End Sub

    <Fact>
    Public Sub VendorListOfTwoPages_PrintsRowsOnTheSecondPage()
        ' A title line, a pipe-separated header and 150 vendor rows, enough text to run past the
        ' first page's margin bounds.
        Dim lines = {"Vendors", "Name|City|State|Phone|Email"}.Concat(Enumerable.Range(1, 150).Select(Function(i) $"Vendor {i}|Springfield|IL|555-0100|v{i}@example.com"))
        Sta.Run(Sub()
                    ' The 850 by 1100 bitmap matches the page bounds given below, one pixel per
                    ' unit.
                    Using f As New AP___Vendor_Management.frmDXMain(1, SharedObjects.Globals.gUsr, False), page As New Bitmap(850, 1100)
                        ' The 50-unit margins on each side agree with the margin rectangle passed
                        ' to the handler.
                        CType(GetType(AP___Vendor_Management.frmDXMain).GetField("_PageSetupDialog1", Any).GetValue(f), Windows.Forms.PageSetupDialog).PageSettings = New PageSettings With {.Margins = New Margins(50, 50, 50, 50)}
                        ' The handler reads from this reader, so the second call picks up where
                        ' the first page stopped.
                        GetType(AP___Vendor_Management.frmDXMain).GetField("streamToPrint", Any).SetValue(f, New IO.StreamReader(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(String.Join(vbCrLf, lines)))))
                        Dim printPage = GetType(AP___Vendor_Management.frmDXMain).GetMethod("pd_PrintPage", Any)
                        Dim ev As PrintPageEventArgs = Nothing
                        For n = 1 To 2
                            Using g = Graphics.FromImage(page)
                                g.Clear(Color.White)
                                ' The margin rectangle spans from 50,50 to 800,1050 inside the
                                ' full page.
                                ev = New PrintPageEventArgs(g, New Rectangle(50, 50, 750, 1000), New Rectangle(0, 0, 850, 1100), New PageSettings)
                                printPage.Invoke(f, {Nothing, ev})
                            End Using
                        Next
                        ' The second page holds rows well below its title and header.
                        Assert.Contains(Enumerable.Range(400, 500), Function(y) Enumerable.Range(60, 200).Any(Function(x) page.GetPixel(x, y).GetBrightness() < 0.5F))
                    End Using
                End Sub)
    End Sub
End Class

' The print queue of 005_Caliber/services.sh, on ports and in a settings folder of its own, up until the run ends.
Public Class PrintQueue
    ''' <summary>
    ''' The environment set in the constructor stays on this shared start info, so both the start
    ''' and stop runs of the script see the same ports and settings folder.
    ''' </summary>
    Private ReadOnly mPsi As New ProcessStartInfo("bash") With {.UseShellExecute = False, .RedirectStandardOutput = True}

    Public Sub New()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the output folder; trimming the trailing slash makes GetDirectoryName step
        ' up one level instead of only dropping the slash.
        Do Until IO.File.Exists(IO.Path.Combine(dir, "005_Caliber/services.sh"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        ' A new GUID-named folder under the temp path keeps this queue's settings apart from any
        ' other run.
        mPsi.EnvironmentVariables("XDG_CONFIG_HOME") = IO.Path.Combine(IO.Path.GetTempPath(), "print-queue-" & Guid.NewGuid().ToString("N"))
        mPsi.EnvironmentVariables("SENDGRID_HOST") = "http://localhost:1"
        ' Drops an inherited server address, so the script sets up its own.
        mPsi.EnvironmentVariables.Remove("CUPS_SERVER")
        mPsi.EnvironmentVariables("CALIBER_CUPS_PORT") = FreePort().ToString()
        mPsi.EnvironmentVariables("CALIBER_SMTP_PORT") = FreePort().ToString()
        ' First throws if the script prints no line starting with export CUPS_SERVER=.
        Dim server = Run(IO.Path.Combine(dir, "005_Caliber/services.sh") & " start").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).First(Function(l) l.StartsWith("export CUPS_SERVER="))
        ' Everything after the first equals sign becomes this process's CUPS_SERVER.
        Environment.SetEnvironmentVariable("CUPS_SERVER", server.Substring(server.IndexOf("="c) + 1))
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Run(IO.Path.Combine(dir, "005_Caliber/services.sh") & " stop")
    End Sub

    Private Function Run(args As String) As String
        mPsi.Arguments = args
        Using p = Process.Start(mPsi)
            ' Reading all output before waiting keeps a full output pipe from stalling the script.
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system pick a free loopback port, which is released again for the script
        ' to bind.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return port
    End Function
End Class
