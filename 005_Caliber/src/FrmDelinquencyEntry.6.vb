' Turns the rows of the grid `dgMain` into saved delinquency records, and loads or saves the
' user's column layout and sort choice from ini files under `gUserSettingsPath`.
' `PostEntriesGroupedThreaded` first asks the `GetNextBatchID` stored procedure for one batch for
' the whole run. For each tagged grid row it then finds the client's settings in
' `mARClientSettings`, turns the row's combo texts into IDs, saves a `Delinquency` with two
' actions, and links the selected AR transactions. It gathers errors in `mARErrors` instead of
' stopping. `LoadSettings` fills `arColumns` from `delinquencyentry.ini` or from built-in
' defaults, applies column order and visibility, and then calls `LoadSortSettings`, which reads
' the file that `SaveSortSettings` writes.
#Region " Imports "

Imports System.IO
Imports AlmeVo
Imports Common_Objects
#End Region
Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declares "

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Posts every tagged grid row under one new batch. A row is removed from the grid only after
    ''' its `Delinquency` saved, so a row that fails stays on screen with its error in `mARErrors`.
    ''' </summary>
    Private Sub PostEntriesGroupedThreaded()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Delinquency.Enter Account Delinquencies.Post", True)
        Dim stopWatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Rows that posted are collected here and removed only after the loop, so the row
            ' collection being walked is never changed during the walk.
            Dim adgs As New ArrayList

            ' One message variable is shared by every call below that can fail. After the batch
            ' call, any non-empty value stops the whole post.
            Dim error_message As String = ""
            Try

                Dim PARAM_BATCH As OleDb.OleDbParameter()
                Dim al_PARAM_BATCH As New ArrayList
                Dim iNewBatchID As Integer = 0

                'Create a new batch for the new collection entries

                al_PARAM_BATCH.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 2, "@BatchTypeID", ParameterDirection.Input, 0))
                ' Year, month and day are joined without zero padding. For example, month 3 and
                ' day 5 add "35" after the year.
                al_PARAM_BATCH.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, "Delinquency Process - " & Date.Today.Year & Date.Today.Month & Date.Today.Day, "@Desc", ParameterDirection.Input, 0))
                al_PARAM_BATCH.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, Date.Now(), "@BatchDate", ParameterDirection.Input, 0))
                al_PARAM_BATCH.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, "", "@SupText", ParameterDirection.Input, 0))
                al_PARAM_BATCH.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, DT.GetUsr.RefID, "@UserID", ParameterDirection.Input, 0))

                ' `ToArray` with an element type gives the typed `OleDbParameter()` array that the
                ' stored-procedure call takes.
                PARAM_BATCH = CType(al_PARAM_BATCH.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                ' Every `Delinquency` and action created below is stamped with the batch ID
                ' `iNewBatchID` that this call returns.
                DT.ExecuteSPScalarInteger("GetNextBatchID", PARAM_BATCH, iNewBatchID, error_message)
                If error_message <> "" Then
                    mARErrors.Add(error_message)
                    ' On a batch error no row is processed, `adgs` stays empty, and the grid is
                    ' left untouched.
                    Exit Try
                End If


                ' Rows without a tag are skipped. The tag carries the client ID and the AR
                ' transaction rows for the entry.
                For Each dgr As DataGridViewRow In GetDGRows_THREADSAFE(dgMain)
                    If GetDGRTag_THREADSAFE(dgMain, dgr) IsNot Nothing Then
                        Dim drt As DelDataRowTag = CType(dgr.Tag, DelDataRowTag)

                        'get the settings for the client
                        If drt.ClientID > 0 Then

                            Dim csrs As ClientSpecificRowSettings = Nothing



                            ' Linear search that takes the first settings object with a matching
                            ' client ID. A client with no settings leaves `csrs` as Nothing, and
                            ' the row is skipped without an error and stays in the grid.
                            For Each csrs_test As ClientSpecificRowSettings In mARClientSettings
                                If drt.ClientID = csrs_test.ClientID Then
                                    csrs = csrs_test
                                    Exit For
                                End If
                            Next

                            If csrs IsNot Nothing Then
                                'create the new collection entry and 
                                'set all it's properties based
                                '    on the client settings

                                Dim transAcctID As Integer = 0
                                ' The transaction account is matched by its displayed name. If no
                                ' name matches, `transAcctID` stays 0 and that 0 goes to the
                                ' `Delinquency` constructor.
                                For Each ta As TransactionAccount In csrs.TransAccounts
                                    If ta.TAcctName = GetDGCellValue_THREADSAFE(dgMain, dgr, colTransAccount.Index) Then
                                        transAcctID = ta.TAcctID
                                        Exit For
                                    End If
                                Next


                                Dim dgcbAcct As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, dgr, colAccount.Index)
                                Dim dgcbTransAcct As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, dgr, colTransAccount.Index)
                                Dim dgcbAddress As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, dgr, colAddress.Index)
                                Dim dgcbOwner As DataGridViewComboBoxCell = GetDGComboCellBYINDEX_THREADSAFE(dgMain, dgr, colOwner.Index)

                                'check for the account in the cell value
                                Dim acctIDX As Integer
                                ' Picks the row's unit account as an index. A filled account cell
                                ' is looked up in the account combo's items. Otherwise the index
                                ' comes from whichever of the owner and address columns is
                                ' visible, owner first. `IndexOf` gives -1 when the value is not
                                ' in the items.
                                If GetDGCellByIndex_THREADSAFE(dgMain, dgr, colAccount.Index).Value IsNot Nothing Then
                                    acctIDX = dgcbAcct.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, dgr, colAccount.Index).Value)
                                ElseIf colAccount.Visible = True AndAlso Not colOwner.Visible AndAlso Not colAddress.Visible Then
                                    acctIDX = dgcbAcct.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, dgr, colAccount.Index).Value)
                                ElseIf colOwner.Visible = True Then
                                    acctIDX = dgcbOwner.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, dgr, colOwner.Index).Value)
                                ElseIf colAddress.Visible = True Then
                                    acctIDX = dgcbAddress.Items.IndexOf(GetDGCellByIndex_THREADSAFE(dgMain, dgr, colAddress.Index).Value)
                                End If

                                Dim delProcessID As Integer = 0
                                Dim delProcessText As String = ""

                                ' Process and stage are matched by display text. With no match the
                                ' ID stays 0 and the text stays empty, and that empty text then
                                ' appears in the action descriptions below.
                                For Each li As ListItem In csrs.DelinquencyProcesses
                                    If li.Text = GetDGCellValue_THREADSAFE(dgMain, dgr, colDelProcess.Index) Then
                                        delProcessID = CType(li.Value, Integer)
                                        delProcessText = li.Text
                                        Exit For
                                    End If
                                Next


                                Dim delStageID As Integer = 0

                                Dim delStageText As String = ""
                                For Each li As ListItem In csrs.DelinquencyStages
                                    If li.Text = GetDGCellValue_THREADSAFE(dgMain, dgr, colStage.Index) Then
                                        delStageID = CType(li.Value, Integer)
                                        delStageText = li.Text
                                        Exit For
                                    End If
                                Next

                                ' A cell that can't be converted to a `Date` falls back to today
                                ' instead of failing the row.
                                Dim dteDelDate As Date
                                Try
                                    dteDelDate = CType(GetDGCellValue_THREADSAFE(dgMain, dgr, colDelinquencyDate.Index), Date)
                                Catch
                                    dteDelDate = Date.Today
                                End Try

                                ' Drops the time of day so the delinquency date and both action
                                ' dates fall at midnight.
                                dteDelDate = New Date(dteDelDate.Year,
                                                      dteDelDate.Month,
                                                      dteDelDate.Day,
                                                      0, 0, 0)

                                ' Uses the combo index as a position in `OBJAccounts`, so the
                                ' combo's items must be in the same order as that list. Any
                                ' exception inside the row loop lands in the outer `Catch`, which
                                ' ends the loop. Rows already saved are still removed.
                                Dim ua As UnitAccount = CType(csrs.OBJAccounts(acctIDX), UnitAccount)

                                Dim newDEL As New Delinquency.Delinquency(transAcctID, iNewBatchID)
                                newDEL.ClientID = csrs.ClientID
                                newDEL.GroupID = ua.GroupID
                                newDEL.UnitID = ua.UnitID
                                newDEL.UnitAccountID = ua.ID
                                newDEL.ProcessID = delProcessID
                                newDEL.DelinquencyDate = dteDelDate
                                newDEL.Description = ""

                                ' The manual flag cell must convert to `Boolean`. If it doesn't,
                                ' the exception ends the loop in the same way.
                                newDEL.IsManualProcessOnly = CType(GetDGCellValue_THREADSAFE(dgMain, dgr, colManual.Index), Boolean)
                                If newDEL.IsManualProcessOnly Then newDEL.ManualProcessReason = 2
                                ' AsOfDate reads the cell again without the time truncation, so it
                                ' keeps its time of day. A date that can't be read takes the
                                ' fallback date above.
                                Try
                                    newDEL.AsOfDate = CDate(GetDGCellValue_THREADSAFE(dgMain, dgr, colDelinquencyDate.Index))
                                Catch
                                    newDEL.AsOfDate = dteDelDate
                                End Try

                                ' Every AR transaction in the tag is added as a charge. Only the
                                ' ones marked Selected get linked by the updates further down.
                                For Each arDR As DataRow In drt.ARTransactions
                                    newDEL.Charges.Add(arDR)
                                Next


                                ' A new update list is built for each row, so each call to
                                ' `ExecuteMultipleASYNC` sends only this row's statements.
                                Dim ar_TranUpdates As New ArrayList

                                ' If the save fails, the row is not added to `adgs` and stays in
                                ' the grid. No actions or transaction links are written for it.
                                If Not newDEL.Save(error_message) Then
                                    mARErrors.Add(error_message)
                                Else
                                    ' Two actions are written for each new delinquency: an
                                    ' approval that records the process, then a stage advance.
                                    ' Both use the delinquency date and the row's stage, and
                                    ' neither sends a letter or statement or charges a fee.
                                    Dim newDELACT1 As New DelinquencyAction(newDEL.DelinquencyID, iNewBatchID)
                                    newDELACT1.Action = "Created New '" & delProcessText & "' process."
                                    newDELACT1.ActionDate = newDEL.DelinquencyDate
                                    newDELACT1.ActionType = Enums.DelinquencyActions.Approval
                                    newDELACT1.FeeAmount = 0
                                    newDELACT1.IncludeCoupon = False
                                    newDELACT1.OverrideMailMatrix = False
                                    newDELACT1.PDocID = 0
                                    newDELACT1.SendLetter = False
                                    newDELACT1.SendStatement = False
                                    newDELACT1.SendToAllUnitAddressess1 = False
                                    newDELACT1.StageID = delStageID
                                    newDELACT1.TemplateID = 0
                                    ' Each action joins the delinquency's `Actions` list before
                                    ' its own save, so it stays in the list even if the save
                                    ' fails.
                                    newDEL.Actions.Add(newDELACT1)
                                    ' An action that fails to save is logged and its message
                                    ' cleared, so a stale text can't be reported again later. The
                                    ' row still counts as posted.
                                    If Not newDELACT1.Save(error_message, DT) Then
                                        mARErrors.Add(error_message)
                                        error_message = ""
                                    End If

                                    Dim newDELACT2 As New DelinquencyAction(newDEL.DelinquencyID, iNewBatchID)
                                    newDELACT2.Action = "Advanced to Stage: " & delStageText
                                    newDELACT2.ActionDate = newDEL.DelinquencyDate
                                    newDELACT2.ActionType = Enums.DelinquencyActions.AdvanceStage
                                    newDELACT2.FeeAmount = 0
                                    newDELACT2.IncludeCoupon = False
                                    newDELACT2.OverrideMailMatrix = False
                                    newDELACT2.PDocID = 0
                                    newDELACT2.SendLetter = False
                                    newDELACT2.SendStatement = False
                                    newDELACT2.SendToAllUnitAddressess1 = False
                                    newDELACT2.StageID = delStageID
                                    newDELACT2.TemplateID = 0
                                    newDEL.Actions.Add(newDELACT2)
                                    If Not newDELACT2.Save(error_message, DT) Then
                                        mARErrors.Add(error_message)
                                        error_message = ""
                                    End If

                                    ' Only transactions whose Selected column converts to True are
                                    ' linked. The SQL is built by joining the integers that
                                    ' `iNull` returns into the statement text.
                                    For Each dRowARTrans As DataRow In drt.ARTransactions
                                        If xNullFunctions.bNull(dRowARTrans("Selected"), 0, True) Then
                                            ar_TranUpdates.Add("UPDATE Artransactions SET DelinquencyID = " & xNullFunctions.iNull(newDEL.DelinquencyID, 1, True) & " WHERE ARTransactionID = " & xNullFunctions.iNull(dRowARTrans("ARTransactionID"), 1, True))
                                        End If
                                    Next

                                    ' Sends this row's update list, which is empty when no
                                    ' transaction was selected. The row is queued for removal
                                    ' right after this call, whatever the outcome of the updates.
                                    DT.ExecuteMultipleASYNC(ar_TranUpdates, "")

                                    adgs.Add(dgr)

                                End If

                            End If

                        End If


                    End If
                Next


            Catch ex As Exception
                ' Records the message of whatever ended the loop. Rows already in `adgs` are still
                ' removed below.
                mARErrors.Add(ex.Message)
            End Try


            ' Errors while removing rows are swallowed, so a failed removal never hides the
            ' results of the post.
            Try

                For Each dgr As DataGridViewRow In adgs
                    RemoveDGVR_THREADSAFE(dgMain, dgr)
                Next
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Only failures outside the inner blocks reach this point. They are logged and
            ' rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies.Post")
        End Try
    End Sub


    ''' <summary>
    ''' A row is valid when it names a client, by name or code, and identifies a unit by at least
    ''' one of account, owner or address. For example, a client code plus an owner, with every other
    ''' cell empty, returns True.
    ''' </summary>
    Private Function IsValidRow(ByVal dgr As DataGridViewRow) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {dgr}, False)
        Dim stopWatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' `And` does not short-circuit, so both cells are read even when the first one is
            ' already non-empty.
            If GetDGCellValue_THREADSAFE(dgMain, dgr, colClientName.Index) = "" And GetDGCellValue_THREADSAFE(dgMain, dgr, colClientCode.Index) = "" Then Return False
            If GetDGCellValue_THREADSAFE(dgMain, dgr, colAccount.Index) = "" And GetDGCellValue_THREADSAFE(dgMain, dgr, colOwner.Index) = "" And GetDGCellValue_THREADSAFE(dgMain, dgr, colAddress.Index) = "" Then Return False
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds `arColumns`, applies display order and visibility to the grid columns, and then
    ''' loads the sort setting. Column items must exist before the `Show...` lines can set their
    ''' values.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", False)
        Dim stopWatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            arColumns.Clear()

            ' The file has two parts. Leading lines of the form `tag=Text:...` become column
            ' items. From the first line starting with `ShowClientName=` onward, every line is
            ' read as a setting.
            If File.Exists(gUserSettingsPath & "delinquencyentry.ini") Then

                Dim tr As StreamReader = New StreamReader(gUserSettingsPath & "delinquencyentry.ini")
                Dim linein As String = ""
                Dim blnRead As Boolean = False
                Do
                    Dim cnt As Integer = 0
                    ' `ReadLine` returns Nothing at end of file, and Visual Basic treats Nothing
                    ' as equal to "". So the loop ends at end of file and also at the first blank
                    ' line, and any lines after a blank line are ignored.
                    linein = tr.ReadLine()
                    If linein <> "" Then
                        If linein.StartsWith("ShowClientName=") Then
                            blnRead = True
                        End If

                        cnt += 1
                        If blnRead = False Then

                            Dim li As New ListItem

                            ' `"colOwner=Owner:1"` gives Tag `"colOwner"` and Text `"Owner"`. The
                            ' part after the colon is ignored. A line with no `=` makes
                            ' `splitter(1)` throw, and the error is logged and rethrown.
                            Dim splitter() As String = linein.Split("=")
                            Dim dateMembers() As String = splitter(1).Split(":")


                            li.Text = dateMembers(0)
                            ' Every column item starts out visible. The `Show...` lines later in
                            ' the file set the value for the five columns they name.
                            li.Value = True
                            li.Tag = splitter(0)
                            arColumns.Add(li)
                        Else
                            Dim splitter() As String = linein.Split("=")

                            If linein.StartsWith("ShowClientName=") Then
                                ' Each `Show...` line passes a column's display text and its flag,
                                ' parsed with `bNull`, to `SetListItemValue`.
                                SetListItemValue("Client Name", xNullFunctions.bNull(splitter(1), 0, True))
                            End If
                            If linein.StartsWith("ShowClientCode=") Then
                                SetListItemValue("Client Code", xNullFunctions.bNull(splitter(1), 0, True))
                            End If
                            If linein.StartsWith("ShowAccountNum=") Then
                                SetListItemValue("Account #", xNullFunctions.bNull(splitter(1), 0, True))
                            End If
                            If linein.StartsWith("ShowOwner=") Then
                                SetListItemValue("Owner", xNullFunctions.bNull(splitter(1), 0, True))
                            End If
                            If linein.StartsWith("ShowAddress=") Then
                                SetListItemValue("Address", xNullFunctions.bNull(splitter(1), 0, True))
                            End If

                            If linein.StartsWith("FontSize=") Then
                                ' The font size is read as an integer through `iNull` and the
                                ' style is reset to Regular. The header height is matched to the
                                ' first row only when the grid already has rows.
                                dgMain.Font = New System.Drawing.Font(dgMain.Font.FontFamily, CType(xNullFunctions.iNull(splitter(1), 0, True), Single), System.Drawing.FontStyle.Regular)
                                If dgMain.Rows.Count > 0 Then dgMain.ColumnHeadersHeight = dgMain.Rows(0).Height
                            End If

                        End If
                    End If
                Loop Until linein = ""

                tr.Close()
            Else
                ' Without a settings file, eleven columns are listed, all visible, in this order.
                ' Their display positions come from this order.
                Dim li As New ListItem

                li.Text = "Client Name"
                li.Value = True
                li.Tag = "colClientName"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Client Code"
                li.Value = True
                li.Tag = "colClientCode"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Account #"
                li.Value = True
                li.Tag = "colAccount"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Owner"
                li.Value = True
                li.Tag = "colOwner"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Address"
                li.Value = True
                li.Tag = "colAddress"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Transaction Account"
                li.Value = True
                li.Tag = "colTransAccount"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Delinquency Date"
                li.Value = True
                li.Tag = "colDelinquencyDate"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Process"
                li.Value = True
                li.Tag = "colDelProcess"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Stage"
                li.Value = True
                li.Tag = "colDelStage"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Manual"
                li.Value = True
                li.Tag = "colManual"
                arColumns.Add(li)

                li = New ListItem
                li.Text = "Transactions"
                li.Value = True
                li.Tag = "colTransactions"
                arColumns.Add(li)

            End If


            ' The selection column is pinned to position 0, so list item i gets position i + 1.
            ' For example, the third item (i = 2) goes to position 3.
            colSelected.DisplayIndex = 0
            colSelected.Visible = True
            For i As Integer = 0 To arColumns.Count - 1

                Dim coldge As DataGridViewColumn = GetColumn(CType(arColumns(i), ListItem))
                If coldge IsNot Nothing Then
                    Try

                        ' If a position can't be set, the column is moved to the last position
                        ' instead of failing the whole load.
                        coldge.DisplayIndex = i + 1
                    Catch ex As Exception
                        coldge.DisplayIndex = dgMain.Columns.Count - 1
                    End Try

                    ' A column's visibility comes from its item's `Value`, which was parsed from
                    ' the file or defaults to True.
                    coldge.Visible = CBool(CType(arColumns(i), ListItem).Value)
                End If


            Next i

            ' The sort setting is loaded after the columns are arranged.
            LoadSortSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    ''' <summary>
    ''' Reads `SortType=n` from the sort file into `mSortType`. Without the file, `mSortType` keeps
    ''' its current value. Reading stops at the first empty line, as in `LoadSettings`.
    ''' </summary>
    Private Sub LoadSortSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", False)
        Dim stopWatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If File.Exists(gUserSettingsPath & "delinquencyentrysort.ini") Then

                Dim tr As StreamReader = New StreamReader(gUserSettingsPath & "delinquencyentrysort.ini")
                Dim linein As String = ""

                Do
                    linein = tr.ReadLine()
                    If linein <> "" Then


                        Dim splitter() As String = linein.Split("=")

                        If linein.StartsWith("SortType=") Then
                            ' A value that can't be read becomes 0 through `iNull` before the cast
                            ' to `SortType`.
                            mSortType = CType(xNullFunctions.iNull(splitter(1), 0, True), SortType)
                        End If

                    End If
                Loop Until linein = ""

                tr.Close()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the sort file with one `SortType=` line that `LoadSortSettings` can read back.
    ''' </summary>
    Private Sub SaveSortSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", False)
        Dim stopWatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim fs As FileStream
            Try
                ' `FileMode.Create` truncates an existing file. Any I/O error in this block is
                ' swallowed by the empty `Catch`, so a failed save leaves no message.
                fs = New FileStream(gUserSettingsPath & "delinquencyentrysort.ini", FileMode.Create, FileAccess.ReadWrite)
                Dim sw As New StreamWriter(fs)
                ' `mSortType` is written as an integer through `iNull` with default 1.
                sw.WriteLine("SortType=" & xNullFunctions.iNull(mSortType, 1, True))

                sw.Flush()
                sw.Close()
                fs.Close()
                sw.Dispose()
                fs.Dispose()



            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stopWatch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

#End Region

End Class
