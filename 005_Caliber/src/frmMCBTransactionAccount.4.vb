' Part of a form that lists the transactions of one transaction account in a DevExpress grid and
' opens a detail view for the selected one. Each transaction is loaded into two parallel sets: one
' holds every transaction and the other leaves out reversals. The Show Reversals toggle decides
' which set the grid, the selection lookups and the row colors read, so each set's table and its
' three lists must stay index-aligned. Loading and detail fetching run on background workers;
' their completion handlers select rows, close the status form, show the view dialog and reload
' when needed. Helpers look up account names, check for bank documents, find or create inverse
' posting codes for refunds and credits, save window and toggle settings as JSON, and marshal UI
' updates onto the UI thread.
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports System.Drawing.Printing
Imports System.IO
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.DataProcessing.InMemoryDataProcessor
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports MCBClasses.MCBTransactions
Partial Public Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Internal Classes "
    ''' <summary>
    ''' Appends one transaction to the all-rows table and its three parallel lists. Unless it is a
    ''' hidden reversal, it also goes into the filtered table and its lists, at matching positions,
    ''' so a grid index can address ARTCollection, CustomColors and RowVisibility directly. Each
    ''' visibility flag starts as True. Errors are shown in a message box and not rethrown.
    ''' </summary>
    Private Sub LoadARTRow(ByVal art As IMcbTransaction, ByVal balance As Decimal, ByVal custombackcolor As Color)
        Try
            ' ClearDGMain_THREADSAFE sets both tables to Nothing, so the first row loaded after a
            ' clear triggers building the data source again.
            If mHiddenRowsSource Is Nothing Then BuildDataSource()
            Dim ArtRow As DataRow = mAllRowsSource.NewRow
            ArtRow.Item("Posting Date") = art.PostingDate
            ArtRow.Item("Description") = art.Description
            ArtRow.Item("Transaction Type") = art.TransactionTypeDescription()
            ArtRow.Item("Reference") = art.RefNumber
            ArtRow.Item("Amount") = art.Amount
            ArtRow.Item("Open Amount") = art.OpenAmount
            ArtRow.Item("Balance") = balance
            mAllRowsSource.Rows.Add(ArtRow)
            mAllARTS.Add(art)
            mAllVisibles.Add(True)
            mAllCustomColors.Add(custombackcolor)

            ' Reversed and reversing rows go only into the all-rows set unless ShowReversal is
            ' set, so the filtered view hides reversals by default.
            If art.IsReversed() = False OrElse art.ShowReversal = True Then
                ' A fresh row is created from the second table because an ADO.NET DataRow belongs
                ' to the table that made it and cannot be added to another.
                ArtRow = mHiddenRowsSource.NewRow
                ArtRow.Item("Posting Date") = art.PostingDate
                ArtRow.Item("Description") = art.Description
                ArtRow.Item("Transaction Type") = art.TransactionTypeDescription()
                ArtRow.Item("Reference") = art.RefNumber
                ArtRow.Item("Amount") = art.Amount
                ArtRow.Item("Open Amount") = art.OpenAmount
                ArtRow.Item("Balance") = balance
                mHiddenRowsSource.Rows.Add(ArtRow)
                mHiddenARTS.Add(art)
                mHiddenVisibles.Add(True)
                mHiddenCustomColors.Add(custombackcolor)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' These four properties choose between the all-rows set and the filtered set each time they
    ''' are read, so flipping the toggle changes which list a grid index maps into. For example,
    ''' with reversals hidden, grid row 3 is mHiddenARTS(3), which can be a later transaction than
    ''' mAllARTS(3).
    ''' </summary>
    Private ReadOnly Property ARTCollection() As ArrayList
        Get
            If tsbShowReversals.Down Then
                Return mAllARTS
            Else
                Return mHiddenARTS
            End If
        End Get
    End Property
    Private ReadOnly Property CustomColors() As ArrayList
        Get
            If tsbShowReversals.Down Then
                Return mAllCustomColors
            Else
                Return mHiddenCustomColors
            End If
        End Get
    End Property

    Private ReadOnly Property SourceDT() As DataTable
        Get
            If tsbShowReversals.Down Then
                Return mAllRowsSource
            Else
                Return mHiddenRowsSource
            End If
        End Get
    End Property

    ''' <summary>
    ''' The load-completion handler scans these flags from the end to find the row to select.
    ''' </summary>
    Private ReadOnly Property RowVisibility() As List(Of Boolean)
        Get
            If tsbShowReversals.Down Then
                Return mAllVisibles
            Else
                Return mHiddenVisibles
            End If
        End Get
    End Property

#End Region

#Region " Misc Private Functions "

    ''' <summary>
    ''' Runs the account-info procedure and copies the name and number of each returned row into the
    ''' ByRef outputs, so the last row wins. If no rows come back, the outputs keep the caller's
    ''' values and the function still returns True. It returns False only when the fill call fails,
    ''' with erMsg set by that call.
    ''' </summary>
    Private Function GetTAccountName(ByVal taID As Integer, ByRef sAccountName As String, ByRef sTransAccountNumber As String, ByRef erMsg As String) As Boolean
        Dim ds As New DataSet
        Dim sSQL As String = ""
        sSQL = "EXEC [GetTransactionAccountInfo] " & xNullFunctions.iNull(taID, 1, True)
        If Not DT.SelectFill(sSQL, "TAI", ds, erMsg) Then Return False
        For Each row As DataRow In ds.Tables("TAI").Rows
            sAccountName = xNullFunctions.sNull(row.Item("TAcctName"), 0, True)
            sTransAccountNumber = xNullFunctions.sNull(row.Item("TAccountNumber"), 0, True)
        Next
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Reads a scalar into b that says whether a bank document of the given type exists for the
    ''' transaction. Any exception returns False, so the caller cannot tell a failed lookup from a
    ''' missing document.
    ''' </summary>
    Private Function IsBankDocumentAvailable(ByVal ARTransactionID As Integer, ByVal DocType As LockboxDocumentTypes) As Boolean
        Dim b As Boolean = False
        Dim sSQL As String = ""
        Try
            Dim temp As String = ""
            sSQL = "EXEC HasBankDocument " & xNullFunctions.iNull(ARTransactionID, 1, True) & ", " & xNullFunctions.iNull(DocType, 1, True)
            DT.SelectScalarObject(sSQL, b, "b", temp)
            Return b
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the refund posting code paired with a payment posting code, creating and saving one
    ''' when none is linked yet. The new code copies the original with its debit and credit GL
    ''' accounts swapped, so it posts the opposite entry. It is auto-applied, system-hidden, not
    ''' ACH, not lockbox eligible, and linked back through PaymentPostingCodeID.
    ''' </summary>
    Private Function GetInversePostingCode(ByVal OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
        Try
            Dim Data As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC [GetPostingCodeFromPaymentID] " & OrigPC.ID
            If DT.SelectFill(sSQL, "ObversePostingCode", Data, erMsg) = False Then Return False
            If Data.Tables("ObversePostingCode").Rows.Count = 0 Then
                newPC = New PostingCode
                newPC.AutoApplyPayment = True
                newPC.ClientID = OrigPC.ClientID
                newPC.CostCenterID = OrigPC.CostCenterID
                newPC.CostCenterName = OrigPC.CostCenterName
                newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
                newPC.CreditGLAcctName = OrigPC.DebitGLAcctName
                newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
                newPC.DebitGLAcctName = OrigPC.CreditGLAcctName
                ' Example: an original description "Monthly" gives "[REFUND] - Monthly", and an
                ' empty description gives just "[REFUND]".
                newPC.DescriptionOfUse = "[REFUND]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
                newPC.IsACH = False
                newPC.LineItemDescription = OrigPC.LineItemDescription
                newPC.LockboxEligible = False
                newPC.RentsReceivedType = OrigPC.RentsReceivedType
                newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation
                newPC.PostingCode = "[REFUND] - " & OrigPC.PostingCode
                newPC.Type = AlmeVo.Enums.PostingCodeTypes.Refund
                newPC.SystemHidden = True
                newPC.PaymentPostingCodeID = OrigPC.ID

                ' On a failed save the function returns False with erMsg from Save, and newPC
                ' still holds the unsaved object.
                If newPC.Save(DT, erMsg) = False Then Return False
            Else
                ' If the procedure returns several rows, the last one becomes newPC.
                For Each orow As DataRow In Data.Tables("ObversePostingCode").Rows
                    newPC = New PostingCode(orow)
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Credit counterpart of GetInversePostingCode: it looks the code up by charge ID, does not
    ''' auto-apply, and uses type Credit.
    ''' </summary>
    Private Function GetInversePostingCodeForCredit(ByVal OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
        Try
            Dim Data As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC [GetPostingCodeFromChargeID] " & OrigPC.ID
            If DT.SelectFill(sSQL, "ObversePostingCode", Data, erMsg) = False Then Return False
            If Data.Tables("ObversePostingCode").Rows.Count = 0 Then
                newPC = New PostingCode
                newPC.AutoApplyPayment = False
                newPC.ClientID = OrigPC.ClientID
                newPC.CostCenterID = OrigPC.CostCenterID
                newPC.CostCenterName = OrigPC.CostCenterName
                newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
                newPC.CreditGLAcctName = OrigPC.DebitGLAcctName
                newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
                newPC.DebitGLAcctName = OrigPC.CreditGLAcctName
                newPC.DescriptionOfUse = "[CREDIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
                newPC.IsACH = False
                newPC.LineItemDescription = OrigPC.LineItemDescription
                newPC.LockboxEligible = False
                newPC.RentsReceivedType = OrigPC.RentsReceivedType
                newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation
                newPC.PostingCode = "[CREDIT] - " & OrigPC.PostingCode
                newPC.Type = AlmeVo.Enums.PostingCodeTypes.Credit
                newPC.SystemHidden = True

                If newPC.Save(DT, erMsg) = False Then Return False
                ' The link to the charge code is written by a separate UPDATE keyed on the ID that
                ' Save just assigned. If that UPDATE fails, the saved code remains but has no
                ' link.
                sSQL = "UPDATE PostingCodes SET ChargePostingCodeID = " & OrigPC.ID & " WHERE PostingCodeID = " & xNullFunctions.iNull(newPC.ID, 1, True)
                If DT.ExecuteSQL(sSQL, erMsg, Nothing) = False Then Return False
            Else
                ' An existing code gets its description and posting-code text relabeled from the
                ' current original in memory only; nothing is saved here.
                For Each orow As DataRow In Data.Tables("ObversePostingCode").Rows
                    newPC = New PostingCode(orow)
                    newPC.DescriptionOfUse = "[CREDIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
                    newPC.PostingCode = "[CREDIT] - " & OrigPC.PostingCode
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs on bwLoadDetail's worker thread. It maps the first selected grid row through
    ''' ARTCollection to a transaction and hands it to the view form's LoadForm. The dialog is shown
    ''' later on the UI thread by the completion handler.
    ''' </summary>
    Private Sub LoadDetailsThreaded()
        If gvmain.SelectedRowsCount > 0 Then
            Dim art As IMcbTransaction
            art = ARTCollection.Item(gvmain.GetSelectedRows(0))
            art.ShowReversal()
            fView.Owner = Me
            fView.LoadForm(art)
        End If
    End Sub

    ''' <summary>
    ''' Draws every queued print-out bitmap onto the page, then empties the queue so the next print
    ''' job starts fresh.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.PageSettings.Margins = New Margins(0, 0, 0, 0)

        For Each po As SharedObjects.PrintOutObject In mArPrintOut
            ' Dividing pixels by DPI and multiplying by 100 gives hundredths of an inch. For
            ' example, a 300-pixel-wide bitmap at 150 dpi draws 200 units, or 2 inches, wide.
            e.Graphics.DrawImage(po.BMP, po.DestRect.X, po.DestRect.Y, po.BMP.Width * 100.0F / po.BMP.HorizontalResolution, po.BMP.Height * 100.0F / po.BMP.VerticalResolution)
            e.Graphics.DrawImage(po.BMP, po.DestRect, New RectangleF(0, 0, po.BMP.Width, po.BMP.Height), GraphicsUnit.Pixel)
        Next
        mArPrintOut = New ArrayList
    End Sub

    ''' <summary>
    ''' Sets zero margins on every page, matching those set in PrintPage.
    ''' </summary>
    Private Sub doc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        e.PageSettings.Margins = New Margins(0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Creates the settings object on first use, then overwrites the settings file
    ''' (FileMode.Create) with JSON holding the two toggle states and the window size. Closing the
    ''' writer flushes and closes the stream. Width and height are saved even when the form is
    ''' maximized; on load, the Maximized flag takes priority.
    ''' </summary>
    Private Sub SaveSettings()
        If artS Is Nothing Then artS = New ARTSettings
        Dim fs As New FileStream(Globals.gUserSettingsPath & "mcbartsettings.bin", FileMode.Create)
        Dim sw As New StreamWriter(fs)

        'Settings
        artS.ShowReversals = tsbShowReversals.Down
        artS.ShowNotationColumn = tsbNotationColumn.Down
        artS.FormWidth = Width
        artS.FormHeight = Height
        artS.Maximized = (WindowState = FormWindowState.Maximized)

        sw.Write(JsonConvert.SerializeObject(artS))
        sw.Close()
    End Sub

    ''' <summary>
    ''' Reads the JSON settings when the file exists and applies the two toggle states, keeping the
    ''' notation column's visibility and caption in step. Window size is applied later from artS by
    ''' the Load handler. Any failure closes the stream and leaves the toggles unchanged. An empty
    ''' file deserializes to Nothing, so the next property read throws and artS stays Nothing, which
    ''' the Load handler allows for.
    ''' </summary>
    Private Sub LoadSettings()
        Dim fs As FileStream = Nothing
        If Not File.Exists(Globals.gUserSettingsPath & "mcbartsettings.bin") Then Exit Sub
        Try
            fs = New FileStream(Globals.gUserSettingsPath & "mcbartsettings.bin", FileMode.Open)
            Dim sr As New StreamReader(fs)
            artS = JsonConvert.DeserializeObject(Of ARTSettings)(sr.ReadToEnd())
            fs.Flush()
            fs.Close()

            tsbShowReversals.Down = artS.ShowReversals
            tsbNotationColumn.Down = artS.ShowNotationColumn

            colText.Visible = tsbNotationColumn.Down
            If colText.Visible Then
                tsbNotationColumn.Caption = "Hide Notation Column"
            Else
                tsbNotationColumn.Caption = "Show Notation Column"
            End If
        Catch ex As Exception
            If fs IsNot Nothing Then
                fs.Flush()
                fs.Close()
            End If
        End Try
    End Sub

#Region " Threaded Delegates and Functions "
    ''' <summary>
    ''' On the UI thread, drops both tables so the next LoadARTRow rebuilds them. From a worker
    ''' thread, it re-enters itself through dgMain.Invoke and ignores any exception from the invoke.
    ''' </summary>
    Private Sub ClearDGMain_THREADSAFE()
        If dgMain.InvokeRequired = True Then
            Dim d As New DEL_ClearDGMain(AddressOf ClearDGMain_THREADSAFE)
            Try
                dgMain.Invoke(d)
            Catch ex As Exception
            End Try
        Else
            mHiddenRowsSource = Nothing
            mAllRowsSource = Nothing
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sets the today's-balance label text, re-invoking itself through the form when called off the
    ''' UI thread.
    ''' </summary>
    Private Sub SetlblTodaysBalance_THREADSAFE(ByVal sText As String, ByVal bVisible As Boolean)
        If lblTodaysBal.InvokeRequired = True Then
            Dim d As New DEL_SetlblTodaysBalanceText(AddressOf SetlblTodaysBalance_THREADSAFE)
            Me.Invoke(d, New Object() {sText, bVisible})
        Else
            lblTodaysBal.Text = sText
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid selection on the UI thread, marshaling through the form when needed.
    ''' </summary>
    Private Sub ClearDGSelection_THREADSAFE()
        If dgMain.InvokeRequired = True Then
            Dim d As New DEL_ClearDGSelection(AddressOf ClearDGSelection_THREADSAFE)
            Me.Invoke(d)
        Else
            gvmain.ClearSelection()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Resumes grid layout and repaints the grid and the form on the UI thread, ignoring paint
    ''' errors.
    ''' </summary>
    Private Sub RefreshForm_THREADSAFE()
        If Me.InvokeRequired Then
            Dim d As New DEL_RefreshMe(AddressOf RefreshForm_THREADSAFE)
            Me.Invoke(d)
        Else
            Try
                dgMain.ResumeLayout()
                dgMain.Refresh()
                Me.Refresh()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the view dialog modally. On Yes, it finds the transaction whose ID matches the
    ''' dialog's SelectedARTransactionID, selects that grid row by its index in ARTCollection, and
    ''' clicks View again to open it. Each item is cast to Common_Objects.ARTransaction. The account
    ''' is reloaded afterward whenever the dialog set NeedToReload.
    ''' </summary>
    Private Sub ShowFRMView_THREADSAFE()
        If fView.InvokeRequired = True Then
            Dim d As New DEL_ShowFrmView(AddressOf ShowFRMView_THREADSAFE)
            Me.Invoke(d)
        Else
            If fView.ShowDialog = Windows.Forms.DialogResult.Yes Then
                Dim TID As Integer
                TID = fView.SelectedARTransactionID
                For Each c As Common_Objects.ARTransaction In ARTCollection
                    If c.ID = TID Then
                        gvmain.ClearSelection()
                        gvmain.SelectRow(ARTCollection.IndexOf(c))
                        tsbView.PerformClick()
                    End If
                Next
            End If
            If fView.NeedToReload Then ReloadThisTransactionAccount()
        End If
    End Sub

    ''' <summary>
    ''' Shows the edit dialog modally. On Yes, it reselects the matching row by ID and clicks View,
    ''' as the view dialog does.
    ''' </summary>
    Private Sub ShowFRMEdit_THREADSAFE()
        If fEdit.InvokeRequired = True Then
            Dim d As New DEL_ShowFrmEdit(AddressOf ShowFRMEdit_THREADSAFE)
            fEdit.Invoke(d)
        Else
            If fEdit.ShowDialog = Windows.Forms.DialogResult.Yes Then
                Dim TID As Integer
                TID = fView.SelectedARTransactionID
                For Each c As Common_Objects.ARTransaction In ARTCollection
                    If c.ID = TID Then
                        gvmain.ClearSelection()
                        gvmain.SelectRow(ARTCollection.IndexOf(c))
                        tsbView.PerformClick()
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes the status form if it exists, marshaling to that form's thread when needed.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        If fStatus IsNot Nothing Then
            If fStatus.InvokeRequired = True Then
                Dim d As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                fStatus.Invoke(d)
            Else
                fStatus.Close()
            End If
        End If
    End Sub
#End Region

#Region " Threaded Background workers "

    ''' <summary>
    ''' Runs the account load on the worker thread; the grid and balance work is done afterward in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub bwLoadTransactions_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadTransactions.DoWork
        LoadThisTransactionAccount()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once loading ends. It selects, focuses and scrolls to the last row
    ''' whose flag in the current set is True, and stores that index in mRowToSelect, which stays -1
    ''' when there is none. For example, flags True, True, False select row 1. It then closes the
    ''' status form, copies the balance into the accounts list, and clears bIsReloading.
    ''' </summary>
    Private Sub bwLoadTransactions_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadTransactions.RunWorkerCompleted

        mRowToSelect = -1
        Try
            If SourceDT IsNot Nothing AndAlso SourceDT.Rows.Count > 0 Then
                For i As Integer = RowVisibility.Count - 1 To 0 Step -1
                    If RowVisibility(i) = True Then
                        gvmain.SelectRow(i)
                        gvmain.FocusedRowHandle = i
                        gvmain.MakeRowVisible(i)
                        mRowToSelect = i
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
        fStatus.Close()

        Try
            If dgTAccts.Visible Then
                Try
                    ' The Balance of the last row in the current table goes into column 1 of the
                    ' account row selected in dgTAccts. Any error here, such as having no selected
                    ' row, is ignored.
                    dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 1, SourceDT(SourceDT.Rows.Count - 1).Item("Balance"))
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
        bIsReloading = False
    End Sub

    Private Sub bwLoadDetail_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadDetail.DoWork
        LoadDetailsThreaded()
    End Sub

    ''' <summary>
    ''' After the worker has loaded the detail, closes the status form and shows the view dialog.
    ''' ShowReversal is then recomputed as True when the transaction is reversed or reverses another
    ''' one (ReversalID &gt; 0). For example, a transaction reversed inside the dialog changes from
    ''' False to True, and the reload then lets LoadARTRow put it into the filtered set.
    ''' </summary>
    Private Sub bwLoadDetail_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadDetail.RunWorkerCompleted
        fStatus.Visible = False
        fStatus.Close()
        ShowFRMView_THREADSAFE()

        Dim thisART As Common_Objects.ARTransaction = ARTCollection.Item(gvmain.GetSelectedRows(0))
        Dim tempshow As Boolean
        tempshow = thisART.ShowReversal
        thisART.ShowReversal = (thisART.Reversed OrElse thisART.ReversalID > 0)
        If tempshow <> thisART.ShowReversal OrElse fView.NeedToReload Then
            ReloadThisTransactionAccount()
        End If
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Clears the initial selection once after loading and recomputes the 12-pixel strips beside
    ''' the grid's left and right edges, which the mouse handlers invalidate.
    ''' </summary>
    Private Sub frmTransactionAccount_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If bIsLoading Then
            gvmain.ClearSelection()
            bIsLoading = False
        End If
        lRect = New Rectangle(0, dgMain.Top, 12, dgMain.Bottom)
        rRect = New Rectangle(dgMain.Right, dgMain.Top, 12, dgMain.Bottom)
    End Sub

    ''' <summary>
    ''' Records the default focused-row color. If the form was opened for one transaction and a row
    ''' is selected, it shows itself and pumps messages so it paints, then triggers View Details
    ''' just as a double-click would.
    ''' </summary>
    Private Sub frmTransactionAccount_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        mStandardHighlightColor = gvmain.Appearance.FocusedRow.BackColor

        If bOpenThisTransaction Then
            bOpenThisTransaction = False
            If gvmain.SelectedRowsCount > 0 Then
                'This should load form and show View form, just like the user double clicks the ART row.
                Show()
                Application.DoEvents()
                ViewDetailsToolStripMenuItem.PerformClick()
            End If
        End If


        If bSkipLoad Then Exit Sub

        mbFormLoading = True
        Dim w As Integer = Globals.fMain.Width
        Dim h As Integer = Globals.fMain.Height
        ' A saved width of 0 means no size was stored, so the main form's size is used. Maximized
        ' overrides any size.
        If artS IsNot Nothing Then
            If artS.FormWidth <> 0 Then
                w = artS.FormWidth
                h = artS.FormHeight
            End If
            If artS.Maximized Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.Size = New Size(w, h)
            End If
        End If
        bIsLoading = False
        ' mbFormLoading stays True only while the threaded load is being started.
        LoadTransactionAccount_THREADED()
        mbFormLoading = False
    End Sub

    ''' <summary>
    ''' Draws the client name on the left from y = 44 in a 148-pixel-wide box. When not bIsNormal,
    ''' it also draws the account caption and the bold name right-aligned, at least 174 pixels wide.
    ''' For example, a name measuring 120 pixels starts 186 pixels from the panel's right edge. Only
    ''' the bold font and the brush created here are disposed; pnlMain.Font is borrowed.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        Dim f As System.Drawing.Font = pnlMain.Font
        Dim fb As New System.Drawing.Font(f, FontStyle.Bold)
        Dim stringbrush As Brush = New SolidBrush(pnlMain.ForeColor)
        Dim y As Integer = 44
        Dim x As Integer = 152
        If mClientName <> "" Then
            e.Graphics.DrawString("Client: " & mClientName, f, stringbrush, New RectangleF(6, y, x - 4, 64))
            y += 18
        End If
        If Not bIsNormal And TAcctName <> "" Then
            Dim intlength As Integer = e.Graphics.MeasureString(TAcctName, fb).Width
            intlength = Math.Max(174, intlength)
            e.Graphics.DrawString("Transaction Account Name:", f, stringbrush, pnlMain.Width - intlength - 12, 6)
            e.Graphics.DrawString(TAcctName, fb, stringbrush, pnlMain.Width - intlength - 12, 22)
        End If
        fb.Dispose()
        stringbrush.Dispose()
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As EventArgs) Handles gvmain.DoubleClick
        ViewDetailsToolStripMenuItem_Click(sender, New System.EventArgs)
    End Sub

    Private Sub dgMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgMain.KeyDown
        ' Enter with a selection acts like a double-click. Setting Handled stops the grid's own
        ' Enter handling.
        If e.KeyData = Keys.Enter And gvmain.SelectedRowsCount > 0 Then
            e.Handled = True
            dgMain_CellDoubleClick(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub dgMain_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseClick
        ' A click outside any row clears the selection.
        If gvmain.CalcHitInfo(New Point(e.X, e.Y)).RowHandle = DevExpress.XtraGrid.GridControl.InvalidRowHandle Then
            gvmain.ClearSelection()
        End If
        ' Invalidates the side strips and forces them to repaint at once.
        Invalidate(lRect)
        Invalidate(rRect)
        Update()
    End Sub

    Private Sub dgMain_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseDown
        Dim rId As Integer = gvmain.CalcHitInfo(New Point(e.X, e.Y)).RowHandle
        ' A right-click selects the row under the pointer, so a context menu acts on it. Negative
        ' handles, including the one for no row, are ignored.
        If e.Button = Windows.Forms.MouseButtons.Right And rId >= 0 Then
            gvmain.SelectRow(rId)
        End If
        Invalidate(lRect)
        Invalidate(rRect)
        Update()
    End Sub

#End Region

End Class
