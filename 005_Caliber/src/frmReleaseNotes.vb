' Shows release notes in one of two viewers and hides the other. A PDF is downloaded from a URL
' into a temporary file and opened in pdfView; otherwise the string is shown as HTML text in
' wbMain.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports CommonClasses

Public Class frmReleaseNotes
    Sub New(ByVal releaseNotesInfo As String, ByVal releaseNotesIsPdf As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If releaseNotesIsPdf Then
            Dim request As WebRequest = WebRequest.Create(releaseNotesInfo)
            Dim tempLoc As String = Path.GetTempFileName
            Using response As WebResponse = request.GetResponse(), theReader As BinaryReader = New BinaryReader(response.GetResponseStream()), theStream As FileStream = File.OpenWrite(tempLoc)
                ' An upper bound of 1024 gives a 1025-byte buffer; Read returns 0 only at end of
                ' stream, and each pass writes just the intByte bytes actually read.
                Dim byteChunk(1024) As Byte
                Dim intByte As Integer
                intByte = theReader.Read(byteChunk, 0, byteChunk.Length)
                While intByte > 0
                    theStream.Write(byteChunk, 0, intByte)
                    theStream.Flush()
                    intByte = theReader.Read(byteChunk, 0, byteChunk.Length)
                End While
            End Using
            ' The file is loaded after the Using block has closed it, so the whole download is
            ' written and the file is no longer held open.
            pdfView.LoadDocument(tempLoc)

            wbMain.Visible = False
            pdfView.Visible = True
        Else
            wbMain.DocumentText = releaseNotesInfo
            wbMain.Visible = True
            pdfView.Visible = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
