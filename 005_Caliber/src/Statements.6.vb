' Draws a coupon image onto a one-page PDF written to a new file, placing it near the bottom-right
' according to the coupon size and caller offsets. PrintCouponStatementTest opens the document
' over a file stream held outside the method, adds the image through the writer's direct content,
' then closes the document before the stream. Success comes back as the return value, with the
' file path in FileName. Drawing or closing errors come back through erMsg rather than being
' thrown. Each call is timed and logged under "AR.Statements.Generation".
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports BelteLin.ARGlobals
Imports iTextSharp.text.html
Imports Reports
Imports AlmeVo
Imports System.Reflection

Partial Public Class Statements

#Region "Statements (Coupons) (Done) - You can look at the statement by opening it with the statement file on the server"


#Region "Used only for print coupon statement batches and selected statements(In printmessage or statement setup),Print coupon from the menu and from recurring billing"

    Public Function PrintCouponStatementTest(ByVal CouponBytes As Byte(), ByVal AdjUpDown As Decimal, ByVal AdjLeftRight As Decimal, ByVal csd As Enums.CouponSizes, ByRef FileName As String,
                                         ByRef erMsg As String) As Boolean
        ' The reflected signature must list both String parameters as ByRef, or GetMethod finds no
        ' match and the logger gets Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(Statements).GetMethod("PrintCouponStatementTest", New Type() {GetType(Byte()), GetType(Decimal), GetType(Decimal), GetType(Enums.CouponSizes), GetType(String).MakeByRefType(), GetType(String).MakeByRefType()}), "AR.Statements.Generation",
                                              New Object() {CouponBytes, AdjUpDown, AdjLeftRight, csd, FileName, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim doc As Document = Nothing
            Try
                Dim ms As New MemoryStream
                Dim cb As PdfContentByte = Nothing

                If doc Is Nothing Then
                    doc = New Document(PageSize.LETTER)

                    ' FileName is assigned before any drawing, so the caller still gets the path
                    ' when a later step fails.
                    FileName = GetNextFileName(False)

                    fs = New FileStream(FileName, FileMode.Create, FileAccess.Write)

                    Dim writer As PdfWriter = PdfWriter.GetInstance(doc, fs)
                    doc.Open()
                    cb = writer.DirectContent
                End If

                ' The margins are saved so they can be restored after being zeroed for the
                ' full-page layout.
                Dim TopMargin As Single = doc.TopMargin
                Dim BottomMargin As Single = doc.BottomMargin
                Dim LeftMargin As Single = doc.LeftMargin
                Dim RightMargin As Single = doc.RightMargin

                doc.SetMargins(0, 0, 0, 0)
                doc.SetPageSize(New Rectangle(0, 0, 816, 1056))

                Dim Img As Image
                Img = Image.GetInstance(CouponBytes)
                Img.ScalePercent(24.0F)
                Select Case csd
                    Case Enums.CouponSizes.Big
                        ' X is the page width minus a third of the image's width, plus the nudge
                        ' scaled by 1.25. For example, with width 816, an image width of 1000 and
                        ' AdjLeftRight 2, X is 816 - 320 + 2.5 = 498.5.
                        Img.SetAbsolutePosition(doc.PageSize.Width - Img.Width / 3.125 + (Convert.ToSingle(AdjLeftRight) * 1.25F), 0 + (Convert.ToSingle(AdjUpDown) * 1.25F))
                    Case Enums.CouponSizes.Small
                        ' Small uses Big's formula but moves 61 further left and 3 up. Medium
                        ' matches Big apart from the same 3 up. Any other size leaves the image
                        ' position unset.
                        Img.SetAbsolutePosition(doc.PageSize.Width - 61 - Img.Width / 3.125 + (Convert.ToSingle(AdjLeftRight) * 1.25F), 3 + (Convert.ToSingle(AdjUpDown) * 1.25F))
                    Case Enums.CouponSizes.Medium
                        Img.SetAbsolutePosition(doc.PageSize.Width - Img.Width / 3.125 + (Convert.ToSingle(AdjLeftRight) * 1.25F), 3 + (Convert.ToSingle(AdjUpDown) * 1.25F))
                End Select

                cb.AddImage(Img)

                doc.SetMargins(LeftMargin, RightMargin, TopMargin, BottomMargin)
                ' A failure while closing sets erMsg, closes the file stream and returns False.
                Try
                    ' The document is closed first so the PDF is finished before its stream is
                    ' closed.
                    doc.Close()
                    fs.Close()
                Catch ex As Exception
                    erMsg = ex.Message
                    fs.Close()
                    Return False
                End Try
            Catch ex As Exception
                erMsg = ex.Message
                ' A close is tried only on an opened document. Its own errors are ignored so erMsg
                ' keeps the first failure.
                If doc IsNot Nothing AndAlso doc.IsOpen() Then
                    Try
                        doc.Close()
                    Catch
                    End Try
                End If
                If fs IsNot Nothing Then fs.Close()
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(Statements).GetMethod("PrintCouponStatementTest", New Type() {GetType(Byte()), GetType(Decimal), GetType(Decimal), GetType(Enums.CouponSizes), GetType(String).MakeByRefType(), GetType(String).MakeByRefType()}), ex)
            ' Only exceptions escaping the inner handlers reach here; they are logged as faults
            ' and rethrown unchanged.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(Statements).GetMethod("PrintCouponStatementTest", New Type() {GetType(Byte()), GetType(Decimal), GetType(Decimal), GetType(Enums.CouponSizes), GetType(String).MakeByRefType(), GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

#End Region


#End Region

End Class
