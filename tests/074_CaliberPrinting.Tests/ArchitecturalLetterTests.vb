Imports AlmeVo.Enums
Imports CaliberPrinting
Imports Xunit

' Architectural letters through the print engine, on the local database.
Public Class ArchitecturalLetterTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The print engine's own data object (its Globals module) and the shared objects', as the
        ' program's start sets them.
        GetType(PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' A step whose letter template is no longer on file: the letter is not made, and the message
    ' names the template that failed to load.
    <Fact>
    Public Sub AStepsLetter_WhoseTemplateIsGone_SaysTheTemplateFailedToLoad()
        Dim request As Integer = CInt(mDB.Read("SELECT min(ArchitecturalID) FROM ArchitecturalItems").Rows(0)(0))
        Dim goneTemplate As Integer = CInt(mDB.Read("SELECT COALESCE(max(TemplateID), 0) + 1 FROM Templates").Rows(0)(0))
        Dim job As New Common_Objects.PrintLetterJobItem With {.JobItemType = ObjectTypes.Architectural, .ID = request, .TemplateID = goneTemplate,
                                                               .Tag = New ArcClasses.ArcStep()}
        Dim er As String = ""
        Dim pe As New PrintEngine
        Assert.False(pe.GenerateDocuments(New List(Of Common_Objects.PrintLetterJobItem) From {job}, er, Nothing))
        Assert.Equal("The template (id=" & goneTemplate & ") failed to load properly.", er)
        Assert.Empty(pe.Documents)
    End Sub
End Class
