' Event handlers for the transaction account ledger form, covering four areas. Two background
' workers find a lockbox check or coupon document for a transaction and request it through a new
' AllianceAPI instance, and a completion handler shared with two other workers closes the status
' window. Load restores saved size and state before calling LoadTransactionAccount_THREADED,
' Activated clears the grid selection while bIsLoading is set, and FormClosing saves settings
' before releasing the notes form. The header panel is painted in two passes: one measures the
' unit block and one draws it, and the contact column and account name are placed from the
' measured width. Every handler follows one pattern: log entry, time the body with a Stopwatch,
' log and rethrow any exception, and log the elapsed milliseconds in Finally.
Imports System.Reflection
Imports APClasses.Compliance
Imports ZalnoTia
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports Reports
Imports ReportGenUtility
Imports Serilog

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView

    ' **** Fields ****

    Private Sub bwViewCheckELMENIA_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckELMENIA.DoWork
        ' This runs on the worker thread and reads no controls. Its input comes through
        ' e.Argument, and its only form-level write is the elmenia field.
        Dim ART As ARTransaction
        Dim iDocumentID As Integer
        Dim sMgmtCoID As String
        Dim sAssnID As String
        Dim sMemberID As String
        Dim ds As DataSet
        Dim sErrorMessage As String
        Dim sSQL As String
        Dim sConnectString As String
        Dim dr As DataRow
        Dim iUserID As Long
        Dim sPassword As String
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try
            ' e.Argument must be an ARTransaction. CType throws InvalidCastException for any other
            ' type, the Catch logs and rethrows it, and BackgroundWorker then passes the exception
            ' to RunWorkerCompleted as e.Error.
            ART = CType(e.Argument, ARTransaction)
            ' Start from empty strings so that a lookup returning no rows leaves the IDs empty
            ' rather than Nothing when they are passed on.
            sMgmtCoID = ""
            sAssnID = ""
            sMemberID = ""
            ds = New DataSet
            sErrorMessage = ""
            sConnectString = ""

            ' Get the Association ID
            sSQL = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & iNull(ART.ID)
            ' The document lookup and everything after it run only when this call returns True. On
            ' False the handler just ends.
            If DT.SelectFill(sSQL, "ELMENIA", ds, sErrorMessage) Then
                ' Each row overwrites all three IDs, so with several rows the last one wins. With
                ' zero rows they stay empty strings and the document lookup still runs.
                For Each dr In ds.Tables("ELMENIA").Rows
                    sMgmtCoID = sNull(dr("MgmtCoID"))
                    sAssnID = sNull(dr("AssociationID"))
                    sMemberID = sNull(dr("MemberID"))
                Next dr
                ' The second EXEC argument is the Check member of LockboxDocumentTypes passed
                ' through iNull, so this worker asks only for the check document of the
                ' transaction.
                sSQL = "EXEC GetELMENIADocument " & iNull(ART.ID) & ", " & iNull(Enums.LockboxDocumentTypes.Check)
                ' iDocumentID is read only after this call returns True. A value of 0 or less
                ' counts as no document, and the handler ends without building an API instance.
                If DT.SelectScalarInteger(sSQL, iDocumentID, sErrorMessage) Then
                    If iDocumentID > 0 Then
                        sPassword = ""
                        ' sPassword is reset to empty just before this call. If it is still empty
                        ' afterwards, the check below stops the request.
                        CommonFunctions.GetAABAPIInfo(0, ART.ID, sMgmtCoID, sPassword)
                        If sPassword <> "" Then
                            ' A new AllianceAPI is built on every run and stored in the form field
                            ' elmenia, replacing any instance left by an earlier check or coupon
                            ' request. The current user's RefID from SharedObjects.Globals is
                            ' passed along with the management company ID and password.
                            elmenia = New ZalnoTia.AllianceAPI(sMgmtCoID, sPassword, SharedObjects.Globals.gUsr.RefID)
                            ' The document ID and the three IDs from the first lookup identify the
                            ' document. The last argument names the document type and matches the
                            ' enum value used in the lookup above.
                            elmenia.GetLockboxDocument(iDocumentID, sMgmtCoID, sAssnID, sMemberID, Nothing, Nothing, sErrorMessage, True, "Check")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            ' Throw without an argument keeps the original stack trace, so the completion side
            ' sees the real failure.
            Throw
        Finally
            SW.Stop()
            ' Because Log runs in Finally, the elapsed time is recorded on success and on failure
            ' alike.
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as bwViewCheckELMENIA_DoWork, but it looks up the Coupon document type instead of
    ''' Check.
    ''' </summary>
    Private Sub bwViewCouponELMENIA_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCouponELMENIA.DoWork
        Dim ART As ARTransaction
        Dim iDocumentID As Integer
        Dim sMgmtCoID As String
        Dim sAssnID As String
        Dim sMemberID As String
        Dim ds As DataSet
        Dim sErrorMessage As String
        Dim sSQL As String
        Dim sConnectString As String
        Dim dr As DataRow
        Dim iUserID As Long
        Dim sPassword As String
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try
            ART = CType(e.Argument, ARTransaction)
            sMgmtCoID = ""
            sAssnID = ""
            sMemberID = ""
            ds = New DataSet
            sErrorMessage = ""
            sConnectString = ""

            ' Get the Association ID
            sSQL = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & iNull(ART.ID)
            If DT.SelectFill(sSQL, "ELMENIA", ds, sErrorMessage) Then
                For Each dr In ds.Tables("ELMENIA").Rows
                    sMgmtCoID = sNull(dr("MgmtCoID"))
                    sAssnID = sNull(dr("AssociationID"))
                    sMemberID = sNull(dr("MemberID"))
                Next dr
                ' The Coupon value here must stay paired with the "Coupon" string passed at the
                ' end of GetLockboxDocument, just as Check and "Check" are paired in the check
                ' worker.
                sSQL = "EXEC GetELMENIADocument " & iNull(ART.ID) & ", " & iNull(Enums.LockboxDocumentTypes.Coupon)
                If DT.SelectScalarInteger(sSQL, iDocumentID, sErrorMessage) Then
                    If iDocumentID > 0 Then
                        sPassword = ""
                        CommonFunctions.GetAABAPIInfo(0, ART.ID, sMgmtCoID, sPassword)
                        If sPassword <> "" Then
                            elmenia = New ZalnoTia.AllianceAPI(sMgmtCoID, sPassword, SharedObjects.Globals.gUsr.RefID)
                            elmenia.GetLockboxDocument(iDocumentID, sMgmtCoID, sAssnID, sMemberID, Nothing, Nothing, sErrorMessage, True, "Coupon")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' One completion handler serves bwViewCheckQUAVENO, bwViewCheckELMENIA, bwViewCouponELMENIA
    ''' and bwViewCheckIntegratedBank. BackgroundWorker raises it on the thread that started the
    ''' worker, which is how the status form can be closed here from the UI side.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheckQUAVENO.RunWorkerCompleted, bwViewCheckELMENIA.RunWorkerCompleted, bwViewCouponELMENIA.RunWorkerCompleted, bwViewCheckIntegratedBank.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try
            ' fStatus may be Nothing when no status window was opened, so it is checked before
            ' Close.
            If fStatus IsNot Nothing Then fStatus.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub frmTransactionAccount_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try
            ' The selection is cleared only while bIsLoading is still True, and the flag is then
            ' dropped, so later activations keep whatever rows the user selected.
            If bIsLoading Then
                gvmain.ClearSelection()
                bIsLoading = False
            End If

            ' Both strips are 12 pixels wide: one at the form's left edge (x 0) and one starting
            ' at the grid's right edge. Each starts at the grid's top and uses dgMain.Bottom as
            ' its height, and both are rebuilt on every activation from the grid's current bounds.
            lRect = New Rectangle(0, dgMain.Top, 12, dgMain.Bottom)
            rRect = New Rectangle(dgMain.Right, dgMain.Top, 12, dgMain.Bottom)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub frmTransactionAccount_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try
            ' Settings are saved first. If SaveSettings throws, the notes form is not disposed and
            ' the exception leaves the FormClosing handler.
            SaveSettings()

            If fNotes IsNot Nothing Then
                ' Dispose is followed by setting the field to Nothing, so any later IsNot Nothing
                ' check on fNotes sees that the notes form is gone.
                fNotes.Dispose()
                fNotes = Nothing
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub frmTransactionAccount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Dim n_formWidth As Integer
        Dim n_formHeight As Integer

        Try
            'this is to capture the default standard highlight
            mStandardHighlightColor = gvmain.Appearance.FocusedRow.BackColor

            ' These are two one-shot requests, checked in this order so at most one runs per load.
            ' Each flag is cleared before acting so it does not fire on a later load, and the
            ' action happens only if the grid already has a selected row.
            If bLoadReturnedItemWizard Then
                bLoadReturnedItemWizard = False
                If Me.gvmain.SelectedRowsCount > 0 Then
                    ' Show and DoEvents let the form appear and process pending messages before
                    ' PerformClick runs the menu item's Click handler.
                    Me.Show()
                    Application.DoEvents()
                    ReturnedItemWizardToolStripMenuItem.PerformClick()
                End If
            ElseIf bOpenThisTransaction Then
                bOpenThisTransaction = False
                If Me.gvmain.SelectedRowsCount > 0 Then
                    Me.Show()
                    Application.DoEvents()
                    ViewDetailsToolStripMenuItem.PerformClick()
                End If
            End If

            ' bSkipLoad bypasses both the size restore and the data load. The one-shot actions
            ' above still run.
            If Not bSkipLoad Then
                ' Initailize the width and height of the form
                mbFormLoading = True

                ' The default size is the main window's size, and a saved artS can override it.
                n_formWidth = fMain.Width
                n_formHeight = fMain.Height
                If artS IsNot Nothing Then
                    ' A saved width that is not equal to Nothing replaces both width and height.
                    ' For example, a saved 1024 by 700 overrides fMain's size, while an unset
                    ' width keeps fMain's size and ignores any saved height.
                    If Not (artS.FormWidth = Nothing) Then
                        n_formWidth = artS.FormWidth
                        n_formHeight = artS.FormHeight
                    End If
                    ' When Maximized is set it takes priority, and the saved size and location are
                    ' not applied.
                    If artS.Maximized Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.Size = New Size(n_formWidth, n_formHeight)
                        Me.Location = artS.Location
                    End If
                End If

                ' bIsLoading is cleared here, before the load call. Activated normally follows
                ' Load, so on this path its one-time ClearSelection is skipped.
                bIsLoading = False

                LoadTransactionAccount_THREADED()
                mbFormLoading = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub pnlMain_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try
            ' This local fMain shadows the form's fMain used in Load and holds the panel's font.
            ' bMain is a bold copy of it: labels use fMain and values use bMain.
            Dim fMain As System.Drawing.Font = pnlMain.Font
            Dim bMain As New System.Drawing.Font(fMain, FontStyle.Bold)
            Dim bbrush As System.Drawing.Brush = New SolidBrush(Me.pnlMain.ForeColor)
            Dim x As Integer
            Dim y As Integer
            Dim LineHeight As Integer
            Dim MaxWidth As Integer
            Dim s As SizeF
            Dim [cStr] As String
            Dim aStr As String
            Dim uInfo As Common_Objects.Unit
            Dim pInfo As CommonClasses.Contact
            ' Layout constants: labels sit at x 7, values at x 120, and MaxWidth starts at 152
            ' pixels as the minimum width of the unit box.
            x = 7
            ' 44 is the height of the fixed rows in the draw pass below. That pass starts at y 6,
            ' and the heading adds 20 and the unit number adds 18, giving 6 + 20 + 18 = 44.
            y = 44
            [cStr] = ""
            MaxWidth = 152
            ' The first pass only measures. It adds row heights to y and the widest text to
            ' MaxWidth so the border can be drawn before any text, and the second pass then draws
            ' the same rows with the same increments.
            If mCurUnitAccount.Unit IsNot Nothing Then
                If Not (mClientName = "") Then
                    y = y + 18
                End If
                uInfo = mCurUnitAccount.Unit
                With uInfo
                    If Not (.Address1 = "") Then
                        ' Each line is measured in bold with the panel width as the wrap limit,
                        ' and 120 is added for the value column offset. For example, an address
                        ' measuring 95 pixels gives 215, which beats the starting 152.
                        MaxWidth = CInt(Math.Max(MaxWidth, e.Graphics.MeasureString(.Address1, bMain, pnlMain.Width).Width + 120))
                        y = y + 14
                    End If
                    If Not (.Address2 = "") Then
                        MaxWidth = CInt(Math.Max(MaxWidth, e.Graphics.MeasureString(.Address2, bMain, pnlMain.Width).Width + 120))
                        y = y + 14
                    End If
                    If Not (.City = "") Then
                        [cStr] = .City
                    End If
                    If Not (.State = "") Then
                        ' City, state and zip are joined with a comma before the state and two
                        ' spaces before the zip, and each separator is dropped when nothing
                        ' precedes it. For example, a state and zip with no city become the state,
                        ' two spaces, then the zip. [cStr] is kept for the draw pass, which draws
                        ' it without rebuilding it.
                        [cStr] = [cStr] & IIf(Not ([cStr] = ""), ", " & .State, .State)
                    End If
                    If Not (.Zip = "") Then
                        [cStr] = [cStr] & IIf(Not ([cStr] = ""), "  " & .Zip, .Zip)
                    End If
                    If Not ([cStr] = "") Then
                        MaxWidth = CInt(Math.Max(MaxWidth, e.Graphics.MeasureString([cStr], bMain, pnlMain.Width).Width + 120))
                        y = y + 14
                    End If
                    If Not (.Country = "") Then
                        MaxWidth = CInt(Math.Max(MaxWidth, e.Graphics.MeasureString(.Country, bMain, pnlMain.Width).Width + 120))
                        y = y + 14
                    End If

                End With
                ' Worked height: with a client name, two address lines and a city line, y goes 44
                ' + 18 + 14 + 14 + 14 = 104. Adding 4 gives 108, so the rectangle starting at y 4
                ' is drawn 103 pixels tall (y - 5).
                y = y + 4
                e.Graphics.DrawRectangle(Pens.Black, 4, 4, MaxWidth + 2, y - 5)
                y = 6
                If Not (mClientName = "") Then
                    e.Graphics.DrawString("Client: " & mClientName, bMain, bbrush, New RectangleF(6, y, MaxWidth - 4, 18))
                    y = y + 18
                End If
                Using uFont As New Font(fMain, FontStyle.Bold Or FontStyle.Underline)
                    e.Graphics.DrawString("Unit Information", uFont, bbrush, 6, y)
                End Using
                y = y + 20
                e.Graphics.DrawString("Unit Number:", fMain, bbrush, x, y)
                e.Graphics.DrawString(uInfo.UnitNumber, bMain, bbrush, 120, y)
                y = y + 18

                ' The unit number is measured only after the border has been drawn, so a wide
                ' number does not enlarge the box. It can only push the contact column further
                ' right.
                MaxWidth = CInt(Math.Max(MaxWidth, e.Graphics.MeasureString(uInfo.UnitNumber, bMain, pnlMain.Width).Width + 120))


                e.Graphics.DrawString("Unit Address:", fMain, bbrush, x, y)
                If Not (uInfo.Address1 = "") Then
                    e.Graphics.DrawString(uInfo.Address1, bMain, bbrush, 120, y)
                    y = y + 14
                End If
                If Not (uInfo.Address2 = "") Then
                    e.Graphics.DrawString(uInfo.Address2, bMain, bbrush, 120, y)
                    y = y + 14
                End If
                If Not ([cStr] = "") Then
                    e.Graphics.DrawString([cStr], bMain, bbrush, 120, y)
                    y = y + 14
                End If
                If Not (uInfo.Country = "") Then
                    e.Graphics.DrawString(uInfo.Country, bMain, bbrush, 120, y)
                    y = y + 14
                End If

                uInfo = Nothing
            End If

            ' The contact column starts 30 pixels right of the unit box: MaxWidth 215 puts it at x
            ' 245, and with no unit it stays at 152 + 30 = 182. [cStr] is cleared so the unit's
            ' city line is not carried into the contact's.
            x = MaxWidth + 30
            y = 6
            [cStr] = ""

            If mPriContact IsNot Nothing Then
                With mPriContact
                    If Not (.DisplayName = "") Then
                        e.Graphics.DrawString(.DisplayName, bMain, bbrush, x, y)
                        y = y + 16
                    End If
                    If Not (.Address1 = "") Then
                        aStr = .Address1
                        ' The unit number is appended to the first address line as " #" plus the
                        ' number.
                        If Not (.UnitNumber = "") Then
                            aStr = aStr & " #" & .UnitNumber
                        End If
                        e.Graphics.DrawString(aStr, bMain, bbrush, x, y)
                        y = y + 16
                    End If
                    If Not (.Address2 = "") Then
                        e.Graphics.DrawString(.Address2, bMain, bbrush, x, y)
                        y = y + 16
                    End If
                    If Not (.City = "") Then
                        [cStr] = .City
                    End If
                    If Not (.State = "") Then
                        [cStr] = [cStr] & IIf(Not ([cStr] = ""), ", " & .State, .State)
                    End If
                    If Not (.ZipCode = "") Then
                        [cStr] = [cStr] & IIf(Not ([cStr] = ""), "  " & .ZipCode, .ZipCode)
                    End If
                    If Not ([cStr] = "") Then
                        e.Graphics.DrawString([cStr], bMain, bbrush, x, y)
                        y = y + 16
                    End If
                    If Not (.Country = "") Then
                        e.Graphics.DrawString(.Country, bMain, bbrush, x, y)
                    End If
                    y = y + 16
                End With
            End If
            If mMaxDelinquencyStageName <> "" Then
                ' The stage name is drawn in dark red 18 pixels left of the contact column. Its
                ' vertical position is anchored 16 pixels above the bottom of dgTAccts,
                ' independent of how many contact lines were drawn.
                e.Graphics.DrawString("Del: " & mMaxDelinquencyStageName, bMain, Brushes.DarkRed, x - 18, dgTAccts.Bottom - 16)
            End If
            ' This block appears only when bIsNormal is False and a name is set, and it is
            ' right-aligned. Its width is the name's bold width but at least 174, and its left
            ' edge is pnlMain.Width - width - 12, so on a 900-pixel panel with a 200-pixel name it
            ' starts at x 688.
            If Not (bIsNormal) And TAcctName <> "" Then
                Dim mWidth As Integer = CInt(Math.Max(174, e.Graphics.MeasureString(TAcctName, bMain).Width))
                e.Graphics.DrawString("Transaction Account Name:", fMain, bbrush, pnlMain.Width - mWidth - 12, 6)
                e.Graphics.DrawString(TAcctName, bMain, bbrush, pnlMain.Width - mWidth - 12, 22)
                If mCurUnitAccount IsNot Nothing Then
                    Using nFont As New Font(bMain.FontFamily, 9, FontStyle.Bold)
                        ' The number is drawn in a 9-point bold font of the same family at y 42,
                        ' below the label at y 6 and the name at y 22.
                        e.Graphics.DrawString(Me.mTAcctNumber, nFont, bbrush, pnlMain.Width - mWidth - 12, 42)
                    End Using
                End If
            End If
            bMain.Dispose()
            bbrush.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' The Try body is empty, so the handler leaves RowFilterEventArgs untouched and only logs
    ''' entry and elapsed time each time the grid raises the event.
    ''' </summary>
    Private Sub gvmain_CustomRowFilter(sender As Object, e As RowFilterEventArgs) Handles gvmain.CustomRowFilter
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim SW = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            SW.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, SW.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
