' These tests cover two parts of PrintEngine. One asks whether a field code sits inside an RTF
' table, through both its string and StringBuilder overloads. The other is MergeRTFDocuments,
' which returns the path of the merged file it writes, or "" when no letter qualifies. Doc writes
' small RTF files to a temporary folder for the merge.
Imports System.IO
Imports System.Text
Imports AlmeVo.Enums
Imports CaliberPrinting
Imports Xunit

Public Class PrintLayoutTests
    ' A field code counts as inside a table when a cell ends after it before a new row starts.
    <Theory>
    <InlineData("{\rtf1 \trowd\cellx100 [Name\v fc:7\v0]\cell\row}", True)>
    <InlineData("{\rtf1 [Name\v fc:7\v0] \trowd\cellx100 x\cell\row}", False)>
    <InlineData("{\rtf1 \trowd [Name\v fc:7\v0]\nestcell}", True)>
    <InlineData("{\rtf1 [Name\v fc:7\v0] \par}", False)>
    <InlineData("{\rtf1 [Name] \trowd\cellx100 x\cell\row}", False)>
    Public Sub FieldCodeInsideATable(rtf As String, expected As Boolean)
        ' ID 7 matches the hidden "\v fc:7\v0" marker in the inputs. The last case has the bare
        ' code without the marker, and it counts as outside even within a table.
        Dim tfc As New Common_Objects.TemplateFieldCode With {.Code = "[Name]", .ID = 7}
        Dim pe As New PrintEngine
        Assert.Equal(expected, pe.IsFieldCodeInsideATable(rtf, tfc))
        ' Both overloads must give the same answer for each input.
        Assert.Equal(expected, pe.IsFieldCodeInsideATable(New StringBuilder(rtf), tfc))
    End Sub

    Private Function Doc(dir As String, name As String, text As String, method As DeliveryMethods) As PrintDocument
        Dim path As String = IO.Path.Combine(dir, name & ".rtf")
        ' Later letters show up in the merge as "{\ansi ...}", without their "\rtf1" header.
        File.WriteAllText(path, "{\rtf1\ansi " & text & "}")
        Return New PrintDocument(ObjectTypes.Contact, name, Nothing, 1, method, Nothing, path, Nothing)
    End Function

    ' Merging letters for printing takes those going by mail (or all), a page break between them.
    <Fact>
    Public Sub MergeRtfTakesMailedLettersWithPageBreaks()
        Dim dir As String = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        Dim docs As New List(Of PrintDocument) From {Doc(dir, "a", "Alpha", DeliveryMethods.Mail), Doc(dir, "b", "Beta", DeliveryMethods.Email), Doc(dir, "c", "Gamma", DeliveryMethods.Both)}
        Dim pe As New PrintEngine
        ' Gamma, sent Both, counts as mailed, while the e-mailed Beta is left out unless the
        ' second argument is True.
        Dim merged As String = File.ReadAllText(MergeRTFDocuments(docs, False, False, pe))
        Assert.StartsWith("{\rtf1\ansi Alpha", merged)
        Assert.Contains("\page {\ansi Gamma}", merged)
        Assert.DoesNotContain("Beta", merged)
        Assert.Contains("Beta", File.ReadAllText(MergeRTFDocuments(docs, True, False, pe)))
        ' With only the e-mailed letter, nothing qualifies, so no path comes back.
        Assert.Equal("", MergeRTFDocuments(New List(Of PrintDocument) From {docs(1)}, False, False, pe))
    End Sub
End Class
