Imports CaliberDocuments
Imports Xunit

Public Class AddDocumentTests
    Public Class Holder
        Public Property Documents As New List(Of CommonClasses.Document)
    End Class

    ' A document the caller made shows as a row and is held once in the owner's Documents, also when the caller had added it.
    <Fact>
    Public Sub AddedDocument_ShowsAsRow_AndIsHeldOnce()
        Dim owner As New Holder()
        Dim held As New CommonClasses.Document With {.DocTitle = "Held.pdf", .Extension = "pdf"}
        owner.Documents.Add(held)
        Using uc As New ucDocuments()
            uc.AddDocument(held, owner)
            uc.AddDocument(New CommonClasses.Document With {.DocTitle = "New.pdf", .Extension = "pdf"}, owner)
            Assert.Equal(2, owner.Documents.Count)
            Dim rows = uc.dgDocs.AllRows
            Assert.Equal(2, rows.Count)
            Assert.Equal("New.pdf", CType(rows(1).Tag, CommonClasses.Document).DocTitle)
        End Using
    End Sub
End Class
