' Partial class code for the invoice entry form that handles grid access from other threads,
' startup loading, first-activation focus, and focus moves between the client, code and vendor
' pickers. Load builds sources and combos, picks an edit status from the invoice's state, and
' restores saved window placement. It can also fill in the approval fields and save and close
' unattended. Every method follows the same timing pattern: it logs entry with its reflected
' MethodBase, times the body with a Stopwatch, logs a fault and rethrows on error, and logs the
' elapsed milliseconds in Finally. Shared flags such as bSwitching, bIsFirst and mInitializingForm
' steer what the event handlers do.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports System.Windows.Forms
Imports Alerts.Enums
Imports System
Imports System.Diagnostics
Imports System.Drawing
Imports System.Reflection
Imports APClasses
Imports System.ComponentModel
Imports System.Linq
Imports System.Collections.Concurrent
Imports System.Threading
Imports APApplicationLayer
Imports CommonObjects
Imports Caliber.Exceptions
Imports Serilog

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "GridControl Thread-Safe Delegates"
    ''' <summary>
    ''' Returns the index of the column whose name matches the passed-in column name.
    ''' </summary>
    Private Function GetDGColumnIndex_THREADSAFE(dg As GridControl, colName As String) As Integer
        ' The MethodBase is found by reflection using the exact parameter types, so renaming the
        ' method or changing its signature makes the lookup return Nothing for the logger. A call
        ' that is marshaled to the UI thread re-enters this method, so it writes two Enter/Log
        ' pairs.
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("GetDGColumnIndex_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl), GetType(String)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {dg, colName}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Thread-safe call that can handle multi-threading.
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGColumnIndex(AddressOf GetDGColumnIndex_THREADSAFE)
                ' Me.Invoke runs the same method on the form's UI thread, where InvokeRequired is
                ' False and the else branch does the lookup. The boxed result is unboxed with
                ' CInt.
                Return CInt(Invoke(d, New Object() {dg, colName}))
            Else
                Try
                    ' The lookup always reads gvILIS. The dg argument only decides whether the
                    ' call has to be marshaled.
                    Return gvILIS.Columns(colName).AbsoluteIndex
                Catch ex As Exception
                    FsThemeFix()
                    ' When the lookup throws, -1 is returned instead of an index. The exception is
                    ' swallowed here, so the outer Fault logging is not reached for it.
                    Return -1
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("GetDGColumnIndex_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl), GetType(String)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("GetDGColumnIndex_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl), GetType(String)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Gives back the DataGridView it was handed. It goes through the UI thread when called from
    ''' another thread, so callers get a control reference on the thread that owns it.
    ''' </summary>
    Private Function GetDG_THREADSAFE(dg As DataGridView) As DataGridView
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("GetDG_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DataGridView)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Thread-safe call that can handle multi-threading.
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDG(AddressOf GetDG_THREADSAFE)
                ' The re-entered call on the UI thread returns dg, and the boxed result is cast
                ' back to DataGridView.
                Return CType(Invoke(d, New Object() {dg}), DataGridView)
            Else
                Try
                    Return dg
                Catch ex As Exception
                    FsThemeFix()
                    Return Nothing
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("GetDG_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DataGridView)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("GetDG_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DataGridView)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Gives back the grid control's MainView as a GridView, marshaling to the UI thread when
    ''' needed.
    ''' </summary>
    Private Function GetDXDG_THREADSAFE(dg As GridControl) As GridView
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("GetDXDG_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Thread-safe call that can handle multi-threading.
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDXDGV(AddressOf GetDXDG_THREADSAFE)
                Return CType(Invoke(d, New Object() {dg}), GridView)
            Else
                Try
                    ' CType throws InvalidCastException when MainView is some other view type, and
                    ' the catch turns that into Nothing. A Nothing MainView passes through as
                    ' Nothing.
                    Return CType(dg.MainView, GridView)
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("GetDXDG_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("GetDXDG_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Returns the name of the column located in the passed-in index (first column = 0)
    ''' </summary>
    Private Function GetDGColumnNameByIndex_THREADSAFE(dg As GridControl, index As Integer) As String
        ' The name is always read from gvILIS, so the dg argument only controls marshaling. Index
        ' 0 is the first column of that view.
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("GetDGColumnNameByIndex_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl), GetType(Integer)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {dg, index}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Thread-safe call that can handle multi-threading.
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGColumnNameByIndex(AddressOf GetDGColumnNameByIndex_THREADSAFE)
                ' After marshaling, the UI-thread call does the lookup and its string result is
                ' returned through CStr.
                Return CStr(Invoke(d, New Object() {dg, index}))
            Else
                Try
                    ' A missing column and a lookup that throws both produce an empty string, so
                    ' callers cannot tell the two cases apart.
                    If gvILIS.Columns(index) IsNot Nothing Then
                        FsThemeFix()
                        Return gvILIS.Columns(index).Name
                    Else
                        FsThemeFix()
                        Return ""
                    End If
                Catch ex As Exception
                    FsThemeFix()
                    Return ""
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("GetDGColumnNameByIndex_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl), GetType(Integer)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("GetDGColumnNameByIndex_THREADSAFE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(GridControl), GetType(Integer)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Runs on every activation, but the focus logic acts only on the first activation of an
    ''' invoice that is not yet saved.
    ''' </summary>
    Private Sub frmInvoiceEntry_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("frmInvoiceEntry_Activated", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' An invoice counts as new when there is no current invoice or its InvoiceID is zero
            ' or negative. Any positive ID means it already exists.
            Dim bNewInvoice As Boolean = True
            If curInvoice IsNot Nothing AndAlso curInvoice.InvoiceID > 0 Then
                bNewInvoice = False
            End If

            ' Both flags must hold. Because bIsFirst is cleared below on every activation, later
            ' activations of the same form never move focus again.
            If bIsFirst And bNewInvoice Then
                'Put the Focus on certain controls
                If pnlClient.Left = 4 Then
                    Me.cboClients.Focus()
                Else
                    Call Me.cboCodes.Focus()
                End If

                ' When both a client and a vendor are already selected, focus skips ahead to the
                ' bank GL account. This overrides the focus set just above. The non-short-circuit
                ' And evaluates both sides.
                If Me.cboClients.SelectedItem IsNot Nothing And Me.cboVendors.SelectedItem IsNot Nothing Then
                    Call Me.cboBankGLAccounts.Focus()
                End If
            End If

            bIsFirst = False

            MyBase.BringToFront()
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("frmInvoiceEntry_Activated", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("frmInvoiceEntry_Activated", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#Region "Form Initialization"

    'Form Initialization Code
    Private Sub frmInvoiceEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The setup steps run in a fixed order. Sources, settings, combos and vendors load before
        ' the invoice itself, so the invoice values have controls to land in.
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("frmInvoiceEntry_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The four view-payee icons set here are replaced below with PictureEdit2's image once
            ' loading finishes. Only the cursors and the other two icons last past that point.
            pbBoardOverride.Image = ImageList1.Images(4)
            pbViewVendor.Image = ImageList1.Images(2)
            pbViewVendor.Cursor = Cursors.Hand
            pbViewEmployee.Image = ImageList1.Images(2)
            pbViewEmployee.Cursor = Cursors.Hand
            pbViewOtherPayee.Image = ImageList1.Images(2)
            pbViewOtherPayee.Cursor = Cursors.Hand
            pbViewOwner.Image = ImageList1.Images(2)
            pbViewOwner.Cursor = Cursors.Hand
            pbClient.Image = ImageList2.Images(0)
            pbClient.Cursor = Cursors.Hand
            pbVendorSwitch.Image = ImageList2.Images(0)

            BuildLineItemSource()
            LoadSettings()
            LoadCombos()
            LoadVendors(Nothing)
            LoadSwitchSetting()
            LoadRecInvCategories()
            pbViewVendor.Image = PictureEdit2.Image
            pbViewEmployee.Image = PictureEdit2.Image
            pbViewOtherPayee.Image = PictureEdit2.Image
            pbViewOwner.Image = PictureEdit2.Image
            ' Edit status starts fully unlocked and is only narrowed for an invoice that already
            ' exists.
            mEditStatus = EditStatuses.UnlockEverything
            If curInvoice IsNot Nothing Then
                ' A positive InvoiceID means a saved invoice. Its data, payments and notes are
                ' loaded before the status is worked out from them.
                If curInvoice.InvoiceID > 0 Then
                    LoadCurrentInvoice()
                    LoadPayments()
                    UpdatePaymentDetailsLinkVisibility()
                    ' Checks run in priority order. A voided invoice becomes read-only. Otherwise
                    ' GLItemsExist applies when the books are on accrual basis with post-to-GL
                    ' checked, when the invoice has at least one payment, or when ready-to-pay is
                    ' checked.
                    If curInvoice.Voided = True Then
                        mEditStatus = EditStatuses.ReadOnly
                    ElseIf (curBasis = AlmeVo.Enums.AccountingBasis.Accrual And chkPostToGL.Checked = True) Or (curInvoice.Payments.Count > 0) Then
                        mEditStatus = EditStatuses.GLItemsExist
                    ElseIf GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then
                        mEditStatus = EditStatuses.GLItemsExist
                    End If

                    ' The edit status is applied to the controls only for saved invoices. New
                    ' invoices keep the unlocked default.
                    SetSettingsBasedOnEditStatus()
                Else
                    ' An unsaved invoice passed in with an ID of zero or less only has its invoice
                    ' and due dates copied to the pickers.
                    SetDTPValue_THREADSAFE(dtpInvoiceDate, curInvoice.InvoiceDate)
                    SetDTPValue_THREADSAFE(dtpDueDate, curInvoice.DueDate)
                End If
            Else
                ' With no invoice supplied, a fresh one is built from the global connection
                ' settings and the current user's RefID. The recurring category defaults to index
                ' 1 and the dates come from the new invoice.
                curInvoice = New Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                cboRecurringCategory.SelectedIndex = 1
                SetDTPValue_THREADSAFE(dtpInvoiceDate, curInvoice.InvoiceDate)
                SetDTPValue_THREADSAFE(dtpDueDate, curInvoice.DueDate)
            End If

            ' Post-to-GL is pre-checked only when the setting asks for it and the form was opened
            ' for a new invoice.
            If mAutoCheckPostToGL And bIsNewInvoice Then
                SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
            End If

            LoadNotes()

            ' Unattended path that fills in the approval fields, saves and closes the form.
            ' DoEvents lets pending UI messages settle between steps so the Save and Close clicks
            ' act on the updated values.
            If mRunTelleVanAutomatedFix Then
                Application.DoEvents()
                ' The validated date is set one day before the first payment's date. For example,
                ' a payment dated the 10th gives a validated date of the 9th.
                If curInvoice.Payments.Count > 0 Then
                    Me.dtpValidated.Value = CType(curInvoice.Payments(0), APClasses.Payment).PaymentDate.AddDays(-1.0)
                End If
                ' This reads post-to-GL before it is forced on below. The ValidateTransaction
                ' workflow action is therefore added only if the box was already checked.
                If chkPostToGL.Checked = True Then
                    curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ValidateTransaction)
                End If
                ' Dates on or before 1 January 2000 are treated as unset. Otherwise the posting
                ' date is the validated date plus one day; in the example above that is the 10th,
                ' the payment date.
                If dtpValidated.Value > New Date(2000, 1, 1) Then
                    Me.dtpPostingDate.DisplayWhenDisabled = True
                    Me.dtpPostingDate.Value = Me.dtpValidated.Value.AddDays(1.0)
                End If
                SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                Me.chkMgrApproved.Checked = True
                ' Manager approval, board approval and ready-to-pay all take the posting date as
                ' their date.
                Me.dtpMgrApproved.Value = Me.dtpPostingDate.Value
                Me.chkBoardApproved.Checked = True
                Me.dtpBoardApproved.Value = Me.dtpPostingDate.Value
                Me.chkReadyToPay.Checked = True
                Me.dtpReadyToPay.DisplayWhenDisabled = True
                Me.dtpReadyToPay.Value = Me.dtpPostingDate.Value
                Application.DoEvents()
                Me.btnSave.PerformClick()
                Application.DoEvents()
                Me.btnClose.PerformClick()
            End If

            ' Saved window placement is used only if it is on screen. A negative X or Y, for
            ' example (-8, 100), discards it and saves the current size and location, not
            ' maximized, in its place.
            If mFS IsNot Nothing Then
                If mFS.Location.X < 0 Or mFS.Location.Y < 0 Then
                    mFS = New InvoiceFormSettings()
                    mFS.FormSize = Me.Size
                    mFS.Location = Me.Location
                    mFS.Maximized = False
                    mFS.SaveFormSettings(mFS)
                ElseIf mFS.Location <> Point.Empty Then
                    Me.Location = mFS.Location
                    Me.Size = mFS.FormSize
                    If mFS.Maximized Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                End If
            Else
                mFS = New InvoiceFormSettings()
                mFS.FormSize = Me.Size
                mFS.Location = Me.Location
                mFS.Maximized = False
                mFS.SaveFormSettings(mFS)
            End If

            ' The rental-related grid columns are hidden if any one of these holds: no client is
            ' selected, the client's rental flag is 0, or rentals are not allowed. They stay
            ' visible only when all three pass.
            Dim b As Boolean = False
            If curClientID = 0 Then
                b = True
            End If
            If mCurClientIsRental = 0 Then
                b = True
            End If
            If mbAllowRental = False Then
                b = True
            End If
            If b Then
                SetDGColumnVisible_THREADSAFE(dgILIS, "Rental Address", False)
                SetDGColumnVisible_THREADSAFE(dgILIS, "Posting Code", False)
                SetDGColumnVisible_THREADSAFE(dgILIS, "Search", False)
            End If

            If curInvoice IsNot Nothing Then
                If curInvoice.InvoiceID > 0 Then
                    ' For a saved invoice, the InvoiceID is appended to the title bar only when
                    ' the Windows account name, compared in lower case, is in this fixed list.
                    If New String() {"corp\user.one", "corp\user.two", "corp\user.three", "corp\user.four"}.Contains(My.User.Name.ToLower()) Then
                        Me.Text &= " (InvoiceID: " & curInvoice.InvoiceID & ")"
                    End If
                End If
            End If

            FsThemeFix()
            ' Clearing this flag marks startup as finished. Handlers that check it stop treating
            ' control changes as part of initialization.
            mInitializingForm = False
            Me.Cursor = Cursors.Default
            ' Return inside the Try still runs the Finally block, so the elapsed time is logged.
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("frmInvoiceEntry_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("frmInvoiceEntry_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

#Region "Form Controls"

    ''' <summary>
    ''' Decides where focus goes after leaving the client combo, based on which of the client and
    ''' code panels comes first on screen.
    ''' </summary>
    Private Sub cboClients_Leave(sender As Object, e As EventArgs) Handles cboClients.Leave
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("cboClients_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' While a switch is in progress, focus handling is skipped. Exit Try still runs the
            ' Finally timing log.
            If bSwitching Then
                Exit Try
            End If

            Try
                ' The client panel comes first, so leaving it with nothing picked and no text goes
                ' on to the code combo. Typed text that matched nothing moves to the vendor
                ' section without enabling it.
                If pnlClient.Left < pnlCode.Left Then
                    If cboClients.SelectedItem Is Nothing Then
                        If cboClients.Text = "" Then
                            Me.cboCodes.Focus()
                        Else
                            FocusVendorSection()
                        End If
                    Else
                        ' In this branch a client is selected, so the condition is False and focus
                        ' moves to the vendor section with the vendor picker enabled.
                        If cboClients.SelectedItem Is Nothing And cboClients.Text = "" Then
                            Me.cboCodes.Focus()
                        Else
                            FocusVendorSection(True)
                        End If
                    End If
                Else
                    ' When the code panel comes first, the client combo is the second field, so
                    ' leaving it always moves on to the vendor section and enables it.
                    FocusVendorSection(True)
                End If
            Catch ex As Exception
                ' Errors in the focus logic are logged through Serilog and swallowed, so leaving
                ' the combo never raises and the outer Fault log is not used for them.
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("cboClients_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("cboClients_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Focuses whichever vendor picker, name or code, sits further left, so the visible order
    ''' decides the target. With isClientSelected it enables that picker first, because a disabled
    ''' control cannot take focus.
    ''' </summary>
    Public Sub FocusVendorSection(Optional isClientSelected As Boolean = False)
        ' Being Public, this method is found with the plain GetMethod overload that takes only
        ' parameter types, unlike the private handlers.
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("FocusVendorSection", {GetType(Boolean)}), MethodBase), "AP.New Invoice Entry", New Object() {isClientSelected}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If cboVendors.Left < cboVendorCode.Left Then
                ' Enabling cboVendors also raises its EnabledChanged handler, which enables
                ' cboVendorCode to match.
                If isClientSelected = True Then cboVendors.Enabled = True
                cboVendors.Focus()
            Else
                If isClientSelected = True Then cboVendorCode.Enabled = True
                cboVendorCode.Focus()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("FocusVendorSection", {GetType(Boolean)}), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("FocusVendorSection", {GetType(Boolean)}), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the client-combo leave logic for the case where the code panel comes first. Unlike
    ''' that handler, it never passes True, so the vendor pickers keep their current enabled state.
    ''' </summary>
    Private Sub cboCodes_Leave(sender As Object, e As EventArgs) Handles cboCodes.Leave
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("cboCodes_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bSwitching Then
                Exit Try
            End If

            ' The code panel is to the left, so the code combo is the first field. With no
            ' selection and empty text, focus goes back to the client combo; otherwise it goes to
            ' the vendor section.
            If pnlClient.Left > pnlCode.Left Then
                If cboCodes.SelectedItem Is Nothing Then
                    If cboCodes.Text = "" Then
                        Me.cboClients.Focus()
                    Else
                        FocusVendorSection()
                    End If
                Else
                    ' In this branch a code is selected, so the condition is False and focus
                    ' always goes to the vendor section.
                    If cboCodes.SelectedItem Is Nothing And cboCodes.Text = "" Then
                        Me.cboClients.Focus()
                    Else
                        FocusVendorSection()
                    End If
                End If
            Else
                ' When the client panel comes first, leaving the code combo always moves on to the
                ' vendor section.
                FocusVendorSection()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("cboCodes_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("cboCodes_Leave", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

#Region "Other Code"

#Region "Expression Filtering"
    ''' <summary>
    ''' Handles selection changes on both the client and code combos. It passes the sender on so
    ''' SelectClientChanged can tell which combo changed.
    ''' </summary>
    Private Sub cboClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedIndexChanged, cboCodes.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("cboClients_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            SelectClientChanged(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("cboClients_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("cboClients_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Keeps the vendor code combo's enabled state in step with the vendor name combo, so code only
    ''' has to enable or disable cboVendors.
    ''' </summary>
    Private Sub cboVendors_EnabledChanged(sender As Object, e As EventArgs) Handles cboVendors.EnabledChanged
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmInvoiceEntry).GetMethod("cboVendors_EnabledChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.cboVendorCode.Enabled = Me.cboVendors.Enabled
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(CType(GetType(frmInvoiceEntry).GetMethod("cboVendors_EnabledChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(GetType(frmInvoiceEntry).GetMethod("cboVendors_EnabledChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), MethodBase), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
