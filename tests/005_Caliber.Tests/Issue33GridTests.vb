Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Grid grouping (issue 33, point 4): the corporate billing run (frmMCBRunBilling, as the billing records'
' Run opens it) gathers the items under one group row per client, each client being one invoice.
Public Class Issue33GridTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub BillingRun_ItemsAreGroupedUnderTheirClient()
        Dim er As String = ""
        ' A second billing record (postage) gives Willow Creek HOA a second item.
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO MCBBillingRecords (Name, PostingCodeID, TAcctID, Description, BillingTypeID, PostingDay, Frequency, CostCenterID, CreatedBy) " &
                                        "VALUES ('Postage', 0, 0, 'Monthly postage', 2, 1, 0, 0, 1)", er), er)
        Dim shown As String() = Nothing
        Sta.Run(Sub()
                    ' closes the message boxes the form's load may show
                    Dim closer As New Timer With {.Interval = 200}
                    AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
                    closer.Start()
                    Using f As New CalveNix.frmMCBRunBilling(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr, Nothing, 2, True)
                        closer.Stop()
                        f.Show()
                        Dim view = CType(GetType(CalveNix.frmMCBRunBilling).GetField("gvItems", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DevExpress.XtraGrid.Views.Grid.GridView)
                        shown = Enumerable.Range(0, view.RowCount).Select(Function(i) view.GetVisibleRowHandle(i)).
                            Select(Function(h) If(view.IsGroupRow(h), "group", $"{view.GetDataRow(h)("ClientName")} {view.GetDataRow(h)("BillingType")}")).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"group", "Harbor View Rentals Monthly management fee", "group", "Willow Creek HOA Monthly management fee", "Willow Creek HOA Statement postage"}, shown)
    End Sub
End Class
