' Builds individual unit statements as PDFs, saves each one to the database, and sends it by
' email, into a shared mailing document, or both. PrintIndividualStatement first loads the
' client's default bank account, which supplies the remit block, the client note and the
' zero-balance policy. It then loads the matching coupon settings and the lockbox posting codes,
' renders the statement through PrintStatementByPeriodShort, and stores the bytes once for each
' reference ID. The mailing document is held in the shared fields pdfDoc, fs, writer,
' pdfCopyGlobal and cb. The first call that reaches rendering opens it, later calls append to it,
' and FinalizePDFDocPdfCopy must run once after the last statement to close it. GetNextFileName
' supplies a unique path for the mailing file and for each emailed copy, and the coupon offset
' properties read printer settings once and then return the cached values.
Imports System.Data.OleDb
Imports System.IO
Imports Alerts
Imports APClasses.APAccount
Imports APClasses.Contractor
Imports APClasses.Vendor
Imports APVBCentralDispersing
Imports Architectural
Imports BelteLin
Imports Caliber.Email.InternalApp
Imports CaliberData.DatabaseConnectionData
Imports CaliberPrinting
Imports CommonObjects.Mangement
Imports DataCore
Imports DataCore.BusinessObjects
Imports DataCore.Organizations
Imports DevExpress.Spreadsheet.Extensions
Imports EmailLibrary
Imports EmailLibrary.Classes
Imports EO.Pdf
Imports AlmeVo
Imports AlmeVo.Enums
Imports BelteLin.Coupon
Imports BelteLin.Statement
Imports Validation

Partial Public Class Statements

#Region " Globals "

#Region " Billing "

    ''' <summary>
    ''' Vertical coupon offset. Reading this property or LeftRightAdj first runs LoadCouponAdj, so
    ''' both offsets come from the same query, and later reads return the cached field without
    ''' touching the database.
    ''' </summary>
    Private ReadOnly Property UpDownCouponAdj As Decimal
        Get
            If bAdjustmentsLoaded = False Then LoadCouponAdj()
            Return mAdjustUpDown
        End Get
    End Property

    ''' <summary>
    ''' Horizontal counterpart of UpDownCouponAdj; both share the bAdjustmentsLoaded flag, so
    ''' loading through either one satisfies the other.
    ''' </summary>
    Private ReadOnly Property LeftRightAdj As Decimal
        Get
            If bAdjustmentsLoaded = False Then LoadCouponAdj()
            Return mAdjustLeftRight
        End Get
    End Property


    ''' <summary>
    ''' Runs GetAllPrinterSettings and keeps only the rows with DocType 1 named 'PDF System Output'.
    ''' If several rows match, the loop overwrites the fields and the last row wins. If none match,
    ''' the fields keep their prior values but the flag is still set, so the query is not repeated.
    ''' </summary>
    Private Sub LoadCouponAdj()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Statements.Generation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim sSQL As String = ""
            sSQL = "EXEC [GetAllPrinterSettings]"
            Dim msg As String = ""

            Globals.DT.SelectFill(sSQL, "PrinterSettings", ds, msg)
            ' DataTable.Select filters the loaded rows in memory, so the stored procedure returns
            ' every printer setting and the narrowing happens here.
            Dim rows() As DataRow = ds.Tables("PrinterSettings").Select("DocType = 1 AND Name = 'PDF System Output'")
            For Each row As DataRow In rows
                mAdjustUpDown = xNullFunctions.iNull(row("AdjUpDown"), 0, True)
                mAdjustLeftRight = xNullFunctions.iNull(row("AdjRightLeft"), 0, True)
            Next
            ' The flag is set only after the loop finishes, so an exception leaves it False and
            ' the next property read retries the load.
            bAdjustmentsLoaded = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' The fault is logged and then rethrown unchanged; the Finally block records the
            ' elapsed time on success and failure alike.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Sub

#End Region


#End Region

#Region "Unit Statements"
    ''' <summary>
    ''' Returns False only when a data load fails (erMsg set), when no bank account exists, or when
    ''' saving a statement fails. It still returns True when the date check skips rendering, when
    ''' rendering fails (a message box is shown instead) or when no bytes come back. MailedStatement
    ''' and EmailedStatement are only ever set to True, so the caller must reset them. FileName is
    ''' assigned only on the call that creates the shared document, and dsTacctLockboxCode is handed
    ''' back filled so later calls can reuse it.
    ''' </summary>
    Public Function PrintIndividualStatement(ByVal ClientCode As String, ByVal StatementBeginDate As Date, ByVal StatmentDate As Date, ByVal dStatementDueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal ClientID As Integer, ByVal UnitAccountID As Integer, ByRef TotalStatementCount As Integer, ByVal bIncludeCoupon As Boolean, ByRef iCount As Integer, ByVal LateFeeFixedAmount As Decimal, ByVal LateFeePercentage As Decimal, ByVal RefIDs As ArrayList, ByVal RefType As AlmeVo.Enums.ObjectTypes, ByRef FileName As String, ByRef Errors As ArrayList, ByVal HideFeeSelection As Boolean, ByVal ForcePrintZeroBalance As Boolean, ByVal TAcctIDS As ArrayList, ByRef MailedStatement As Boolean, ByRef EmailedStatement As Boolean, ByVal bForcePrint As Boolean, ByVal ContactID As Integer, ByVal DelinquencyClientNote As String, ByVal bForceNote As Boolean, ByRef erMsg As String, ByVal OverrideMMSetting As Boolean, ByVal bIsInvoice As Boolean, ByVal dmin As Decimal, ByVal dmax As Decimal, ByVal bLimit As Boolean, ByVal ForcedMailSetting As Boolean, ByVal ForcedEmailSetting As Boolean, ByVal CouponNote As String, ByVal MailingAddress As String, ByVal UnitAddress As String, ByVal bForceMailMatrixSettings As Boolean, bIsDelinquency As Boolean, ByRef dsTacctLockboxCode As DataSet, Optional ByVal UseLastZeroBalanceDate As Boolean = False, Optional ByVal SuppressStatementEmail As Boolean = False, Optional ByRef EmailStatementPDFPath As String = "") As Boolean
        ' Arguments are captured at entry, so the ByRef outputs are logged with their incoming
        ' values, not their results.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {ClientCode, StatementBeginDate, StatmentDate, dStatementDueDate, DaysLateForFeeCharge, ClientID, UnitAccountID, TotalStatementCount, bIncludeCoupon, iCount, LateFeeFixedAmount, LateFeePercentage, RefIDs, RefType, FileName, Errors, HideFeeSelection, ForcePrintZeroBalance, TAcctIDS, MailedStatement, EmailedStatement, bForcePrint, ContactID, DelinquencyClientNote, bForceNote, erMsg, OverrideMMSetting, bIsInvoice, dmin, dmax, bLimit, ForcedMailSetting, ForcedEmailSetting, CouponNote, MailingAddress, UnitAddress, bForceMailMatrixSettings, bIsDelinquency, dsTacctLockboxCode, UseLastZeroBalanceDate, SuppressStatementEmail, EmailStatementPDFPath}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dtStatementDate As Date
            Dim CouponNotes As String = ""
            Dim ClientNote As String = ""

            Dim Bankaccount As Common_Objects.Bank = Nothing
            Dim BankAddress As String = ""
            Dim sClientName As String = ""
            Dim dtmp As New DataSet
            Dim dtLastZeroBalanceDate As Date = Now
            Dim lCouponSettingID As Integer = 0

            Dim ds As New DataSet
            Dim bAllowZeroBalance As Boolean = True
            Dim sSQL As String = ""

            'This section gets the primary bank account information for printing on the coupon
            CouponNotes = Globals.gMgmtCO.StatementNote

            sSQL = "EXEC [LoadDefaultAutomationBankAccount] " & xNullFunctions.iNull(ClientID, 1, True)
            ' SelectFill reports failures through erMsg, and that message reaches the caller with
            ' the False result.
            If (Not Globals.DT.SelectFill(sSQL, "Bank", ds, erMsg)) Then
                Return False
            End If

            For Each drbank As DataRow In ds.Tables("Bank").Rows
                Bankaccount = New Common_Objects.Bank(drbank)
                lCouponSettingID = xNullFunctions.iNull(drbank("CouponSettingID"), 0, True)
                sClientName = xNullFunctions.sNull(drbank("LegalName"), 0, True)
                BankAddress &= xNullFunctions.sNull(drbank("LegalName"), 0, True) & vbCrLf & xNullFunctions.sNull(drbank("RemitAddress1"), 0, True) & vbCrLf & IIf(xNullFunctions.sNull(drbank("RemitAddress2"), 0, True) = "", "", xNullFunctions.sNull(drbank("RemitAddress2"), 0, True) & vbCrLf) & xNullFunctions.sNull(drbank("RemitCity"), 0, True) & ", " & xNullFunctions.sNull(drbank("RemitState"), 0, True) & "  " & xNullFunctions.sNull(drbank("RemitZip"), 0, True)
                ClientNote = xNullFunctions.sNull(drbank("ClientStatementNote"), 0, True)
                ' The zero-balance policy comes from the management-wide setting when the client
                ' uses default statement settings, otherwise from the client's own
                ' ZeroBalanceStatements flag.
                If (xNullFunctions.bNull(drbank("UseDefaultStatementSettings"), 0, True)) Then
                    bAllowZeroBalance = Globals.gMgmtCO.StatementZeroBalance
                Else
                    bAllowZeroBalance = xNullFunctions.bNull(drbank("ZeroBalanceStatements"), 0, True)
                End If
                Exit For
            Next

            ' These overrides run after the bank data, so they win: a forced note replaces the
            ' client note, and a forced zero-balance print or a delinquency run always allows
            ' zero-balance statements.
            If bForceNote Then ClientNote = DelinquencyClientNote
            If ForcePrintZeroBalance Then bAllowZeroBalance = True

            If bIsDelinquency Then bAllowZeroBalance = True

            ' Bankaccount stays Nothing when the bank query returned no rows. erMsg then takes
            ' Errors(0), the first entry in the list, which is the message just added only if the
            ' list arrived empty.
            If Bankaccount Is Nothing Then
                Errors.Add("No Primary Bank account is configured for this client '" & ClientCode & "' , statement cannot be created.")
                erMsg = Errors(0).ToString
                Return False
            End If

            ' Coupon settings are loaded into the same dataset as table "CS". The row whose ID
            ' matches the bank's CouponSettingID is used, and if none matches, the first row
            ' flagged IsDefault is used instead. If neither exists, cs is passed on as Nothing.
            sSQL = "EXEC LoadCouponSettings"
            If (Not Globals.DT.SelectFill(sSQL, "CS", ds, erMsg)) Then
                Return False
            End If
            Dim cs As DataRow = Nothing
            Dim rows() As DataRow = ds.Tables("CS").Select("CouponSettingID = " & xNullFunctions.iNull(lCouponSettingID, 1, True))
            For i As Integer = 0 To rows.Length - 1
                cs = rows(i)
                Exit For
            Next

            If cs Is Nothing Then
                rows = ds.Tables("CS").Select("IsDefault = " & xNullFunctions.bNull(True, 1, True))
                For i As Integer = 0 To rows.Length - 1
                    cs = rows(i)
                    Exit For
                Next
            End If

            ' The posting-code dataset is queried only when the caller passes Nothing. Because the
            ' parameter is ByRef, the filled dataset goes back to the caller and later calls skip
            ' this query.
            If dsTacctLockboxCode Is Nothing Then
                ' Create dataset for validation posting code lockbox/merchant association
                sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
                dsTacctLockboxCode = New DataSet
                If (Not Globals.DT.SelectFill(sSQL, "TAPC", dsTacctLockboxCode, erMsg)) Then
                    Return False
                End If
            End If

            dtStatementDate = StatmentDate
            ' The statement date is moved to the last second of its day, so the end of that day is
            ' sent both to rendering and to SaveStatement. For example, 3/31 at 09:00 becomes 3/31
            ' 23:59:59.
            dtStatementDate = New Date(dtStatementDate.Year, dtStatementDate.Month, dtStatementDate.Day, 23, 59, 59)

            ' A statement date on or before 1/1/2000 skips rendering, saving and delivery
            ' entirely, and the function still returns True.
            If dtStatementDate > #1/1/2000# Then

                ' No need to create a new definition every statement record.
                If pdfDoc Is Nothing Then
                    ' The first call creates the shared mailing document and its file. Every later
                    ' call appends to the same file until FinalizePDFDocPdfCopy closes it, so
                    ' FileName is set only here.
                    pdfDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                    FileName = GetNextFileName(bIsInvoice)

                    fs = New System.IO.FileStream(FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    writer = iTextSharp.text.pdf.PdfWriter.GetInstance(pdfDoc, fs)
                    pdfDoc.Open()

                    ' pdfCopyGlobal is the object that mailed pages are appended to later in this
                    ' method.
                    pdfCopyGlobal = New iTextSharp.text.pdf.PdfCopy(pdfDoc, fs)
                    pdfDoc.Open()

                    cb = writer.DirectContent
                End If
                Dim b() As Byte = Nothing
                Dim bEmailed As Boolean = False
                Dim bMailed As Boolean = False
                Dim sEmailaddress As String = ""

                ' Rendering returns the PDF bytes in b, along with the email/mail decision and the
                ' email address through ByRef. On failure only erMsg is shown, and the method
                ' carries on to return True.
                If Not PrintStatementByPeriodShort(Bankaccount, ClientCode.ToUpper, ClientID, UnitAccountID, StatementBeginDate, dtStatementDate, dStatementDueDate, DaysLateForFeeCharge, LateFeeFixedAmount, LateFeePercentage, bAllowZeroBalance, iCount, b, ClientNote, CouponNotes, BankAddress, MailingAddress, UnitAddress, sClientName, cs, bIncludeCoupon, False, TAcctIDS, bEmailed, sEmailaddress, bMailed, ContactID, erMsg, OverrideMMSetting, bIsInvoice, dmin, dmax, bLimit, ForcedMailSetting, ForcedEmailSetting, CouponNote, bForceMailMatrixSettings, dsTacctLockboxCode, bIsDelinquency, UseLastZeroBalanceDate) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                ElseIf Not (b Is Nothing) Then
                    '************* PRINTS AN INDIVIDUAL STATEMENT ***************'

                    Dim pdfRead As iTextSharp.text.pdf.PdfReader = New iTextSharp.text.pdf.PdfReader(b)
                    ' The page count is read now because the mailing loop below copies exactly
                    ' this many pages from pdfRead.
                    Dim nPagesISD As Integer = pdfRead.NumberOfPages

                    ' Adds from read-only reader file 
                    Dim intPage As Integer = 0
                    Dim id As Integer = 0

                    ' For each reference ID the rendered bytes are uploaded as a Statements row,
                    ' and SaveStatement links that new ID to the client, unit, reference and
                    ' period. An empty RefIDs list saves nothing, but delivery below still
                    ' happens.
                    For Each idl As Integer In RefIDs

                        ' id is reset before each upload, so the StatementID sent to SaveStatement
                        ' is the one produced by this pass, not the previous one.
                        id = 0

                        If (Not Globals.DT.UploadObject(b, "Statements", "StatementID", "StatementBLOB", id, erMsg)) Then
                            Return False
                        End If

                        Dim spParams() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, id, "@StatementID", ParameterDirection.Input, 0),
                                BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0), BuildParam.BuildParam(OleDbType.Integer, UnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0),
                                BuildParam.BuildParam(OleDbType.Integer, idl, "@RefID", ParameterDirection.Input, 0), BuildParam.BuildParam(OleDbType.Integer, RefType, "@RefType", ParameterDirection.Input, 0),
                                BuildParam.BuildParam(OleDbType.[Date], StatementBeginDate, "@PreviousDate", ParameterDirection.Input, 0),
                                BuildParam.BuildParam(OleDbType.[Date], dtStatementDate, "@StatementDate", ParameterDirection.Input, 0), BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)}

                        ' A failed save returns False at once; statements already saved for
                        ' earlier reference IDs remain in place.
                        If (Not Globals.DT.ExecuteSP("SaveStatement", spParams, erMsg)) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Return False
                        End If
                    Next idl

                    ' Delivery rules apply in this order: no channel chosen means mail;
                    ' bForcePrint means mail only; email with a blank address also mails, and the
                    ' email branch below still runs.
                    If (bMailed = False And bEmailed = False) Then
                        bMailed = True
                    End If
                    If bForcePrint Then
                        bEmailed = False
                        bMailed = True
                    End If
                    If bEmailed = True And sEmailaddress = "" Then bMailed = True
                    If bEmailed Then
                        ' Each emailed statement gets its own file, separate from the shared
                        ' mailing document, so closing it here does not affect the batch.
                        Dim newFile As String = GetNextFileName(bIsInvoice)
                        Dim templateStatementEmail As String = ""
                        Dim contactName As String = ""
                        Dim managerName As String = ""
                        Dim managerEmail As String = ""
                        Dim clientName As String = ""
                        ' Retrieves the contact, manager and client names used to fill the email
                        ' field codes.
                        Functions.GetEmailParameters(AlmeVo.Enums.ObjectTypes.Tenant, ContactID, ClientID, 0, templateStatementEmail, contactName, managerName, managerEmail, clientName)
                        ' Create the file.
                        Dim emailDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                        Using file As System.IO.FileStream = New System.IO.FileStream(newFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                            emailDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                            Dim emailWriter As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(emailDoc, file)
                            emailDoc.Open()
                            Dim emailCopy As New iTextSharp.text.pdf.PdfCopy(emailDoc, file)
                            emailDoc.Open()

                            ' Copies each page of the rendered statement into the email file at
                            ' letter size. emailCopy is closed before the Using block disposes the
                            ' file stream.
                            Using emailMs As New System.IO.MemoryStream(b)
                                emailMs.Position = 0
                                Dim emailReader As New iTextSharp.text.pdf.PdfReader(emailMs)

                                ' Add the pages from the statement pdf 1 page at a time.
                                For emailPage As Integer = 1 To emailReader.NumberOfPages
                                    Dim newPage As iTextSharp.text.pdf.PdfImportedPage = emailCopy.GetImportedPage(emailReader, emailPage)
                                    emailCopy.SetPageSize(iTextSharp.text.PageSize.LETTER)
                                    emailCopy.AddPage(newPage)
                                Next

                                emailReader.Close()
                            End Using

                            emailCopy.Close()

                        End Using

                        ' With email suppressed, the file path is handed back instead of sending.
                        ' EmailedStatement stays unchanged, and mailing happens only if already
                        ' chosen.
                        If SuppressStatementEmail Then
                            EmailStatementPDFPath = newFile
                        Else
                            Dim attachments As New List(Of String)
                            attachments.Add(newFile)

                            Dim email As New EmailLibrary.Email(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailProviders.Default)
                            Dim emailsuccess = False

                            ' Two sending paths exist. This one splits the addresses on ";" and
                            ' skips blank entries and exact repeats, keeping the rest untrimmed.
                            ' For example, "a@x;;a@x; b@x" yields "a@x" and " b@x".
                            If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)) Then
                                Dim toEmails As New List(Of String)
                                Dim tmp3() As String = sEmailaddress.Split(";"c)
                                For i01 As Integer = 0 To tmp3.Length - 1
                                    If Not (tmp3(i01).Trim = "") And Not toEmails.Contains(tmp3(i01)) Then
                                        toEmails.Add(tmp3(i01))
                                    End If
                                Next
                                Dim emailAttachments = New List(Of CommonClasses.AttachmentHelper)
                                For Each attachment In attachments
                                    emailAttachments.Add(New CommonClasses.AttachmentHelper(attachment))
                                Next

                                Dim fields As New List(Of FieldCodeHelper)
                                ' These field codes are substituted in the email template; the
                                ' work-order and violation codes are sent blank because a
                                ' statement has none.
                                fields.AddRange(New FieldCodeHelper() {
                                                New EmailLibrary.Classes.FieldCodeHelper("[Name]", contactName),
                                                New EmailLibrary.Classes.FieldCodeHelper("[Manager]", managerName),
                                                New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", managerEmail),
                                                New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", clientName),
                                                New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                                                New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                                                New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")})
                                ' The email setting type is Delinquency or Statement, chosen by
                                ' bIsDelinquency; the older path below makes the same choice.
                                emailsuccess = email.SendEmail(CType(IIf(bIsDelinquency, EmailLibrary.Email.EmailSettingTypes.Delinquency, EmailLibrary.Email.EmailSettingTypes.Statement), EmailLibrary.Email.EmailSettingTypes), False, toEmails, Nothing, emailAttachments, "", "", erMsg, fields, Nothing, False, -1, 0, Nothing)
                            Else
                                emailsuccess = Functions.SendEmail(sEmailaddress, "", "", New ArrayList, attachments, CType(IIf(bIsDelinquency, EmailFactory.Email.Setting.EmailSettingTypes.Delinquency, EmailFactory.Email.Setting.EmailSettingTypes.Statement), EmailFactory.Email.Setting.EmailSettingTypes), erMsg)
                            End If
                            ' A failed send sets bMailed, so the statement still goes into the
                            ' mailing document instead of being lost.
                            If emailsuccess Then
                                EmailedStatement = True
                            Else
                                bMailed = True
                            End If
                        End If
                    End If

                    ' Appends every page of the rendered statement to the shared mailing document;
                    ' pdfRead was opened earlier from the same bytes.
                    If bMailed Then
                        '************* MAILS AN INDIVIDUAL STATEMENT ***************'
                        intPage = 0

                        While intPage < nPagesISD
                            intPage += 1
                            Dim MailingPageIsd As iTextSharp.text.pdf.PdfImportedPage = pdfCopyGlobal.GetImportedPage(pdfRead, intPage)
                            pdfCopyGlobal.AddPage(MailingPageIsd)
                        End While
                        MailedStatement = True
                    End If

                End If
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    ''' <summary>
    ''' Call once after the last PrintIndividualStatement. It closes the shared copy and then its
    ''' file stream. Any error closes the stream if one exists and returns False, which includes the
    ''' case where no statement ever opened the document.
    ''' </summary>
    Public Function FinalizePDFDocPdfCopy() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Statements.Generation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Try
                ' Closing the copy writes out the merged pages before the underlying stream is
                ' closed.
                pdfCopyGlobal.Close()
                fs.Close()
            Catch ex As Exception
                If fs IsNot Nothing Then fs.Close()
                Return False
            End Try

            Return True
        Catch ex As Exception
            ' The outer handler only logs and rethrows, because the inner one has already turned
            ' close errors into False.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Determines what the next unique file name for a statement will be. 
    ''' This name will include a timestamp to millisecond precision as well as a GUID for a very high level of confidence that the name is unique
    ''' </summary>
    ''' <returns>Filename</returns>
    Public Function GetNextFileName(ByVal IsInvoice As Boolean) As String
        ' Returns a path in the Statements folder under the unified user settings path. The name
        ' is "invoice" or "statement", then "_", a timestamp formatted yyyyMMddHHmmssfff, then
        ' "_", a new GUID and ".pdf".
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {IsInvoice}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' The folder path is resolved and created once, then cached in StatementFolderPath for
            ' every later call.
            If StatementFolderPath Is Nothing Then
                StatementFolderPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Statements"
                If Not Directory.Exists(StatementFolderPath) Then
                    Directory.CreateDirectory(StatementFolderPath)
                End If
            End If

            ' The millisecond timestamp orders files by creation, and the GUID keeps two names
            ' created in the same millisecond distinct.
            Return StatementFolderPath & "\" & IIf(IsInvoice = True, "invoice", "statement") & Date.Now.ToString("_yyyyMMddHHmmssfff_") & Guid.NewGuid().ToString & ".pdf"
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

End Class
