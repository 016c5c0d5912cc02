Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 31's work queues and reports whose forms hand the procedure T-SQL text to run, through the
' program's own forms on the sample book, from the point behind the edition check.
Public Class Issue31WorkQueueTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Shared Function Member(f As Object, name As String) As Object
        Return f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f)
    End Function

    ' Memorized Maintenance Items (frmRecurringWorkOrders): opened with every association and
    ' category checked, it lists the sample book's two recurring work orders.
    <Fact>
    Public Sub MemorizedMaintenanceItems_ListTheRecurringWorkOrders()
        Sta.Run(Sub()
                    Using f As New frmRecurringWorkOrders()
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal({"WO-1001", "WO-1002"}, grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.MaintenanceProblem).WorkOrderNumber).OrderBy(Function(s) s).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Work Log (frmWorkLogOptions, Next): grouped by association, the report lists the association's
    ' work orders with their items, vendors and notes in every checked column.
    <Fact>
    Public Sub WorkLog_ListsTheWorkOrdersInTheCheckedColumns()
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
        Sta.Run(Sub()
                    Using f As New frmWorkLogOptions()
                        f.Show()
                        Dim groupBy As Object = Member(f, "cboGroupBy")
                        groupBy.SelectedItem = "Client"
                        f.GetType().GetMethod("btnNext_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
                        Dim srv = ReportGenUtility.Functions.SRV
                        Dim html = CType(srv.GetType().GetField("mRB", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(srv), CommonClasses.ReportBase).mHTML
                        srv.Close()
                        Assert.Matches("Willow Creek HOA[\s\S]*WO-1001[\s\S]*Lawn not mowed[\s\S]*Greenway Landscaping[\s\S]*Vendor confirmed the mowing schedule", html)
                        Assert.Matches("WO-1002[\s\S]*Leaking pipe[\s\S]*Bright Spark Electric", html)
                    End Using
                End Sub)
    End Sub
End Class
