Imports System.Reflection
Imports Xunit

' Batches: the batch number a posting takes, and the batch viewer's list on opening.
Public Class BatchJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Billing's batch number (BelteLin.Globals.GetNextBatchID): a new batch of its type, description and date.
    <Fact>
    Public Sub BillingTakesANewBatchNumber_ThatTheBatchHolds()
        Dim id As Integer = 0, er As String = ""
        Assert.True(BelteLin.Globals.GetNextBatchID(5, "Billing", #12/15/2026 2:04:39 AM#, "", mDB.Data, id, er), er)
        Assert.True(id > 0)
        Dim b As DataRow = mDB.Read("SELECT t.BatchType, b.BatchDescription, b.BatchDate FROM Batch b JOIN BatchTypes t ON t.BatchTypeID = b.BatchTypeID WHERE b.BatchID = ?", id).Rows(0)
        Assert.Equal({"Billing", "Billing"}, {CStr(b("BatchType")), CStr(b("BatchDescription"))})
        Assert.Equal(#12/15/2026 2:04:39 AM#, CDate(b("BatchDate")))
    End Sub

    ' The batch viewer's tree and list (frmBVHierarchy.LoadForm, no date range set): the company's batches, newest first.
    <Fact>
    Public Sub BatchViewer_ListsTheBatches_OnOpening()
        Sta.Run(Sub()
                    Using f As New Caliber.frmBVHierarchy()
                        f.LoadForm()
                        Dim grid = CType(GetType(Caliber.frmBVHierarchy).GetField("_gcMain", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DevExpress.XtraGrid.GridControl)
                        Dim batches = CType(grid.DataSource, List(Of Caliber.Batch))
                        Assert.Equal({"Deposit Entry", "Billing", "Billing", "Corporate Accounting"}, batches.Where(Function(b) b.BatchDate < #2/1/2026#).Select(Function(b) b.BatchType).ToArray())
                    End Using
                End Sub)
    End Sub
End Class
