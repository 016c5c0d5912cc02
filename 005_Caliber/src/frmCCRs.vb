''' <summary>
''' Lists the current client's CC&amp;R records in a grid and lets the user view, add, edit, delete
''' and import them from an Excel sheet. LoadForm starts a BackgroundWorker whose DoWork runs
''' LoadCCRs, which queries the database and adds one row per record through the _THREADSAFE
''' helpers; each row's Tag holds its CCR object. When the worker finishes, RunWorkerCompleted sets
''' up the grid, applies role permissions and hides the progress label. The bReadonly flag set by
''' LoadPermissions then decides which toolbar buttons a grid click enables. ImportFile reads the
''' sheet row by row, saves each CCR, links optional knowledge-base categories and items, and then
''' reloads through LoadForm.
''' </summary>
Public Class frmCCRs
    ''' <summary>
    ''' Set by LoadPermissions after every load; when True, dgMain_Click keeps Edit and Delete
    ''' disabled even with a row selected.
    ''' </summary>
    Private bReadonly As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so that each new instance assigned in LoadForm is wired to the DoWork
    ''' and RunWorkerCompleted handlers below.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Public ReadOnly Property RowCount As Integer
        Get
            Return dgMain.RowCount
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base with an empty body, so nothing loads here; the grid is filled only when
    ''' LoadForm is called.
    ''' </summary>
    Public Overrides Sub LoadInitial()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns the position in AllRows of the first selected row, or -1 when nothing is selected,
    ''' so the result can be passed back to GetCCRAtIndex or SetSelectedRowToIndex.
    ''' </summary>
    Public Function GetSelectedRowIndex() As Integer
        Dim iIndex As Integer

        Try
            If dgMain.SelectedRows.Count > 0 Then
                iIndex = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))
            Else
                iIndex = -1
            End If

            Return iIndex
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the CCR object stored in the row's Tag by LoadCCRs. For an empty grid, or an index at
    ''' or past RowCount (for example 5 with 5 rows), it returns a new blank CCR instead of Nothing.
    ''' </summary>
    Public Function GetCCRAtIndex(iIndex As Integer) As Common_Objects.CCR

        Try
            If dgMain.RowCount > 0 AndAlso dgMain.RowCount > iIndex Then
                Return CType(dgMain.AllRows(iIndex).Tag, Common_Objects.CCR)
            Else
                Return New Common_Objects.CCR
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Indexes at or past RowCount are ignored, so the selection stays as it is.
    ''' </summary>
    Public Sub SetSelectedRowToIndex(iIndex As Integer)
        Try
            If dgMain.RowCount > iIndex Then
                dgMain.SelectRow(dgMain.AllRows(iIndex))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Stops any load already running before starting a new one, so two workers never fill the grid
    ''' at the same time.
    ''' </summary>
    Public Sub LoadForm()

        Try
            If Not bwLoad Is Nothing AndAlso bwLoad.IsBusy Then
                If Not bwLoad.CancellationPending Then
                    bwLoad.CancelAsync()
                End If
                ' Pumps messages while waiting, because the running worker's Invoke calls back
                ' into the UI thread would otherwise block and the worker could never finish.
                Do While bwLoad.IsBusy
                    Application.DoEvents()
                Loop
            End If

            ' Lays the progress label exactly over the grid so the grid is hidden while rows are
            ' added; RunWorkerCompleted hides it again.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
            End With

            lblProgress.Refresh()

            ' A fresh worker is made for each load; support for cancellation lets the next
            ' LoadForm call stop this one through the CancellationPending check in LoadCCRs.
            bwLoad = New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the worker thread when called from DoWork, and on the UI thread when called after
    ''' the New, View or Edit dialogs; the _THREADSAFE helpers handle both cases.
    ''' </summary>
    Private Sub LoadCCRs()
        Dim sCMD As String = ""
        Dim dsD As New DataSet, dr As DataRow, sCCR As String = ""
        Dim iCCR As Common_Objects.CCR

        Try
            ' The grid is cleared first so a reload replaces the rows instead of adding
            ' duplicates.
            ClearDGRows_THREADSAFE(dgMain)

            sCMD = "EXEC LoadCCRs " & AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)

            Globals.DT.SelectFill(sCMD, "CCR", dsD, sCCR)

            For Each dr In dsD.Tables("CCR").Rows
                ' Checked once per record, so a cancel leaves the grid with only the rows added so
                ' far.
                If bwLoad.CancellationPending Then Exit For

                iCCR = New Common_Objects.CCR(dr)

                Dim dgvr As New ControlsLib.DJDataGridViewRow

                With iCCR
                    ' The row keeps its CCR object in Tag; the View, Edit and Delete handlers and
                    ' GetCCRAtIndex read it back from there.
                    dgvr.Tag = iCCR

                    ' Cell order is Code, PageNumber, Text, which must match the grid's column
                    ' order.
                    CreateDGRow_THREADSAFE(dgMain, dgvr, {.Code, .PageNumber, .Text})
                    AddDGRow_THREADSAFE(dgMain, dgvr)
                End With
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' The user is read-only only when they have neither role; either role enables Import and New.
    ''' </summary>
    Private Sub LoadPermissions()

        Try
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage CC&Rs") And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client CC&Rs") Then
                tsbImport.Enabled = False
                tsbNew.Enabled = False
                bReadonly = True
            Else
                tsbImport.Enabled = True
                tsbNew.Enabled = True
                bReadonly = False
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' The file type comes from the text after the last dot of the chosen file name, so "data.xlsx"
    ''' gives "xlsx". Any other extension resets the status bar and cursor and stops with a message.
    ''' </summary>
    Private Sub ImportFile()
        Dim sExt As String = Me.ofd.FileName.Substring(Me.ofd.FileName.LastIndexOf(".") + 1), dsExcel As New DataSet, myConnection As OleDb.OleDbConnection, da As OleDb.OleDbDataAdapter, sCMD As String = "", sErr As String = "", dr As DataRow
        Dim sCatName As String, sItemName As String, sRequiredAction As String

        Try
            Globals.fMain.StatusText = "Importing CC&Rs..."
            Globals.fMain.StatusBarValue = 0

            Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            If sExt = "xls" Then
                ' In a 64-bit process the ACE provider is used even for .xls files, because Jet
                ' 4.0 is available only to 32-bit processes.
                If Environment.Is64BitProcess Then
                    ' With HDR=Yes the provider takes the first sheet row as column names, so row
                    ' 1 never shows up as data; IMEX=1 reads mixed-type columns as text.
                    myConnection = New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Me.ofd.FileName & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;""")
                Else
                    myConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.ofd.FileName & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;""")
                End If

            ElseIf sExt = "xlsx" Then
                myConnection = New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Me.ofd.FileName & ";Extended Properties=""Excel 12.0 Xml;HDR=Yes;IMEX=1;""")
            Else
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0

                Cursor.Current = Cursors.Default
                Cursor.Show()

                MsgBox("The file you selected is not an Excel spreadsheet.", MsgBoxStyle.Critical, "File Selection Error")

                Exit Sub
            End If

            Try
                Dim oleCmd = New OleDb.OleDbCommand("", myConnection)
                da = New OleDb.OleDbDataAdapter("", myConnection)
                dsExcel = New DataSet()

                ' A failure to open is reported with its own message and ends the import before
                ' any row is read.
                myConnection.Open()
            Catch ex As Exception
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0

                Cursor.Current = Cursors.Default
                Cursor.Show()

                MsgBox("Unable to open the selected Excel spreadsheet.  Please make sure it is not already opened by you or another user." & vbCrLf &
                       ex.Message, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End Try

            Try
                Dim sError As String = ""

                Dim Schema As DataTable = myConnection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "Table"})
                Dim ALLTables As New ArrayList

                ' Uses the first listed worksheet that is not named Instructions; if there is
                ' none, indexing (0) throws and the Catch below shows the format error.
                Dim SheetName As String = Schema.Select("Table_Name <> 'Instructions$'")(0)("Table_Name")
                Dim lRowIdx As Integer = 0

                sCMD = "SELECT * FROM [" & SheetName & "]"
                da.SelectCommand.CommandText = sCMD
                da.Fill(dsExcel, "ExcelData")

                For Each dr In dsExcel.Tables("ExcelData").Rows
                    sCatName = ""
                    sItemName = ""
                    sRequiredAction = ""

                    ' lRowIdx starts at 0 and is only ever increased, so this branch runs for
                    ' every row.
                    If lRowIdx >= 0 Then
                        ' For 10 data rows the bar shows 10 for the first row (index 0) and 100
                        ' for the last (index 9), while the text counts from "0 of 9".
                        Globals.fMain.StatusBarValue = (((lRowIdx + 1) * 100) / dsExcel.Tables("ExcelData").Rows.Count)
                        Globals.fMain.StatusText = "Importing CC&Rs (" & lRowIdx & " of " & (dsExcel.Tables("ExcelData").Rows.Count - 1) & ")"

                        Application.DoEvents()

                        Dim iCCR = New Common_Objects.CCR, sComment As String = "", bSaved As Boolean = False

                        ' Column D is optional; a sheet with only three columns throws here, the
                        ' error is swallowed and the comment stays empty.
                        Try
                            sComment = AlmeVo.xNullFunctions.sNull(dr(3), 0, True)
                        Catch ex As Exception
                        End Try

                        iCCR.Code = AlmeVo.xNullFunctions.sNull(dr(0), 0, True)
                        iCCR.Text = AlmeVo.xNullFunctions.sNull(dr(1), 0, True)
                        iCCR.PageNumber = AlmeVo.xNullFunctions.sNull(dr(2), 0, True)
                        iCCR.Comment = sComment
                        iCCR.ClientID = Globals.gCore.CurrentClient.ClientID

                        ' Rows with no code or no text are skipped without a message.
                        If iCCR.Code <> "" And iCCR.Text <> "" Then
                            ' Looks up an undeleted CCR with the same code for this client and
                            ' puts its ID into iCCR.CCRID before Save, so importing a code again
                            ' goes to that existing record.
                            sCMD = "SELECT c.CCRID FROM CCRs c WHERE c.ClientID = " & AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True) & " AND c.Code = " & AlmeVo.xNullFunctions.sNull(iCCR.Code, 1, True) & " AND c.IsDeleted = 0"

                            If Not Globals.DT.SelectScalarInteger(sCMD, iCCR.CCRID, sErr) Then
                                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                ' Exit Sub here still runs the Finally block, which closes the
                                ' connection and resets the status bar, but the LoadForm reload at
                                ' the end is skipped.
                                Exit Sub
                            Else
                                ' A failed save only shows a message. The loop goes on, but the
                                ' category and item linking for this row is skipped.
                                bSaved = iCCR.Save(sError)
                                If Not bSaved Then MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            End If

                            ' Category, item and required action are read only when all seven
                            ' columns A through G are present, because dr(4) to dr(6) would fail
                            ' on a narrower sheet.
                            If bSaved AndAlso dsExcel.Tables("ExcelData").Columns.Count > 6 Then
                                Dim lCatID As Integer = 0, lItemID As Integer = 0

                                sCatName = AlmeVo.xNullFunctions.sNull(dr(4), 0, True)
                                sItemName = AlmeVo.xNullFunctions.sNull(dr(5), 0, True)
                                sRequiredAction = AlmeVo.xNullFunctions.sNull(dr(6), 0, True)

                                If sCatName <> "" Then
                                    sCMD = "SELECT kbc.KBCatID FROM KBCategories kbc WHERE CategoryName = " & AlmeVo.xNullFunctions.sNull(sCatName, 1, True) & " AND (IsDeleted = 0 OR IsDeleted IS NULL)"

                                    If Not Globals.DT.SelectScalarInteger(sCMD, lCatID, sError) Then
                                        MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        Exit Sub
                                    Else
                                        ' A result of 0 means no matching category exists, so one
                                        ' is inserted and lCatID takes the new ID returned by
                                        ' InsertUnique.
                                        If lCatID = 0 Then
                                            sCMD = "INSERT INTO KBCategories (CategoryName, KBCatType, CreatedBy) VALUES (" & AlmeVo.xNullFunctions.sNull(sCatName, 1, True) & ",0," & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"
                                            If Not Globals.DT.InsertUnique(sCMD, sErr, lCatID) Then
                                                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                Exit Sub
                                            End If
                                        End If

                                        If sItemName <> "" Then
                                            sCMD = "SELECT KBItemID FROM KBItems WHERE KBCatID = " & AlmeVo.xNullFunctions.iNull(lCatID, 1, True) & " AND ItemName = " & AlmeVo.xNullFunctions.sNull(sItemName, 1, True) & " AND (IsDeleted = 0 OR IsDeleted IS NULL)"
                                            If Not Globals.DT.SelectScalarInteger(sCMD, lItemID, sError) Then
                                                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                Exit Sub
                                            Else
                                                ' A new item is inserted with the sheet's required
                                                ' action; an existing item keeps its row but its
                                                ' RequiredAction is overwritten with the sheet
                                                ' value, even when that cell is empty.
                                                If lItemID = 0 Then
                                                    sCMD = "INSERT INTO KBItems (ItemName, KBCatID, KBItemType, RequiredAction) VALUES (" & AlmeVo.xNullFunctions.sNull(sItemName, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(lCatID, 1, True) & ", 0, " & AlmeVo.xNullFunctions.sNull(sRequiredAction, 1, True) & ")"
                                                    If Not Globals.DT.InsertUnique(sCMD, sErr, lItemID) Then
                                                        MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                        Exit Sub
                                                    End If
                                                Else
                                                    sCMD = "UPDATE KBItems SET RequiredAction = " & AlmeVo.xNullFunctions.sNull(sRequiredAction, 1, True) & " WHERE KBItemID = " & AlmeVo.xNullFunctions.iNull(lItemID, 1, True)
                                                    If Not Globals.DT.Update(sCMD, sErr) Then
                                                        MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                        Exit Sub
                                                    End If
                                                End If

                                                If lItemID > 0 Then
                                                    Dim lItemAssID As Integer = 0

                                                    ' Counts existing links between this CCR, client and
                                                    ' item so the same assignment is not inserted twice
                                                    ' when a sheet is imported again.
                                                    sCMD = "SELECT COUNT(*) FROM CCRAssignments WHERE CCRID = " & AlmeVo.xNullFunctions.iNull(iCCR.CCRID, 1, True) & " AND ClientID = " & AlmeVo.xNullFunctions.iNull(iCCR.ClientID, 1, True) & " AND KBItemID = " & AlmeVo.xNullFunctions.iNull(lItemID, 1, True)

                                                    If Not Globals.DT.SelectScalarInteger(sCMD, lItemAssID, sError) Then
                                                        MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                        Exit Sub
                                                    End If

                                                    If lItemAssID = 0 Then
                                                        sCMD = "INSERT INTO CCRAssignments (CCRID, ClientID, KBItemID) VALUES (" & AlmeVo.xNullFunctions.iNull(iCCR.CCRID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(iCCR.ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(lItemID, 1, True) & ")"
                                                        If Not Globals.DT.Insert(sCMD, sError) Then
                                                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                            Exit Sub
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    lRowIdx += 1
                Next
            Catch ex As Exception
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0

                Cursor.Current = Cursors.Default
                Cursor.Show()

                MsgBox("An error occurred while attempting to open this spreadsheet. Please make sure the spreadsheet is in the correct format.", MsgBoxStyle.Critical, "Spreadsheet Format Error")
            Finally
                myConnection.Close()

                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0

                Cursor.Current = Cursors.Default
                Cursor.Show()
            End Try

            ' Reloads the grid so imported records appear.
            Me.LoadForm()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' If called from the worker thread, it re-calls itself through Invoke on the form's UI thread,
    ''' and the grid is then cleared there.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(dg As ControlsLib.DJDataGridView)
        Try
            Dim d As DEL_ClearDGRows

            If dg.InvokeRequired Then
                d = New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, dg)
            Else
                dg.ClearDG()
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Same marshalling as ClearDGRows_THREADSAFE; CreateCells builds the row's cells from the
    ''' grid's columns and the values in obj.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, obj() As Object)
        Try
            Dim d As DEL_CreateDGRow

            If dg.InvokeRequired Then
                d = New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, dg, dgvr, obj)
            Else
                dgvr.CreateCells(dg, obj)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Invoke waits until the UI thread has added the row, so LoadCCRs moves to the next record
    ''' only after this one is in the grid.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(dg As ControlsLib.DJDataGridView, dgvr As ControlsLib.DJDataGridViewRow)
        Try
            Dim d As DEL_AddDGRow

            If dg.InvokeRequired Then
                d = New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(d, dg, dgvr)
            Else
                dg.Rows.Add(dgvr)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' An exception rethrown here does not reach the caller; the BackgroundWorker passes it to
    ''' RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        Try
            Me.LoadCCRs()

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after every load, including a cancelled one, so permissions and the
    ''' progress label are reset each time.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted

        Try
            dgMain.SetProperties()
            dgMain.ClearSelection()

            Me.LoadPermissions()

            lblProgress.Visible = False

            ' A load failure is shown only after the grid setup above has run on whatever rows
            ' were added.
            If Not e.Error Is Nothing Then
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Opens the editor when the last grid click enabled Edit, otherwise opens the read-only view.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick

        Try
            If Me.tsbEdit.Enabled Then
                Me.tsbEdit.PerformClick()
            Else
                Me.tsbView.PerformClick()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The button states come from the selection and bReadonly at the moment of the click; they are
    ''' not updated on other selection changes.
    ''' </summary>
    Private Sub dgMain_Click(sender As Object, e As System.EventArgs) Handles dgMain.Click

        Try
            Me.tsbView.Enabled = (dgMain.SelectedRows.Count > 0)
            Me.tsbEdit.Enabled = (dgMain.SelectedRows.Count > 0 And Not bReadonly)
            Me.tsbDelete.Enabled = (dgMain.SelectedRows.Count > 0 And Not bReadonly)

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Passing Nothing with the final True opens frmCCR for a new record; the grid is reloaded only
    ''' when the dialog returns OK.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As System.EventArgs) Handles tsbNew.Click
        Dim iCCR As Common_Objects.CCR = Nothing

        Try
            With New frmCCR(iCCR, Globals.gCore.CurrentClient.ClientID, Me, True)
                If .ShowDialog = DialogResult.OK Then
                    Me.LoadCCRs()
                End If
            End With

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The final False argument opens the selected CCR in frmCCR for viewing; an OK result reloads
    ''' the whole grid.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As System.EventArgs) Handles tsbView.Click
        Dim dgvr As DataGridViewRow, iCCR As Common_Objects.CCR

        Try
            If dgMain.SelectedRows.Count > 0 Then
                dgvr = dgMain.SelectedRows(0)
                iCCR = dgvr.Tag
                With New frmCCR(iCCR, Globals.gCore.CurrentClient.ClientID, Me, False)
                    dgvr.Tag = iCCR
                    If .ShowDialog = DialogResult.OK Then
                        Me.LoadCCRs()
                    End If
                End With
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same as tsbView_Click but passes True, which opens the selected CCR for editing.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As System.EventArgs) Handles tsbEdit.Click
        Dim dgvr As DataGridViewRow, iCCR As Common_Objects.CCR

        Try
            If dgMain.SelectedRows.Count > 0 Then
                dgvr = dgMain.SelectedRows(0)
                iCCR = dgvr.Tag
                With New frmCCR(iCCR, Globals.gCore.CurrentClient.ClientID, Me, True)
                    dgvr.Tag = iCCR
                    If .ShowDialog = DialogResult.OK Then
                        Me.LoadCCRs()
                    End If
                End With
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The row is removed from the grid only after iCCR.Delete succeeds, and without a reload; on
    ''' failure the row stays and the error text is shown.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As System.EventArgs) Handles tsbDelete.Click
        Dim iCCR As Common_Objects.CCR, sErr As String

        Try
            If dgMain.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to delete this CC&R?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    iCCR = dgMain.SelectedRows(0).Tag
                    sErr = ""

                    If Not iCCR.Delete(sErr) Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    dgMain.RemoveRow(dgMain.SelectedRows(0))
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The column layout shown here matches what ImportFile reads: A to D by position for the CCR,
    ''' and E to G only when all seven columns exist.
    ''' </summary>
    Private Sub tsbImport_Click(sender As Object, e As EventArgs) Handles tsbImport.Click
        Try
            If MsgBox("You may import the CC&R's from a Microsoft Excel spreadsheet.  You can also use this same import process for simultaneously importing the violation knowledgebase along with the CC&R's which will automatically perform the associations between violation items and CC&R. The format of this spreadsheet must be as follows:" &
                      vbCrLf & vbCrLf &
                      "   - Column A: CC&R Code" & vbCrLf &
                      "   - Column B: CC&R Text" & vbCrLf &
                      "   - Column C: Page Number (optional)" & vbCrLf &
                      "   - Column D: Comment (optional)" & vbCrLf &
                      "   - Column E: Violation Category (optional)" & vbCrLf &
                      "   - Column F: Violation Item (optional)" & vbCrLf &
                      "   - Column G: Action Required (optional)" & vbCrLf &
                      "   - Row 1: For column headers and will be ignored" & vbCrLf & vbCrLf &
                      "Do you wish to proceed?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Import CC&R's") = MsgBoxResult.Yes Then

                If ofd.ShowDialog = DialogResult.OK Then
                    If ofd.FileName.EndsWith(".xls") Or ofd.FileName.EndsWith(".xlsx") And IO.File.Exists(ofd.FileName) Then
                        Me.ImportFile()
                    End If
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Only the size follows the grid here; the position is set again by LoadForm each time the
    ''' label is shown.
    ''' </summary>
    Private Sub frmCCRs_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        Try
            If lblProgress.Visible Then
                lblProgress.Size = dgMain.Size
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The delegate signatures match the _THREADSAFE helpers so each helper can pass itself to
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGRows(dg As ControlsLib.DJDataGridView)
    Private Delegate Sub DEL_CreateDGRow(dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, obj() As Object)
    Private Delegate Sub DEL_AddDGRow(dg As ControlsLib.DJDataGridView, dgvr As ControlsLib.DJDataGridViewRow)
End Class
