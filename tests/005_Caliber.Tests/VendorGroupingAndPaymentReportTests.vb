Imports System.Windows.Forms
Imports Xunit

' Manage Vendors' list grouped by vendor name, and the date range of the vendor payment report's
' options, each through the program's own forms on the sample book.
Public Class VendorGroupingAndPaymentReportTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        GetType(AP___Vendor_Management.ucVendorInfo).Assembly.GetType("AP___Vendor_Management.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
    End Sub

    ' Two locations of one business, entered with the same "doing business as" name, are listed
    ' under one heading when the list is grouped by vendor name, each location beneath it.
    <Fact>
    Public Sub GroupedVendorList_PutsLocationsSharingADbaUnderOneHeading()
        mDB.Read("INSERT INTO Vendors (CompanyName, DBA, Location, VendorCode) VALUES (?, ?, ?, ?), (?, ?, ?, ?)",
                 "Oak Tree Care North LLC", "Oak Tree Care", "North", "OAKN",
                 "Oak Tree Care South LLC", "Oak Tree Care", "South", "OAKS")
        Sta.Run(Sub()
                    Using f As New AP___Vendor_Management.frmDXMain(0, SharedObjects.Globals.gUsr, False)
                        f.Show()
                        Dim grouping = Field(Of DevExpress.XtraBars.BarCheckItem)(f, "tsbGroupByName")
                        Dim wasGrouped = grouping.Checked
                        Try
                            If Not wasGrouped Then Click(f, "tsbGroupByName")
                            Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(f, "tvMain")
                            Dim headings = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Where(Function(n) n.GetDisplayText(0) = "Oak Tree Care").ToList()
                            Assert.Single(headings)
                            Assert.Equal({"North", "South"}, headings(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) n.GetDisplayText(0)).OrderBy(Function(s) s).ToArray())
                        Finally
                            If grouping.Checked <> wasGrouped Then Click(f, "tsbGroupByName")
                        End Try
                    End Using
                End Sub)
    End Sub

    ' The payment report's "This Week" runs from this week's Sunday to its Saturday, so it holds
    ' today whatever the day.
    <Fact>
    Public Sub PaymentReportThisWeek_RunsSundayToSaturdayAndHoldsToday()
        Dim id = CInt(mDB.Read("SELECT VendorID FROM Vendors WHERE CompanyName = ?", "Greenway Landscaping").Rows(0)(0))
        Sta.Run(Sub()
                    Using f As New AP___Vendor_Management.frmSelectInvoicesOptions(id, AlmeVo.Enums.ObjectTypes.Vendor, "Greenway Landscaping")
                        f.Show()
                        Field(Of RadioButton)(f, "rdAll").Checked = True
                        Field(Of RadioButton)(f, "rdThisWeek").Checked = True
                        Dim first = Field(Of Date)(f, "dt_Start")
                        Dim last = Field(Of Date)(f, "dt_End")
                        Field(Of RadioButton)(f, "rdAll").Checked = True
                        Assert.Equal(DayOfWeek.Sunday, first.DayOfWeek)
                        Assert.InRange(Date.Today, first, last)
                        Assert.Equal(first.AddDays(7).AddSeconds(-1), last)
                    End Using
                End Sub)
    End Sub

End Class
