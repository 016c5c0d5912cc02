Imports AlmeVo.Enums
Imports Xunit

' The data layer on its other routes, against the local database: the direct connection with the web
' service behind it, and the binary service alone. Neither service runs here.
Public Class RouteTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mConnection As String

    Public Sub New(db As LocalDatabase)
        mConnection = db.Data.ConnectionString
    End Sub

    Private Function Route(type As ConnectionTypes) As CaliberData.Data
        Return New CaliberData.Data(mConnection, "http://127.0.0.1:9/wsCaliber.asmx", type)
    End Function

    ' The direct query fails on its third row; the web service then gets a dataset without the part-filled table.
    <Fact>
    Public Sub FillDataset_QueryFailingAfterItsFirstRows_LeavesNoPartOfItsTable()
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "Welcome1")
        Dim ds As New DataSet, er As String = ""
        Assert.False(Route(ConnectionTypes.DirectFirstThenWebService).SelectFillDataset("SELECT n, 10 / (3 - n) AS q FROM (SELECT 1 AS n UNION ALL SELECT 2 UNION ALL SELECT 3) t", "Q", ds, er))
        Assert.Empty(ds.Tables)
    End Sub

    ' With the binary service down, the query and the login fail with a reason to show.
    <Fact>
    Public Sub BinaryOnly_ServiceDown_FailsWithAReason()
        Dim d As CaliberData.Data = Route(ConnectionTypes.BinaryService)
        Dim v As Object = Nothing, er As String = "", loginEr As String = ""
        Assert.False(d.SelectScalarObject("SELECT 1", v, "i", er))
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, UserTypes.Employee, "manager", "Welcome1")
        Assert.False(d.Login(loginEr))
        Assert.Equal({"Remote connection failed for the following reason:  Binary service connection unavailable.", "Remote connection failed for the following reason:  Binary service connection unavailable."}, {er, loginEr})
    End Sub
End Class
