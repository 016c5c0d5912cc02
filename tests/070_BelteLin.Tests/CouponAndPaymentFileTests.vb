Imports AlmeVo.Enums
Imports Xunit

' Payment files and runs as the program makes them on the sample book: a bank's positive pay file (AP > Create
' Positive Pay File) of Harbor View Rentals' check 2001 to Bright Spark Electric, and the MutualPay payment run of
' bank 1 (First Community Bank).
Public Class CouponAndPaymentFileTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mBook As LocalDatabase

    Public Sub New(book As LocalDatabase)
        mBook = book
        Common_Objects.Globals.DT = mBook.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mBook.Data.Login(er), er)
    End Sub

    ' A check of 1,250.00: Association Capital Bank's comma-separated row holds the amount as one field.
    <Fact>
    Public Sub PositivePayFile_AssociationCapitalBank_WritesAThousandsAmountAsOneField()
        Dim er As String = ""
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pospay-" & Guid.NewGuid().ToString("N"))).FullName
        Try
            mBook.Read("UPDATE Payments SET Amount = ? WHERE ClientID = ? AND CheckNumber = ?", 1250D, 2, "2001")
            Dim pp As New BelteLin.PositivePayFileGeneration(1, #1/1/2026#, PositivePayOutputTypes.AssociationCapitalBank, folder)
            Assert.True(pp.BuildFile(mBook.Data.ConnectionString, mBook.Data.URL, mBook.Data.ConnectionType, er), er)
            Assert.Equal("62,,4400220001,2001,1250.00,260105,Bright Spark Electric", IO.File.ReadAllText(IO.Directory.GetFiles(folder).Single()).Trim())
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ' MutualPay's payment run for a bank whose MutualPay password holds a quote: the token request carries the
    ' credentials as JSON that the gateway reads back, so the run gets its token and goes on. The gateway here is a
    ' listener on this machine that answers the token and company requests.
    <Fact>
    Public Sub MutualPayRun_PasswordWithAQuote_GetsItsToken()
        Dim er As String = "", readBack As String = Nothing
        Dim bank As Common_Objects.Bank = Common_Objects.CommonFunctions.GetBanks(mBook.Data).First(Function(b) b.BankID = 1)
        bank.CABMOHuname = "willow"
        bank.CABMOHpword = "Oak""Tree7"
        Assert.True(bank.Save(er), er)
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Assert.True(mBook.Data.SetSetting("MutualPayUrl", "http://127.0.0.1:" & port, er), er)
        Using gateway As New Net.HttpListener()
            gateway.Prefixes.Add("http://127.0.0.1:" & port & "/")
            gateway.Start()
            Dim answering = Task.Run(Sub()
                                         Do
                                             Dim ctx As Net.HttpListenerContext
                                             Try
                                                 ctx = gateway.GetContext()
                                             Catch ex As Exception
                                                 Exit Do
                                             End Try
                                             Dim body As String = New IO.StreamReader(ctx.Request.InputStream).ReadToEnd()
                                             Dim answer As String = "[]"
                                             If ctx.Request.Url.AbsolutePath = "/tokens" Then
                                                 Try
                                                     readBack = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(body)("password")
                                                     answer = "{""token"": ""T-1""}"
                                                 Catch ex As Exception
                                                     ctx.Response.StatusCode = 400
                                                 End Try
                                             End If
                                             Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(answer)
                                             ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                             ctx.Response.Close()
                                         Loop
                                     End Sub)
            Dim ran As Boolean = New BelteLin.MutualPay(mBook.Data.ConnectionString, mBook.Data.URL, mBook.Data.ConnectionType, "").RunBatchProcess(1, er)
            gateway.Stop()
            answering.Wait()
            Assert.True(ran, er)
        End Using
        Assert.Equal("Oak""Tree7", readBack)
    End Sub
End Class
