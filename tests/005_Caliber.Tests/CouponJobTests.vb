Imports System.Reflection
Imports Xunit

' Coupons (frmRunCoupons -> BelteLin.ClientCouponOutput): the coupon data of an association's billing records and the coupon file
' made of it, on the sample book (record 1 'Quarterly Assessment' bills the three homes of association 1).
Public Class CouponJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' The records chosen in the coupon run, as frmRunCoupons builds them, get a coupon row for each
    ' account they bill, with the association's lockbox code. The coupon output reads its QR link
    ' setting through the saved connection settings, kept here in a folder of the test's own.
    <Fact>
    Public Sub CouponData_GivesEachChosenRecordARowForEachAccountItBills()
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupon-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Assert.True(mDB.Data.SetSetting("DefaultQRCodeURL", "https://pay.example/{0}/{1}", er), er)
            CouponDataOfTheChosenRecords()
            CouponFileOfTheChosenRecords(home)
            CouponFileOfTheQueuedCoupons(home)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
    End Sub

    Private Sub CouponDataOfTheChosenRecords()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM ClientCouponSettings; INSERT INTO ClientCouponSettings (ClientID, ClientCouponTypeID, ClientCouponCode) VALUES (1, 1, 'WCH')", er), er)
        Dim records = ChosenRecords()
        Dim cco As New BelteLin.ClientCouponOutput(1, records, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, Today, Today, 3)
        Dim args As Object() = {records, ""}
        Assert.True(CBool(GetType(BelteLin.ClientCouponOutput).GetMethod("GetCouponData", Any).Invoke(cco, args)), CStr(args(1)))
        Dim byRecord = CType(GetType(BelteLin.ClientCouponOutput).GetMethod("GetBillingRecordsIndexed", Any).Invoke(cco, {records}), Dictionary(Of Integer, List(Of DataRow)))

        Dim rows = byRecord(CType(records(0), SharedObjects.ClientBillingRecord).BillingRecordID)
        Assert.Equal({"WCH-0001", "WCH-0002", "WCH-0003"}, rows.Select(Function(r) CStr(r("AccountNumber"))).ToArray())
        Assert.All(rows, Sub(r) Assert.Equal("0412", CStr(r("LockboxCode"))))
    End Sub

    ' The run of frmRunCoupons for a client whose coupons are a bank's PAN file (ACH accounts
    ' included, as the run's question answered Yes): a line for each home with its account number
    ' (transaction account appended) and the record's amount, in the file named by the bank codes.
    Private Sub CouponFileOfTheChosenRecords(folder As String)
        mDB.Read("UPDATE ClientCouponSettings SET ClientCouponTypeID = ?, BACClientCode = '77', BACClientSuffix = '12'", CInt(AlmeVo.Enums.CouponTypes.BankACountBAM08008_009))
        Dim cco As New BelteLin.ClientCouponOutput(1, ChosenRecords(), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, Today, Today, 3)
        Dim result = cco.OutputFile("", folder, "", Nothing, True, Today, False).Result
        Assert.True(result.Item1, result.Item2)
        Assert.Equal(folder & "\77-12.PAN", result.Item3)
        Dim lines = IO.File.ReadAllLines(IO.Path.Combine(folder, "77-12.PAN")).Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal({"WCH-0001-01", "WCH-0002-01", "WCH-0003-01"}, lines.Select(Function(f) f(1)).ToArray())
        Assert.All(lines, Sub(f) Assert.Equal({"00770012", "150"}, {f(0), f(11)}))
    End Sub

    ' The output of queued coupons (the coupon run's queued mode): only the queued account gets a line.
    Private Sub CouponFileOfTheQueuedCoupons(folder As String)
        Dim er As String = ""
        Dim records = ChosenRecords()
        Dim br = CType(records(0), SharedObjects.ClientBillingRecord)
        Dim queued As New BelteLin.QueuedCoupon With {.ClientID = 1, .UnitAccountID = 2, .TAcctID = br.TAcctID, .Frequency = br.Frequency,
                                                      .StartDate = br.StartDate, .EndDate = br.EndDate, .Amount = 75D, .CouponDate = Today}
        Assert.True(queued.Save(er), er)
        IO.File.Delete(IO.Path.Combine(folder, "77-12.PAN"))
        Dim result = New BelteLin.ClientCouponOutput(1, records, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, Today, Today, 3).OutputFile("", folder, "", Nothing, True, Today, True).Result
        Assert.True(result.Item1, result.Item2)
        Dim lines = IO.File.ReadAllLines(IO.Path.Combine(folder, "77-12.PAN")).Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal({"WCH-0002-01"}, lines.Select(Function(f) f(1)).ToArray())
    End Sub

    Private Function ChosenRecords() As ArrayList
        Dim er As String = ""
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleClients] 1", "Clients", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleBillingRecords]", "BR", ds, er), er)
        Dim client As DataRow = ds.Tables("Clients").Select("ClientID = 1").Single()
        Return New ArrayList(ds.Tables("BR").Select("ClientID = 1").Select(Function(r) New SharedObjects.ClientBillingRecord(r, client, 1)).ToList())
    End Function
End Class
