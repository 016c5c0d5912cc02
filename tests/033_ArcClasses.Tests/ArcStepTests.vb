' Tests that ArcStep builds its display name from its type fields and reads its request-type links
' from a DataSet, and that ArchitecturalStage.LoadSteps filters a stage's steps by request type
' against a real database. The ArcStep tests build the object in memory, either with an
' initializer or from a hand-made DataRow and a TypeLinks table. The stage test writes link rows
' into the local database fixture and then loads the stage once for each request type. Its class
' constructor points the shared data handle and current user at that fixture, so they are set
' before any test body runs.
Imports ArcClasses
Imports AlmeVo.Enums
Imports Xunit

Public Class ArcStepTests

    <Theory>
    <InlineData(ARC_StepTypes.BoardApproval, "", "", "", 3, 1, "Board approval (1 of 3 approvers)")>
    <InlineData(ARC_StepTypes.BoardApproval, "", "", "", 1, 0, "Board approval (0 of 1 approver)")>
    <InlineData(ARC_StepTypes.SendDocument, "", "", "Bylaws", 1, 0, "Send document (Bylaws)")>
    <InlineData(ARC_StepTypes.SendLetter, "", "", "Welcome", 1, 0, "Send letter (Welcome)")>
    <InlineData(ARC_StepTypes.SubmitDocument, "", "", "Site plan", 1, 0, "Homeowner document upload (Site plan)")>
    <InlineData(ARC_StepTypes.Action, "Inspect", "", "", 1, 0, "Inspect")>
    <InlineData(ARC_StepTypes.Action, "Inspect", "Roof line", "", 1, 0, "Inspect - Roof line")>
    Public Sub FriendlyStepName_DescribesTheStepByItsType(type As ARC_StepTypes, text As String, longText As String, name As String, required As Integer, actual As Integer, expected As String)
        ' One name value fills DocumentName, TemplateName and ReqDesc, so each step type can show
        ' whichever field it reads in parentheses. The board rows expect "approver" for a required
        ' count of 1 and "approvers" for 3.
        Dim s As New ArcStep With {.StepType = type, .StepText = text, .StepLongText = longText,
            .DocumentName = name, .TemplateName = name, .ReqDesc = name, .ApprovalCount = required, .ActualApprovals = actual}
        Assert.Equal(expected, s.FriendlyStepName)
    End Sub

    <Fact>
    Public Sub StepFromRow_TakesOnlyItsOwnTypeLinks()
        Dim ds As New DataSet
        Dim steps = ds.Tables.Add("Steps")
        ' Every column the constructor may read is added as Object and left unset, so apart from
        ' StepID each stays DBNull.
        For Each c In ("StepID StepType StepText StepLongText NotifyMgmtCo NotifyOwner NotifyBoard RequiresPrior SendLetter TemplateID SendDocument " &
                       "DocumentID ApprovalCount BoardApprovalOption RequiresVerification IsDeleted StageID DisplayOrder FeeAmount FeeType ReqDesc " &
                       "ReqLongDesc FeeTypeName TemplateName DocumentName ResponsibleParty AppliesToAll").Split(" "c)
            steps.Columns.Add(c, GetType(Object))
        Next
        ' The row is never added to the table; its StepID of 7 is the only value the link lookup
        ' needs.
        Dim row = steps.NewRow()
        row("StepID") = 7
        Dim links = ds.Tables.Add("TypeLinks")
        links.Columns.Add("StepID", GetType(Integer))
        links.Columns.Add("ArcTypeID", GetType(Integer))
        ' Links for step 7 with types 2 and 5 surround one for step 8 with type 3. The expected
        ' {2, 5} shows that other steps' links are skipped and table order is kept.
        links.Rows.Add(7, 2)
        links.Rows.Add(8, 3)
        links.Rows.Add(7, 5)
        Assert.Equal({2, 5}, New ArcStep(row, ds).AppliesToTypes)
    End Sub

End Class

' A stage's steps as a request of one type sees them, on the local database.
Public Class ArcStageStepsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' Each test instance sets the shared data handle and signed-in user from the same fixture
        ' before the stage code runs.
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' Steps linked to request types for every association (client 0) only: an association of its
    ' own gets the steps linked to its request's type.
    <Fact>
    Public Sub StepsLinkedForEveryAssociation_AreKeptForTheirRequestType()
        ' The REV stage must hold at least two steps, since stepIDs(0) and stepIDs(1) are read
        ' below.
        Dim stageID As Integer = CInt(mDB.Read("SELECT ID FROM ArchitecturalStages WHERE StageCode = 'REV'").Rows(0)(0))
        Dim stepIDs = mDB.Read("SELECT StepID FROM ArcSteps WHERE StageID = ? ORDER BY DisplayOrder", stageID).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray()
        Dim clientID As Integer = CInt(mDB.Read("SELECT min(ClientID) FROM Clients").Rows(0)(0))
        ' OleDb binds its positional parameters in order, so the first step is linked to type 3
        ' and the second to type 4, both with client 0.
        Using cn As New OleDb.OleDbConnection(mDB.Data.ConnectionString), cmd As New OleDb.OleDbCommand("INSERT INTO ArcStepTypeLinks (StepID, ClientID, ArcTypeID) VALUES (?, 0, 3), (?, 0, 4)", cn)
            cmd.Parameters.AddWithValue("?", stepIDs(0))
            cmd.Parameters.AddWithValue("?", stepIDs(1))
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using

        ' The expected step is stepIDs(type - 3), so type 4 expects only the second step. This
        ' shows a client-0 link reaching the lowest-numbered client's request of that type.
        For Each type In {3, 4}
            Dim stage As New ArchitecturalStage(clientID, 0, type) With {.StageID = stageID}
            Dim er As String = ""
            ' The error text becomes the assert message, so a failed load reports its reason.
            Assert.True(stage.LoadSteps(er), er)
            Assert.Equal({stepIDs(type - 3)}, stage.Steps.Select(Function(s) s.StepID))
        Next
    End Sub
End Class
