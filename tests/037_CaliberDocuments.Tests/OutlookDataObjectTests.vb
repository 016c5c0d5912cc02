' Wraps a drag-and-drop data object shaped the way a mail program offers attachments, and checks
' that OutlookDataObject turns it into file names and per-file streams. Descriptor writes the raw
' descriptor bytes, which the test stores under the ANSI or the Unicode format name before
' wrapping.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports CaliberDocuments
Imports Xunit

Public Class OutlookDataObjectTests

    ''' <summary>A file group descriptor as a mail program puts it on a drag: a count, then one record per file, its name at offset 72.</summary>
    Private Shared Function Descriptor(unicode As Boolean, ParamArray names As String()) As MemoryStream
        ' Each record takes 592 bytes when names are two-byte Unicode and 332 when ANSI, so two
        ' Unicode names give 4 + 2 × 592 = 1188 bytes.
        Dim size = If(unicode, 592, 332)
        Dim bytes(4 + names.Length * size - 1) As Byte
        BitConverter.GetBytes(names.Length).CopyTo(bytes, 0)
        For i = 0 To names.Length - 1
            Dim name = If(unicode, Encoding.Unicode, Encoding.Default).GetBytes(names(i))
            ' The second Unicode name starts at 4 + 592 + 72 = 668.
            name.CopyTo(bytes, 4 + i * size + 72)
        Next
        Return New MemoryStream(bytes)
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub DraggedMail_GivesItsAttachmentNamesAndContents(unicode As Boolean)
        Dim data As New DataObject()
        data.SetData(If(unicode, "FileGroupDescriptorW", "FileGroupDescriptor"), Descriptor(unicode, "Plans.pdf", "Letter.docx"))
        data.SetData("FileContents", New MemoryStream() {New MemoryStream({1, 2}), New MemoryStream({3})})
        Dim mail As New OutlookDataObject(data)
        ' The names are read through the Unicode format name even when only the ANSI descriptor
        ' was set.
        Assert.Equal({"Plans.pdf", "Letter.docx"}, CType(mail.GetData("FileGroupDescriptorW"), String()))
        Dim contents = CType(mail.GetData("FileContents"), MemoryStream())
        Assert.Equal({CByte(3)}, contents(1).ToArray())
    End Sub

End Class
