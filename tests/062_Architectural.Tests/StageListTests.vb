' Stage.listOtherStages and Fee.listSubmissionTypes split their pipe-separated text into integer
' IDs in order, and empty text, or Nothing for stages, gives an empty list.
Imports Architectural
Imports Xunit

Public Class StageListTests

    <Theory>
    <InlineData("3|5|9", New Integer() {3, 5, 9})>
    <InlineData("", New Integer() {})>
    <InlineData(Nothing, New Integer() {})>
    Public Sub OtherStages_AreReadAsStageIDs(text As String, expected As Integer())
        Dim s As New Stage With {.OtherStages = text}
        Assert.Equal(expected, s.listOtherStages)
    End Sub

    <Theory>
    <InlineData("3|7|12", New Integer() {3, 7, 12})>
    <InlineData("", New Integer() {})>
    Public Sub FeeSubmissionTypes_AreReadAsTypeIDs(text As String, expected As Integer())
        Dim f As New Fee With {.SubmissionTypes = text}
        Assert.Equal(expected, f.listSubmissionTypes)
    End Sub

End Class
