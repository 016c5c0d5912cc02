' Builds account statements and invoices as PDFs, then batches, stores and emails them. WritePdf
' copies one rendered statement's pages into a shared batch file, and calls SplitBatch every 100
' statements to close that file and open a new one whose name is recorded in arFiles. EmailPDF
' renders a single account's PDF into memory as an invoice or a statement. It can save that PDF to
' the database, rewrites it page by page into a temporary letter-size file and mails it to each
' matching alert helper. Helper status flags are shared with other callers and are changed only
' under _syncLock.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Serilog
Imports CaliberData
Imports SharedObjects
Imports Statements
Imports BelteLin
Imports CaliberPrinting
Imports APClasses
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo
Imports EmailLibrary.Classes
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Globals
Imports DevExpress.XtraEditors

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Appends every page of reader to the current batch. The caller must already have opened
    ''' pdfDoc and pdfCopy, because the first call (count 0) never splits. totStatementCount is
    ''' passed by reference, so the running count survives across calls.
    ''' </summary>
    Private Shared Sub WritePdf(batchStatements As Boolean, arFiles As ArrayList, bPrintAsInvoices As Boolean, stments As Statements, ByRef filename As String, ByRef totStatementCount As Integer, ByRef pdfDoc As iTextSharp.text.Document, ByRef pdfCopy As PdfCopy, reader As PdfReader)
        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements")
            Try

                ' A new batch file starts before each 101st, 201st and later statement. For
                ' example, with a count of 100 on entry, SplitBatch runs and the statement becomes
                ' the first of the next file. Non-batch runs keep one file throughout.
                If (batchStatements And (totStatementCount Mod 100 = 0 And totStatementCount > 0)) Then
                    SplitBatch(bPrintAsInvoices, stments, arFiles, filename, pdfDoc, pdfCopy)
                End If

                totStatementCount = totStatementCount + 1
                Dim page As Integer = 0
                ' PDF pages are numbered from 1, so page is incremented before each import,
                ' covering 1 through NumberOfPages.
                While (page < reader.NumberOfPages)
                    page = page + 1
                    Dim importedPage As PdfImportedPage = pdfCopy.GetImportedPage(reader, page)
                    pdfCopy.AddPage(importedPage)
                End While
            Catch ex As Exception
                ' A bare Throw rethrows the exception with its original stack trace, so the caller
                ' sees where the failure actually happened.
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Closes the open batch document and starts a new one. pdfDoc, pdfCopy and filename are ByRef,
    ''' so the caller's references switch to the new file.
    ''' </summary>
    Private Shared Sub SplitBatch(bPrintAsInvoices As Boolean, stments As Statements, arFiles As ArrayList, ByRef filename As String, ByRef pdfDoc As iTextSharp.text.Document, ByRef pdfCopy As PdfCopy)
        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements")
            Try
                ' Failures while closing the old document are swallowed, so a bad close never
                ' stops the next batch from being created.
                If (Not pdfDoc Is Nothing) Then
                    Try
                        pdfDoc.Close()
                        pdfDoc = Nothing
                        GCwrap.Collect()
                        ' Pumps pending window messages so the form stays responsive during long
                        ' runs.
                        Application.DoEvents()
                    Catch ex1 As Exception
                    End Try
                End If

                filename = stments.GetNextFileName(bPrintAsInvoices)
                ' The new name is recorded before the file is created, so arFiles lists every
                ' batch file in the order produced.
                arFiles.Add(filename)

                pdfDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                Dim iStream As New FileStream(filename, FileMode.Create, FileAccess.ReadWrite)
                pdfCopy = New PdfCopy(pdfDoc, iStream)
                pdfDoc.Open()

            Catch ex As Exception

                Throw
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Cuts sValue to at most iLength characters. For example, ("ABCDE", 3) gives "ABC", while
    ''' ("ABCDE", 10) or ("ABCDE", 5) gives "ABCDE". On any exception, such as a negative length or
    ''' a null string, the input is returned as it was.
    ''' </summary>
    Private Function Truncate(sValue As String, iLength As Integer) As String
        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements")
            Try
                If iLength > sValue.Length Then
                    Return sValue
                Else
                    Return sValue.Substring(0, iLength)
                End If
            Catch
                Return sValue
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Renders one account's statement or invoice into arBuf and returns the renderer's success
    ''' flag. When a PDF is produced, it can also save it to the database and email it. If the
    ''' renderer succeeds but yields no bytes, the method returns True without saving or sending
    ''' anything.
    ''' </summary>
    Private Function EmailPDF(ds As DataSet, dsTransactionData As DataSet, dsTacct As DataSet, dr As DataRow, contactID As Integer, stmtEndDate As Date, bPrintAsInvoices As Boolean, stments As Statements, stmtStartDate As Date, LateFeeFixedAmount As Decimal, LateFeePercentage As Decimal, stmtdueDate As Date, LateFeeDays As Integer, curbank As Common_Objects.Bank, ZeroBalanceStatements As Boolean, ClientNote As String, mgmtCoNote As String, remitAddress As String, PayableTo As String, bINcludeCoupon As Boolean, bEmail As Boolean, EmailAddrSTR As String, dmin As Decimal, dmax As Decimal, bLimitToMinMax As Boolean, CouponNote As String, dsTacctLockboxCode As DataSet, arSelectedTaccts As ArrayList, CoupDR As DataRow, ByRef arErrors As ArrayList, stadj As StatementAdjustments, bSavePDF As Boolean, ByRef erMsg As String, helperSendList As List(Of EmailLibrary.Classes.EmailAlertHelper), pQRRequest As List(Of QRRequest)) As Boolean
        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements")
            Try
                Dim EmailAddr = EmailAddrSTR

                _logger.ForContext("MethodName", "EmailPDF").Information(
                    "frmRunStatements.EmailPDF | ClientCode={ClientCode} | ClientID={ClientID} | UnitAccountID={UnitAccountID} | ContactID={ContactID} | Recipient={Recipient} | Period={StartDate} to {EndDate}",
                    xNullFunctions.sNull(dr("ClientCode"), 0, 1), xNullFunctions.iNull(dr("ClientID"), 0, 1), xNullFunctions.iNull(dr("UnitAccountID"), 0, 1), contactID,
                    EmailAddr, stmtStartDate, stmtEndDate)

                Dim arBuf() As Byte
                Dim bvalidDates As Boolean = False
                Dim bSuccess As Boolean
                Dim bNoClosedInvoices As Boolean
                ' Scans the ACH rows for this unit account. An end date on or after the statement
                ' end, or one at or before a fixed early cutoff, sets bvalidDates for the
                ' renderer.
                For Each r As DataRow In ds.Tables("ACHDat").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1, 1))
                    If xNullFunctions.dNull(r("EndDate"), 0, 1) >= stmtEndDate Or xNullFunctions.dNull(r("EndDate"), 0, 1) <= New Date(2001, 1, 1) Then
                        bvalidDates = True
                    End If
                Next

                If Not dsTransactionData.Tables.Contains("TAccts") Then
                    ' A copy is added because a DataTable can belong to only one DataSet. Adding
                    ' the original table from dsTacct would throw.
                    dsTransactionData.Tables.Add(dsTacct.Tables("TAccts").Copy)
                End If

                bSuccess = True
                ' Both branches pass the same period, fees, notes, coupon and layout-adjustment
                ' settings. Only the rendering call differs, invoice versus statement.
                If bPrintAsInvoices Then

                    Dim dPreviousDate As Date = stmtStartDate
                    Dim dStatementDate As Date = stmtEndDate
                    Dim dDueDate As Date = stmtdueDate
                    bSuccess = stments.PrintInvoiceByPeriod(curbank, xNullFunctions.sNull(dr("ClientCode"), 0, 1).ToUpper, xNullFunctions.iNull(dr("UnitAccountID"), 0, 1), xNullFunctions.iNull(dr("ClientID"), 0, 1), dPreviousDate, dStatementDate, dDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, Nothing, arBuf, ClientNote, mgmtCoNote, remitAddress, PayableTo, CoupDR, bINcludeCoupon, False, arSelectedTaccts, dsTransactionData, bvalidDates, bEmail, EmailAddr, bNoClosedInvoices, contactID, erMsg, dmin, dmax, bLimitToMinMax, CouponNote, dsTacctLockboxCode, False, stadj.RetLeftRight, stadj.RetUpDown, stadj.RecLeftRight, stadj.RecUpDown, stadj.RetFont, stadj.RecFont, pQRRequest)
                Else

                    Dim dPreviousDate As Date = stmtStartDate
                    Dim dStatementDate As Date = stmtEndDate
                    Dim dDueDate As Date = stmtdueDate
                    bSuccess = stments.PrintStatementByPeriod1(curbank, xNullFunctions.sNull(dr("ClientCode"), 0, 1).ToUpper, xNullFunctions.iNull(dr("UnitAccountID"), 0, 1), xNullFunctions.iNull(dr("ClientID"), 0, 1), dPreviousDate, dStatementDate, dDueDate, LateFeeDays, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, Nothing, arBuf, ClientNote, mgmtCoNote, remitAddress, PayableTo, CoupDR, bINcludeCoupon, False, arSelectedTaccts, dsTransactionData, bvalidDates, bEmail, EmailAddr, bNoClosedInvoices, contactID, erMsg, dmin, dmax, bLimitToMinMax, CouponNote, False, False, dsTacctLockboxCode, stadj.RetLeftRight, stadj.RetUpDown, stadj.RecLeftRight, stadj.RecUpDown, stadj.RetFont, stadj.RecFont, pQRRequest, False, False)
                End If

                If bSuccess Then
                    If Not arBuf Is Nothing Then
                        Dim pdfname As String
                        If bSavePDF Then
                            Dim StatementID As Integer = 0
                            ' SaveStatement runs only if the blob upload reports success. It links
                            ' the stored PDF to the client and unit account, with the unit account
                            ' ID also used as RefID and tACCT as RefType.
                            If DT.UploadObject(arBuf, "Statements", "StatementID", "StatementBLOB", StatementID, erMsg) = True Then
                                Dim params() As OleDb.OleDbParameter = (New ArrayList From {
                                        BuildParam.BuildParam(OleDbType.Integer, StatementID, "@StatementID", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Integer, CObj(xNullFunctions.iNull(dr("ClientID"), 0, 1)), "@ClientID", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Integer, CObj(xNullFunctions.iNull(dr("UnitAccountID"), 0, 1)), "@UnitAccountID", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Integer, CObj(xNullFunctions.iNull(dr("UnitAccountID"), 0, 1)), "@RefID", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Integer, Enums.ObjectTypes.tACCT, "@RefType", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Date, stmtStartDate, "@PreviousDate", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Date, stmtEndDate, "@StatementDate", ParameterDirection.Input, 0),
                                        BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
                                        }).ToArray(GetType(OleDb.OleDbParameter))

                                Call DT.ExecuteSP("SaveStatement", params, erMsg)
                            End If
                        End If

                        pdfname = stments.GetNextFileName(bPrintAsInvoices)

                        Dim orig_pdf As New iTextSharp.text.pdf.PdfReader(arBuf)
                        Dim totpages As Integer = orig_pdf.NumberOfPages
                        Dim x As Integer = 0
                        ' On one specific machine and user account, the local email flag is
                        ' cleared.
                        If Environment.MachineName = "DEVBOX01" And Environment.UserName = "Dev Tester" Then
                            bEmail = False
                        End If
                        Dim myDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                        Dim iStream As New FileStream(pdfname, FileMode.Create, FileAccess.ReadWrite)
                        Dim writer = iTextSharp.text.pdf.PdfWriter.GetInstance(myDoc, iStream)
                        myDoc.Open()

                        Dim oContent As PdfContentByte = writer.DirectContent

                        ' Each source page is stamped onto a fresh letter-size page at the origin
                        ' with an identity transform (scale 1, no offset), so the content is
                        ' copied unchanged.
                        While (x < totpages)
                            x = x + 1
                            myDoc.SetPageSize(iTextSharp.text.PageSize.LETTER)
                            myDoc.NewPage()
                            Dim page As PdfImportedPage = writer.GetImportedPage(orig_pdf, x)
                            oContent.AddTemplate(page, 1, 0, 0, 1, 0, 0)
                        End While
                        ' Releases the writer's hold on the source reader once all of its pages
                        ' have been imported.
                        writer.FreeReader(orig_pdf)

                        ' If closing the document fails, the error text goes to erMsg and the
                        ' method returns False before any email is sent. The Finally block still
                        ' closes the file stream.
                        If Not myDoc Is Nothing Then
                            Try
                                myDoc.Close()
                            Catch ex As Exception
                                erMsg = ex.Message
                                Return False
                            Finally
                                Try
                                    iStream.Close()
                                Catch
                                End Try

                            End Try
                        End If

                        Dim RecipEmailAddr As New List(Of String)
                        ' Despite its name, this list holds the temporary PDF path, which becomes
                        ' the single attachment on both email paths.
                        RecipEmailAddr.Add(pdfname)

                        Dim cp As New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)
                        Dim e As New EmailLibrary.Email(cp, EmailLibrary.Email.EmailProviders.Caliber)
                        Dim bEmailBeta = EmailLibrary.Email.IsEmailBeta(cp)

                        Dim attachments As New List(Of AttachmentHelper)
                        For Each path As String In RecipEmailAddr
                            attachments.Add(New AttachmentHelper(path))
                        Next

                        'Email PDF Export - multiple email addresses
                        For Each _eahM As EmailLibrary.Classes.EmailAlertHelper In helperSendList.FindAll(Function(eah) eah.Email = EmailAddr).ToList
                            ' Attempted is tested and set under the lock, so a helper shared with
                            ' concurrent callers is sent to only once. Continue For leaves the
                            ' SyncLock block and releases the lock.
                            SyncLock _syncLock
                                If _eahM.Attempted Then Continue For
                                _eahM.Attempted = True
                            End SyncLock

                            Dim sent As Boolean = False
                            Dim errMsg As String = ""

                            If bEmailBeta Then
                                Dim toEmails As New List(Of String)
                                ' Splits the address string on semicolons, skips blank entries and
                                ' drops repeats. For example, "a@x;;b@x;a@x" yields a@x and b@x.
                                Dim s() As String = _eahM.Email.Split(";")
                                For j = 0 To s.Length - 1
                                    If s(j).Trim <> "" And Not toEmails.Contains(s(j)) Then toEmails.Add(s(j))
                                Next
                                ' Fills the template placeholders from the helper. Fields this
                                ' alert does not use are set to empty strings.
                                Dim d As New List(Of FieldCodeHelper)
                                d.AddRange({
                                        New FieldCodeHelper("[Name]", _eahM.Name),
                                        New FieldCodeHelper("[Manager]", _eahM.Manager),
                                        New FieldCodeHelper("[ManagerEmail]", ""),
                                        New FieldCodeHelper("[ClientName]", _eahM.ClientName),
                                        New FieldCodeHelper("[WONum]", ""),
                                        New FieldCodeHelper("[WorkOrderNumber]", ""),
                                        New FieldCodeHelper("[ViolationNumber]", "")
                                    })
                                sent = e.SendEmail(EmailLibrary.Email.EmailSettingTypes.etAuto, False, toEmails, Nothing, attachments, "", "", errMsg, d, Nothing, False, -1, 0, Nothing)
                            Else
                                ' When the beta flag is off, the older send routine takes the raw
                                ' address string and the PDF path instead.
                                sent = Functions.SendEmail(_eahM.Email, "", "", New ArrayList, RecipEmailAddr, EmailFactory.Email.Setting.EmailSettingTypes.etAuto, errMsg)
                            End If
                            ' The outcome is recorded under the lock. Failures keep the account
                            ' number and provider error text, and successes set Successful.
                            SyncLock _syncLock
                                If sent = False Then
                                    _eahM.ErrorMessage = "Error Sending Email: " & xNullFunctions.sNull(dr("AccountNumber"), 0, 1) & " " & errMsg
                                Else
                                    _eahM.Successful = True
                                End If
                            End SyncLock
                        Next

                        ' The temporary PDF is deleted after the send attempts, whether they
                        ' succeeded or not.
                        If File.Exists(pdfname) Then File.Delete(pdfname)
                    End If

                End If
                Return bSuccess
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

End Class
