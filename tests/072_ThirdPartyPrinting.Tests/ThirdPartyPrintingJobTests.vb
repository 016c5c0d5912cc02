Imports System.Reflection
Imports ThirdPartyPrinting
Imports Xunit

' Third-party printing jobs through the part's own classes, on the local database: which provider
' prints a job type, with its options, and the orders sent to the providers.
Public Class ThirdPartyPrintingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The part's own data object (its Globals module), as the program's start sets it.
        GetType(Provider).Assembly.GetType("ThirdPartyPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Printer settings: a job type assigned to a provider, with an option's value, is what the
    ' statement run reads back for that job type; clearing the provider clears the assignment.
    <Fact>
    Public Sub AnAssignedProvider_AndItsOption_AreReadBackForTheJobType()
        Dim f As New Functions()
        Dim a As New Assignment() With {.PrintJobType = Assignment.PrintJobTypes.Statements, .Batch = True}
        a.Provider = New LetterStream() With {.PrinterID = AlmeVo.Enums.PrintingProviders.LetterStream}
        a.LoadProviderOptions()
        a.ProviderOptions.Single(Function(o) o.Name = "paper").Value = "recycled"
        Assert.True(a.Save())

        Dim loaded As Assignment = f.GetAssignmentFromJobType(Assignment.PrintJobTypes.Statements)
        Assert.IsType(Of LetterStream)(loaded.Provider)
        Assert.True(loaded.Batch)
        Assert.Equal("recycled", loaded.ProviderOptions.Single(Function(o) o.Name = "paper").Value)
        Assert.Equal("first class", loaded.ProviderOptions.Single(Function(o) o.Name = "mail type").Value)

        loaded.Provider = Nothing
        Assert.True(loaded.Save())
        Assert.Null(f.GetAssignmentFromJobType(Assignment.PrintJobTypes.Statements))
    End Sub

    ' Print jobs: a saved order is listed by the print jobs form with its provider, client and job type.
    <Fact>
    Public Sub ASavedOrder_IsListedByThePrintJobsForm()
        Dim po As New PrintOrder() With {.ClientID = 1, .PrinterID = AlmeVo.Enums.PrintingProviders.SouthData,
                                         .PrintJobType = Assignment.PrintJobTypes.Delinquency, .PageCount = 4, .Mailings = 2,
                                         .OrderNumber = "SD-1001", .OrderAccepted = True, .OrderDate = #12/1/2026#, .Status = "Received", .Cost = 3.25D}
        Assert.True(po.Save(""))
        Assert.True(po.OrderID > 0)
        Sta.Run(Sub()
                    Using jobs As New frmPrintJobs()
                        GetType(frmPrintJobs).GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(jobs, Nothing)
                        Dim table = CType(GetType(frmPrintJobs).GetField("mTable", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(jobs), DataTable)
                        Dim row As DataRow = table.Select("OrderID = " & po.OrderID).Single()
                        Assert.Equal("SouthData", row("Printer Name"))
                        Assert.Equal("Delinquency", row("Job Type"))
                        Assert.Equal("SD-1001", row("Order Number"))
                        Assert.Equal(3.25D, CDec(row("Cost")))
                        Assert.Equal("Willow Creek HOA", row("Client"))
                    End Using
                End Sub)
    End Sub

    ' Maintenance letters sent through LetterStream on their assignment, after the printer settings
    ' have read every provider (Bank-A-Count's row last): the order goes to LetterStream's own
    ' address, its CSV keeps a recipient name with quotes in one column and asks for colour ink as
    ' "C", and the sent order is recorded with LetterStream's job number.
    <Fact>
    Public Sub ALetterStreamJob_GoesToLetterStream_WithItsRecipientsAsWritten()
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "tpp-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Using service As New ProviderService("<response id=""m1""><message type=""order""><code>0</code><details>Success</details>" &
                                             "<cost>1.25</cost><doc><id>d1</id><job>J-77</job></doc></message></response>")
            Try
                Assert.True(mDB.Data.ExecuteSQL($"UPDATE ThirdPartyPrinters SET URL = '{service.Address}letterstream/' WHERE Name = 'LetterStream'; " &
                                                $"UPDATE ThirdPartyPrinters SET URL = '{service.Address}bankacount/' WHERE Name = 'Bank-A-Count'", er), er)
                Assert.True(mDB.Data.ExecuteSQL("EXEC TPP_UpdateAccountInfo 1, 'LSAPI_ID', 'acct-1'", er), er)
                Assert.True(mDB.Data.ExecuteSQL("EXEC TPP_UpdateAccountInfo 1, 'LSAPI_Key', 'key-1'", er), er)

                Dim f As New Functions()
                Dim a As New Assignment() With {.PrintJobType = Assignment.PrintJobTypes.Maintenance}
                a.Provider = New LetterStream() With {.PrinterID = AlmeVo.Enums.PrintingProviders.LetterStream}
                a.LoadProviderOptions()
                a.ProviderOptions.Single(Function(o) o.Name = "colored ink").Value = "True"
                Assert.True(a.Save())
                Dim pa As Assignment = f.GetAssignmentFromJobType(Assignment.PrintJobTypes.Maintenance)
                f.GetProvider(AlmeVo.Enums.PrintingProviders.BankACount)

                Dim pdf As String = IO.Path.Combine(home, "letter.pdf")
                Dim doc As New EO.Pdf.PdfDocument
                doc.Pages.Add()
                doc.Save(pdf)
                Dim recipient As New CommonClasses.Address With {.Name = "Robert ""Bob"" Smith", .Address1 = "12 Willow Ln", .City = "Springfield", .State = "IL", .Zip = "62701"}
                Dim files As New List(Of ClientFile) From {New ClientFile(1, pdf, recipient, "WCH-0001", Nothing)}

                Dim eMsg As String = ""
                Assert.True(New PrintJob().PrintThis(pa, Assignment.PrintJobTypes.Maintenance, files, False, New List(Of ProviderOption), SharedObjects.Globals.gUsr, "", eMsg), eMsg)
                Assert.True(service.Received())
                Assert.Equal("/letterstream/", service.Path)

                Dim record As String = OrderCsv(service.Body, service.ContentType).Split({vbCrLf}, StringSplitOptions.None)(1)
                Assert.Contains(",""Robert """"Bob"""" Smith"","""",""12 Willow Ln"",", record)
                Assert.EndsWith(",""C"",""W"",""N"",""N""", record)
                Dim saved = mDB.Read("SELECT PrinterID FROM ThirdPartyPrintOrders WHERE OrderNumber = ?", "J-77")
                Assert.Equal(1, saved.Rows.Count)
                Assert.Equal(1, CInt(saved.Rows(0)("PrinterID")))
            Finally
                Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
                IO.Directory.Delete(home, True)
            End Try
        End Using
    End Sub

    ' Print jobs, status refresh: the status LetterStream reports for an order (its reply gives the
    ' job's fields as attributes) is the status the order gets.
    <Fact>
    Public Sub ALetterStreamOrder_TakesTheStatusLetterStreamReports()
        Dim er As String = ""
        Using service As New ProviderService("<response id=""df4f2811""><message type=""jobstatus"">" &
                                             "<job id=""31684181"" code=""212"" status=""Closed"" date=""03/18/2013 04:00:21 PM"" qty=""2"" type=""LETTER 2 PAGE"" batch=""3-baseProc""/>" &
                                             "</message></response>")
            Assert.True(mDB.Data.ExecuteSQL($"UPDATE ThirdPartyPrinters SET StatusURL = '{service.Address}status/' WHERE Name = 'LetterStream'", er), er)
            Dim status As String = Nothing, eMsg As String = ""
            Assert.True(New LetterStream().GetOrderStatus(Nothing, "31684181", status, eMsg), eMsg)
            Assert.True(service.Received())
            Assert.Equal("Closed", status)
        End Using
    End Sub

    ' The CSV inside the zip that a LetterStream order posts as its "multi_file" part.
    Private Shared Function OrderCsv(body As Byte(), contentType As String) As String
        Dim boundary As String = contentType.Substring(contentType.IndexOf("boundary=") + 9).Trim(""""c)
        Dim latin As String = Text.Encoding.GetEncoding(28591).GetString(body)
        Dim start As Integer = latin.IndexOf("PK" & ChrW(3) & ChrW(4))
        Dim zipBytes As Byte() = body.Skip(start).Take(latin.IndexOf(vbCrLf & "--" & boundary, start) - start).ToArray()
        Using zip As New ICSharpCode.SharpZipLib.Zip.ZipFile(New IO.MemoryStream(zipBytes))
            For Each entry As ICSharpCode.SharpZipLib.Zip.ZipEntry In zip
                If entry.Name.EndsWith(".csv") Then
                    Using reader As New IO.StreamReader(zip.GetInputStream(entry))
                        Return reader.ReadToEnd()
                    End Using
                End If
            Next
        End Using
        Return Nothing
    End Function

    ' A provider's service on this machine's loopback: it answers the first request with the
    ' given reply and keeps what that request sent.
    Private Class ProviderService
        Implements IDisposable
        Private ReadOnly mListener As New Net.HttpListener()
        Private ReadOnly mServing As Task
        Public ReadOnly Address As String
        Public Path As String, ContentType As String, Body As Byte()

        Public Sub New(reply As String)
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Address = $"http://127.0.0.1:{CType(l.LocalEndpoint, Net.IPEndPoint).Port}/"
            l.Stop()
            mListener.Prefixes.Add(Address)
            mListener.Start()
            mServing = Task.Run(Sub()
                                    Dim ctx = mListener.GetContext()
                                    Path = ctx.Request.Url.AbsolutePath
                                    ContentType = ctx.Request.ContentType
                                    Using ms As New IO.MemoryStream
                                        ctx.Request.InputStream.CopyTo(ms)
                                        Body = ms.ToArray()
                                    End Using
                                    Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
                                    ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                    ctx.Response.Close()
                                End Sub)
        End Sub

        Public Function Received() As Boolean
            Return mServing.Wait(10000)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mListener.Close()
        End Sub
    End Class
End Class

' The program's UI thread is single-threaded apartment: forms are built on such a thread.
Public Module Sta
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Module
