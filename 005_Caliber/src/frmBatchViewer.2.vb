' Loads a batch and its detail lines into the main grid and supplies the lookup and reversal
' helpers that the form's batch handling uses. A batch is fetched by ID and only its first
' returned row is used; LoadBatchFromID passes it to fBVH_BatchSelected, and LoadBatchFromGLViewer
' passes it to LoadBatchForThisARTransaction, which shows only the detail lines of one GL
' transaction, optionally for one client. The other helpers check bank documents and QUAVENO
' validity, find a matching transaction process, spot deadlock messages and reverse one AR
' transaction or AP payment. Every method wraps its body in timing-logger Enter, Fault and Log
' calls, and rethrows any fault.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports CaliberData
Imports CaliberPrinting
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting.Export.Pdf
Imports AlmeVo
Imports AlmeVo.Enums
Imports MCBClasses.Reversals
Imports QUAVENO
Imports ReportGenUtility
Imports SharedObjects
Imports ThirdPartyPrinting

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private captionBars As Boolean = True
    Private closeButtons As Boolean = False
    ''' <summary>
    ''' Caption verb for the reverse actions; LoadBatchForThisARTransaction sets it back to
    ''' "reverse" for the batch types it fills.
    ''' </summary>
    Private ActionWord As String = "reverse"

    Private mTokenID As Integer = 0
    Private doc As New System.Drawing.Printing.PrintDocument
    Private res As Integer = 304
    Private bPrintCopy As Boolean = False
    Private bLoadingBatch As Boolean = False

    Private mShowToolboxes As Boolean = True

    ''' <summary>
    ''' Zero means no forced client. A positive value overrides fBVH's current client as the row
    ''' filter in LoadBatchForThisARTransaction.
    ''' </summary>
    Private mForcedClientID As Integer = 0
    Public Property SpecificClientID As Integer
        Get
            Return mForcedClientID
        End Get
        Set(value As Integer)
            mForcedClientID = value
        End Set
    End Property

    Private bGlyphSet As Boolean = False

#Region "Forms"

    Private bDemoMode As Boolean = False

    Private reason As String = String.Empty
    Private selRows As New List(Of BatchDetail)
    Private aRTransactions As New List(Of ARTransaction)
    Private mcbReversalHandler As McbReversalHandler = New McbReversalHandler()

    ''' <summary>
    ''' Runs UpdateBatchClient once per form instance, before any batch is loaded.
    ''' bbiShowEntireBatch is shown only when the toolboxes are hidden.
    ''' </summary>
    Public Sub New(ByVal bWithToolboxes As Boolean)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Me.Icon = Globals.Favicon
        DT.ExecuteSQL($"EXEC [UpdateBatchClient]", "", Nothing)

        ' Add any initialization after the InitializeComponent() call.
        mShowToolboxes = bWithToolboxes
        ' The two visibilities are opposite: with toolboxes the button is hidden, and without them
        ' it is shown.
        If mShowToolboxes Then
            bbiShowEntireBatch.Visibility = BarItemVisibility.Never
        Else
            bbiShowEntireBatch.Visibility = BarItemVisibility.Always
        End If

    End Sub

    ''' <summary>
    ''' Stores art as the selected transaction before anything is fetched, so it is set even when no
    ''' batch row comes back. If GetBatchFromID returns no rows, cBatch stays Nothing and the grid
    ''' is left untouched.
    ''' </summary>
    Public Sub LoadBatchFromID(ByVal bID As Integer, ByVal art As ARTransaction)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchFromID), {GetType(Integer), GetType(ARTransaction)}), "Accounting.Batch Viewer", New Object() {bID, art}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            mCurSelectedART = art
            Dim ds As DataSet
            Dim tbl As String
            Dim cBatch As Batch
            Dim sSQL As String

            ds = New DataSet
            tbl = ""
            cBatch = Nothing

            sSQL = ""


            sSQL = "EXEC GetBatchFromID " & iNull(bID, 1, True)
            DT.SelectFill(sSQL, "B", ds, tbl)

            ' Only the first row is turned into a Batch, and any further rows are ignored.
            For Each R As DataRow In ds.Tables("B").Rows
                cBatch = New Batch(R)
                Exit For
            Next

            If Not cBatch Is Nothing Then

                ' The flag is raised before the selection handler runs and is not cleared anywhere
                ' in this method.
                bLoadingBatch = True
                fBVH_BatchSelected(cBatch)
                ' The batch is also selected in fBVH only for a real ID and only when the
                ' toolboxes are shown. The non-short-circuit And evaluates both parts.
                If bID > 0 And mShowToolboxes Then
                    fBVH.SelectBatch(bID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchFromID), {GetType(Integer), GetType(ARTransaction)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchFromID), {GetType(Integer), GetType(ARTransaction)}), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Same first-row fetch as LoadBatchFromID, but it uses the transaction's own BatchID and goes
    ''' straight to LoadBatchForThisARTransaction instead of the selection handler.
    ''' </summary>
    Public Sub LoadBatchFromGLViewer(ByVal art As ARTransaction)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchFromGLViewer), {GetType(ARTransaction)}), "Accounting.Batch Viewer", New Object() {art}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim ds As DataSet
            Dim tbl As String
            Dim cBatch As Batch
            Dim sSQL As String

            ds = New DataSet
            tbl = ""
            cBatch = Nothing

            sSQL = ""

            sSQL = "EXEC GetBatchFromID " & iNull(art.BatchID, 1, True)
            DT.SelectFill(sSQL, "B", ds, tbl)

            For Each R As DataRow In ds.Tables("B").Rows
                cBatch = New Batch(R)
                Exit For
            Next

            If Not cBatch Is Nothing Then

                bLoadingBatch = True
                LoadBatchForThisARTransaction(cBatch, art)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchFromGLViewer), {GetType(ARTransaction)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchFromGLViewer), {GetType(ARTransaction)}), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with the rows of batch b whose GLTransactionID matches oart's. The client
    ''' filter comes from fBVH's current client, replaced by mForcedClientID when that is positive.
    ''' For example, fBVH client 12 with no forced client filters to 12, a forced client 7 filters
    ''' to 7, and both zero means no filter.
    ''' </summary>
    Private Sub LoadBatchForThisARTransaction(ByVal b As Batch, ByVal oart As ARTransaction)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchForThisARTransaction), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Batch), GetType(ARTransaction)}, Nothing), "Accounting.Batch Viewer", New Object() {b, oart}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim icid As Integer = 0

            If Not fBVH Is Nothing Then
                icid = fBVH.CurrentClientID
            End If
            If mForcedClientID > 0 Then
                icid = mForcedClientID
            End If
            Cursor = Cursors.WaitCursor
            Cursor.Show()
            curBatch = b
            ' A batch built with BatchID 0 takes the transaction's BatchID, so LoadBatchDetails
            ' below gets a real ID.
            If curBatch.BatchID = 0 Then
                curBatch.BatchID = oart.BatchID
            End If

            sbMain.Text = "Loading... please wait"
            sbCount.Text = ""
            sbAmount.Text = ""
            StatusStrip1.Refresh()
            Dim ds As New DataSet
            Dim tbl As String = ""
            Dim sum, sumForTotal As Decimal
            sum = 0
            sumForTotal = 0
            Dim sSQL As String = ""
            ' The description is shown only when it differs from the type. A type "ACH" with
            ' description "ACH" gives "Batch Information:  ACH - " followed by the date.
            lblText.Text = "Batch Information:  " & b.BatchType & " - " & _
                IIf(b.BatchType <> b.BatchDescription, b.BatchDescription & " - ", "") & b.BatchDate
            lblText.Refresh()
            ' Lets the status and label text paint before the detail query blocks the UI thread.
            Application.DoEvents()

            sSQL = "EXEC LoadBatchDetails " & iNull(b.BatchID, 1, True) & ", " & iNull(b.BatchTypeID, 1, True)
            DT.SelectFill(sSQL, "BD", ds, tbl)
            Dim brs As New List(Of BatchDetail)

            ' Only these six batch types fill brs. For any other type the grid is bound to an
            ' empty list and the counts are still recomputed.
            If {"Lockbox", "Billing", "Late Fees", "Interest", "ACH", "Delinquency"}.Contains(b.BatchType) Then
                Me.colUnitAccountNum.HeaderText = "Unit Account #"
                Me.colOwner.HeaderText = "Owner"
                Me.colDescription.HeaderText = "Description"
                ActionWord = "reverse"
                Me.bbiReverseChecked.Caption = "Reverse All Checked Transactions"
                Me.ReverseToolStripMenuItem.Text = "Reverse"

                For Each R As DataRow In ds.Tables("BD").Rows
                    If iNull(R("GLTransactionID"), 0, True) = oart.GLTransactionID Then
                        Dim art As New Common_Objects.ARTransaction(R, 1)
                        Dim lvi As New ControlsLib.DJDataGridViewRow()

                        ' sum counts every matching row, reversed or not, while sumForTotal skips
                        ' reversed ones. Rows of -50 (reversed) and 30 give sum 80 and sumForTotal
                        ' 30. Both totals are taken before the client filter, so they include rows
                        ' of other clients.
                        sum += Math.Abs(art.Amount)

                        If Not art.Reversed Then
                            sumForTotal += Math.Abs(art.Amount)
                        End If
                        lvi.Tag = art
                        Dim add As Boolean = True
                        ' Rows are dropped only when a client filter is active and the transaction
                        ' belongs to another client.
                        If icid > 0 Then
                            If icid <> art.ClientID Then
                                add = False
                            End If
                        End If
                        If add Then
                            ' Each BatchDetail keeps the ARTransaction itself as its last
                            ' argument, next to the display fields read from the row.
                            brs.Add(New BatchDetail(art.ID, sNull(R("ClientName"), 0, True), CDate(dNull(R("PostingDate"), 0, True)), sNull(R("AccountNumber"), 0, True), sNull(R("RefNumber"), 0, True), sNull(R("DisplayName"), 0, True), art.Description, art.Amount, sNull(R("LastName1"), 0, True), art))
                        End If
                        Application.DoEvents()
                    End If
                Next
            End If
            gcMain.DataSource = brs
            gvMain.BestFitColumns()
            ' Column sizing runs after binding and BestFitColumns, and then the first visible
            ' column is capped at 50 pixels.
            If gvMain.VisibleColumns(0) IsNot Nothing Then
                gvMain.VisibleColumns(0).MaxWidth = 50
            End If
            UpdateCountsAndAmounts()
            Cursor = Cursors.Default
            Cursor.Show()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchForThisARTransaction), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Batch), GetType(ARTransaction)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(LoadBatchForThisARTransaction), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Batch), GetType(ARTransaction)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Any error from the query is turned into False by the inner Try, so the outer Fault path only
    ''' sees failures outside that block. bResult stays False unless the scalar call sets it.
    ''' </summary>
    Private Function IsBankDocumentAvailable(ByVal ARTransactionID As Integer, ByVal DocType As LockboxDocumentTypes) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(IsBankDocumentAvailable), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Integer), GetType(LockboxDocumentTypes)}, Nothing), "Accounting.Batch Viewer", New Object() {ARTransactionID, DocType}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim bResult As Boolean
            Dim sSQL As String

            bResult = False
            sSQL = ""
            Try
                Dim msg As String = ""

                sSQL = "EXEC HasBankDocument " & iNull(ARTransactionID, 1, True) & ", " & iNull(DocType, 1, True)
                DT.SelectScalarObject(sSQL, bResult, "b", msg)
            Catch ex As Exception
                Return False
            End Try
            Return bResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(IsBankDocumentAvailable), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Integer), GetType(LockboxDocumentTypes)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(IsBankDocumentAvailable), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Integer), GetType(LockboxDocumentTypes)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Function

    Private Function IsValidQUAVENOTransaction(ByVal art As ARTransaction) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(IsValidQUAVENOTransaction), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(ARTransaction)}, Nothing), "Accounting.Batch Viewer", New Object() {art}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Transactions without a lockbox record return False without querying the database.
            If art.LockboxRecordID <= 0 Then Return False
            Dim bResult As Boolean
            Dim sSQL As String

            bResult = False
            sSQL = ""
            Try
                Dim msg As String = ""

                ' The check is keyed by the transaction's ID, not its lockbox record ID, and query
                ' errors again give False.
                sSQL = "EXEC IsValidQUAVENOTransactions " & iNull(art.ID, 1, True)
                DT.SelectScalarObject(sSQL, bResult, "b", msg)
            Catch ex As Exception
                Return False
            End Try
            Return bResult
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(IsValidQUAVENOTransaction), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(ARTransaction)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(IsValidQUAVENOTransaction), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(ARTransaction)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Linear search that returns the first process matching the cost center, posting date and
    ''' posting code ID, or Nothing. Date equality compares the full value, so a posting date
    ''' carrying a time of day does not match the same day at midnight. arTPS is only read, although
    ''' it is passed ByRef.
    ''' </summary>
    Private Function GetCorrectTP(ByRef arTPS As ArrayList, ByVal CCID As Integer, ByVal PD As Date, ByVal PCID As Integer) As Common_Objects.TransactionProcess
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(GetCorrectTP), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(ArrayList).MakeByRefType(), GetType(Integer), GetType(Date), GetType(Integer)}, Nothing), "Accounting.Batch Viewer", New Object() {arTPS, CCID, PD, PCID}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim ctp As Common_Objects.TransactionProcess
            ctp = Nothing
            For Each tp As Common_Objects.TransactionProcess In arTPS
                If tp.CostCenterID = CCID And tp.PostingDate = PD And tp.PostingCode.ID = PCID Then
                    ctp = tp
                    Exit For
                End If
            Next
            Return ctp

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(GetCorrectTP), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(ArrayList).MakeByRefType(), GetType(Integer), GetType(Date), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(GetCorrectTP), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(ArrayList).MakeByRefType(), GetType(Integer), GetType(Date), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive substring test. "Transaction (Process ID 55) was deadlocked" contains
    ''' "deadlock" and gives True, while null or empty text gives False.
    ''' </summary>
    Private Function IsDeadlockMessage(ByVal message As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(IsDeadlockMessage), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), "Accounting.Batch Viewer", New Object() {message}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If Not String.IsNullOrEmpty(message) Then
                Return (message.IndexOf("deadlock", StringComparison.OrdinalIgnoreCase) >= 0)
            End If
            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(IsDeadlockMessage), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(IsDeadlockMessage), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Initialised to the date on which the form is constructed. In ReverseBatchItem the pd
    ''' parameter hides this field.
    ''' </summary>
    Private pd As Date = Today

    ''' <summary>
    ''' Dispatches on the runtime type of obj; any type other than ARTransaction or
    ''' APClasses.Payment returns without doing anything. The reason and pd parameters hide the
    ''' fields with the same names.
    ''' </summary>
    Private Sub ReverseBatchItem(ByRef obj As Object, ByRef arARTs As ArrayList, ByVal pd As Date, Optional reason As String = "")
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchViewer).GetMethod(NameOf(ReverseBatchItem), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Object).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Date), GetType(String)}, Nothing), "Accounting.Batch Viewer", New Object() {obj, arARTs, pd, reason}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sErr As String = ""

            If TypeOf obj Is ARTransaction Then
                ' The reversal date, the collecting list arARTs and the reason are passed straight
                ' through to the transaction's own reversal routine.
                DirectCast(obj, ARTransaction).GetReverseEntryART(pd, False, sErr, arARTs, reason)
            ElseIf TypeOf obj Is APClasses.Payment Then
                Dim P As APClasses.Payment = DirectCast(obj, APClasses.Payment)
                ' The void uses today's date and mTokenID, while the MCB reversal below uses pd. A
                ' non-empty error from the void throws before any MCB entries are touched.
                P.Void(Today, mTokenID, "", sErr)
                If Not String.IsNullOrEmpty(sErr) Then
                    Throw New Exception(sErr)
                End If
                Dim mcbTransaction As MCBClasses.MCBArTransaction = New MCBClasses.MCBArTransaction(DT, P.ClientID, gUsr)
                ' Reverses the MCB entries tied to this payment at pd, within
                ' gMgmtCoPostingDaysLimit, with this form passed along.
                mcbTransaction.ReverseMCBEntriesFromPaymentId(P.PaymentID, pd, gMgmtCoPostingDaysLimit, Me, reason, True)
                ' Marked voided only after both the void and the MCB reversal have returned
                ' without an exception.
                P.Voided = True
            Else
                Return
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchViewer).GetMethod(NameOf(ReverseBatchItem), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Object).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Date), GetType(String)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchViewer).GetMethod(NameOf(ReverseBatchItem), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {GetType(Object).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Date), GetType(String)}, Nothing), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

#End Region


    Private edit As RepositoryItemCheckEdit = New RepositoryItemCheckEdit()
End Class
