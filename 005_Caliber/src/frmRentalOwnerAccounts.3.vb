' Partial form class behind the owner accounts list of the rental group dashboard: it fills
' dgAccounts with the current group's unit accounts and dgRentalAccounts with its rental accounts,
' and keeps the grid selection and gCore.CurrentUnitAccount in step, raising
' SelectedUnitAccountChanged. Toolbar buttons depend on both role checks and selection:
' LoadPermissions sets bReadOnly, which SelectionChanged later reads to enable Edit and Delete.
' LoadFormSettings sets the Prior Owners toggle that LoadUnitAccounts reads to hide non-current
' accounts, so it should run before the grid is loaded. Every method wraps its body in the same
' timing pattern: it logs entry, logs any exception with Fault and rethrows it, and logs the
' elapsed milliseconds in Finally.
Imports APVBCheckPrinting

Imports DevExpress.XtraBars

Imports SharedObjects.Globals

Imports AlmeVo

Imports SharedObjects.Config


Imports ControlsLib.FormFunctions

Partial Public Class frmRentalOwnerAccounts
    Inherits Common_Objects.ToolboxBase

#Region "Settings"

#End Region

    ''' <summary>
    ''' Selects the first row whose tagged UnitAccount has the given ID; if no row matches, the
    ''' current selection is left as it was. Each row's Tag must hold a UnitAccount, or the cast
    ''' throws and the exception is logged and rethrown.
    ''' </summary>
    Public Sub SelectUnitAccount(ByVal UnitAccountID As Integer)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {UnitAccountID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dgr As DataGridViewRow In dgAccounts.AllRows

                If UnitAccountID = CType(dgr.Tag, Common_Objects.UnitAccount).ID Then
                    dgAccounts.SelectRow(dgr)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Finally also runs after the early Exit Sub, so the elapsed time is logged whether or
            ' not a match was found.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

#Region "Loading"

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Users without the manage role get a read-only view, and bReadOnly is what
            ' SelectionChanged checks before enabling Edit and Delete.
            If Not gUsr.CheckRoleProperty("Manage Unit Owner Accounts") Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            If bReadOnly Then
                bbiNew.Enabled = False
                bbiEdit.Enabled = False
                bbiDelete.Enabled = False
                bbiChangeOfOwner.Enabled = False
            Else
                bbiNew.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both grids for gCore.CurrentGroup, tries to keep the previously selected account
    ''' selected, and sets gCore.CurrentUnitAccount to whatever row ends up selected.
    ''' </summary>
    Private Sub LoadUnitAccounts()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim errMsg As String = ""
            Dim ds As DataSet = New DataSet
            Dim SelectedID As Integer = 0
            Dim sSQL As String = ""
            Dim SelectedRow As DataGridViewRow = Nothing



            Dim ex As Exception

            Dim bHasAltStatus As Boolean

            ' The selected ID is captured before the grid is cleared so the same account can be
            ' reselected after reload; it stays 0 when nothing was selected.
            Try
                If dgAccounts.SelectedRows.Count > 0 Then _
                    SelectedID = CType(dgAccounts.SelectedRows.Item(0).Tag, Common_Objects.UnitAccount).ID

            Catch ex
                'in case no units are in the lookupoffice, leaves dgSelectedRows empty
            End Try
            dgAccounts.ClearDG()

            ' Hidden here and shown again further down only if some account has alternate status
            ' text.
            colAltStatus.Visible = False

            ' With no current group the account grid stays empty and no query runs.
            If gCore.CurrentGroup IsNot Nothing Then
                sSQL = "EXEC LoadGroupUnitAccounts " & iNull(gCore.CurrentGroup.ID, 1) & ", " & iNull(Common_Objects.UnitAccount.AccountTypes.noType, 1)
                DT.SelectFill(sSQL, "UA", ds, errMsg)
                For Each dr As DataRow In ds.Tables("UA").Rows
                    Dim UA As New Common_Objects.UnitAccount(dr, False)
                    Dim dgr As New ControlsLib.DJDataGridViewRow

                    Dim StartEnd As String = ""
                    Dim PrimaryContact As String = ""
                    ' The primary contact is loaded separately for each account, so this makes one
                    ' extra call per row.
                    UA.LoadPrimaryContact(errMsg)
                    If UA.PrimaryContact IsNot Nothing Then
                        PrimaryContact = UA.PrimaryContact.DisplayName
                    End If
                    ' The text becomes "start - end" only when the end date is on or after the
                    ' start date; any other end date, such as one earlier than the start, gives
                    ' "start - Current", and no start date leaves the cell blank.
                    If IsDate(UA.StartDate) Then
                        StartEnd = CType(UA.StartDate, Date).ToShortDateString
                        If dNull(UA.EndDate) >= dNull(UA.StartDate) Then
                            StartEnd &= " - " & CType(UA.EndDate, Date).ToShortDateString
                        Else
                            StartEnd &= " - Current"
                        End If
                    End If


                    dgr.Tag = UA
                    ' bLoading is forced True while cells are created so SelectionChanged treats
                    ' any selection event as part of loading, then restored to its earlier value
                    ' rather than to False.
                    Dim BL As Boolean = bLoading
                    bLoading = True
                    dgr.CreateCells(dgAccounts, New Object() {UA.AccountNumber, StartEnd, PrimaryContact, UA.AlternateStatus})
                    bLoading = BL

                    ' With Prior Owners up, only current accounts are visible; the hidden rows
                    ' still count in AllRows.
                    dgr.Visible = bbiPriorOwners.Down Or UA.IsCurrent

                    ' Matches on ID rather than reference because each reload builds new
                    ' UnitAccount objects.
                    If UA.ID = SelectedID Then SelectedRow = dgr
                Next
                ds.Dispose()
                ds = Nothing
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End If

            ' gCore.CurrentUnitAccount is set directly here because SelectionChanged clears it
            ' while bLoading is set; no SelectedUnitAccountChanged event is raised on this path.
            If SelectedRow IsNot Nothing Then
                dgAccounts.SelectRow(SelectedRow)
                gCore.CurrentUnitAccount = CType(SelectedRow.Tag, Common_Objects.UnitAccount)
            Else

                ' With no remembered row, the first row in AllRows is chosen, provided the grid
                ' reports at least one row.
                If dgAccounts.AllRows.Count > 0 AndAlso dgAccounts.RowCount > 0 Then
                    dgAccounts.SelectRow(dgAccounts.AllRows(0))
                    gCore.CurrentUnitAccount = CType(dgAccounts.AllRows(0).Tag, Common_Objects.UnitAccount)
                End If

            End If

            ' Stops at the first row with non-empty alternate status; for example, if only the
            ' third row has a value, the column is shown.
            bHasAltStatus = False
            For Each dgr In dgAccounts.AllRows
                If dgAccounts.GetCellValue(dgr, colAltStatus.Index) = "" Then Continue For
                bHasAltStatus = True
                Exit For
            Next
            colAltStatus.Visible = bHasAltStatus

            bbiChangeOfOwner.Enabled = (dgAccounts.RowCount > 0)

            ' The status letter button needs both the company setting and the escrow role; if
            ' either is missing, it is hidden.
            If gMgmtCO.UseResaleDocs And gUsr.CheckRoleProperty("Generate Escrow Documents") Then
                bbiStatusLetter.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                bbiStatusLetter.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

            If gCore.CurrentGroup IsNot Nothing Then
            ds = New DataSet
            ' The rental grid is cleared only when the query succeeds, so a failed query leaves
            ' the earlier rows on screen.
            sSQL = "EXEC [LoadRentalUnitAccounts] " & iNull(gCore.CurrentGroup.ID, 1)
            If DT.SelectFill(sSQL, "RA", ds, errMsg) Then
                dgRentalAccounts.ClearDG()
                For Each dr As DataRow In ds.Tables("RA").Rows
                    ' Unlike dgAccounts, these rows are tagged with the UnitID (0 when null)
                    ' instead of a UnitAccount object.
                    Dim dgr As New ControlsLib.DJDataGridViewRow With {.Tag = iNull(dr("UnitID"), 0)}
                    dgr.CreateCells(dgRentalAccounts, GetDGArray(dr))
                Next
            End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cell values for one rental account row in column order: rental identifier,
    ''' account number, then the formatted balance; changing the order here changes which column
    ''' each value lands in.
    ''' </summary>
    Private Function GetDGArray(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts",
                                    New Object() {dr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aList As New ArrayList()
            With aList
                .Add(sNull(dr("RentalIdentifier"), 0))
                .Add(sNull(dr("AccountNumber"), 0))
                .Add(FormatCurrency(decNull(dr("Balance")), , , , , "$"))
            End With
            Return aList.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Function

    ''' <summary>
    ''' True when the user holds either the full or the limited contact role; Or evaluates both
    ''' checks every time.
    ''' </summary>
    Private Function CanEditContacts() As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return gUsr.CheckRoleProperty("Manage Unit Contacts") Or gUsr.CheckRoleProperty("Manage Unit Contacts (limited)")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Function

#Region "Settings"

    ''' <summary>
    ''' Restores saved form settings and applies the Prior Owners toggle, which LoadUnitAccounts
    ''' uses to decide row visibility.
    ''' </summary>
    Private Sub LoadFormSettings()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            fSettings.LoadFormSettings(fSettings)
            bbiPriorOwners.Down = fSettings.ShowPriorOwners
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

#End Region

#End Region

#Region "DataGridView"

    Private Sub dgAccounts_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAccounts.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts",
                                    New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' bDoubleClicking marks that the following button click came from the grid;
            ' bbiView_Click sets it back to False.
            bDoubleClicking = True

            ' Edit is preferred when it is enabled (a row is selected and the form is not
            ' read-only); otherwise View opens the account.
            If dgAccounts.SelectedRows.Count > 0 Then
                If bbiEdit.Enabled Then
                    bbiEdit.PerformClick()
                ElseIf bbiView.Enabled Then
                    bbiView.PerformClick()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub dgAccounts_Paint(sender As Object, e As PaintEventArgs) Handles dgAccounts.Paint
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts",
                                    New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Draws placeholder text only when the grid holds no rows at all; rows that exist but
            ' are hidden do not trigger it.
            If dgAccounts.AllRows.Count = 0 Then
                Using f As New Font("Tahoma", 10.75, FontStyle.Regular), b As New SolidBrush(Color.Blue)
                    e.Graphics.DrawString("No Accounts Present", f, b, 4, 24)
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try

    End Sub

    Private Sub dgAccounts_SelectionChanged(sender As Object, e As EventArgs) Handles dgAccounts.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts",
                                    New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bChanged As Boolean = False
            If dgAccounts.SelectedRows.Count > 0 Then
                ' IsNot compares references, so a reloaded UnitAccount object counts as a change
                ' even when its ID is unchanged.
                If dgAccounts?.SelectedRows(0)?.Tag IsNot gCore?.CurrentUnitAccount Then
                    bChanged = True

                End If
            Else
                ' An empty selection also counts as a change, so the buttons are disabled and the
                ' current account is cleared below.
                bChanged = True
            End If

            If bChanged Then
                dgAccounts.Refresh()
                bbiView.Enabled = dgAccounts.SelectedRows.Count > 0
                bbiEdit.Enabled = dgAccounts.SelectedRows.Count > 0 And Not bReadOnly
                bbiDelete.Enabled = dgAccounts.SelectedRows.Count > 0 And Not bReadOnly


                ' During loading the current account is cleared and no event is raised;
                ' LoadUnitAccounts assigns the final account itself once all rows exist.
                If bLoading Then
                    gCore.CurrentUnitAccount = Nothing
                    Return
                End If

                If dgAccounts.SelectedRows.Count > 0 Then
                    gCore.CurrentUnitAccount = CType(dgAccounts.SelectedRows.Item(0).Tag, Common_Objects.UnitAccount)

                    ' The event is raised only for a real selection made outside loading.
                    RaiseEvent SelectedUnitAccountChanged()
                Else
                    gCore.CurrentUnitAccount = Nothing
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

#End Region

#Region "Buttons"

    Private Sub bbiNew_Click(sender As Object, e As ItemClickEventArgs) Handles bbiNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                                    "Rental Group Dashboard.Owner Accounts",
                                    New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The two flags passed to the entry form depend only on whether gCore.CurrentUnit is
            ' set.
            Dim AEForm As New frmDXUnitAccountEntry(False, IIf(gCore.CurrentUnit Is Nothing, True, False), IIf(gCore.CurrentUnit Is Nothing, False, True))
            ' The first current account found supplies the previous account number shown in the
            ' new account form.
            For Each dgr In dgAccounts.AllRows
                Dim UA As Common_Objects.UnitAccount = dgr.Tag
                If UA.IsCurrent Then
                    AEForm.PrevAccountNumber = UA.AccountNumber
                    Exit For
                End If
            Next
            ' On OK the grid is reloaded and the new account, found by ID, becomes the current
            ' account with an event raised; the grid keeps whichever row LoadUnitAccounts
            ' reselected.
            If AEForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim newID As Integer = AEForm.UnitAccountID
                LoadUnitAccounts()
                For i As Integer = 0 To dgAccounts.AllRows.Count - 1
                    If CType(dgAccounts.AllRows(i).Tag, Common_Objects.UnitAccount).ID = newID Then
                        gCore.CurrentUnitAccount = dgAccounts.AllRows(i).Tag
                        RaiseEvent SelectedUnitAccountChanged()
                        Exit For
                    End If
                Next
            End If
            ' The dialog is disposed and a collection forced whether or not the user confirmed.
            If AEForm IsNot Nothing Then
                AEForm.Dispose()
                AEForm = Nothing
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiView_Click(sender As Object, e As ItemClickEventArgs) Handles bbiView.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(),
                    "Rental Group Dashboard.Owner Accounts",
                    New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Opens the selected account in the entry form, with CanEditContacts() passed as one
            ' of its flags; nothing happens when no row is selected.
            If dgAccounts.SelectedRows.Count > 0 Then
                Dim dgr As DataGridViewRow = dgAccounts.SelectedRows(0)
                Dim parentUA As Common_Objects.UnitAccount = CType(dgr.Tag, Common_Objects.UnitAccount)

                Dim UAForm As New frmDXUnitAccountEntry(parentUA, False, CanEditContacts(), False, True, False, False)

                UAForm.ShowDialog()

                If UAForm IsNot Nothing Then
                    UAForm.Dispose()
                    UAForm = Nothing
                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                End If
            End If
            ' Reset even when no row was selected, so a double click without a selection still
            ' clears the flag.
            bDoubleClicking = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

#End Region

End Class
