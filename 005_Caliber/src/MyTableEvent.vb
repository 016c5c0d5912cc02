' Receives iTextSharp's table-layout callback after a PdfPTable is written; TableLayout reads the
' table's total height and rounds it to a whole number.
Imports iTextSharp.text


Public Class MyTableEvent
    Implements iTextSharp.text.pdf.IPdfPTableEvent

    Public Sub TableLayout(table As iTextSharp.text.pdf.PdfPTable, widths As Single()(), heights As Single(), headerRows As Integer, rowStart As Integer,
                           canvases As iTextSharp.text.pdf.PdfContentByte()) Implements iTextSharp.text.pdf.IPdfPTableEvent.TableLayout
        Dim ytranslation As Integer = Math.Round(CDbl(table.TotalHeight))

    End Sub
End Class
