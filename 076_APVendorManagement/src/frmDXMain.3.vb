' Loads the vendor-management window's saved layout and the user's edit rights, loads vendor and
' insurance data on a BackgroundWorker, and builds the vendor tree either as a flat list or
' grouped by name. Control runs from bwLoad_DoWork through LoadVendorsTHREADED to LoadVendors on
' the worker thread, which fills arAllVendors and arActiveVendors and then marshals LoadVendorList
' onto the UI thread. LoadVendorList then binds the chosen list or calls LoadGroupedVendorList to
' build unbound parent and child nodes. These methods share mShowInactiveNodes, mCurVendor,
' bIsLoading and fSettings. Each method logs its entry, any fault and its elapsed time, and
' rethrows so callers still see the exception.
Imports APClasses
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Applies the stored user settings to the toolbar and to window placement, in that order,
    ''' after permissions have been applied.
    ''' </summary>
    Private Sub LoadFormSettings()
        ' Every method here follows the same pattern: log entry, time the body with a Stopwatch,
        ' log the fault and rethrow with Throw so the stack trace is kept, and log elapsed
        ' milliseconds in Finally even when an exception escapes.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim iScreen As Integer

            ' Runs first so the edit controls are already disabled for users without the role;
            ' nothing later in this method re-enables them.
            LoadUserPermission()

            'Load the user's settings
            '
            'Note:  Assumes Manage Vendors is the form's name as it appears 
            '       in the switchboard
            fSettings.LoadFormSettings(fSettings)

            tsbGroupByName.Checked = fSettings.GroupVendors

            ' Setting Checked to the value it already holds raises no change, so the handler is
            ' called directly to make sure its effect is applied either way.
            If tsbSearch.Checked = fSettings.ShowSearch Then
                tsbSearch_CheckedChanged(New Object, Nothing)
            Else
                tsbSearch.Checked = fSettings.ShowSearch
            End If

            ' The caption names the action a click will take, so when inactive vendors are shown
            ' the button offers to hide them.
            If fSettings.ShowInactive Then
                tsbShowHideInactiveVendors.Caption = "Hide Inactive Vendors"
                tsbShowHideInactiveVendors.ImageUri = New DevExpress.Utils.DxImageUri("Show")
            Else
                tsbShowHideInactiveVendors.Caption = "Show Inactive Vendors"
                tsbShowHideInactiveVendors.ImageUri = New DevExpress.Utils.DxImageUri("Hide")
            End If
            ' LoadVendorList and LoadGroupedVendorList read this flag to choose between
            ' arAllVendors and arActiveVendors.
            mShowInactiveNodes = fSettings.ShowInactive

            'If the window is maximized, find the appropriate screen to put it on

            If fSettings.Maximized Then
                'Loop through the screens searching for the user's current screen
                For iScreen = 0 To System.Windows.Forms.Screen.AllScreens.Count - 1
                    'Check to see if we are on the user's last used screen
                    If System.Windows.Forms.Screen.AllScreens(iScreen).DeviceName = fSettings.Screen Then
                        'If so, move the window to that screen
                        Me.Location = New Point(System.Windows.Forms.Screen.AllScreens(iScreen).WorkingArea.Left, System.Windows.Forms.Screen.AllScreens(iScreen).WorkingArea.Top)
                        ' The first screen whose DeviceName matches wins; if none matches, for
                        ' example when that monitor is gone, Location is left as is and the window
                        ' still maximizes.
                        Exit For
                    End If
                Next

                'Set the window to maximized.  
                'We MUST do this at the end, or it seems to override the location we set above.
                Me.WindowState = FormWindowState.Maximized
            Else 'we aren't maximized
                ' A stored size of exactly 0 x 0 means nothing was saved, so the default 877 x 689
                ' is used; a size with only one zero side is applied as stored.
                If fSettings.Size.Height = 0 And fSettings.Size.Width = 0 Then
                    Me.Size = New Size(877, 689)
                Else
                    Me.Size = fSettings.Size     'Set the size first
                End If

                ' A stored location of exactly (0, 0) is treated as unset, so a window really
                ' saved at the top-left corner gets centered instead.
                If fSettings.Location.X = 0 And fSettings.Location.Y = 0 Then
                    ' The Double result is rounded to Integer with banker's rounding: on a 1920 x
                    ' 1040 working area with an 877 x 689 form, Top = 351 / 2 = 175.5 becomes 176
                    ' and Left = 1043 / 2 = 521.5 becomes 522.
                    Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
                    Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
                Else
                    Me.Location = fSettings.Location 'Then set the location
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try

    End Sub
    ''' <summary>
    ''' Disables the save, delete and new commands on both the toolbar and the menu when the user
    ''' lacks the "Manage Vendors" role property; it never enables anything.
    ''' </summary>
    Private Sub LoadUserPermission()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            If gUsr.CheckRoleProperty("Manage Vendors") = False Then
                tsbSave.Enabled = False
                tsbDelete.Enabled = False
                tsbNew.Enabled = False

                mnuNewVendor.Enabled = False
                mnuDelete.Enabled = False
                mnuSave.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; an exception rethrown here ends the worker and arrives in
    ''' bwLoad_RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            'Call procedure to load vendors
            LoadVendorsTHREADED()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this through the synchronization context captured when the worker
    ''' started, which lets it update the fStatus window directly.
    ''' </summary>
    Private Sub bwLoad_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoad.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' e.UserState carries the text passed as the second argument to ReportProgress, such
            ' as "Loading Vendors...".
            fStatus.SetMessage(e.UserState)

            fStatus.SetProgress(e.ProgressPercentage)

            ' For a percentage p above zero the bar is set to p, then p - 1, then p again, so it
            ' ends at p; for 0 it is simply set to 0 twice.
            If e.ProgressPercentage > 0 Then
                fStatus.SetProgress(e.ProgressPercentage - 1)
            End If
            fStatus.SetProgress(e.ProgressPercentage)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the status window whatever the outcome, then reports any exception that escaped
    ''' DoWork.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", New Object() {sender, e}, False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' If the sub is complete, destroy the status bar
            If Me.fStatus IsNot Nothing Then
                Me.fStatus.Close()
            End If

            ' Load failures that LoadVendors reports itself end with Exit Sub rather than an
            ' exception, so e.Error is Nothing for them and no second message appears.
            If e.Error IsNot Nothing Then
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, gBrandName)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Worker-thread entry point: refreshes the vendor info control through its thread-safe helper,
    ''' then reloads the vendor lists.
    ''' </summary>
    Private Sub LoadVendorsTHREADED()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            ucVendorInfoLoad_THREADSAFE(uVend)

            ' Progress 0 with this text goes to bwLoad_ProgressChanged, which shows it in fStatus.
            bwLoad.ReportProgress(0, "Loading Vendors...")
            LoadVendors()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Reads vendors (table "V") and all vendor insurance (table "VI") into one DataSet, rebuilds
    ''' arAllVendors and arActiveVendors, and has the UI thread redraw the tree.
    ''' </summary>
    Private Sub LoadVendors()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dsVend As New DataSet
            Dim strError As String = ""
            ' Fetched once and used as the starting flag for every vendor, and kept as the final
            ' value when insurance tracking is off or a vendor has no insurance rows.
            Dim bHasExpiredInsurance As Boolean = GetMgmtCoNoInsuranceIsExpired()

            Dim sql As String = ""

            sql = "EXEC [LoadVendors]"
            If DT.SelectFill(sql, "V", dsVend, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            sql = "EXEC [LoadAllVendorInsurance]"
            ' Both loads' results are checked. On failure the user sees the error and
            ' the method returns without rebuilding anything.
            If DT.SelectFill(sql, "VI", dsVend, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            ' The tree is cleared only after both queries succeed, so a failed load leaves the
            ' previous tree and lists in place.
            TreeListClear_THREADSAFE(tvMain)

            ' Both lists are emptied before refilling, so a reload does not duplicate vendors.
            arAllVendors.Clear()
            arActiveVendors.Clear()

            For Each row As DataRow In dsVend.Tables("V").Rows
                Dim vend As New Vendor(row, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                vend.VendorHasExpiredInsurance = bHasExpiredInsurance

                If mTrackVendorInsurance Then
                    ' The filter text is built by concatenating the vendor ID into "VendorID = n",
                    ' and the matching rows are sorted newest expiration first.
                    Dim rows As DataRow() = dsVend.Tables("VI").Select("VendorID = " & xNullFunctions.iNull(vend.VendorID, 1, True), "ExpirationDate DESC")

                    Dim iCx As Integer
                    For iCx = 0 To rows.Length - 1 Step 1
                        ' An expiration date on or before today gives True only for a vendor that
                        ' is not insurance exempt; an exempt vendor gets False for each row it
                        ' has.
                        If xNullFunctions.dNull(rows(iCx)("ExpirationDate"), 0, True) <= Date.Today And vend.InsuranceExempt = False Then
                            vend.VendorHasExpiredInsurance = True
                        Else
                            vend.VendorHasExpiredInsurance = False
                        End If
                    Next
                End If

                ' Every vendor goes into arAllVendors, and only those with IsActive also go into
                ' arActiveVendors.
                arAllVendors.Add(vend)
                If vend.IsActive Then
                    arActiveVendors.Add(vend)
                End If
            Next

            ' Control.Invoke runs LoadVendorList on the UI thread and blocks this worker thread
            ' until it returns, with Nothing as the node argument.
            Me.Invoke(New Action(Of DevExpress.XtraTreeList.Nodes.TreeListNode)(AddressOf LoadVendorList), New Object() {Nothing})
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree in the mode chosen by fSettings.GroupVendors and then refocuses the vendor
    ''' that was current before the rebuild.
    ''' </summary>
    Private Sub LoadVendorList(ByVal selNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", New Object() {selNode}, False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' Captured before the rebuild, because rebuilding the tree can move focus and change
            ' mCurVendor.
            Dim selVend As Vendor = mCurVendor

            If fSettings.GroupVendors Then      'Group vendors by name
                tvMain.OptionsView.ShowButtons = True
                tvMain.OptionsView.ShowRoot = True

                LoadGroupedVendorList()
            Else            'Load vendors without grouping
                tvMain.OptionsView.ShowButtons = False
                tvMain.OptionsView.ShowRoot = False

                ' In flat mode the tree is data-bound straight to the chosen vendor list, so
                ' showing or hiding inactive vendors only swaps the source.
                If mShowInactiveNodes Then
                    TreeListDataSource_THREADSAFE(tvMain, arAllVendors)
                Else
                    TreeListDataSource_THREADSAFE(tvMain, arActiveVendors)
                End If

                tvMain.RefreshDataSource()
            End If

            If selVend IsNot Nothing Then
                ' Searches the rebuilt tree for a node whose VendorID field matches; when none
                ' matches, no node is focused.
                Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.FindNodeByFieldValue("VendorID", selVend.VendorID)

                If n IsNot Nothing Then
                    Dim bLoad As Boolean = bIsLoading
                    '' set bIsLoading to false to load the control properly
                    bIsLoading = False
                    TreeListFocusedNode_THREADSAFE(tvMain, n)
                    ' The saved value is restored, so a caller that was in the loading state stays
                    ' in it after the focus change.
                    bIsLoading = bLoad
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an unbound two-level tree: a parent node per distinct name caption, with one child
    ''' per vendor holding the Vendor in its Tag.
    ''' </summary>
    Private Sub LoadGroupedVendorList()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim chgLoad As Boolean = bIsLoading
            ' Held True while nodes are appended, then restored to the caller's value; handlers
            ' that check bIsLoading can ignore the events this raises.
            bIsLoading = True

            tvMain.BeginUnboundLoad()
            ' The data source is dropped first because flat mode binds the tree, and nodes cannot
            ' be appended by hand while it is bound.
            tvMain.DataSource = Nothing
            tvMain.Nodes.Clear()

            ' The active-only list is the default, and the full list replaces it only when
            ' inactive vendors are shown.
            Dim aVendors As List(Of Vendor) = arActiveVendors
            If mShowInactiveNodes Then
                aVendors = arAllVendors
            End If

            For Each vend As Vendor In aVendors
                Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
                ' The parent caption uses DBA when it is non-empty and CompanyName otherwise.
                Dim parentCaption As Object = IIf(vend.DBA <> "", vend.DBA, vend.CompanyName)

                ' A parent node is created only when no node shows this parent caption in the tree's
                ' one column (CompanyDisplayName). Later vendors with the same caption attach to the
                ' existing parent.
                node = tvMain.FindNodeByFieldValue("CompanyDisplayName", parentCaption)

                If node Is Nothing Then
                    ' The child caption uses Location, falling back to CompanyName.
                    node = TreeListAppendNode_THREADSAFE(tvMain, parentCaption, Nothing)
                End If

                ' Example: vendor A with DBA "Acme" and Location "North" and vendor B with empty
                ' DBA, CompanyName "Acme" and empty Location share the parent "Acme", with
                ' children captioned "North" and "Acme".
                Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeListAppendNode_THREADSAFE(tvMain, IIf(vend.Location <> "", vend.Location, vend.CompanyName), node)

                ' Only child nodes carry a Vendor in Tag; parent nodes have no Tag.
                newNode.Tag = vend
            Next

            tvMain.EndUnboundLoad()

            bIsLoading = chgLoad

            ' Delete is enabled only when a vendor is current and the user has the role; And
            ' evaluates both sides, so the role check runs even when no vendor is current.
            tsbDelete.Enabled = mCurVendor IsNot Nothing And gUsr.CheckRoleProperty("Manage Vendors")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tree node by node from arAllVendors, grouped or flat according to the toolbar
    ''' button, and selects the node for mCurVendor or for the node passed in.
    ''' </summary>
    Private Sub LoadVendorListX(ByVal selNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", New Object() {selNode}, False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim iRecord As Integer = 0


            ' Clearing before BeginUpdate removes the old nodes, so any node passed in as selNode
            ' no longer belongs to the tree and is replaced below by its rebuilt node.
            TreeListClear_THREADSAFE(tvMain)
            TreeListBeginUpdate_THREADSAFE(tvMain)

            If tsbGroupByName.Checked Then
                'LOAD THE LIST HIERARCHICALLY GROUPED BY NAME
                'Add the vendors to the list
                For Each aVendor As Vendor In arAllVendors
                    iRecord += 1

                    Dim parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

                    Dim shown As Integer = 0

                    Dim newItem As New ListItem(aVendor.ToString, aVendor.VendorID)

                    If shown = 0 Then
                        ' The parent caption is DBA when it is non-empty and CompanyName
                        ' otherwise, and the same text is written to column 0.
                        parentNode = TreeListAppendNode_THREADSAFE(tvMain, IIf(aVendor.DBA <> "", aVendor.DBA, aVendor.CompanyName), Nothing)
                        parentNode.SetValue(0, IIf(aVendor.DBA <> "", aVendor.DBA, aVendor.CompanyName))
                    End If

                    'Add the current location as a subnode
                    Dim lNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeListAppendNode_THREADSAFE(tvMain, IIf(aVendor.Location <> "", aVendor.Location, aVendor.CompanyName), parentNode)
                    ' The child keeps its Vendor in Tag so the selection can be traced back to the
                    ' vendor record.
                    lNode.Tag = aVendor
                    lNode.SetValue(0, IIf(aVendor.Location <> "", aVendor.Location, aVendor.CompanyName))

                    If Not mCurVendor Is Nothing Then
                        If mCurVendor.VendorID = aVendor.VendorID Then
                            selNode = lNode
                        End If
                    End If
                Next
            Else
                'LOAD THE LIST WITHOUT GROUPED LOCATIONS
                For Each v As Vendor In arAllVendors
                    iRecord += 1
                    Dim lItem As ListItem
                    'Create the node and assign its properties
                    Dim vendorNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeListAppendNode_THREADSAFE(tvMain, IIf(v.DBA <> "", v.DBA, v.CompanyName) & IIf(v.Location <> "", " - " & v.Location, ""), Nothing)

                    'Add the ListItem type to the list box so we will have access later
                    lItem = New ListItem(v.ToString, v.VendorID)

                    'Select the node if the vendor was selected
                    If (selNode IsNot Nothing) AndAlso v.VendorID = CType(selNode.Tag, Vendor).VendorID Then
                        ' A node that was passed in is matched by the VendorID of its Tag, and the
                        ' new node for that vendor takes its place.
                        selNode = vendorNode
                    End If

                    vendorNode.Tag = v
                    ' Example: DBA "Acme" with Location "North" gives "Acme - North"; with an
                    ' empty Location the caption is just "Acme".
                    vendorNode.SetValue(0, IIf(v.DBA <> "", v.DBA, v.CompanyName) & IIf(v.Location <> "", " - " & v.Location, ""))

                    'Collapse the nodes
                    vendorNode.Expanded = False

                    ' When a vendor is current, its node takes precedence over the node passed in,
                    ' because this test runs after the selNode match.
                    If Not mCurVendor Is Nothing Then
                        If mCurVendor.VendorID = v.VendorID Then
                            selNode = vendorNode
                        End If
                    End If
                Next
            End If
            'Update the view
            TreeListRefresh_THREADSAFE(tvMain)

            ' Progress is reported only while the worker is running, so a call outside a
            ' background load does not raise ProgressChanged.
            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
                bwLoad.ReportProgress(100, "Loading Selected Vendor...")
            End If

            TreeListEndUpdate_THREADSAFE(tvMain)

            ' Selection is applied after EndUpdate, so the tree is fully built and repainted
            ' before the node is selected.
            TreeListSelectedNode_THREADSAFE(tvMain, selNode)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Refills the search DataSet from the vendor search procedure and, when the query succeeds,
    ''' rebuilds the searchable tax IDs.
    ''' </summary>
    Public Sub LoadData()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Manage Vendors", False)

        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            '' search the screen for data
            Dim sSQL As String = ""
            Dim sError As String = ""

            ' mDS is replaced before the query, so after a failed query it is a new empty DataSet
            ' rather than the previous data.
            mDS = New DataSet
            sSQL = "EXEC LoadSearchData_Vendors"
            bSuccess = DT.SelectFill(sSQL, "Vendors", mDS, sError)

            ' bSuccess is a field, so the result of the last search load stays readable after this
            ' method returns; sError is not shown to the user.
            If bSuccess Then
                PopulateSearchableTaxIDs()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _Stopwatch.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

End Class
