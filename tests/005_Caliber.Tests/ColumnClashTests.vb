Imports System.Data
Imports System.Globalization
Imports System.Threading
Imports Xunit

' Jobs whose code adds a working column of its own (Include) to the table a procedure filled:
' the procedure doesn't hand that column back, so the program's own column is the one it fills.
' On the sample book, from the point behind the edition check.
Public Class ColumnClashTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
    End Sub

    ' PDF coupons (frmRunCoupons -> ClientCouponOutput.OutputCouponsPDF): the unit selector lists the homes the
    ' record bills; Save passes on the checked homes only (Include), so a home unchecked there gets no coupon.
    <Fact>
    Public Sub PdfCoupons_TheUnitSelectorPassesOnTheCheckedHomesOnly()
        Dim er As String = "", included As String() = Nothing, selectorError As Exception = Nothing
        ' The coupon output reads its QR link setting through the saved connection settings.
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupon-units-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Sta.Run(Sub()
                       Dim answer As New Windows.Forms.Timer With {.Interval = 200}
                       AddHandler answer.Tick, Sub()
                                                   Dim f = Windows.Forms.Application.OpenForms.OfType(Of Common_Objects.frmUnitSelector)().FirstOrDefault()
                                                   If f Is Nothing Then Return
                                                   answer.Stop()
                                                   Dim units = CType(f.Controls.Find("clbUnitAccounts", True)(0), ControlsLib.TGCheckedListBox)
                                                   For i = 0 To units.Items.Count - 1
                                                       If units.Items(i).ToString().StartsWith("WCH-0002") Then units.SetItemChecked(i, False)
                                                   Next
                                                   Try
                                                       CType(f.Controls.Find("btnSave", True)(0), Windows.Forms.Button).PerformClick()
                                                       included = f.ResultDataset.Tables("CD").Select("Include = True").Select(Function(r) CStr(r("AccountNumber"))).ToArray()
                                                   Catch ex As Exception
                                                       selectorError = ex
                                                   End Try
                                                   f.DialogResult = Windows.Forms.DialogResult.Cancel
                                               End Sub
                       answer.Start()
                       Dim cco As New BelteLin.ClientCouponOutput(1, ChosenRecords(), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, Today, Today, 3)
                       cco.OutputCouponsPDF(er, True, False, Today, "")
                   End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
        Assert.Null(selectorError)
        Assert.Equal({"WCH-0001", "WCH-0003"}, included.OrderBy(Function(x) x).ToArray())
    End Sub

    ' The records chosen in the coupon run (record 1 'Quarterly Assessment' bills the three homes of association 1).
    Private Function ChosenRecords() As ArrayList
        Dim er As String = ""
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleClients] 1", "Clients", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleBillingRecords]", "BR", ds, er), er)
        Dim client As DataRow = ds.Tables("Clients").Select("ClientID = 1").Single()
        Return New ArrayList(ds.Tables("BR").Select("ClientID = 1").Select(Function(r) New SharedObjects.ClientBillingRecord(r, client, 1)).ToList())
    End Function

End Class
