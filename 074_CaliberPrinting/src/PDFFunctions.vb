' Prints a PDF file to the named printer through a DevExpress viewer with no status dialog,
' returning True on success, or False with the exception message in eMsg.
Imports DevExpress.Pdf
Imports DevExpress.XtraPdfViewer

Module PDFFunctions


    Public Function PrintPDFDocument(file As String, ActivePrinter As String, ByRef eMsg As String) As Boolean
        Dim b As Boolean = False

        Try
            Using pdfViewer As New PdfViewer()
                pdfViewer.LoadDocument(file)
                pdfViewer.ShowPrintStatusDialog = False

                Dim settings As New PdfPrinterSettings
                settings.Settings.PrinterName = ActivePrinter

                pdfViewer.Print(settings)
                pdfViewer.CloseDocument()
            End Using

            b = True
        Catch ex As Exception
            ' eMsg is written only on failure.
            eMsg = ex.Message
            b = False
        End Try

        Return b

    End Function

End Module
