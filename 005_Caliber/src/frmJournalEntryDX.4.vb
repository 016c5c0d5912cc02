' Marshals control reads and writes onto the UI thread, caches GL account objects per client,
' loads the form's starting state, fills the grid from a saved recurring entry, and locks controls
' for read-only or recurring use. LoadForm fills the client and category lists, selects the
' current client in both client combos, loads accounts and cost centers, and waits on
' mThreadComplete before it updates the balance and applies editability. LoadRecurringEntries
' rebuilds recSettings from a DataRow, reads that setting's lines and hands them to
' LoadDataFromOtherSource as a plain table. Each method times itself and logs the elapsed
' milliseconds in a Finally block, so a timing is logged even when the method throws.
Imports System.Threading
Imports Caliber.Business
Imports Caliber.Business.AccountsPayable
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Html.Internal
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo.Enums
Imports SharedObjects
Imports LoggingService

Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Delegates For Thread Safety"

    ''' <summary>
    ''' Shows or hides a grid column from any thread: off the UI thread, the method calls itself
    ''' again through the delegate on the grid's thread with the same arguments.
    ''' </summary>
    Private Sub SetDGColumnVisible_THREADSAFE(ByVal dg As GridControl, ByVal col As GridColumn, ByVal bvisible As Boolean)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_SetDGColumnvisible
        Try
            ' When the call is marshaled, the inner call logs its own timing, so one marshaled
            ' call writes two log entries.
            If dg.InvokeRequired = True Then
                MDEL = New DEL_SetDGColumnvisible(AddressOf SetDGColumnVisible_THREADSAFE)
                ' Invoke goes through the grid, while the other wrappers here go through the form;
                ' both run on the UI thread that owns the controls.
                dg.Invoke(MDEL, New Object() {dg, col, bvisible})
            Else
                ' Acts on the column passed in; a missing column is skipped.
                If col IsNot Nothing Then col.Visible = bvisible
            End If

        Catch ex As Exception
            Throw
        Finally
            ' Runs even after the rethrow above, so failed calls are timed as well.
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables any control, re-entering itself on the form's thread when called from a
    ''' worker thread.
    ''' </summary>
    Private Sub SetControlEnable_THREADSAFE(ByVal ctl As Control, ByVal bEnabled As Boolean)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_SetControlEnable
        Try
            If ctl.InvokeRequired = True Then
                MDEL = New DEL_SetControlEnable(AddressOf SetControlEnable_THREADSAFE)
                Me.Invoke(MDEL, New Object() {ctl, bEnabled})
            Else
                ctl.Enabled = bEnabled
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the combo's index on the UI thread; an out-of-range index throws there and is rethrown
    ''' to the caller.
    ''' </summary>
    Private Sub SetKWComboSelectedIndex_THREADSAFE(ByVal cmb As kwCombobox, ByVal Index As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_SetkwComboBoxSelectedIndex
        Try
            If cmb.InvokeRequired = True Then
                MDEL = New DEL_SetkwComboBoxSelectedIndex(AddressOf SetKWComboSelectedIndex_THREADSAFE)
                Me.Invoke(MDEL, New Object() {cmb, Index})
            Else
                cmb.SelectedIndex = Index
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Returns SelectedItem, or Nothing when nothing is selected; a marshaled call returns the
    ''' value from Invoke.
    ''' </summary>
    Private Function GetKWComboSelectedItemTHREADSAFE(ByVal cmb As kwCombobox) As Object
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_GetkwComboBoxSelectedItem
        Dim returnValue As Object
        Try
            If cmb.InvokeRequired = True Then
                MDEL = New DEL_GetkwComboBoxSelectedItem(AddressOf GetKWComboSelectedItemTHREADSAFE)
                returnValue = Me.Invoke(MDEL, New Object() {cmb})
            Else
                returnValue = cmb.SelectedItem
            End If
            Return returnValue
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function

    ''' <summary>
    ''' Returns the same combo reference it was given, reached on the UI thread when required.
    ''' </summary>
    Private Function GetKWComboBoxTHREADSAFE(ByVal cmb As kwCombobox) As kwCombobox
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_GetkwCombo
        Dim returnValue As kwCombobox
        Try
            If cmb.InvokeRequired = True Then
                MDEL = New DEL_GetkwCombo(AddressOf GetKWComboBoxTHREADSAFE)
                returnValue = Me.Invoke(MDEL, New Object() {cmb})
            Else
                returnValue = cmb
            End If
            Return returnValue
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    ''' <summary>
    ''' Invoke returns Object, so the result is converted to Integer when it is assigned to
    ''' returnValue.
    ''' </summary>
    Private Function GetKWComboBoxItemCountTHREADSAFE(ByVal cmb As kwCombobox) As Integer
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_GetkwComboBoxItemCount
        Dim returnValue As Integer
        Try
            If cmb.InvokeRequired = True Then
                MDEL = New DEL_GetkwComboBoxItemCount(AddressOf GetKWComboBoxItemCountTHREADSAFE)
                returnValue = Me.Invoke(MDEL, New Object() {cmb})
            Else
                returnValue = cmb.Items.Count
            End If
            Return returnValue
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    ''' <summary>
    ''' Reads the item at index on the UI thread; an index outside zero to Count minus one throws
    ''' and is rethrown.
    ''' </summary>
    Private Function GetKWComboBoxItemTHREADSAFE(ByVal ccmb As kwCombobox, ByVal index As Integer) As Object
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim MDEL As DEL_GetkwComboBoxItem
        Dim returnValue As Object
        Try
            If ccmb.InvokeRequired = True Then
                MDEL = New DEL_GetkwComboBoxItem(AddressOf GetKWComboBoxItemTHREADSAFE)
                returnValue = Me.Invoke(MDEL, New Object() {ccmb, index})
            Else
                returnValue = ccmb.Items(index)
            End If
            Return returnValue
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Finds the ClientGLAccounts for a client with a linear search, or creates one and caches it,
    ''' so each client ID gets a single shared object.
    ''' </summary>
    Private Function GetClientAccountsObject(ByVal iClientID As Integer) As ClientGLAccounts
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Creates the cache on first use so the For Each below never runs over Nothing.
            If mARClientGLAccounts Is Nothing Then mARClientGLAccounts = New ArrayList
            For Each ar As ClientGLAccounts In mARClientGLAccounts
                If ar.ClientID = iClientID Then
                    Return ar
                End If
            Next
            ' The read-only flag is passed when the object is created; a cached object keeps the
            ' value it had then.
            Dim newar As New ClientGLAccounts(iClientID, bIsReadOnly)
            mARClientGLAccounts.Add(newar)
            Return newar
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function

    Public Sub LoadForm()
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Keeps the posting date picker's current format in f before anything else changes the
            ' form.
            f = dtpPostingDate.Format
            pbClient.Image = ImageList2.Images(0)
            pbClient.Cursor = Cursors.Hand
            LoadClients()
            LoadRecCategories()
            ' With no current client (zero or less), nothing is selected and the account and cost
            ' center loads are skipped.
            If curClientID > 0 Then
                For Each cit As AP___Invoice_Entry.InvoiceClient In cboClients.Items
                    If cit.ClientID = curClientID Then
                        cboClients.SelectedItem = cit
                        Exit For
                    End If
                Next
                For Each cit As AP___Invoice_Entry.InvoiceClient In cboCodes.Items
                    If cit.ClientID = curClientID Then
                        cboCodes.SelectedItem = cit
                        Exit For
                    End If
                Next
                LoadExpenseGLAccounts()
                LoadCostCenters()

                ' Pumps window messages with DoEvents instead of blocking, so calls marshaled to
                ' this thread through Invoke can still run; the loop returns only after
                ' mThreadComplete becomes True.
                Do While mThreadComplete = False
                    Application.DoEvents()
                Loop
            End If
            ' These three steps run whether or not a client was selected.
            UpdateBalance()
            SetFormEditability()
            LoadSwitchSetting()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")

        End Try
    End Sub
    ''' <summary>
    ''' Fills the form from one recurring setting row: it sets the posting date, marks the entry
    ''' recurring, rebuilds recSettings, selects its category and loads its saved lines into the
    ''' grid.
    ''' </summary>
    Public Sub LoadRecurringEntries(ByVal dr As DataRow, ByVal PostingDate As Date)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim Amnt As String = ""
            Dim ds As New DataSet

            Dim strSQL As String = ""
            dtpPostingDate.Value = PostingDate
            chkRecurring.Checked = True
            recSettings = New RecurringGLSetting
            With recSettings
                .ClientID = curClientID
                .DisplayName = AlmeVo.sNull(dr("DisplayName"))
                .EndDate = AlmeVo.dNull(dr("EndDate"))
                .EndType = AlmeVo.iNull(dr("EndType"))
                .Frequency = CType(AlmeVo.iNull(dr("Frequency")), AlmeVo.Enums.Frequencies)
                .ID = AlmeVo.iNull(dr("SettingID"))
                Dim dtStart As Date = AlmeVo.dNull(dr("StartDate"))
                ' PostingDay takes only the day of the month from StartDate; a start date on the
                ' 15th gives PostingDay 15.
                .PostingDay = dtStart.Day

                .RecGLCategoryID = AlmeVo.iNull(dr("RecGLCategoryID"))
                .StartDate = AlmeVo.dNull(dr("StartDate"))
                .LastUsed = AlmeVo.dNull(dr("LastUsed"))
            End With
            For Each p As Common_Objects.ListItem In cboRecCategories.Items
                If p.Value = recSettings.RecGLCategoryID Then
                    cboRecCategories.SelectedItem = p
                    Exit For
                End If
            Next
            ' When no category's Value matches RecGLCategoryID, the second item is chosen, so the
            ' combo must hold at least two items here.
            If cboRecCategories.SelectedItem Is Nothing Then
                cboRecCategories.SelectedIndex = 1
            End If
            ' Reads the live lines of this setting; the joined account and cost center names are
            ' fetched but not copied into the grid table below.
            strSQL = "SELECT r.*, a.AccountNumber, a.AccountName, c.CostCenterNumber, c.CostCenterName FROM RecurringGLEntries r LEFT JOIN Accounts a ON r.AccountID = a.AccountID LEFT JOIN CostCenters c ON r.CostCenterID = c.CostCenterID WHERE r.IsDeleted = 0 AND r.SettingID = " & CInt(AlmeVo.iNull(dr("SettingID"), 1))
            If DT.SelectFill(strSQL, "JEs", ds, Amnt) Then
                Try
                    ' Makes sure the master grid source exists before LoadDataFromOtherSource
                    ' fills it.
                    If mDTMaster Is Nothing Then BuildSource()
                    Dim rDT As New DataTable
                    Dim rDR As DataRow
                    rDT.Columns.Add("General Ledger Account", GetType(String))
                    rDT.Columns.Add("Debit", GetType(Decimal))
                    rDT.Columns.Add("Credit", GetType(Decimal))
                    rDT.Columns.Add("Description", GetType(String))
                    rDT.Columns.Add("Cost Center", GetType(String))
                    ' EntryID and GLID are never set below, so each row leaves them as DBNull.
                    rDT.Columns.Add("EntryID", GetType(Integer))
                    rDT.Columns.Add("GLID", GetType(Integer))
                    For Each nDR As DataRow In ds.Tables("JEs").Rows
                        rDR = rDT.NewRow
                        ' The column is typed String, so the numeric AccountID is stored as text.
                        rDR("General Ledger Account") = nDR("AccountID")
                        ' Each line sets only one amount column: a row with Debit true and Amount
                        ' 250 gives Debit 250 and a DBNull Credit, and Debit false puts 250 in
                        ' Credit.
                        If AlmeVo.bNull(nDR("Debit")) Then
                            rDR("Debit") = nDR("Amount")
                        Else
                            rDR("Credit") = nDR("Amount")
                        End If
                        rDR("Description") = nDR("Description")
                        rDR("Cost Center") = nDR("CostCenterID")
                        rDT.Rows.Add(rDR)
                    Next
                    ' Marks every row Unchanged before the table is passed on.
                    rDT.AcceptChanges()
                    Dim sErr As String = ""
                    ' On failure the method leaves before UpdateBalance runs; sErr is not shown to
                    ' the user here.
                    If LoadDataFromOtherSource(rDT, curClientID, PostingDate, sErr) = False Then Exit Sub
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.gBrandName)
                    Exit Sub
                End Try
            End If
            UpdateBalance()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")

        End Try
    End Sub
    ''' <summary>
    ''' Only ever disables, hides or relabels controls and never turns anything back on, so calling
    ''' it with both flags False leaves the form as it is.
    ''' </summary>
    Private Sub SetFormEditability()
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If bIsReadOnly Then
                cboClients.Enabled = False
                cboCodes.Enabled = False
                dgMain.Enabled = False
                dtpPostingDate.Enabled = False
                btnSave.Enabled = False
                btnSaveNew.Enabled = False
                chkRecurring.Enabled = False
                cboRecCategories.Enabled = False
                chkAutoFill.Enabled = False
                ' In read-only mode the auto-reverse check box, the reversal date and Label3 are
                ' hidden rather than disabled.
                chkAutoReverse.Visible = False
                dtpReversalDate.Visible = False
                Label3.Visible = False
            End If
            ' An entry opened from a recurring setting is forced to stay recurring and cannot use
            ' Save and New.
            If bFromRecurring Then
                chkRecurring.Checked = True
                chkRecurring.Enabled = False
                btnSaveNew.Enabled = False
                If bAllowPostRecurringJE Then
                    btnSave.Text = " Post"
                    ' In WinForms button text a double ampersand shows as one literal &, so the
                    ' caption reads Post & New; the button stays disabled from above.
                    btnSaveNew.Text = " Post && New"
                    pnlRecurring.Visible = False
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

End Class
