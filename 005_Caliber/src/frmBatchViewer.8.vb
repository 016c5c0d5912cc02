' Handles part of a batch viewer form: showing check images for AR transactions through background
' workers, and marking reversed batch rows in the main grid. Each check worker looks up the
' lockbox document for the ARTransaction passed as its argument and then calls a provider API. The
' QUAVENO and ELMENIA workers show the image through that API, while bwViewCheckUnionBank returns
' image data in e.Result. The shared completion handler and CancelWaitThread both close the
' fStatus form. In the grid, reversed rows get a gradient background and are kept out of the
' selection, and the first visible column's Tag holds the header check box state. Every method
' records its entry and elapsed time with MethodTimeLogger, and logs and rethrows any exception.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraEditors.Controls
Imports Common_Objects.CommonFunctions
Imports AlmeVo
Imports AlmeVo.Enums
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports Common_Objects.My.Resources

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Decodes a base64 PDF, writes it to the temp folder under gUserSettingsPath and opens it with
    ''' the file's associated application; an input that is not valid base64 throws in
    ''' FromBase64String, which is logged and rethrown.
    ''' </summary>
    Private Sub ShowPDFFile(pdf As String)
        ' Each method in this class follows this pattern: Enter at the start, Fault plus a bare
        ' Throw on error (which keeps the original stack trace), and elapsed milliseconds logged
        ' in Finally whether or not the body succeeded.
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {pdf}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim s As String = GetTempFileName(".pdf")
            Dim pdfdata As Byte() = Convert.FromBase64String(pdf)
            ' FileMode.Create overwrites a file of the same name; the temp folder must already
            ' exist or this throws DirectoryNotFoundException.
            Dim f As New FileStream(gUserSettingsPath & "\temp\" & s, FileMode.Create)
            f.Write(pdfdata, 0, pdfdata.Length)
            f.Flush()
            f.Dispose()
            f.Close()
            ' The file is opened only after the stream has been written and released, so the
            ' viewer reads the complete PDF.
            System.Diagnostics.Process.Start(gUserSettingsPath & "\temp\" & s)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the background worker with an ARTransaction as its argument. It leaves e.Result as
    ''' Nothing, so the completion handler opens no form for it.
    ''' </summary>
    Private Sub bwViewCheckQUAVENO_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckQUAVENO.DoWork
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim t As Common_Objects.ARTransaction = DirectCast(e.Argument, Common_Objects.ARTransaction)

            Dim iDocumentID As Integer = 0
            Dim sDocumentID As String = ""
            Dim sSQL As String = ""
            ' Finds the check document (DocType = 0) linked to the transaction, ignoring
            ' soft-deleted links.
            sSQL = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & xNullFunctions.iNull(t.ID, 1, True) & " AND DocType = 0 AND IsDeleted = 0"

            DT.SelectScalarInteger(sSQL, iDocumentID, sDocumentID)
            ' No link leaves iDocumentID at 0, so a value of 0 or less means no check image exists
            ' for this transaction.
            If iDocumentID > 0 Then
                Dim sUN As String = ""
                Dim sPW As String = ""
                Dim sAcct As String = ""

                GetPPBIAPIInfo(LockboxDocumentTypes.Check, t.ID, sUN, sPW, sAcct)

                ' The API object is built only when both the password and the account came back
                ' non-empty; otherwise the worker ends silently with nothing shown.
                If Not sPW = "" And Not sAcct = "" Then
                    ' Assigning talbero connects its CancelWaitThread event to the
                    ' CancelWaitThread handler below, so the provider can cancel this worker and
                    ' close the status form.
                    talbero = New QUAVENO.Integration(sUN, sPW, sAcct)
                    talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.Original, iDocumentID, bDemoMode, Nothing)
                End If
            Else
                ' This message box is raised from inside the worker, and the worker then completes
                ' normally with no Result.
                MsgBox("Check image could not be located (id=" & t.LockboxRecordID & "). This is most likely because the source was an ePayment or PayLease payment where no check image exists.", MsgBoxStyle.Exclamation, "Image Not Found")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Same document lookup as the QUAVENO worker. Here the front and back images are fetched with
    ''' the bank's stored credentials and returned in e.Result.
    ''' </summary>
    Private Sub bwViewCheckUnionBank_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckUnionBank.DoWork
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim t As Common_Objects.ARTransaction = DirectCast(e.Argument, Common_Objects.ARTransaction)

            Dim iDocumentID As Integer = 0
            Dim sDocumentID As String = ""
            Dim sSQL As String = ""
            sSQL = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & xNullFunctions.iNull(t.ID, 1, True) & " AND DocType = 0 AND IsDeleted = 0"

            DT.SelectScalarInteger(sSQL, iDocumentID, sDocumentID)

            If iDocumentID > 0 Then

                Dim s As New BelteLin.com.mysmartstreet.www.HOADTS

                ' The credentials come from the bank record resolved from the transaction's debit
                ' AR account, not from per-document API settings.
                Dim b As Common_Objects.Bank = GetBank(GetBankIdForDebitArAccount(t.ID), DT)
                Dim sUnionBankUsername As String = b.CABMOHuname
                Dim sUnionBankPassword As String = b.CABMOHpword

                Dim checks As New List(Of Integrations.Banking.CheckImage)

                ' front and back start as empty arrays and are read after GetCheckImageData, which
                ' supplies the image bytes for the document ID passed as a string.
                Dim front As Byte() = New Byte() {}
                Dim back As Byte() = New Byte() {}
                s.GetCheckImageData(sUnionBankUsername, sUnionBankPassword, CStr(iDocumentID), front, back)
                checks.Add(New Integrations.Banking.CheckImage() With {.FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(front), .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(back)})

                ' The result is a list holding exactly one CheckImage, with each side converted to
                ' a bitmap.
                e.Result = checks
            Else
                MsgBox("Check image could not be located (id=" & t.LockboxRecordID & "). This is most likely because the source was an ePayment or PayLease payment where no check image exists.", MsgBoxStyle.Exclamation, "Image Not Found")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the ELMENIA management company, association and member IDs for the transaction,
    ''' then fetches the check document through the ELMENIA API. Like the QUAVENO worker, it never
    ''' sets e.Result.
    ''' </summary>
    Private Sub bwViewCheckELMENIA_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckELMENIA.DoWork
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim t As Common_Objects.ARTransaction = DirectCast(e.Argument, Common_Objects.ARTransaction)
            Dim sMCID As String = ""
            Dim sAssoc As String = ""
            Dim sMember As String = ""
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""

            sSQL = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & xNullFunctions.iNull(t.ID, 1, True)
            ' If the fill fails, the IDs are never read and the worker ends without showing
            ' anything or reporting sError.
            If DT.SelectFill(sSQL, "ELMENIA", ds, sError) Then
                ' Each row overwrites the three IDs, so the last row returned wins; with no rows
                ' they stay empty strings.
                For Each dr As DataRow In ds.Tables("ELMENIA").Rows
                    sMCID = xNullFunctions.sNull(dr("MgmtCoID"), 0, True)
                    sAssoc = xNullFunctions.sNull(dr("AssociationID"), 0, True)
                    sMember = xNullFunctions.sNull(dr("MemberID"), 0, True)
                Next

                Dim iDocumentID As Integer

                sSQL = "EXEC GetELMENIADocument " & xNullFunctions.iNull(t.ID, 1, True) & ", " & xNullFunctions.iNull(LockboxDocumentTypes.Check, 1, True)
                ' The document is requested only when the procedure call succeeds and returns a
                ' positive ID.
                If DT.SelectScalarInteger(sSQL, iDocumentID, sError) Then

                    If iDocumentID > 0 Then
                        Dim sBearerToken As String = ""

                        GetAABAPIInfo(0, t.ID, sMCID, sBearerToken)

                        ' An empty bearer token skips the API call, and the worker completes with
                        ' nothing shown.
                        If Not sBearerToken = "" Then
                            Dim API As New ZalnoTia.AllianceAPI(sMCID, sBearerToken, SharedObjects.Globals.gUsr.RefID)
                            API.GetLockboxDocument(iDocumentID, sMCID, sAssoc, sMember, Nothing, Nothing, sError, True, "Check")

                        End If

                    End If

                End If
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shared completion handler for the QUAVENO, ELMENIA and IntegratedBank workers. It always
    ''' closes and disposes fStatus first, so the status form goes away even when the worker failed.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheckQUAVENO.RunWorkerCompleted, bwViewCheckELMENIA.RunWorkerCompleted, bwViewCheckIntegratedBank.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not fStatus Is Nothing Then
                fStatus.Close()
                fStatus.Dispose()
            End If

            ' The QUAVENO and ELMENIA workers never set Result and show the image through their own API
            ' calls, so for them this step is skipped.
            If Not e.Error Is Nothing Then
                ' e.Error holds the exception the DoWork handler rethrew after logging it.
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, "Image Not Found")
            ElseIf Not e.Result Is Nothing Then
                ' Expects Result to be a single CheckImage, which is wrapped in a one-element
                ' array for frmCheck.
                Dim c As Integrations.Banking.CheckImage = DirectCast(e.Result, Integrations.Banking.CheckImage)
                Dim fCheck As New frmCheck(New Integrations.Banking.CheckImage() {c})
                fCheck.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Closes fStatus on the thread that owns it. When called from another thread, it re-invokes
    ''' itself through DEL_Close; on that second pass InvokeRequired is False and Close runs
    ''' directly.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not fStatus Is Nothing Then
                If fStatus.InvokeRequired Then
                    Dim DEL As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                    fStatus.Invoke(DEL)
                Else
                    fStatus.Close()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Raised by talbero. It requests cancellation of the QUAVENO worker and closes the status form
    ''' in a thread-safe way.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The status form is closed only when the QUAVENO worker is actually running.
            If Not bwViewCheckQUAVENO Is Nothing AndAlso bwViewCheckQUAVENO.IsBusy Then
                bwViewCheckQUAVENO.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' The body only records entry and timing.
    ''' </summary>
    Private Sub sbCount_VisibleChanged(sender As Object, e As EventArgs) Handles sbCount.VisibleChanged
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' The body only records entry and timing.
    ''' </summary>
    Private Sub sbCount_LocationChanged(sender As Object, e As EventArgs) Handles sbCount.LocationChanged
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The focused row always gets the skin's Highlight and HighlightText colours. Other rows are
    ''' styled by their BatchDetail: reversed rows get a gradient background, and all others only
    ''' have HighPriority set on the event args.
    ''' </summary>
    Private Sub gvMain_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvMain.RowStyle
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The focused row is checked first, so a focused reversed row shows the skin highlight
            ' instead of the reversed-row gradient.
            If Not (e.RowHandle = gvMain.FocusedRowHandle) Then
                Dim bd As BatchDetail = DirectCast(gvMain.GetRow(e.RowHandle), BatchDetail)
                If Not bd Is Nothing Then
                    If bd.Reversed Then
                        ' distinguish the reversed rows with a different background color 
                        e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Horizontal
                        e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                        ' Dark text (all RGB parts below 125) keeps the current BackColor as the
                        ' gradient start and ends on the fixed colour. For example, a black
                        ' ForeColor (0,0,0) takes this branch. A ForeColor of (200,200,200) takes
                        ' the else branch, which swaps the two colours so the gradient starts on
                        ' the fixed colour instead.
                        If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                            e.Appearance.BackColor2 = Color.FromArgb(251, 248, 139)
                        Else
                            e.Appearance.BackColor2 = e.Appearance.BackColor
                            e.Appearance.BackColor = Color.FromArgb(251, 248, 139)
                        End If
                    Else
                        e.HighPriority = True
                    End If
                End If
            Else
                Dim skin As DevExpress.Skins.Skin = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel)
                e.Appearance.BackColor = skin.Colors("Highlight")
                e.Appearance.ForeColor = skin.Colors("HighlightText")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps reversed rows out of the selection and keeps the header check box state, stored in the
    ''' first visible column's Tag, in step with select-all and clear actions.
    ''' </summary>
    Private Sub gvMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Add is the case where a single row is added to the selection; that row alone is
            ' checked and unselected if it is reversed.
            If e.Action = ComponentModel.CollectionChangeAction.Add Then
                ' unselect the reversed rows 
                If TypeOf gvMain.GetRow(e.ControllerRow) Is BatchDetail Then
                    If DirectCast(gvMain.GetRow(e.ControllerRow), BatchDetail).Reversed Then gvMain.UnselectRow(e.ControllerRow)
                End If
            ElseIf e.Action = ComponentModel.CollectionChangeAction.Refresh Then
                ' unselect the reversed rows 
                For iRow As Integer = 0 To gvMain.RowCount - 1
                    If DirectCast(gvMain.GetRow(iRow), BatchDetail).Reversed Then gvMain.UnselectRow(iRow)
                Next iRow

                ' Toggles the header check box state. CBool of an unset Tag is False, so the first
                ' Refresh sets it to True. When it turns False, turning MultiSelect off and back
                ' on around ClearSelection empties the whole selection.
                gvMain.VisibleColumns(0).Tag = Not CBool(gvMain.VisibleColumns(0).Tag)
                If Not CBool(gvMain.VisibleColumns(0).Tag) Then
                    gvMain.OptionsSelection.MultiSelect = False
                    gvMain.ClearSelection()
                    gvMain.OptionsSelection.MultiSelect = True
                    gvMain.VisibleColumns(0).MaxWidth = 50
                End If
            End If

            ' Reversing is enabled only while at least one row remains selected after reversed
            ' rows have been removed.
            bbiReverseChecked.Enabled = gvMain.SelectedRowsCount > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a check box over the first visible column's header, showing the state that
    ''' gvMain_SelectionChanged stores in that column's Tag.
    ''' </summary>
    Private Sub gvMain_CustomDrawColumnHeader(sender As Object, e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs) Handles gvMain.CustomDrawColumnHeader
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The default header is painted first so the check box is drawn on top of it.
            e.DefaultDraw()

            ' check box in the column header 
            Try
                ' Errors while drawing the check box are only written to the console, so they
                ' never reach the outer handler that would log and rethrow them during painting.
                If e.Column Is gvMain.VisibleColumns(0) Then
                    DrawCheckBox(e.Graphics, e.Bounds, CBool(e.Column.Tag))
                End If

            Catch ex1 As Exception
                Console.WriteLine(ex1.Message)
                Console.WriteLine(ex1.StackTrace)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

End Class
