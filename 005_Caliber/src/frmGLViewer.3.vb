' Part of the general ledger viewer form. It turns ledger rows into grid cell values, sets the
' read-only flag from the user's roles, paints the client and account header, and handles events
' from the main and detail grids. Selecting a main-grid row sets which toolbar and context-menu
' actions are enabled and, when the details panel is open, reloads the other lines of that
' transaction. Double-clicking a detail line switches the viewer to that line's account.
' mIsReadOnly, set by LoadPermissions, gates the editing actions, while mCurAccount and mCurClient
' feed the header painting. Each method logs its entry, its timing and any fault through
' MethodTimeLogger, and rethrows errors unchanged.
Imports System.Reflection
Imports DevExpress.XtraBars
Imports AlmeVo

Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the cell values of one main-grid row in column order: posting date as short date
    ''' text, GLID, source label, description, long description, cost center, signed amount and
    ''' reconciled flag, followed by the running balance and fiscal-year balance supplied by the
    ''' caller.
    ''' </summary>
    Private Function LoadDGR(dr As DataRow, balance As Decimal, fyBalance As Decimal) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {dr, balance, fyBalance}, False)

        ' The timing covers the whole body, and the Finally block logs the elapsed milliseconds
        ' whether the body returns or throws.
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ar As New ArrayList
            ar.Add(CDate(dr.Item("PostingDate")).ToShortDateString)
            ar.Add(iNull(dr.Item("GLID"), 0, True))
            ' Any Source value not listed in the cases below shows an empty label.
            Select Case CType(iNull(dr.Item("Source"), 0, True), CaliberData.GeneralLedgerEntry.GLSources)
                Case CaliberData.GeneralLedgerEntry.GLSources.AP
                    ar.Add("AP")
                Case CaliberData.GeneralLedgerEntry.GLSources.AR
                    ar.Add("AR")
                Case CaliberData.GeneralLedgerEntry.GLSources.BankRec
                    ar.Add("Bank Rec")
                Case CaliberData.GeneralLedgerEntry.GLSources.GL
                    ar.Add("GL")
                Case CaliberData.GeneralLedgerEntry.GLSources.OtherDep
                    ar.Add("Other Dep")
                Case CaliberData.GeneralLedgerEntry.GLSources.DepEntry
                    ar.Add("Dep Entry")
                Case Else
                    ar.Add("")
            End Select
            ar.Add(sNull(dr.Item("Description"), 0, True))
            ar.Add(sNull(dr.Item("LongDescription"), 0, True))
            ar.Add(sNull(dr.Item("CostCenterName"), 0, True))
            ' VB evaluates And before Or, so the amount keeps its sign when DebitPositive and
            ' Debit agree and is negated when they differ. For example, an Amount of 50 on a
            ' credit line (Debit False) of a debit-positive account shows as -50. Both IIf
            ' branches are always evaluated.
            ar.Add(IIf(bNull(dr.Item("DebitPositive"), 0, True) And bNull(dr.Item("Debit"), 0, True) Or Not bNull(dr.Item("DebitPositive"), 0, True) And Not bNull(dr.Item("Debit"), 0, True), decNull(dr.Item("Amount"), 0, True, Nothing), -decNull(dr.Item("Amount"), 0, True, Nothing)))
            ar.Add(IIf(bNull(dr.Item("Reconciled"), 0, True), True, False))
            ar.Add(balance)
            ar.Add(fyBalance)
            Return ar.ToArray(GetType(Object))
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace after the
            ' fault is logged.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Not binds tighter than And, so the user is read-only only when both role checks fail;
    ''' holding either role allows editing.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)

        Dim sw = Stopwatch.StartNew()

        Try
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Journal Entries") Then mIsReadOnly = True Else mIsReadOnly = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a two-column header. Client and account sit at a fixed left offset, and category and
    ''' type sit in a second column placed 120 pixels past the wider of the two bold values.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            Dim gRegular = Font
            Dim gBold As New Font(Font.FontFamily, Font.Size, FontStyle.Bold)
            Dim brushRegular As New SolidBrush(ForeColor)
            Dim brushBold As New SolidBrush(ForeColor)

            Dim gfx As Graphics = e.Graphics
            Dim clientTitle As String = ""
            If Not mCurClient Is Nothing Then clientTitle = mCurClient.Name

            ' Widths are measured in the bold font, wrapped to the panel width, because these
            ' values are drawn bold.
            Dim size As SizeF = gfx.MeasureString(clientTitle, gBold, pnlMain.Width)
            Dim wth As Single = size.Width

            ' mCurAccount is read without a Nothing check, so an account must be set before the
            ' panel paints. The client, by contrast, falls back to an empty title.
            size = gfx.MeasureString(mCurAccount.AccountNumber & IIf(mCurAccount.AccountNumber <> "" And mCurAccount.AccountName <> "", " - ", "") & mCurAccount.AccountName, gBold, pnlMain.Width)
            Dim wth2 = size.Width

            ' Example: bold widths of 150 and 200 give pos2 = 320, so the second-column labels
            ' start at x 320 and their values at x 440. The Single result is converted to Integer.
            Dim pos2 As Integer = Math.Max(wth, wth2) + 120

            gfx.DrawString("Client:", gRegular, brushRegular, 12, 9)
            gfx.DrawString(clientTitle, gBold, brushBold, 70, 9)
            gfx.DrawString("Account:", gRegular, brushRegular, 12, 29)
            ' The " - " separator appears only when number and name are both non-empty, so number
            ' 1000 with an empty name draws just 1000.
            gfx.DrawString(mCurAccount.AccountNumber & IIf(mCurAccount.AccountNumber <> "" And mCurAccount.AccountName <> "", " - ", "") & mCurAccount.AccountName, gBold, brushBold, 70, 29)

            gfx.DrawString("Account Category:", gRegular, brushRegular, pos2, 9)
            gfx.DrawString(mCurAccount.CategoryName, gBold, brushBold, pos2 + 120, 9)
            gfx.DrawString("Account Type:", gRegular, brushRegular, pos2, 29)
            gfx.DrawString(mCurAccount.AccountTypeName, gBold, brushBold, pos2 + 120, 29)

            gfx = Nothing
            ' Only the objects created here are disposed; gRegular is the form's own Font and
            ' stays with the form.
            gBold.Dispose()
            brushRegular.Dispose()
            brushBold.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub bbiDetails_DownChanged(sender As Object, e As ItemClickEventArgs) Handles bbiDetails.DownChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' When the button is down, the details panel takes a quarter of the form's height, for
            ' example 200 pixels on an 800-pixel form; when it is released, the panel collapses to
            ' zero.
            If bbiDetails.Down Then pnlDetails.Height = Height * 0.25 Else pnlDetails.Height = 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMainGL.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' Double-clicking a ledger row runs the same action as the View button.
            bbiView.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMainGL.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            Dim src As String

            ' All three actions start disabled, so an empty selection, or a source other than GL
            ' and OtherDep, leaves them off.
            bbiCopyToJE.Enabled = False
            bbiEdit.Enabled = False
            bbiReverse.Enabled = False

            If dgMainGL.SelectedRows.Count > 0 Then
                ' Descriptions of any posting may be edited by users who are not read-only.
                bbiEdit.Enabled = Not mIsReadOnly
                ' Details are fetched here only while the panel is shown, since
                ' bbiDetails_DownChanged only resizes the panel.
                If bbiDetails.Down Then
                    LoadDetails()
                End If
                ' The stored Source is compared as a GLSources value: the enum's name list holds
                ' other names of the same values (APInvoice, Misc ...), so a position in it is not the value.
                Dim srcValue As CaliberData.GeneralLedgerEntry.GLSources = CType(iNull(CType(dgMainGL.SelectedRows.Item(0).Tag, DataRow).Item("Source"), 0, True), CaliberData.GeneralLedgerEntry.GLSources)
                If (srcValue = CaliberData.GeneralLedgerEntry.GLSources.GL Or srcValue = CaliberData.GeneralLedgerEntry.GLSources.OtherDep) And Not mIsReadOnly Then
                    bbiCopyToJE.Enabled = True
                    bbiEdit.Enabled = True
                    bbiReverse.Enabled = True
                End If
            End If

            ' The context-menu items mirror the toolbar buttons once the rules above have been
            ' applied.
            EditEntryToolStripMenuItem.Enabled = bbiEdit.Enabled
            ReverseEntryToolStripMenuItem.Enabled = bbiReverse.Enabled
            AddNewEntryToolStripMenuItem.Enabled = bbiCopyToJE.Enabled
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the detail grid with every line that LoadGLTransactionDetails returns for the
    ''' selected row's transaction, and needs a main-grid row to be selected. Each detail row keeps
    ''' its DataRow in Tag for dgDetails_CellDoubleClick.
    ''' </summary>
    Private Sub LoadDetails()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)

        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet, err As String = "", cmdstr As String = ""

            cmdstr = "EXEC LoadGLTransactionDetails " & iNull(CType(dgMainGL.SelectedRows.Item(0).Tag, DataRow).Item("TransactionID"), 1, True)
            Globals.DT.SelectFill(cmdstr, "TD", ds, err)

            dgDetails.ClearDG()
            For Each dr As DataRow In ds.Tables("TD").Rows
                Dim dgr As New ControlsLib.DJDataGridViewRow
                dgr.Tag = dr
                ' The columns are GLID, account as "number - name", cost center, description,
                ' debit and credit. The amount goes in the debit column when Debit is true and in
                ' the credit column otherwise, with the other cell holding an empty string.
                dgr.CreateCells(dgDetails, New Object() {iNull(dr("GLID"), 0, True), sNull(dr.Item("AccountNumber"), 0, True) & IIf(sNull(dr.Item("AccountNumber"), 0, True) <> "" And sNull(dr.Item("AccountName"), 0, True) <> "", " - ", "") & sNull(dr.Item("AccountName"), 0, True), sNull(dr("CostCenterName"), 0, True), sNull(dr("Description"), 0, True), IIf(bNull(dr.Item("Debit"), 0, True), decNull(dr.Item("Amount"), 0, True, Nothing), ""), IIf(Not bNull(dr.Item("Debit"), 0, True), decNull(dr.Item("Amount"), 0, True, Nothing), "")})
            Next
            dgDetails.SetProperties()
            dgDetails.ClearSelection()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer to the account of the double-clicked detail line, then reloads the main
    ''' grid and repaints the header.
    ''' </summary>
    Private Sub dgDetails_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDetails.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            If dgDetails.SelectedRows.Count > 0 Then
                Dim ds As New DataSet, err As String = "", dr As DataRow, cmdstr As String = ""
                dr = CType(dgMainGL.SelectedRows.Item(0).Tag, DataRow)

                ' The transaction ID is read from the main grid into the form's curTransID field
                ' before LoadTransactions rebuilds that grid.
                curTransID = CInt(iNull(dr.Item("TransactionID"), 0, True))
                cmdstr = "EXEC LoadGLAccount " & iNull(CType(dgDetails.SelectedRows.Item(0).Tag, DataRow).Item("AccountID"), 1, True)
                Globals.DT.SelectFill(cmdstr, "TD", ds, err)
                ' Only the first returned row is used; if LoadGLAccount returns no rows,
                ' mCurAccount keeps the previous account.
                For Each dr In ds.Tables("TD").Rows
                    mCurAccount = New Common_Objects.Account(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
                    Exit For
                Next
                LoadTransactions()
                pnlMain.Refresh()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the source record for AR and AP postings only; rows from any other source do nothing.
    ''' </summary>
    Private Sub OpenTransactionRecord()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)

        Dim sw = Stopwatch.StartNew()

        Try
            Dim dr As DataRow

            If dgMainGL.SelectedRows.Count > 0 Then
                dr = CType(dgMainGL.SelectedRows.Item(0).Tag, DataRow)
                Select Case CInt(dr.Item("Source"))
                    Case CaliberData.GeneralLedgerEntry.GLSources.AR
                        LoadARTransaction()
                    Case CaliberData.GeneralLedgerEntry.GLSources.AP
                        LoadAPTransaction()
                End Select
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a non-modal deposit entry batch viewer for the selected row's transaction. It needs a
    ''' selected main-grid row and mCurClient to be set, since neither is checked.
    ''' </summary>
    Private Sub OpenDepositEntryRecord()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.GL Viewer", False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' This local curTransID hides the form's field of the same name, so the field is left
            ' unchanged. An ID of zero or less opens nothing.
            Dim curTransID As Integer = CInt(iNull(CType(dgMainGL.SelectedRows.Item(0).Tag, DataRow).Item("TransactionID"), 0, True))
            If curTransID > 0 Then
                Dim deBatch As New frmDepositEntryBatchViewer(curTransID, mCurClient.ClientID)
                deBatch.Show()
                deBatch.BringToFront()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

End Class
