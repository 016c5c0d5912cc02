' Shows the transaction accounts of the current unit account in a grid filled from the
' LoadUnitTransactionAccountSummary stored procedure, and opens a chosen account in a detail
' dialog. LoadUnitTransactionAccounts builds each grid row with a TransactionAccount in its Tag.
' It also keeps zero-balance, non-default accounts as HiddenRow entries in mZeroBalAccounts, so
' the show/hide toggle can add or remove them without querying again. The toggle state lives in
' the lazily loaded Settings object, which is read from and written to tacctsum.ini in the user
' settings path and mirrored by the Down state of bbiShowHideZeroBalance. mRentalGroup is set on
' each load and decides whether OpenAccount uses the rental dialog or the general one; after
' either dialog closes, the grid is reloaded and the previous row index is reselected.
Imports System.Collections.Generic
Imports System.IO
Imports ControlsLib
Imports Common_Objects
Imports AccountsDashboard

''' <summary>
''' Fields sit beside the regions that use them: mTAcctSumSettings under Settings, mZeroBalAccounts
''' under Show/Hide Zero Balance, and mRentalGroup under Events.
''' </summary>
Public Class frmUnitAccountTransactionAccounts


    ''' <summary>
    ''' Public entry point that rebuilds the grid for whatever Globals.gCore.CurrentUnitAccount
    ''' holds at the time of the call, so the current unit account must be set before calling.
    ''' </summary>
    Public Sub SelectUnitAccount()
        ' Each Sub in the form follows this pattern: Enter with the MethodInfo found by
        ' reflection, then Fault and rethrow on error, then Log the elapsed milliseconds in
        ' Finally, so timing is recorded whether the body succeeds or fails. The empty type array
        ' selects the parameterless overload.
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("SelectUnitAccount", {}), $"Account Dashboard.Accounting Summary", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadUnitTransactionAccounts()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("SelectUnitAccount", {}), ex)
            ' Throw without an argument rethrows the same exception with its stack trace intact,
            ' so the caller still sees the failure after it is logged.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("SelectUnitAccount", {}), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub
    Private Sub LoadUnitTransactionAccounts()
        ' Private members are found only with the NonPublic and Instance binding flags; the empty
        ' type array picks the parameterless signature.
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("LoadUnitTransactionAccounts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), $"Account Dashboard.Accounting Summary", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim showZeroBalanceTAccts As Boolean = True
            ' Reading Settings here runs LoadSetting on the first load. LoadSetting sets
            ' bbiShowHideZeroBalance.Down from the saved file before the row loop below checks
            ' that button.
            showZeroBalanceTAccts = Settings.ShowZeroBalanceTAccts
            Dim cat As Enums.CaliberMainModules = Globals.gCore.CurrentClient.MainModule
            ' mRentalGroup is recomputed on each load, here and from the MainModule column
            ' below. While it is True, OpenAccount takes the rental dialog path.
            mRentalGroup = (cat = Enums.CaliberMainModules.Rentals)

            ' Stays 0 when there is no current unit account, and that 0 is passed to the
            ' procedure.
            Dim unitAcctID As Integer = 0
            Dim err As String = ""
            Dim ds As New DataSet
            Dim sQuery As String = ""


            ' The hidden-row list is rebuilt on every load, so it only ever holds
            ' TransactionAccount objects that belong to rows created by this load. The toggle
            ' handler matches rows by those exact object references.
            mZeroBalAccounts = New ArrayList

            If Globals.gCore.CurrentUnitAccount IsNot Nothing Then unitAcctID = Globals.gCore.CurrentUnitAccount.ID
            sQuery = "EXEC LoadUnitTransactionAccountSummary " & xNullFunctions.iNull(unitAcctID, 1, True)
            ' When SelectFill reports failure, the grid is not cleared and keeps its previous
            ' rows, while FilterRows and SetProperties below still run.
            If Globals.DT.SelectFill(sQuery, "Sum", ds, err) Then
                dgMain.ClearDG()
                For Each r As DataRow In ds.Tables("Sum").Rows

                    ' The MainModule column is optional. A single row marked Rentals turns
                    ' mRentalGroup on, and nothing in the loop turns it back off. For example,
                    ' rows with modules 0, Rentals, 0 leave it True.
                    If r.Table.Columns.Contains("MainModule") Then
                        Dim module1 As Enums.CaliberMainModules = CType(xNullFunctions.iNull(r("MainModule"), 0, True), Enums.CaliberMainModules)
                        If module1 = Enums.CaliberMainModules.Rentals Then mRentalGroup = True

                    End If
                    Dim row As New ControlsLib.DJDataGridViewRow
                    ' This TransactionAccount becomes the row Tag. OpenAccount and the TAcctID
                    ' searches cast the Tag back to this type to read it.
                    Dim ta As New Common_Objects.TransactionAccount
                    ta.TAcctID = xNullFunctions.iNull(r("TAcctID"), 0, True)
                    ta.TAcctName = xNullFunctions.sNull(r("TAcctName"), 0, True)
                    ta.IsDefault = xNullFunctions.bNull(r("IsDefault"), 0, True)
                    Dim hasExceptions As Boolean = False
                    ' HasException is optional; when the column is absent the flag stays False.
                    If r.Table.Columns.Contains("HasException") Then
                        hasExceptions = xNullFunctions.bNull(r("HasException"), 0, True)
                    End If

                    row.Tag = ta
                    Dim obj() As Object
                    ' With an AlternateStatus column each row gets six cells: number, name,
                    ' balance, delinquency, alternate status and the exception flag. Without it,
                    ' the row gets only the first four. A default account's name is prefixed with
                    ' "*", so a default "Rent" account shows as "*Rent".
                    If r.Table.Columns.Contains("AlternateStatus") = True Then
                        obj = {xNullFunctions.sNull(r("AccountNumber"), 0, True), IIf(xNullFunctions.bNull(r("IsDefault"), 0, True), "*", "") & xNullFunctions.sNull(r("TAcctName"), 0, True), xNullFunctions.decNull(r("Balance"), 0, True, Nothing), xNullFunctions.sNull(r("DelinquencyStatus"), 0, True), xNullFunctions.sNull(r("AlternateStatus"), 0, True), hasExceptions}
                    Else
                        obj = {xNullFunctions.sNull(r("AccountNumber"), 0, True), IIf(xNullFunctions.bNull(r("IsDefault"), 0, True), "*", "") & xNullFunctions.sNull(r("TAcctName"), 0, True), xNullFunctions.decNull(r("Balance"), 0, True, Nothing), xNullFunctions.sNull(r("DelinquencyStatus"), 0, True)}
                    End If
                    ' Default accounts and accounts with a non-zero balance always get cells. A
                    ' non-default account with balance 0 is stored as a HiddenRow and gets cells
                    ' only when the toggle is not Down. For example, balance 0.00 with IsDefault
                    ' False and Down True results in a list entry only.
                    If ta.IsDefault Or xNullFunctions.decNull(r("Balance"), 0, True, Nothing) <> 0 Then
                        row.CreateCells(dgMain, obj)
                    Else
                        ' The HiddenRow reuses the same TransactionAccount instance as the grid
                        ' row, which is what lets the hide branch of the toggle find this row
                        ' again with a reference comparison.
                        Dim hRow As New HiddenRow
                        hRow.Tag = row.Tag
                        hRow.ObjArray = obj
                        mZeroBalAccounts.Add(hRow)
                        If bbiShowHideZeroBalance.Down = False Then row.CreateCells(dgMain, obj)
                    End If

                Next
            End If

            ' Runs after the rows are filled so that the Alt Status column visibility reflects
            ' this load's data.
            FilterRows()
            dgMain.SetProperties()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("LoadUnitTransactionAccounts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("LoadUnitTransactionAccounts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Only decides whether the Alt Status column is visible. It becomes visible as soon as any row
    ''' holds a non-empty "Alt Status" value, and scanning stops at the first such row. With no
    ''' rows, the column is hidden.
    ''' </summary>
    Private Sub FilterRows()
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("FilterRows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), $"Account Dashboard.Accounting Summary", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim hasAltStatus As Boolean = False
            'Alt status column visibility
            For Each dr As DataGridViewRow In dgMain.AllRows
                Dim obj As Object = dgMain.GetRowData(dr)
                If xNullFunctions.sNull(dgMain.GetRowData(dr)("Alt Status"), 0, True) <> "" Then
                    hasAltStatus = True
                    Exit For
                End If
            Next

            ' colAltStatus is shown only when hasAltStatus was set; every other case hides it,
            ' including after a reload that drops the last alternate status.
            dgMain.SetColumnVisible(colAltStatus.Index, hasAltStatus)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("FilterRows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("FilterRows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub


#Region "Settings"
    ''' <summary>
    ''' Stays Nothing until the Settings property is first read; that first read loads the file.
    ''' </summary>
    Private mTAcctSumSettings As TAcctSumSettings = Nothing

    ''' <summary>
    ''' Keeps what is needed to rebuild a zero-balance row: its TransactionAccount Tag and the cell
    ''' values passed to CreateCells. The toggle uses this to show the row again without a query.
    ''' </summary>
    Private Class HiddenRow
        Private mTag As Common_Objects.TransactionAccount
        Private obj() As Object
        Public Property Tag() As Common_Objects.TransactionAccount
            Get
                Return mTag
            End Get
            Set(ByVal value As Common_Objects.TransactionAccount)
                mTag = value
            End Set
        End Property

        Public Property ObjArray() As Object()
            Get
                Return obj
            End Get
            Set(ByVal value As Object())
                obj = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the single zero-balance preference. SaveSetting writes only the text of this Boolean
    ''' to tacctsum.ini, and LoadSetting parses that text back.
    ''' </summary>
    <Serializable()> _
        Private Class TAcctSumSettings

        ''' <summary>
        ''' The default of True means zero-balance accounts are shown when no setting has been
        ''' saved.
        ''' </summary>
        Private mShowZeroBalanceTAccts As Boolean = True
        Public Property ShowZeroBalanceTAccts() As Boolean
            Get
                Return mShowZeroBalanceTAccts
            End Get
            Set(ByVal value As Boolean)
                mShowZeroBalanceTAccts = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Loads the settings lazily on first access. Later reads return the cached object, so the file
    ''' is read only once per form instance, and changes made elsewhere to the file afterwards are
    ''' not picked up.
    ''' </summary>
    Private ReadOnly Property Settings() As TAcctSumSettings
        Get
            If mTAcctSumSettings Is Nothing Then LoadSetting()
            Return mTAcctSumSettings
        End Get
    End Property

    ''' <summary>
    ''' The file is expected to contain "True" or "False". If it is missing, cannot be read or
    ''' cannot be parsed, the setting falls back to True. The Down state and caption of the toggle
    ''' button are then synced to the setting.
    ''' </summary>
    Private Sub LoadSetting()
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("LoadSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), $"Account Dashboard.Accounting Summary", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sFileName As String

            Try
                ' The path is built from gUserSettingsPath, so each user settings folder keeps its
                ' own preference.
                sFileName = Globals.gUserSettingsPath & "\tacctsum.ini"
                If File.Exists(sFileName) Then

                    Using fs As New FileStream(sFileName, FileMode.Open, FileAccess.Read)
                        Using reader As New StreamReader(fs)
                            Dim showZeroBalance As Boolean = True
                            mTAcctSumSettings = New TAcctSumSettings()
                            ' Trim removes the line break or spaces around the value, and
                            ' Boolean.TryParse ignores case. For example, "false" followed by a
                            ' newline becomes False. Text such as "0" fails to parse, so the value
                            ' stays True.
                            If Boolean.TryParse(reader.ReadToEnd().Trim(), showZeroBalance) Then
                                mTAcctSumSettings.ShowZeroBalanceTAccts = showZeroBalance
                            End If
                        End Using
                    End Using
                Else
                    mTAcctSumSettings = New TAcctSumSettings()
                    'Default settings
                    mTAcctSumSettings.ShowZeroBalanceTAccts = True
                End If
            Catch ex As Exception
                ' Any exception while opening or reading the file lands here and resets the
                ' settings to the default of True.
                mTAcctSumSettings = New TAcctSumSettings()
                'Default settings
                mTAcctSumSettings.ShowZeroBalanceTAccts = True
            End Try
            'Load values from settings

            Try
                If mTAcctSumSettings IsNot Nothing Then
                    ' Down means hiding, so it is the inverse of ShowZeroBalanceTAccts. The
                    ' caption names the action the next click will perform: with Down True it
                    ' reads "Show...".
                    bbiShowHideZeroBalance.Down = Not mTAcctSumSettings.ShowZeroBalanceTAccts
                    If bbiShowHideZeroBalance.Down Then
                        bbiShowHideZeroBalance.Caption = "Show Zero Balance Transaction Accounts"
                    Else
                        bbiShowHideZeroBalance.Caption = "Hide Zero Balance Transaction Accounts"
                    End If
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("LoadSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("LoadSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces tacctsum.ini with the current Boolean as plain text. It is called from the toggle
    ''' handler after the grid has been updated. Any exception during the write is caught and
    ''' dropped, so the toggle click still completes.
    ''' </summary>
    Private Sub SaveSetting()
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("SaveSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), $"Account Dashboard.Accounting Summary", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fName As String
            Dim fs As FileStream

            Try

                fName = Globals.gUserSettingsPath & "\tacctsum.ini"
                If File.Exists(fName) = True Then
                    ' The old file is deleted before FileMode.Create opens a fresh one.
                    File.Delete(fName)
                End If
                fs = New FileStream(fName, FileMode.Create, FileAccess.ReadWrite)
                Dim writer As New StreamWriter(fs)

                ' Boolean.ToString writes "True" or "False", which is the format LoadSetting's
                ' TryParse reads back.
                writer.Write(Settings.ShowZeroBalanceTAccts.ToString())
                writer.Flush()
                fs.Flush()
                fs.Close()
                fs.Dispose()

            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("SaveSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("SaveSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub
#End Region

#Region "Double Click"
    ''' <summary>
    ''' The clicked cell in e is not consulted; OpenAccount works on the current selection, so a
    ''' double click acts on whatever row is selected.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), $"Account Dashboard.Accounting Summary", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            OpenAccount()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

#End Region


#Region "selection changed"
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), $"Account Dashboard.Accounting Summary", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' bbiView is enabled only while at least one row is selected; OpenAccount checks the
            ' selection count again itself.
            bbiView.Enabled = dgMain.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub
#End Region

#Region "View"
    Private Sub bbiView_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiView.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("bbiView_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), $"Account Dashboard.Accounting Summary", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            OpenAccount()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("bbiView_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("bbiView_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected account in one of two dialogs and reloads the grid after the dialog
    ''' closes. If the user lacks the "AR Transactions" role property, a message is shown and
    ''' nothing is opened. If no row is selected, the method also does nothing.
    ''' </summary>
    Private Sub OpenAccount()
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), $"Account Dashboard.Accounting Summary", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If SharedObjects.Globals.gUsr.CheckRoleProperty("AR Transactions", True) = False Then
                MsgBox("The current user lacks sufficient permissions to access this feature.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                ' Exit Try leaves through Finally, so the timing log is still written for early
                ' exits.
                Exit Try
            End If
            If dgMain.SelectedRows.Count <= 0 Then Exit Try

            If mRentalGroup = True Then
                ' Taken before the Tags are swapped below, because after the swap the Tag of each
                ' row is an array instead of a TransactionAccount.
                Dim ta1 As Common_Objects.TransactionAccount = CType(dgMain.SelectedRows(0).Tag, Common_Objects.TransactionAccount)
                Dim nRows As List(Of DataGridViewRow) = dgMain.AllRows

                ' TList records the original Tags in nRows order, so TList(i) belongs to nRows(i)
                ' when the Tags are restored.
                Dim TList As New ArrayList()
                For Each dr As DataGridViewRow In nRows
                    TList.Add(dr.Tag)
                    Dim row As DataRow = CType(dgMain.GetRowData(dr), DataRow)

                    ' Each row passed to the rental dialog carries a three-element Tag: the
                    ' original TransactionAccount, the row's DataRow from GetRowData, and Nothing.
                    dr.Tag = New Object() {dr.Tag, row, Nothing}
                Next

                Dim f As New frmRentalUnitTransactionAccount(nRows, False) With {
                        .Location = Globals.fMain.Location,
                        .Size = Globals.fMain.Size
                    }

                With f
                    .LoadForm(Globals.gCore.CurrentUnitAccount, ta1, True)
                End With
                f.ShowDialog()

                For Each dr As DataGridViewRow In nRows
                    ' Puts each original TransactionAccount back by position. Until this loop
                    ' runs, code that casts a Tag to TransactionAccount would fail on these rows.
                    dr.Tag = TList(nRows.IndexOf(dr))
                Next

                ' The index is captured before the reload and the same position is selected
                ' afterwards. If the reload returns fewer rows, for example index 3 with only 2
                ' rows, the out-of-range exception is caught and nothing is selected.
                Dim indx1 As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))
                LoadUnitTransactionAccounts()
                dgMain.ClearSelection()
                Try
                    dgMain.SelectRow(dgMain.AllRows(indx1))
                Catch ex As Exception

                End Try

                ' Skips the general dialog path below; control goes to Finally.
                Exit Try
            End If

            Dim ta As Common_Objects.TransactionAccount
            ta = CType(dgMain.SelectedRows(0).Tag, Common_Objects.TransactionAccount)

            ' The general dialog gets no row list, is told whether zero-balance accounts are
            ' currently hidden through HideBalanceZeroAccount, and loads from the database.
            Dim f1 As New frmTransactionAccount(CType(Nothing, List(Of DataGridViewRow)), False) With {
                .HideBalanceZeroAccount = bbiShowHideZeroBalance.Down,
                .LoadFromDb = True,
                .Location = Globals.fMain.Location,
                .Size = Globals.fMain.Size
            }

            With f1
                .LoadForm(Globals.gCore.CurrentUnitAccount, ta, True)
            End With
            f1.ShowDialog()
            ' Uses the same reselect-by-index approach as the rental path after the dialog closes,
            ' with out-of-range indexes ignored.
            Dim indx As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))
            LoadUnitTransactionAccounts()
            dgMain.ClearSelection()
            Try
                dgMain.SelectRow(dgMain.AllRows(indx))
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the first row whose TransactionAccount has the given TAcctID. If no row matches,
    ''' nothing happens. The dialog is loaded, and the grid is reloaded and reselected by index,
    ''' before ShowDialog is called, so the refresh happens as the dialog opens rather than after it
    ''' closes.
    ''' </summary>
    Public Sub OpenAccount(ByVal TAcctID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", {GetType(Integer)}), $"Account Dashboard.Accounting Summary", New Object() {TAcctID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dr As DataGridViewRow In dgMain.AllRows
                ' The cast expects every row Tag to be a TransactionAccount, which holds except
                ' while OpenAccount's rental path has the Tags swapped.
                If CType(dr.Tag, Common_Objects.TransactionAccount).TAcctID = TAcctID Then
                    dgMain.SelectRow(dr)
                    Dim f As New frmTransactionAccount(dgMain.AllRows, False) With {
                        .Location = Globals.fMain.Location,
                        .Size = Globals.fMain.Size
                    }
                    f.LoadForm(Globals.gCore.CurrentUnitAccount, dgMain.SelectedRows(0).Tag, True)
                    Dim indx As Integer = dgMain.SelectedRows(0).Index
                    LoadUnitTransactionAccounts()
                    dgMain.ClearSelection()
                    Try
                        dgMain.SelectRow(dgMain.AllRows(indx))
                    Catch ex As Exception

                    End Try
                    f.ShowDialog()
                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", {GetType(Integer)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", {GetType(Integer)}), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the account with the given TAcctID through LoadFormFromSearchResults, with arID
    ''' identifying the item to show. Exceptions from ShowDialog are caught and dropped. The grid is
    ''' not reloaded afterwards.
    ''' </summary>
    Public Sub OpenAccount(ByVal TAcctID As Integer, ByVal arID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", {GetType(Integer), GetType(Integer)}), $"Account Dashboard.Accounting Summary", New Object() {TAcctID, arID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dr As DataGridViewRow In dgMain.AllRows
                If CType(dr.Tag, Common_Objects.TransactionAccount).TAcctID = TAcctID Then
                    dgMain.SelectRow(dr)
                    Dim f As New frmTransactionAccount(dgMain.AllRows, True) With {
                        .Location = Globals.fMain.Location,
                        .Size = Globals.fMain.Size
                    }
                    f.LoadFormFromSearchResults(Globals.gCore.CurrentUnitAccount, TAcctID, arID, True)
                    Try
                        f.ShowDialog()
                    Catch ex As Exception

                    End Try

                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", {GetType(Integer), GetType(Integer)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenAccount", {GetType(Integer), GetType(Integer)}), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the two-argument OpenAccount, but loads the unit account from UnitAccountID
    ''' instead of using the current global one, and asks the dialog to start the returned item
    ''' wizard. The row is still located by TAcctID in this grid.
    ''' </summary>
    Public Sub OpenReturnedItemWizard(ByVal TAcctID As Integer, ByVal arID As Integer, ByVal UnitAccountID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenReturnedItemWizard", {GetType(Integer), GetType(Integer), GetType(Integer)}), $"Account Dashboard.Accounting Summary", New Object() {TAcctID, arID, UnitAccountID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dr As DataGridViewRow In dgMain.AllRows
                If CType(dr.Tag, Common_Objects.TransactionAccount).TAcctID = TAcctID Then
                    dgMain.SelectRow(dr)
                    Dim UnitAccount As Common_Objects.UnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(UnitAccountID)

                    ' LoadUnit runs only when the unit account loaded but has no Unit. If
                    ' LoadUnitAccount returns Nothing, Nothing is passed on to the dialog.
                    If UnitAccount IsNot Nothing AndAlso UnitAccount.Unit Is Nothing Then
                        Dim err As String = ""
                        UnitAccount.LoadUnit(err)
                    End If
                    Dim f As New frmTransactionAccount(dgMain.AllRows, True) With {
                        .Location = Globals.fMain.Location,
                        .Size = Globals.fMain.Size
                    }
                    f.LoadFormFromSearchResults(UnitAccount, TAcctID, arID, True)
                    ' Set after LoadFormFromSearchResults and before ShowDialog, so the flag is in
                    ' place when the dialog is shown.
                    f.LoadReturnedItemWizard = True
                    Try
                        f.ShowDialog()
                    Catch ex As Exception

                    End Try

                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenReturnedItemWizard", {GetType(Integer), GetType(Integer), GetType(Integer)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenReturnedItemWizard", {GetType(Integer), GetType(Integer), GetType(Integer)}), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub


    ''' <summary>
    ''' Same flow as OpenAccount with TAcctID and arID, with OpenThisTransaction set on the dialog
    ''' before it is shown.
    ''' </summary>
    Public Sub OpenTransaction(ByVal TAcctID As Integer, ByVal arID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenTransaction", {GetType(Integer), GetType(Integer)}), $"Account Dashboard.Accounting Summary", New Object() {TAcctID, arID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dr As DataGridViewRow In dgMain.AllRows
                If CType(dr.Tag, Common_Objects.TransactionAccount).TAcctID = TAcctID Then
                    dgMain.SelectRow(dr)
                    Dim f As New frmTransactionAccount(dgMain.AllRows, True) With {
                        .Location = Globals.fMain.Location,
                        .Size = Globals.fMain.Size
                    }

                    f.LoadFormFromSearchResults(Globals.gCore.CurrentUnitAccount, TAcctID, arID, True)
                    f.OpenThisTransaction = True

                    Try
                        f.ShowDialog()
                    Catch ex As Exception

                    End Try

                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenTransaction", {GetType(Integer), GetType(Integer)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("OpenTransaction", {GetType(Integer), GetType(Integer)}), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub
#End Region


#Region "Show/Hide Zero Balance"
    ''' <summary>
    ''' Holds every zero-balance, non-default account from the last load, whether or not it is
    ''' currently shown; the list itself is not changed when rows are added or removed.
    ''' </summary>
    Private mZeroBalAccounts As ArrayList
    ''' <summary>
    ''' Reads Down as the state after the click: Down True means hide zero balances. The handler
    ''' updates Settings and the caption, adds or removes the zero-balance rows, refreshes the Alt
    ''' Status column, and then saves the preference.
    ''' </summary>
    Private Sub bbiShowHideZeroBalance_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiShowHideZeroBalance.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("bbiShowHideZeroBalance_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), $"Account Dashboard.Accounting Summary", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bbiShowHideZeroBalance.Down = True Then

                Settings.ShowZeroBalanceTAccts = False
                bbiShowHideZeroBalance.Caption = "Show Zero Balance Transaction Accounts"
            Else
                Settings.ShowZeroBalanceTAccts = True
                bbiShowHideZeroBalance.Caption = "Hide Zero Balance Transaction Accounts"
            End If
            If bbiShowHideZeroBalance.Down = False Then
                ' Each hidden entry is recreated as a new grid row with the same
                ' TransactionAccount Tag and cell values, so a later hide can still match it by
                ' reference.
                For Each hr As HiddenRow In mZeroBalAccounts
                    Dim row As New ControlsLib.DJDataGridViewRow
                    row.Tag = hr.Tag
                    row.CreateCells(dgMain, hr.ObjArray)
                Next
            Else
                'The transaction account grid retains the shown/hidden status of $0.00 transaction accounts
                Dim zeroRowFound As New ArrayList()
                ' Matching rows are collected first and removed in a second loop, so AllRows is
                ' not changed while it is being enumerated.
                For Each row As DataGridViewRow In dgMain.AllRows
                    For Each zRow As HiddenRow In mZeroBalAccounts
                        ' Is compares object references, so only rows built from the same
                        ' TransactionAccount instance are removed, even if another row has equal
                        ' field values.
                        If zRow.Tag Is row.Tag Then
                            zeroRowFound.Add(row)
                        End If
                    Next
                Next
                For Each zerorow As DataGridViewRow In zeroRowFound
                    dgMain.RemoveRow(zerorow)
                Next
            End If

            ' Runs after the rows change, because adding or removing zero-balance rows can add or
            ' remove the only non-empty Alt Status value.
            FilterRows()
            SaveSetting()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("bbiShowHideZeroBalance_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("bbiShowHideZeroBalance_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub


#End Region

#Region "Events"


    ''' <summary>
    ''' Sizes the grid to fill the form below the bar dock control. For example, an 800x600 form
    ''' with a 30-pixel dock gives a 798x568 grid. Anchoring is turned off while the size is set,
    ''' and pending messages are processed before the four-side anchors are restored.
    ''' </summary>
    Private Sub frmUnitAccountTransactionAccounts_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("frmUnitAccountTransactionAccounts_Resize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), $"Account Dashboard.Accounting Summary", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.Anchor = AnchorStyles.None
            dgMain.Size = New Size(Width - 2, Height - 2 - (StandaloneBarDockControl1.Height))
            Application.DoEvents()
            dgMain.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("frmUnitAccountTransactionAccounts_Resize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("frmUnitAccountTransactionAccounts_Resize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

    ''' <summary>
    ''' Set by LoadUnitTransactionAccounts on each load; when True, OpenAccount uses the rental
    ''' dialog path.
    ''' </summary>
    Private mRentalGroup As Boolean = False

    ''' <summary>
    ''' Only records entry and timing, because the Try body is empty.
    ''' </summary>
    Private Sub frmUnitAccountTransactionAccounts_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitAccountTransactionAccounts).GetMethod("frmUnitAccountTransactionAccounts_VisibleChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), $"Account Dashboard.Accounting Summary", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitAccountTransactionAccounts).GetMethod("frmUnitAccountTransactionAccounts_VisibleChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitAccountTransactionAccounts).GetMethod("frmUnitAccountTransactionAccounts_VisibleChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, $"Account Dashboard.Accounting Summary")
        End Try
    End Sub

#End Region



End Class
