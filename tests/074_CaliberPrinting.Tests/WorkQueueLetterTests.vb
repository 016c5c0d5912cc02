Imports System.IO
Imports AlmeVo.Enums
Imports CaliberPrinting
Imports Xunit

' The letters of the work queues as the print engine generates them from
' the job items the violation form, the architectural processing and the maintenance bulk print hand it, on the sample book.
Public Class WorkQueueLetterTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        GetType(PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    Private Function Generate(job As Common_Objects.PrintLetterJobItem, template As String) As String
        Dim er As String = ""
        job.TemplateID = CInt(mDB.Read("SELECT TemplateID FROM Templates WHERE Name = ?", template).Rows(0)(0))
        Dim pe As New PrintEngine
        Assert.True(pe.GenerateDocuments(New List(Of Common_Objects.PrintLetterJobItem) From {job}, er, Nothing), er)
        Return File.ReadAllText(pe.Documents.Single().FilePathRTF)
    End Function

    ' Take This Action Now on V-2001 (frmViolation.PrintThisViolation): the fence notice names the
    ' home where the template has [UnitAddress].
    <Fact>
    Public Sub AViolationLetter_MergesTheHomesAddress()
        Dim text = Generate(New Common_Objects.PrintLetterJobItem With {.JobItemType = ObjectTypes.VIOLATION, .ID = 1, .ClientID = 1, .GroupID = 1}, "Fence Violation Notice")
        Assert.Contains("our inspection of 12 Willow Ln found a fence", text)
    End Sub

    ' A request moved to the committee stage (ArchitecturalProcessing.DoTemplates, the job's Tag its
    ' Send Template step): the step's letter is generated for the home's owner, with the home's address.
    <Fact>
    Public Sub AnArchitecturalStepLetter_IsGeneratedForTheOwner()
        Dim request = CInt(mDB.Read("SELECT ArchitecturalID FROM ArchitecturalItems WHERE UnitID = ? AND ProcessID IS NOT NULL", 2).Rows(0)(0))
        Dim text = Generate(New Common_Objects.PrintLetterJobItem With {.JobItemType = ObjectTypes.ArcItem, .ID = request, .AsOfDate = Today, .Tag = New ArcClasses.ArcStep()}, "Architectural Review Letter")
        Assert.Contains("Dear Ana Silva,", text)
        Assert.Contains("your request for 14 Willow Ln", text)
    End Sub

    ' Bulk Print of WO-1001 (the lawn of 12 Willow Ln) with the Welcome Letter: the letter names the
    ' home's owner and the home.
    <Fact>
    Public Sub AWorkOrderLetter_NamesTheOwnerAndTheHome()
        Dim problem = CInt(mDB.Read("SELECT ProblemID FROM MaintenanceProblems WHERE WorkOrderNumber = ?", "WO-1001").Rows(0)(0))
        Dim text = Generate(New Common_Objects.PrintLetterJobItem With {.JobItemType = ObjectTypes.Maintenance, .ID = problem, .ClientID = 1, .GroupID = 1}, "Welcome Letter")
        Assert.Contains("Dear James Carter,", text)
        Assert.Contains("Welcome to 12 Willow Ln and to Willow Creek HOA.", text)
    End Sub
End Class
