' Fetches check images for general-ledger transactions from the account's bank provider and shows
' them as bitmaps in a check dialog or as temporary PDF files opened by the system's default
' viewer, alongside stored-procedure lookups for AR check data, payment arguments and bank account
' numbers. The bwViewCheck completion handler closes the status form and opens the check dialog
' when the worker hands back a non-empty list of the same type RequestBISARCheckImage returns. The
' talbero cancel and item-not-found events stop a busy worker and close the status form from
' whatever thread raised them. Every form method wraps its body in the same MethodTimeLogger
' enter, fault and elapsed-time pattern, rethrowing after logging.
Imports System.ComponentModel
Imports System.IO
Imports Caliber.BankingIntegration
Imports Caliber.BankingIntegration.Clients
Imports Caliber.BankingIntegration.Models
Imports Caliber.Base.Models
Imports Caliber.Core
Imports Common_Objects
Imports Integrations
Imports AlmeVo
Imports System.Reflection
Imports LoggingService

Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Classes"

    ''' <summary>
    ''' Serializable holder for viewer preferences: the visible column list, the history option and
    ''' a month count that stays 12 unless a value is assigned.
    ''' </summary>
    <Serializable()>
    Private Class GLViewerSettings
        Private mVisibleColumns As ArrayList
        Private mGLHI As Enums.GLHistoryOptions
        Private mMonths As Integer = 12

        Public Property VisibleColumns() As ArrayList
            Get
                ' Creating the list on first read means callers never get Nothing, and items they
                ' add persist because the field keeps that same instance.
                If mVisibleColumns Is Nothing Then mVisibleColumns = New ArrayList
                Return mVisibleColumns
            End Get
            Set(ByVal Value As ArrayList)
                mVisibleColumns = Value
            End Set
        End Property

        Public Property GLHI() As Enums.GLHistoryOptions
            Get
                Return mGLHI
            End Get
            Set(ByVal Value As Enums.GLHistoryOptions)
                mGLHI = Value
            End Set
        End Property

        Public Property Months() As Integer
            Get
                Return mMonths
            End Get
            Set(ByVal Value As Integer)
                mMonths = Value
            End Set
        End Property
    End Class
#End Region

    ''' <summary>
    ''' For each document ID, builds a PaymentImagesRequest from the lockbox record and the
    ''' account's bank, calls the provider, keeps non-PDF images as bitmaps and opens PDF images
    ''' directly. Provider and lookup errors are shown in message boxes rather than thrown, and the
    ''' list gathered so far is returned, so the caller always gets a list, possibly empty.
    ''' </summary>
    Private Function RequestBISARCheckImage(acct As Account, documentIDs As List(Of Integer), postingDate As Date) As List(Of Integrations.Banking.CheckImage)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {acct, documentIDs, postingDate}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            Dim ret As New List(Of Banking.CheckImage)
            ' Tells an empty result caused by PDFs being opened externally apart from one where
            ' nothing came back, so the final missing-images message appears only in the second
            ' case.
            Dim pdfShown As Boolean = False
            Try
                ' The provider, lockbox, client name and management settings depend only on the
                ' account, so they are loaded once before the loop rather than per document.
                Dim bankAccountProvider As IBankAccountProvider = CommonFunctions.GetBankAccountProvider(acct.Bank.BankID, DT, acct.Bank.UseCheckaltIntegration)

                Dim lockbox As String = CommonFunctions.GetLockbox(acct.ClientID, acct.Bank.BankID)
                Dim clientName As String = CommonFunctions.GetClientNameFromClientID(acct.ClientID, DT)
                Dim mgmtCoSetting As MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)

                For Each docID In documentIDs
                    ' The record is looked up by the document ID and posting date; its reference
                    ' number, posting date and unit account number become the check number, date
                    ' and homeowner ID of the request.
                    Dim lockRecord As Common_Objects.LockboxRecord = CommonFunctions.GetLockboxRecordByExternalID(docID, postingDate, DT)
                    Dim request As New PaymentImagesRequest With {
                            .CheckNumber = lockRecord.RefNumber,
                            .Date = lockRecord.PostingDate,
                            .RoutingNumber = acct.Bank.CheckRoutingNumber,
                            .ManagementCode = acct.Bank.MgmtCoID,
                            .HomeOwnerId = lockRecord.UnitAccountNumber,
                            .AssociationCode = lockbox,
                            .ShortName = acct.Bank.ShortName,
                            .BankAccountNumber = acct.BankAccountNumber,
                            .ManagementCompanyName = mgmtCoSetting.Name,
                            .CustomerId = acct.ClientID,
                            .CustomerName = clientName
                            }

                    'required for goura
                    If acct.Bank.IntegrationPartnerID = CBBank.IntegrationPartnerTypes.Goura AndAlso acct.Bank.UseCheckaltIntegration Then
                        ' If the partner or unit account lookup returns Nothing, the request keeps
                        ' its earlier values, so HomeOwnerId stays the lockbox record's
                        ' UnitAccountNumber.
                        Dim partner As IntegrationPartner = CommonFunctions.GetIntegrationPartner(acct.Bank.IntegrationPartnerID)
                        Dim unitAccount As UnitAccount = CommonFunctions.LoadUnitAccount(lockRecord.UnitAccountId)
                        If partner IsNot Nothing Then request.CompanyName = partner.CompanyName
                        If unitAccount IsNot Nothing Then request.HomeOwnerId = unitAccount.AccountNumber
                    End If


                    ' Result blocks this thread until the provider call ends; an exception thrown
                    ' inside the task arrives wrapped in an AggregateException, which the handler
                    ' below unwraps to its inner message.
                    Dim result As CheckImagesResponse = Task.Run(Function() bankAccountProvider.GetPaymentImages(request)).Result
                    ' A Nothing response ends the whole loop: with three IDs where the second
                    ' returns Nothing, the list holds at most the first document's images and the
                    ' third is never requested.
                    If result Is Nothing Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("{0} has no images to display fot the given check number.", acct.Bank.Name), "Missing check images", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return ret
                    End If
                    ' A response without a front image adds nothing, even when it carries a back
                    ' image.
                    If result.FrontImage IsNot Nothing Then
                        ' The match is exact and case-sensitive, so any other value, including a
                        ' lowercase "pdf", goes down the bitmap path.
                        If result.FileType <> "PDF" Then   'If the image is not in the PDF format
                            ret.Add(New Integrations.Banking.CheckImage With {
                            .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(result.FrontImage),
                            .BackOfCheck = If(String.IsNullOrEmpty(result.BackImage), Nothing, Integrations.Banking.CheckImage.ConvertToBitmap(result.BackImage))
                        })
                        Else        'Requirement of BISAR for All Lock box Check
                            ' PDF content is never added to the returned list; each side is opened
                            ' as its own temporary file, so a two-sided PDF check opens two viewer
                            ' windows.
                            ShowPDFFile(result.FrontImage)
                            pdfShown = True

                            If Not String.IsNullOrEmpty(result.BackImage) Then
                                ShowPDFFile(result.BackImage)
                            End If

                        End If

                    End If

                Next

                ' Reached only after every document was processed without a Nothing response.
                If ret.Count = 0 AndAlso Not pdfShown Then   'If both the front and back of the check is not available in database.
                    DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("{0} has no images to display fot the given check number.", acct.Bank.Name), "Missing check images", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return ret
                End If

            Catch ex As AggregateException
                ' The inner exception is the one raised by the provider call inside Task.Run.
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error getting check image for the bank {0}: {1}", acct.Bank.Name, ex.InnerException.Message), "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ret
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error getting check image for the bank {0}: {1}", acct.Bank.Name, ex.Message), "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ret
            End Try

            Return ret

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Decodes the base64 text to bytes, writes them to a uniquely named .pdf under the temp folder
    ''' beneath the user settings path and hands that path to the shell, so the default PDF handler
    ''' opens it. The temp folder must already exist, because FileMode.Create does not create
    ''' directories, and text that is not valid base64 raises a FormatException that is logged and
    ''' rethrown.
    ''' </summary>
    Private Sub ShowPDFFile(pdf As String)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {pdf}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            'Write the temporary pdf file.
            Dim basefileName = CommonFunctions.GetTempFileName(".pdf")
            ' The Using block disposes the stream before Process.Start, so the file is complete
            ' and unlocked when the viewer opens it.
            Using fileStream As New FileStream($"{Globals.gUserSettingsPath}\temp\{basefileName}", FileMode.Create)
            Dim pdfByts = Convert.FromBase64String(pdf)
            fileStream.Write(pdfByts, 0, pdfByts.Length)
            fileStream.Flush()
            End Using

            'Show the temporary pdf file in the default program used to view pdf files.
            Process.Start($"{Globals.gUserSettingsPath}\temp\{basefileName}")

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Each returned row adds its DocumentID to listCheckID and overwrites ARTransactionID, so the
    ''' last row wins: rows (11, 500) and (12, 500) give {11, 12} and 500. With no rows or a failed
    ''' query the list is empty and ARTransactionID keeps the caller's value.
    ''' </summary>
    Private Sub GetARInfo(GLTransactionID As Integer, ByRef listCheckID As List(Of Integer), ByRef ARTransactionID As Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {GLTransactionID, listCheckID, ARTransactionID}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            Dim args As String
            Dim dtsArgs As New DataSet
            Dim SQL As String = ""
            args = ""
            ' A fresh list replaces the caller's, so results never accumulate across calls.
            listCheckID = New List(Of Integer)
            SQL = "EXEC GetARCheckInfoFromGLTransactionID " & xNullFunctions.iNull(GLTransactionID, 1, True)
            If DT.SelectFill(SQL, "Args", dtsArgs, args) Then
                For Each dr As DataRow In dtsArgs.Tables("Args").Rows
                    listCheckID.Add(xNullFunctions.iNull(dr("DocumentID"), 0, True))
                    ARTransactionID = xNullFunctions.iNull(dr("ARTransactionID"), 0, True)
                Next

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Appends three entries per row, in the order bank account number, check number and amount, so
    ''' row k's values sit at indices 3k, 3k+1 and 3k+2. Unlike GetARInfo, the list is not reset
    ''' here, so the caller must pass an existing list and any earlier contents stay in front.
    ''' </summary>
    Private Sub GetPaymentInfo(GLTransactionID As Integer, ByRef args As List(Of String))
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {GLTransactionID, args}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            Dim SQL As String = ""
            Dim dtsArgs As New DataSet
            Dim err As String = ""
            SQL = "EXEC GetPaymentArgsFromGLTransactionID " & xNullFunctions.iNull(GLTransactionID, 1, True)
            If DT.SelectFill(SQL, "Args", dtsArgs, err) Then
                For Each dr As DataRow In dtsArgs.Tables("Args").Rows
                    args.Add(xNullFunctions.sNull(dr("BankAccountNumber"), 0, True))
                    args.Add(xNullFunctions.iNull(dr("CheckNumber"), 0, True))
                    args.Add(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing))
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Closes and disposes the status form first so it never stays over the error box or the check
    ''' dialog. An exception from the worker arrives in e.Error and is reported here, while e.Result
    ''' must hold the same list type the image request returns, or the cast fails and is logged and
    ''' rethrown.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheck.RunWorkerCompleted
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            If fStatus IsNot Nothing Then
                fStatus.Close()
                fStatus.Dispose()
            End If

            If e.Error IsNot Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error getting check image. Error: {0}", e.Error.Message), "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            If e.Result IsNot Nothing Then
                Dim ch As List(Of Integrations.Banking.CheckImage) = CType(e.Result, List(Of Integrations.Banking.CheckImage))

                ' An empty list shows no dialog, because the missing-image message has already
                ' been shown or the images were opened as PDF files.
                If ch.Count > 0 Then
                    ' ShowDialog is modal, so this handler does not finish until the user closes
                    ' the check dialog.
                    Dim frmCheck As New frmCheck(ch.ToArray)
                    frmCheck.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' When called off the UI thread, this re-invokes itself on the status form's thread. On that
    ''' pass InvokeRequired is False, so Close runs there. Invoke waits until the close has
    ''' finished.
    ''' </summary>
    ''' <summary>
    ''' StatusForm_THREADSAFE passes itself to the status form's Invoke through this.
    ''' </summary>
    Private Delegate Sub DEL_Close()

    ''' <summary>
    ''' Does nothing when fStatus is Nothing; otherwise only closes the form and leaves disposal to
    ''' other code.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            If fStatus Is Nothing = False Then
                If fStatus.InvokeRequired Then
                    Dim d As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                    fStatus.Invoke(d)
                Else
                    fStatus.Close()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Returns whatever SelectScalarString left in BankAccountNumber; any exception from the query
    ''' is discarded by the inner Try, so a failed lookup returns the initial empty value instead of
    ''' throwing.
    ''' </summary>
    Private Function GetBankAccountNumber(AccountID As Integer) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {AccountID}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            Dim BankAccountNumber As String = ""
            Dim err As String = ""
            Dim sQry As String = ""
            Dim ex As Exception
            Try
                sQry = "EXEC GetBankAccountNumber " & xNullFunctions.iNull(AccountID, 1, True)
                Call DT.SelectScalarString(sQry, BankAccountNumber, err)
            Catch ex
            End Try
            Return BankAccountNumber
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Acts only while the worker is busy. CancelAsync only sets CancellationPending, which the
    ''' worker must check itself, and it throws unless WorkerSupportsCancellation is True; the
    ''' status form is closed through the thread-safe routine because this event may be raised off
    ''' the UI thread.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            If bwViewCheck IsNot Nothing AndAlso bwViewCheck.IsBusy Then
                bwViewCheck.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The wait is cancelled before the flag is set, and the flag is set even when no worker was
    ''' running.
    ''' </summary>
    Private Sub talbero_ItemNotFound() Handles talbero.ItemNotFound
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            Call CancelWaitThread()
            bNoItemFound = True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub frmGLViewer_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Shown fires only the first time the form is displayed, so the grid is moved to its bottom
    ''' rows once, and only when lazy loading is on.
    ''' </summary>
    Private Sub frmGLViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch()
        sw.Start()
        Try
            If dgMainGL.UseLazyLoad Then
                dgMainGL.ScrollToBottom()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub
End Class
