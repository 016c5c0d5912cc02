Imports AlmeVo.Enums
Imports Xunit

' The sample book (db/setup.sh) that the coupon and payment file jobs read: started once for this class.
Public Class CouponAndPaymentBook
    Public ReadOnly Data As CaliberData.Data

    Public Sub New()
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("CALIBER_PGSQL")) Then
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until IO.File.Exists(IO.Path.Combine(dir, "db/setup.sh"))
                dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
            Loop
            Dim p As Process = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(dir, "db/setup.sh") & " sample") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim line As String = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", line.Substring(line.IndexOf("'"c) + 1).TrimEnd("'"c))
        End If
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Data = New CaliberData.Data("Provider=SQLOLEDB;Server=sqlhost.example;Database=CALIBER;UID=caliber;PWD=pw", "http:////wsCaliber.asmx", ConnectionTypes.DirectOnly)
    End Sub

    ' SQL whose values are parameters: the i-th ? takes the i-th value.
    Public Sub Execute(sql As String, ParamArray values As Object())
        Using cn As New OleDb.OleDbConnection(Data.ConnectionString), cmd As New OleDb.OleDbCommand(sql, cn)
            For Each v As Object In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class

' Coupon and payment files as the program makes them on the sample book: a bank's positive pay file (AP > Create
' Positive Pay File) of Harbor View Rentals' check 2001 to Bright Spark Electric.
Public Class CouponAndPaymentFileTests
    Implements IClassFixture(Of CouponAndPaymentBook)

    Private ReadOnly mBook As CouponAndPaymentBook

    Public Sub New(book As CouponAndPaymentBook)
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
            mBook.Execute("UPDATE Payments SET Amount = ? WHERE ClientID = ? AND CheckNumber = ?", 1250D, 2, "2001")
            Dim pp As New BelteLin.PositivePayFileGeneration(1, #1/1/2026#, PositivePayOutputTypes.AssociationCapitalBank, folder)
            Assert.True(pp.BuildFile(mBook.Data.ConnectionString, mBook.Data.URL, mBook.Data.ConnectionType, er), er)
            Assert.Equal("62,,4400220001,2001,1250.00,260105,Bright Spark Electric", IO.File.ReadAllText(IO.Directory.GetFiles(folder).Single()).Trim())
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
