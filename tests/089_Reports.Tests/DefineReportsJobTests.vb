Imports Xunit

' Define reports (frmDefineReports) on the local database: user report definitions saved and read back.
Public Class DefineReportsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A new definition saved before any column is chosen is stored, and comes back with no columns.
    <Fact>
    Public Sub ANewDefinitionWithoutColumns_IsSaved()
        Dim er As String = ""
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Owners, no columns yet", .BaseType = AlmeVo.Enums.ReportTypes.Homeowner}
        Assert.True(urd.Save(er), er)

        Dim back As New Reports.UserReportDefinition() With {.ID = urd.ID}
        Assert.Equal(0, back.VisibleColumnCount)
        Assert.Equal("Owners, no columns yet", back.ReportName)
    End Sub
End Class
