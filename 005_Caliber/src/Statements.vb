' Builds pieces of account statement PDFs: a per-account QR code carrying a clickable link, a pay
' call-to-action image beside it, the batch of QR URLs those codes draw on, and the re-creation of
' one stored statement file from its database blob. GenerateBatchQRCodeURL fills a list of
' QRRequest objects, which is the same kind of list GenerateQRCode searches by client and account
' number. When no entry matches, GenerateQRCode falls back to a default URL. Both QR methods do
' nothing unless the first TransactionData row has IncludeQRCodeStatements equal to "true". Each
' method except ImageBytes logs entry and elapsed time under one category, and logs then rethrows
' any fault.
Imports System.IO
Imports System.Reflection
Imports AllianceAPI.Loc
Imports Caliber.Base.Interfaces
Imports Caliber.Common.Utility.Extensions
Imports Caliber.Core
Imports DevExpress.XtraRichEdit.Model
Imports AlmeVo
Imports AlmeVo.Enums
Imports BelteLin.UF_CT_ARPP_ARStatements
Imports BelteLin.UF_CT_Report
Imports Common_Objects
Imports Common_Objects.Enums
Partial Public Class Statements

    ''' <summary>
    ''' Shared, so one value serves every Statements instance in the process; it starts as Nothing.
    ''' </summary>
    Private Shared StatementFolderPath As String = Nothing

    Private curDef As StatementDefinition
    Private pdfDoc As iTextSharp.text.Document = Nothing
    Private pdfCopyGlobal As iTextSharp.text.pdf.PdfCopy = Nothing
    Private cb As iTextSharp.text.pdf.PdfContentByte
    Private fs As System.IO.FileStream
    Private writer As iTextSharp.text.pdf.PdfWriter
    Private mARTAcctObjects As ArrayList
    Private mAdjustUpDown, mAdjustLeftRight As Decimal
    Private bAdjustmentsLoaded As Boolean = False
    Private mCouponSetting As CouponSetting = Nothing

    Private Sub GenerateQRCode(pdfDoc As iTextSharp.text.Document, writer As iTextSharp.text.pdf.PdfWriter, ds As DataSet, pQRRequest As List(Of QRRequest), AcctNum As String, posQRCodeX As Single, addToPosY As Single, iClientId As Integer)
        ' Logging pattern repeated in each method: record entry, time the body, log and rethrow
        ' faults, and always log elapsed time in Finally.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {pdfDoc, writer, ds, pQRRequest, AcctNum, posQRCodeX, addToPosY, iClientId}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The anonymous object captures the client id and account number so the lambdas below
            ' compare against fixed values.
            Dim lQR As New With {.lClientId = iClientId, .lAcctNum = AcctNum}
            ' The flag is read from row 0 only and compared case-insensitively, so "True" and
            ' "TRUE" also enable the QR code; an empty table skips everything.
            If ds.Tables("TransactionData").Rows.Count > 0 AndAlso ds.Tables("TransactionData").Rows(0)("IncludeQRCodeStatements").ToString.ToLower = "true" Then
                Dim qrAccount As QRAccounts = Nothing
                If pQRRequest.Count > 0 Then
                    ' The null-conditional stops the search when no request has this client,
                    ' leaving qrAccount Nothing so the fallback below applies.
                    qrAccount = pQRRequest.FirstOrDefault(Function(x) x.ClientId = lQR.lClientId)?.Accounts.FirstOrDefault(Function(x) x.ClientAccountNumber = lQR.lAcctNum)
                End If
                If qrAccount Is Nothing Then
                    qrAccount = New QRAccounts(lQR.lAcctNum, QrCampaigns.Unknown)
                    ' Fallback link: the configured default URL with the management customer ID
                    ' appended, used for accounts with no validated URL.
                    qrAccount.QrUrl = Common_Objects.QRGenerator.GetSetting("DefaultQRCodeURL") & CStr(gMgmtCO.CustomerID)
                End If

                ' ECC level Q lets the code still scan when part of it is damaged; GetGraphic(2)
                ' draws each module two pixels wide before the image is scaled.
                Dim QRCodeData As QRCoder.QRCodeData = New QRCoder.QRCodeGenerator().CreateQrCode(qrAccount.QrUrl, QRCoder.QRCodeGenerator.ECCLevel.Q)
                Dim qrCodeimage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImageBytes(New QRCoder.QRCode(QRCodeData).GetGraphic(2), System.Drawing.Imaging.ImageFormat.Bmp))
                Dim PAYCTAimage As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImageBytes(My.Resources.PAYCTA_Click, System.Drawing.Imaging.ImageFormat.Bmp))
                qrCodeimage.ScaleToFit(85, 85)
                ' Placed 85 points square below the top margin; for example, with a page height of
                ' 792, a top margin of 36 and addToPosY 0, the bottom edge is at 792-36-85-13 =
                ' 658.
                qrCodeimage.SetAbsolutePosition(posQRCodeX - 7, pdfDoc.PageSize.Height - pdfDoc.TopMargin - 85 - 13 - addToPosY)
                ' The same coordinates are passed so the link rectangle lies over the QR image;
                ' CInt rounds fractional positions, so the two can differ by under a point.
                AddImageWithHyperlink(pdfDoc, writer, qrCodeimage, qrAccount.QrUrl, CInt(posQRCodeX - 7), CInt(pdfDoc.PageSize.Height - pdfDoc.TopMargin - 85 - 13 - addToPosY))
                PAYCTAimage.ScaleToFit(72, 72)
                ' Right-aligned at the right margin and 7 points higher than the QR code (6
                ' against 13 below the top band).
                PAYCTAimage.SetAbsolutePosition(pdfDoc.PageSize.Width - pdfDoc.RightMargin - 72, pdfDoc.PageSize.Height - pdfDoc.TopMargin - 85 - 6 - addToPosY)
                pdfDoc.Add(PAYCTAimage)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Sub

    Private Sub AddImageWithHyperlink(pdfDoc As iTextSharp.text.Document, writer As iTextSharp.text.pdf.PdfWriter, image As iTextSharp.text.Image, linkUrl As String, x As Integer, y As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {pdfDoc, writer, image, linkUrl, x, y}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Create an annotation
            Dim annotation As New iTextSharp.text.pdf.PdfAnnotation(writer, New iTextSharp.text.Rectangle(x, y, x + 85, y + 85))
            ' Ties the link to the page being written now, which is the page that also receives
            ' the image.
            annotation.PlaceInPage = writer.CurrentPageNumber
            annotation.Put(iTextSharp.text.pdf.PdfName.SUBTYPE, iTextSharp.text.pdf.PdfName.LINK)
            annotation.Put(iTextSharp.text.pdf.PdfName.TYPE, iTextSharp.text.pdf.PdfName.ANNOT)
            Dim action As New iTextSharp.text.pdf.PdfDictionary()
            ' A URI action: clicking the rectangle opens linkUrl in the reader's browser.
            action.Put(iTextSharp.text.pdf.PdfName.S, iTextSharp.text.pdf.PdfName.URI)
            action.Put(iTextSharp.text.pdf.PdfName.URI, New iTextSharp.text.pdf.PdfString(linkUrl))
            annotation.Put(iTextSharp.text.pdf.PdfName.A, action)
            ' Add the image
            pdfDoc.Add(image)
            ' Add the annotation to the document
            writer.AddAnnotation(annotation)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Sub

    Friend Sub GenerateBatchQRCodeURL(ds As DataSet, iClientID As Integer, tAcctIDS As ArrayList, ByRef objQRRequests As List(Of QRRequest), ByRef objValidation As List(Of QRRequest), qrCampaign As QrCampaigns, Bank As Common_Objects.Bank)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {ds, iClientID, tAcctIDS, objQRRequests, objValidation, qrCampaign, Bank}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If ds.Tables("TransactionData").Rows.Count > 0 AndAlso ds.Tables("TransactionData").Rows(0)("IncludeQRCodeStatements").ToString.ToLower = "true" Then
                Dim lQR = New QRRequest()
                lQR.MgmtId = gMgmtCO.CustomerID
                ' ClientId is stored as text, while MgmtId takes the customer ID directly.
                lQR.ClientId = CStr(iClientID)

                ' ToTable(True, ...) keeps distinct account numbers, so repeated transaction rows
                ' add no extra accounts.
                For Each dr As DataRow In ds.Tables("TransactionData").DefaultView.ToTable(True, "AccountNumber").Rows
                    ' Every distinct account number is paired with every id in tAcctIDS; for
                    ' example, 2 numbers and 3 ids add 6 QRAccounts.
                    For Each iAcctID As Integer In tAcctIDS
                        lQR.Accounts.Add(New QRAccounts(GetAccountNumber(iClientID, Bank, xNullFunctions.sNull(dr("AccountNumber"), 0, True), iAcctID, False), QrCampaigns.Unknown))
                    Next
                Next
                objQRRequests.Add(lQR)

                ' iClientId is a single Agency id here.  So add it to the list
                objQRRequests = QRGenerator.GetValidatedQrUrls(objQRRequests, 3, gMgmtCO.CustomerID, qrCampaign)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Sub

#Region "&&&& Individual Statement Reconstitution &&&&"

    'THIS FUNCTION IS ONLY INTENDED TO RECONSTITUTE AN INDIVIDUAL STATEMENT (ONLY 1 STATEMENTID)...DO NOT USE FOR BATCH ALTERNATIVE

    Public Function ReconstitueIndividualStatement(ByVal RefID As Integer, ByVal RefType As Integer, ByRef filename As String, ByVal stmntdate As Date, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {RefID, RefType, filename, stmntdate, erMsg}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' Both parameters are integer inputs; the stored procedure and the fallback query
                ' use the same RefID and RefType.
                Dim sqlprms() As OleDb.OleDbParameter = New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input, 0),
                                                                             AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, RefType, "@RefType", ParameterDirection.Input, 0)}.ToArray(GetType(System.Data.OleDb.OleDbParameter))
                Dim dsTemp As DataSet = New DataSet
                Dim stmntid As Integer = 0
                Dim sqlstmnt = ""

                sqlstmnt = "EXEC LoadDelinquencyStatements"

                ' If the stored procedure fails, a plain SELECT on the Statements table loads the
                ' same "ST" table instead; only if both fail does the method return False, with
                ' erMsg set by the data layer.
                If Not DT.ExecuteSPFill("LoadDelinquencyStatements", sqlprms, "ST", dsTemp, erMsg) Then
                    sqlstmnt = "SELECT StatementID, StatementDate FROM Statements WHERE RefID = " & xNullFunctions.iNull(RefID, 1, True) & " AND RefType = " & xNullFunctions.iNull(RefType, 1, True)
                    If Not DT.SelectFill(sqlstmnt, "ST", dsTemp, erMsg) Then Return False
                End If

                ' Truncating to midnight makes the match date-only; stmntdate is ByVal, so the
                ' caller's value is untouched.
                stmntdate = New Date(stmntdate.Year, stmntdate.Month, stmntdate.Day, 0, 0, 0)
                ' The first row whose date matches wins, so a later statement on the same day is
                ' never chosen; for example, one stamped 09:30 matches a request for 17:00 that
                ' day.
                For Each mtch As DataRow In dsTemp.Tables("ST").Rows
                    stmntid = 0
                    Dim df As Date = xNullFunctions.dNull(mtch("StatementDate"), 0, True)
                    df = New Date(df.Year, df.Month, df.Day, 0, 0, 0)
                    If df = stmntdate Then
                        stmntid = xNullFunctions.iNull(mtch("StatementID"), 0, True)
                        Exit For
                    End If
                Next

                ' No match leaves stmntid at 0, which reports failure without setting erMsg.
                If stmntid <= 0 Then Return False

                Dim byteFile() As Byte = Nothing

                If Not DT.DownloadObject(byteFile, "Statements", "StatementID", "StatementBlob", stmntid, erMsg) Then Return False

                ' filename is ByRef, so the caller receives the path of the written file.
                filename = GetNextFileName(False)

                ' FileMode.Create overwrites any file already at that path.
                Using fs As System.IO.FileStream = New System.IO.FileStream(filename, System.IO.FileMode.Create, IO.FileAccess.Write)

                fs.Write(byteFile, 0, byteFile.Length)
                fs.Flush()
                fs.Close()
                fs.Dispose()
                End Using

            Catch ex As Exception
                ' Errors inside the body become a False result with the message in erMsg; only
                ' faults outside this inner block reach the logging catch.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

#End Region

    ' The PDF library takes an image as encoded bytes, so the picture is written out in the given format first.
    Private Shared Function ImageBytes(ByVal img As System.Drawing.Image, ByVal format As System.Drawing.Imaging.ImageFormat) As Byte()
        Using ms As New IO.MemoryStream()
            img.Save(ms, format)
            ' ToArray copies the whole buffer whatever the stream position, so no rewind is needed
            ' after Save.
            Return ms.ToArray()
        End Using
    End Function
End Class
