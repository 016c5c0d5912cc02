' Checks how ResponseException takes its text and code from a list of error records, how a bank
' statement response writes its Base64 body to a PDF file, and how the check viewer pages between
' checks and flips each one to its back.
Imports System.IO
Imports Xunit
Imports ZalnoTia

Public Class ZalnoTiaTests
    <Fact>
    Public Sub ResponseException_TakesCodeAndMessageFromFirstError()
        ' Only the first record counts: code 42 and its message give " 42: Invalid account", and
        ' the second record is ignored.
        Dim ex As New ResponseException(New List(Of ErrorRecord) From {New ErrorRecord With {.Code = 42, .Message = "Invalid account"}, New ErrorRecord With {.Code = 7, .Message = "x"}})
        Assert.Equal(" 42: Invalid account", ex.Message)
        Assert.Equal(42, ex.StatusCode)
        ' An empty list gives the generic message, and Nothing gives a status code of 0.
        Assert.Equal("Error processing request. No further information is available.", New ResponseException(New List(Of ErrorRecord)).Message)
        Assert.Equal(0, New ResponseException(Nothing).StatusCode)
    End Sub

    <Fact>
    Public Sub BankStatementsResponse_View_WritesThePdfOrNothing()
        ' The bytes 1, 2, 3 go in as Base64, and View writes them back decoded to a .pdf path;
        ' with no statement set, it returns "".
        Dim r As New BankStatementsResponse With {.BankStatement = Convert.ToBase64String({1, 2, 3})}
        Dim path = r.View()
        Assert.EndsWith(".pdf", path)
        Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(path))
        File.Delete(path)
        Assert.Equal("", New BankStatementsResponse().View())
    End Sub

    <Fact>
    Public Sub frmCheck_PagesThroughTheChecks()
        ' Only the second of the three checks has a back image.
        Dim checks As New List(Of CheckImage) From {New CheckImage(New Bitmap(20, 10), Nothing), New CheckImage(New Bitmap(30, 10), New Bitmap(30, 10)), New CheckImage(New Bitmap(40, 10), Nothing)}
        Using f As New frmCheck(checks)
            f.Show()
            Dim find = Function(n As String) f.Controls.Find(n, True)(0)
            Dim pb = DirectCast(find("pbMain"), PictureBox)
            Assert.Equal("1 of 3", find("Label1").Text)
            Assert.False(find("btnBack").Enabled)
            DirectCast(find("btnRight"), Button).PerformClick()
            Assert.Equal("2 of 3", find("Label1").Text)
            Assert.Same(checks(1).Front, pb.Image)
            ' On a check that has a back, btnBack shows the back and its caption switches to "
            ' Front".
            DirectCast(find("btnBack"), Button).PerformClick()
            Assert.Same(checks(1).Back, pb.Image)
            Assert.Equal(" Front", find("btnBack").Text)
            DirectCast(find("btnRight"), Button).PerformClick()
            Assert.False(find("btnRight").Enabled)
            Assert.Equal(" Back", find("btnBack").Text)
        End Using
    End Sub
End Class
