' Shows one client's contacts in a grid, with tools to view, add, edit, delete, filter, print and
' e-mail them. LoadForm records the client, fills the contact-group combo and sets the read-only
' flag. Selecting [show all] in the combo raises EditValueChanged, which sets curCGID and calls
' LoadClientContacts. That method restarts the bwLoad worker, which queries contacts and
' memberships, builds one ClientContactShort per contact in shortClientContacts and binds that
' list to gcMain by marshalling onto the UI thread; the completion handler then arranges columns
' and hides the progress label. The toolbar handlers work on the rows behind the grid and share
' bReadOnly, bShowHideExpired, curCGID and arGroups.
Imports oleDb = System.Data.oleDb
Imports System.ComponentModel
Imports System.Reflection
Imports CommonClasses
Imports Common_Functions
Imports Common_Objects
Imports CommonDB_Functions
Imports Common_Library.Functions
Imports Common_Library
Imports DevExpress.Utils.Menu
Imports Encryption = Caliber_Certificate_Functions.CertFunctions
Imports AlmeVo
Imports CaliberData
Imports SharedObjects
Imports LoggingService

''' <summary>
''' Callers must run one of the LoadForm overloads first. Until then mClientID is 0, the group combo
''' is empty, no contacts are loaded and bReadOnly keeps its default of False.
''' </summary>
Public Class frmDXClientContacts
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Set in LoadPermissions from the "Manage Client Contacts" role property. It gates the edit
    ''' and delete buttons and makes double-click and SelectFromID open the view form instead of the
    ''' edit form.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Stays True until a LoadForm call runs to its end, so the saved column layout is applied only
    ''' on the first successful load; if LoadForm throws earlier, the next call applies it again.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Holds only the real contact groups, not [show all] or the two action entries. It is cleared
    ''' and refilled with the combo, gains new groups appended at its end, and is passed to the
    ''' report options dialog.
    ''' </summary>
    Private arGroups As New List(Of Common_Objects.ListItem)

#Region "Form Detail Access"

    ''' <summary>
    ''' Row object bound to the grid. The four text properties are flattened for display, while
    ''' FullClientContact keeps the source contact that view, edit, delete, print and e-mail work
    ''' on.
    ''' </summary>
    Private Class ClientContactShort
        Private mName As String
        Private mMembership As String
        Private mPhone As String
        Private mEmail As String
        Private mFullClientContact As CommonClasses.ClientContact

        Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                mName = value
            End Set
        End Property

        Property Membership As String
            Get
                Return mMembership
            End Get
            Set(value As String)
                mMembership = value
            End Set
        End Property

        Property Phone As String
            Get
                Return mPhone
            End Get
            Set(value As String)
                mPhone = value
            End Set
        End Property

        Property Email As String
            Get
                Return mEmail
            End Get
            Set(value As String)
                mEmail = value
            End Set
        End Property

        Property FullClientContact As CommonClasses.ClientContact
            Get
                Return mFullClientContact
            End Get
            Set(value As CommonClasses.ClientContact)
                mFullClientContact = value
            End Set
        End Property

        ''' <summary>
        ''' Derived on each read from FullClientContact.MemberOf, so a contact with no memberships
        ''' reports True. The "[Expired] = false" grid filter set by the show/hide button tests this
        ''' property.
        ''' </summary>
        ReadOnly Property Expired As Boolean
            Get
                Dim bHasFutureExpiration As Boolean = False
                For Each m As ClientContactMembership In mFullClientContact.MemberOf
                    ' A membership keeps the contact current if it ends today or later, or if its
                    ' end date is not after the value dNull gives for Nothing, which the report
                    ' also prints as having no expiration. The first such membership ends the
                    ' search.
                    If m.EndDate >= Today Or m.EndDate <= xNullFunctions.dNull(Nothing, 0, True) Then
                        bHasFutureExpiration = True
                        Exit For
                    End If
                Next
                Return Not bHasFutureExpiration
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Backing list of the grid. It is cleared and refilled on the worker thread in bwLoad_DoWork,
    ''' and the delete handler removes single items from it directly.
    ''' </summary>
    Private shortClientContacts As New List(Of ClientContactShort)
#End Region

    Private selTabIndex As Integer = 0

    ''' <summary>
    ''' Both are recreated on each load: dsC receives table "C" with the contacts of the selected
    ''' group, and dsCG receives table "GM" with the memberships of all the client's contacts.
    ''' </summary>
    Private dsC, dsCG As DataSet

#Region "Form Settings"
    ''' <summary>
    ''' Serializable settings holder derived from FormSettings; its constructor sets ShowExpiredCC
    ''' to True.
    ''' </summary>
    <Serializable> Private Class CCFormSettings
        Inherits CommonClasses.FormSettings

        Private mShowExpiredCC As Boolean

        Public Sub New()
            mShowExpiredCC = True
        End Sub

        Property ShowExpiredCC As Boolean
            Get
                Return mShowExpiredCC
            End Get
            Set(value As Boolean)
                mShowExpiredCC = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Group filter sent to the LoadClientContacts procedure. The value 0 comes from [show all] and
    ''' loads every group; the action values -1 and -2 are handled in the combo handler and are
    ''' never stored here.
    ''' </summary>
    Private curCGID As Integer = 0
    ''' <summary>
    ''' True while expired contacts are shown. LoadForm resets it to False. The print handler reads
    ''' it to limit the report to the displayed contacts, and the e-mail handler reads it to decide
    ''' whether to ask about expired contacts.
    ''' </summary>
    Private bShowHideExpired As Boolean = False
#End Region

    ''' <summary>
    ''' Replaced each time the groups reload. Combo resets must assign this field, not an older
    ''' instance, or the value would not match any current item.
    ''' </summary>
    Private liShowAll As Common_Objects.ListItem
    Private mClientID As Integer = 0
    Private mClientName As String = ""

    ''' <summary>
    ''' Shows all the contacts related to the current client
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadForm()
        ' Every method in this control follows the same frame: log entry, start a stopwatch, log
        ' and rethrow any exception, and log the elapsed time in Finally.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bIsLoading Then LoadToolboxColumnSettings("frmClientContacts", gvMain)

            ' Takes the client from the global current client. The overload below takes it from
            ' the caller instead.
            mClientID = gCore.CurrentClient.ClientID
            mClientName = gCore.CurrentClient.Name

            ' Groups load first. Loading them resets the combo to [show all], and its change
            ' handler sets curCGID to 0 and starts the contact load, so contacts are fetched as a
            ' side effect of this call.
            LoadClientContactGroups()

            LoadPermissions()

            ' Expired contacts start out counted as hidden, although the button caption and grid
            ' filter are not updated here.
            bShowHideExpired = False

            bIsLoading = False
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    ''' <summary>
    ''' Shows all the contacts related to the selected client
    ''' </summary>
    ''' <param name="iclientid">client id of the selected client</param>
    ''' <param name="sClientName"></param>
    ''' <remarks></remarks>
    Public Sub LoadForm(ByVal iclientid As Integer, ByVal sClientName As String)
        ' Same sequence as the parameterless overload, but the client ID and name come from the
        ' caller, so the control can show a client other than the current one.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {iclientid, sClientName}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bIsLoading Then LoadToolboxColumnSettings("frmClientContacts", gvMain)

            mClientID = iclientid
            mClientName = sClientName

            LoadClientContactGroups()

            LoadPermissions()

            bShowHideExpired = False

            bIsLoading = False
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    ''' <summary>
    ''' hides the add, edit and delete tools
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RemoveControls()
        ' Hides new, edit and delete for good. LoadPermissions and FocusedRowChanged change only
        ' Enabled, never Visibility, so neither of them brings these buttons back.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            tsbNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            tsbEdit.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            tsbDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub LoadClientContactGroups()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim liItem As Common_Objects.ListItem = Nothing

            Dim sError As String = ""
            Dim ds As New DataSet
            Dim iDivisionID As Integer = 0
            Dim sl As String = ""

            ' Division 0 is sent when no current division is set.
            If Not gCore.CurrentDivision Is Nothing Then
                iDivisionID = gCore.CurrentDivision.DivisionID
            End If

            ' The combo and arGroups are cleared together so that arGroups keeps mirroring the
            ' group entries in the combo.
            cboContactGroups.Items.Clear()
            arGroups.Clear()

            ' The combo order is fixed: index 0 is [show all] with value 0, then the groups in the
            ' order the query returns them, then [new contact group] with -1 and [manage contact
            ' groups] with -2. The change handler tells these entries apart by value.
            liShowAll = New Common_Objects.ListItem("[show all]", 0)
            cboContactGroups.Items.Add(liShowAll)

            sl = "EXEC LoadClientContactGroups " & iNull(mClientID, 1, True) &
                ", " & iNull(iDivisionID, 1, True)
            ' On failure a message appears only when error text came back. The method then exits
            ' with only [show all] in the combo and the edit value unchanged, so no contact load
            ' is started from here.
            If DT.SelectFill(sl, "G", ds, sError) = False Then
                If sError <> "" Then MsgBox(sError, vbExclamation, "Loading Error")
                Exit Sub
            Else
                For Each r As DataRow In ds.Tables("G").Rows
                    liItem = New Common_Objects.ListItem(sNull(r.Item("GroupName"), 0, True), iNull(r.Item("GroupID"), 0, True))
                    cboContactGroups.Items.Add(liItem)
                    arGroups.Add(liItem)
                Next
                liItem = New Common_Objects.ListItem("[new contact group]", -1)
                cboContactGroups.Items.Add(liItem)
                liItem = New Common_Objects.ListItem("[manage contact groups]", -2)
                cboContactGroups.Items.Add(liItem)


                ' Assigning the new liShowAll changes EditValue, and the resulting change event
                ' loads contacts for all groups.
                cboContactGroupsEI.EditValue = liShowAll
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub LoadPermissions()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Without the role property the user is read-only: new is disabled here, edit and
            ' delete are switched on focus changes, and double-click routes to view.
            If Not gUsr.CheckRoleProperty("Manage Client Contacts") Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            If bReadOnly = True Then
                tsbNew.Enabled = False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub LoadClientContacts()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A running load is cancelled and awaited. Messages are pumped during the wait because
            ' the worker marshals grid binding onto this thread with Invoke and would otherwise
            ' block. Without the wait, two workers could fill shortClientContacts at once.
            If Not bwLoad Is Nothing Then
                If bwLoad.IsBusy Then
                    If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()

                    Do While bwLoad.IsBusy
                        Application.DoEvents()
                    Loop
                End If
            End If

            ' The progress label is laid over the grid at its exact bounds and painted right away,
            ' because the UI thread may be busy right after this.
            With lblProgress
                .Location = gcMain.Location
                .Size = gcMain.Size
                .Visible = True
                .BringToFront()
            End With

            lblProgress.Refresh()

            ' A new worker is created for each load. Assigning a WithEvents field re-attaches the
            ' DoWork and RunWorkerCompleted handlers to the new instance.
            bwLoad = New BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    ''' <summary>
    ''' The current load worker. It is Nothing until the first load, and SelectFromID waits on it.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker
    ''' <summary>
    ''' Signature used to re-invoke SetGridControlDataSource_THREADSAFE on the grid's own thread.
    ''' </summary>
    Public Delegate Sub DEL_SetGridControlDataSource(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal datasource As Object)


    Private Sub bwLoad_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwLoad.DoWork
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sError As String = ""
            Dim sl As String = ""


            ' Runs on a worker thread. The grid is unbound through Invoke before
            ' shortClientContacts is cleared, so the grid never reads the list while it is being
            ' rebuilt.
            dsC = New DataSet
            dsCG = New DataSet
            SetGridControlDataSource_THREADSAFE(gcMain, Nothing)
            shortClientContacts.Clear()

            ' Contacts are filtered by the selected group (0 for all), while memberships are
            ' fetched for every contact of the client regardless of group.
            sl = "EXEC LoadClientContacts " & iNull(mClientID, 1, True) & ", " & iNull(curCGID, 1, True)
            If Not DT.SelectFill(sl, "C", dsC, sError) Then Throw New Exception(sError)

            sl = "EXEC LoadClientContactMembership " & iNull(mClientID, 1, True)
            If Not DT.SelectFill(sl, "GM", dsCG, sError) Then Throw New Exception(sError)

            ' A failed SelectFill raises an error that is shown when the worker completes. If
            ' table "C" is missing, the grid stays unbound and empty.
            If dsC.Tables("C") Is Nothing Then
                Exit Sub
            End If

            For Each r As DataRow In dsC.Tables("C").Rows
                ' On cancel the loop stops with the grid unbound and the list partly filled. The
                ' load that caused the cancel clears both again.
                If bwLoad.CancellationPending Then
                    Exit Sub
                End If

                ' Each contact is built from its data row together with connection parameters,
                ' which are later used to load its e-mail addresses and to delete it.
                Dim c As New CommonClasses.ClientContact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr), r)

                If Not dsCG.Tables("GM") Is Nothing Then
                    ' Memberships are matched in memory with DataTable.Select on ContactID. A
                    ' contact with no match keeps an empty MemberOf and therefore reads as
                    ' expired.
                    For Each m As DataRow In dsCG.Tables("GM").Select("ContactID = " & c.ClientContactID)
                        Dim ccMem As New ClientContactMembership

                        ' Null fields become 0, empty text or the dNull default instead of raising
                        ' errors.
                        ccMem.ClientContactID = iNull(m.Item("ContactID"), 0, True)
                        ccMem.ContactGroupName = sNull(m.Item("ContactGroupName"), 0, True)
                        ccMem.ContactGroupID = iNull(m.Item("ContactGroupID"), 0, True)
                        ccMem.Title = sNull(m.Item("Title"), 0, True)
                        ccMem.StartDate = dNull(m.Item("StartDate"), 0, True)
                        ccMem.EndDate = dNull(m.Item("EndDate"), 0, True)

                        c.MemberOf.Add(ccMem)
                    Next
                End If

                ' Phone and Email fall back to empty text when there is no primary entry, so the
                ' grid cells never hold Nothing.
                Dim cc As New ClientContactShort
                cc.Name = c.Name
                If c.PrimaryPhone Is Nothing Then
                    cc.Phone = ""
                Else
                    cc.Phone = c.PrimaryPhone.ToString
                End If
                If c.PrimaryEmail Is Nothing Then
                    cc.Email = ""
                Else
                    cc.Email = c.PrimaryEmail.Email
                End If

                ' The membership text is formatted by the contact from the MemberOf list filled
                ' just above.
                cc.Membership = c.GetMembershipString(True)
                cc.FullClientContact = c
                shortClientContacts.Add(cc)
            Next
            ' The list is bound once, after every row is built, and through the marshalling helper
            ' because this code is not on the UI thread.
            SetGridControlDataSource_THREADSAFE(gcMain, shortClientContacts)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Runs on the UI thread after a normal finish, a cancel or a failure. Each column's
            ' position is its field's index in this array, so Phone becomes index 1, while any
            ' unlisted field, such as Expired, gets -1 and is hidden.
            Dim columnOrder As String() = New String() {"Name", "Phone", "Email", "Membership"}

            For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                c.VisibleIndex = columnOrder.ToList.IndexOf(c.FieldName)
                c.Visible = columnOrder.Contains(c.FieldName)
                ' FixColumnHeader leaves these four field names as they are, so they serve as
                ' their own captions.
                c.Caption = FixColumnHeader(c.FieldName)
            Next
            gvMain.ClearSelection()

            lblProgress.Visible = False
            ' The label is hidden before the error box opens, so it does not stay over the grid
            ' while the message is shown.
            If e.Error IsNot Nothing Then MsgBox(e.Error.Message, vbExclamation, "Loading Error")
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub
    Private Sub SetGridControlDataSource_THREADSAFE(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal datasource As Object)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {gc, datasource}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' From the worker, Invoke re-runs this method on the grid's thread and blocks until
            ' the binding is done. On the UI thread the binding happens directly. Passing Nothing
            ' unbinds the grid.
            If gc.InvokeRequired Then
                Dim d As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
                gc.Invoke(d, New Object() {gc, datasource})
            Else
                If gc.InvokeRequired Then
                    Dim d As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
                    gc.Invoke(d, New Object() {gc, datasource})
                Else
                    gc.DataSource = datasource
                End If
            End If



        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Negative handles, meaning no focused row or a non-data row, are ignored.
            If gvMain.FocusedRowHandle >= 0 Then

                ' GetRow returns the bound ClientContactShort itself, so the dialog receives the
                ' same ClientContact instance the row holds.
                Dim cc As ClientContactShort = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), ClientContactShort)
                Dim ccFull As CommonClasses.ClientContact = cc.FullClientContact
                ' The only difference from the edit handler's call is the second argument: False
                ' here, True there.
                Dim frm As New frmDXClientContact(ccFull, False, 0)
                cc.FullClientContact = ccFull
                frm.ShowDialog()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frm As New frmDXClientContact(mClientID)
            Dim dr As DialogResult = frm.ShowDialog

            ' Only an OK result reloads. curCGID is reset to 0 so the reload fetches all groups.
            If dr = Windows.Forms.DialogResult.OK Then
                curCGID = 0
                LoadClientContacts()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If gvMain.FocusedRowHandle >= 0 Then
                Dim cc As ClientContactShort = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), ClientContactShort)
                Dim ccFull As CommonClasses.ClientContact = cc.FullClientContact
                Dim frm As New frmDXClientContact(ccFull, True, 0)
                cc.FullClientContact = ccFull
                selTabIndex = 0

                Dim dr As DialogResult = frm.ShowDialog

                ' After an OK result the list reloads using the group currently shown in the
                ' combo. An empty combo gives 0, which loads all groups.
                If dr = Windows.Forms.DialogResult.OK Then
                    Dim iCGID As Integer = 0

                    If Not cboContactGroupsEI.EditValue Is Nothing Then iCGID = iNull(DirectCast(cboContactGroupsEI.EditValue, Common_Objects.ListItem).Value, 0, True)

                    curCGID = iCGID
                    LoadClientContacts()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If gvMain.FocusedRowHandle >= 0 Then
                ' Nothing is deleted unless the user answers Yes.
                If MsgBox("Are you sure you want to delete this contact?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = vbYes Then
                    Dim cc As ClientContactShort = DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), ClientContactShort)
                    Dim ccFull As CommonClasses.ClientContact = cc.FullClientContact

                    Dim sError As String = ""
                    ' On success the row is removed from the bound list without a reload. If
                    ' Delete returns False, the grid is left unchanged.
                    If ccFull.Delete(sError) Then
                        shortClientContacts.Remove(cc)
                        ' RefreshData is required because a List(Of T) sends the grid no change
                        ' notification when an item is removed.
                        gvMain.RefreshData()
                        gvMain.BestFitColumns()
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbShowHideExpired_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowHideExpired.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim FilterStr As String = ""

            ' When this flag is True the filter is cleared and every row shows; when it is False
            ' the grid filters on the Expired property. Images 1 and 0 of ImageCollection1 mark
            ' the two states.
            bShowHideExpired = Not (bShowHideExpired)

            If bShowHideExpired Then
                tsbShowHideExpired.Glyph = ImageCollection1.Images(1)
                tsbShowHideExpired.Caption = "Hide Expired Client Contacts"
            Else
                tsbShowHideExpired.Glyph = ImageCollection1.Images(0)
                tsbShowHideExpired.Caption = "Show Expired Client Contacts"
                FilterStr = "[Expired] = false"
            End If

            ' An empty string removes the grid's filter.
            gvMain.ActiveFilterString = FilterStr
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub cboContactGroups_EditValueChanged(sender As Object, e As EventArgs) Handles cboContactGroupsEI.EditValueChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Runs on every change, including the code's own resets to liShowAll, and each such
            ' reset reloads contacts for all groups.
            If Not cboContactGroupsEI.EditValue Is Nothing AndAlso TypeOf cboContactGroupsEI.EditValue Is Common_Objects.ListItem Then
                Dim liItem As Common_Objects.ListItem = DirectCast(cboContactGroupsEI.EditValue, Common_Objects.ListItem)
                Dim value As Object = liItem.Value

                ' The two action entries open dialogs and never become the filter. Each path ends
                ' by returning the combo to [show all], which re-enters this handler through the
                ' else branch.
                If value = -2 Then '[manage contact groups]
                    Dim frmCGs As New frmManageClientContactGroup(mClientID)
                    frmCGs.ShowDialog()

                    ' Groups reload only when the manager dialog reports a change. The reload
                    ' already sets the new liShowAll, so the assignment below changes nothing and
                    ' triggers no second load.
                    If frmCGs.ReloadRequired Then
                        LoadClientContactGroups()
                    End If

                    cboContactGroupsEI.EditValue = liShowAll
                ElseIf value = -1 Then  '[new contact group]
                    Dim frmCG As New frmContactGroup
                    Dim dr As Windows.Forms.DialogResult = frmCG.ShowDialog

                    ' Cancelling returns the combo to [show all] without creating a group.
                    If dr = Windows.Forms.DialogResult.Cancel Then
                        cboContactGroupsEI.EditValue = liShowAll
                        Exit Sub
                    End If

                    Dim sName As String = frmCG.GroupName
                    Dim bArcComm As Boolean = frmCG.ArcCommittee
                    Dim bInclInBO As Boolean = frmCG.IncludeInBeneficialOwnerFilings

                    Dim sError As String = ""
                    Dim bInserted As Boolean = False

                    ' A blank name creates nothing; the code goes straight to the reset to [show
                    ' all].
                    If sName <> "" Then
                        Dim cg As Common_Objects.ContactGroup
                        Dim liNew As Common_Objects.ListItem

                        ' The duplicate check is case-insensitive and covers every entry after
                        ' [show all], including the two action entries. On a duplicate the method
                        ' returns before the combo is reset.
                        For i As Integer = 1 To cboContactGroups.Items.Count - 1
                            If DirectCast(cboContactGroups.Items(i), Common_Objects.ListItem).Text.ToLower = sName.ToLower Then
                                MsgBox("This Contact Group already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Entry")
                                Exit Sub
                            End If
                        Next

                        cg = New Common_Objects.ContactGroup
                        cg.ClientID = mClientID
                        cg.GroupName = sName
                        cg.ArcCommittee = bArcComm
                        cg.IncludeInBeneficialOwnerFilings = bInclInBO

                        ' The group is saved before it is listed. liNew takes cg.ContactGroupID as
                        ' it reads after Save.
                        If Not cg.Save(sError) Then
                            MsgBox(sError, MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If

                        liNew = New Common_Objects.ListItem(cg.GroupName, cg.ContactGroupID)

                        'add new group to the list in alpha order, or at the end
                        For i As Integer = 3 To cboContactGroups.Items.Count - 1

                            ' The scan starts at index 3, so items 0 to 2 are never compared. The
                            ' new item goes before the first entry from there whose lowercased
                            ' text compares greater than the name; if there is none, it is
                            ' appended at the end.
                            If DirectCast(cboContactGroups.Items(i), Common_Objects.ListItem).Text.ToLower > sName.ToLower Then
                                cboContactGroups.Items.Insert(i, liNew)
                                bInserted = True
                                Exit For
                            End If
                        Next

                        If Not bInserted Then cboContactGroups.Items.Add(liNew)

                        ' arGroups receives the group at its end, not in sorted position.
                        arGroups.Add(liNew)
                    End If

                    cboContactGroupsEI.EditValue = liShowAll
                Else
                    ' Any other entry, [show all] (0) or a real group, becomes curCGID and
                    ' triggers a reload.
                    curCGID = liItem.Value

                    LoadClientContacts()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Gathers the contact behind every row the view currently counts, that is, the rows
            ' left after the grid's filter. These feed the options dialog and the contact ID
            ' restriction below.
            Dim lstDisplayedContacts As New List(Of CommonClasses.ClientContact)
            For i As Integer = 0 To gvMain.RowCount - 1
                lstDisplayedContacts.Add(DirectCast(gvMain.GetRow(i), ClientContactShort).FullClientContact)
            Next

            Dim frm As New frmClientContactsReportOptions(arGroups, lstDisplayedContacts)

            Dim dr As DialogResult = frm.ShowDialog
            If dr = Windows.Forms.DialogResult.OK Then
                Dim sProcedureName As String = "LoadClientContactReportData"
                Dim arParams As New ArrayList
                Dim sWhere As String = ""
                Dim sGroupWhere As String = ""
                Dim sTitleWhere As String = ""
                ' The column list always begins with g.GroupName, the field the report later
                ' groups on.
                Dim sColumns As String = "g.GroupName"
                ' The report title is the client name when that box is checked, otherwise the
                ' typed title.
                Dim sReportTitle As String = IIf(frm.chkShowClientName.Checked, mClientName, frm.txtReportTitle.Text)
                Dim bShowDate As Boolean = frm.chkShowDate.Checked
                Dim bShowSummary As Boolean = frm.chkShowSummary.Checked

                'Selects everything that was checked to display in the report given the columns
                For i As Integer = 0 To frm.dgMain.Rows.Count - 1
                    Dim r As DataGridViewRow = frm.dgMain.Rows(i)
                    ' Each label becomes a bracketed column alias, so ] is doubled to keep it
                    ' inside the brackets and ' is doubled as well. For example, the label Owner's
                    ' [Main] becomes Owner''s [Main]].
                    Dim cellIndex As Integer = frm.colLabel.Index
                    'this is the string version of the text in the datagrid
                    Dim sLabel As String = r.Cells(cellIndex).Value.ToString.Replace("'", "''").Replace("]", "]]")

                    ' Only checked rows add a column. The Select matches on the dialog's internal
                    ' column name; the label serves only as the alias.
                    If r.Cells(frm.colCheck.Index).Value = True Then

                        Select Case r.Cells(frm.colColumnName.Index).Value
                            Case "Name"
                                sColumns += ", CASE WHEN v.CompanyName IS NOT NULL THEN CASE WHEN ISNULL(v.PrimaryContactName, '') <> '' THEN v.PrimaryContactName + ' - ' + v.CompanyName ELSE v.CompanyName END ELSE cc.Name END AS [" & sLabel & "]"
                            Case "Title"
                                sColumns += ", l.Title AS [" & sLabel & "]"
                            Case "MgmtCoAddress"
                                sColumns += ", CASE WHEN ISNULL(m.Address2, '') <> '' THEN 'c/o ' + m.Name + ', ' + m.Address1 + ', ' + ISNULL(m.Address2, '') + ', ' + m.City + ', ' + m.[State] + '  ' + m.ZipCode " &
                                                "ELSE 'c/o ' + m.Name + ', ' + m.Address1 + ', ' + m.City + ', ' + m.[State] + '  ' + m.ZipCode END AS [" & sLabel & "]"
                            Case "Address"
                                sColumns += ", 'c/o ' + LTRIM(RTRIM(cc.Name)) + ', ' + LTRIM(RTRIM(cc.Address1)) + CASE WHEN ISNULL(cc.Address2, '') <> '' THEN ', ' + LTRIM(RTRIM(cc.Address2)) ELSE '' END + " &
                                                "CASE WHEN ISNULL(cc.UnitNumber, '') <> '' THEN ', ' + LTRIM(RTRIM(cc.UnitNumber)) ELSE '' END + ', ' + LTRIM(RTRIM(cc.City)) + ', ' + LTRIM(RTRIM(cc.[State])) + '  ' + LTRIM(RTRIM(cc.ZipCode)) AS [" & sLabel & "]"
                            Case "Office"
                                sColumns += ", tp.WorkPhone AS [" & sLabel & "]"
                            Case "Home"
                                sColumns += ", tp.HomePhone AS [" & sLabel & "]"
                            Case "Cell"
                                sColumns += ", tp.CellPhone AS [" & sLabel & "]"
                            Case "Email"
                                sColumns += ", ISNULL(te.Email1, '') + CASE WHEN te.Email1 IS NOT NULL AND te.Email2 IS NOT NULL AND ISNULL(te.Email1, '') <> ISNULL(te.Email2, '') THEN '; ' ELSE '' END + CASE WHEN ISNULL(te.Email1, '') <> ISNULL(te.Email2, '') THEN ISNULL(te.Email2, '') ELSE '' END AS [" & sLabel & "]"
                            ' Fax adds no column, even when it is checked.
                            Case "Fax"
                            Case "StartDate"
                                sColumns += ", l.StartDate AS [" & sLabel & "]"
                            Case "EndDate"
                                ' End dates at or before the fixed cutoff print as [no
                                ' expiration]; other dates print as month/day/year without zero
                                ' padding.
                                sColumns += ", CASE WHEN l.EndDate <= '1/1/2000' THEN '[no expiration]' ELSE CONVERT(nvarchar(2), DATEPART(MONTH, l.EndDate)) + '/' + CONVERT(nvarchar(2), DATEPART(DAY, l.EndDate)) + '/' + CONVERT(nvarchar(4), DATEPART(YEAR, l.EndDate)) END AS [" & sLabel & "]"
                        End Select
                    End If
                Next
                'makes sure the chosen client groups display in the report
                For i As Integer = 0 To frm.clstGroups.Items.Count - 1
                    ' Checked groups are joined with OR into one clause, and the closing
                    ' parenthesis is added after the loops. Value 0 means no group and tests IS
                    ' NULL; for example, checking 0 and group 12 gives " AND (l.ContactGroupID IS
                    ' NULL OR l.ContactGroupID = 12".
                    If frm.clstGroups.GetItemChecked(i) Then

                        If DirectCast(frm.clstGroups.Items(i), Common_Objects.ListItem).Value = 0 Then
                            If sGroupWhere = "" Then
                                sGroupWhere = " AND (l.ContactGroupID IS NULL"
                            Else
                                sGroupWhere += " OR l.ContactGroupID IS NULL"
                            End If
                        Else
                            If sGroupWhere = "" Then
                                sGroupWhere = " AND (l.ContactGroupID = " & DirectCast(frm.clstGroups.Items(i), Common_Objects.ListItem).Value
                            Else
                                sGroupWhere += " OR l.ContactGroupID = " & DirectCast(frm.clstGroups.Items(i), Common_Objects.ListItem).Value
                            End If
                        End If
                    End If
                Next
                'makes sure the chosen titles display in the report
                For i As Integer = 0 To frm.clstTitles.Items.Count - 1
                    ' Titles follow the same pattern: [Blank Title] matches null or empty titles,
                    ' and every other title goes through sNull(…, 1, True) before it is added to
                    ' the clause.
                    If frm.clstTitles.GetItemChecked(i) Then
                        If frm.clstTitles.Items(i).ToString = "[Blank Title]" Then
                            If sTitleWhere = "" Then
                                sTitleWhere = " AND (ISNULL(l.Title, '') = ''"
                            Else
                                sTitleWhere += " OR ISNULL(l.Title, '') = ''"
                            End If
                        Else
                            If sTitleWhere = "" Then
                                sTitleWhere = " AND (l.Title = " & sNull(frm.clstTitles.Items(i).ToString, 1, True)
                            Else
                                sTitleWhere += " OR l.Title = " & sNull(frm.clstTitles.Items(i).ToString, 1, True)
                            End If
                        End If
                    End If
                Next

                ' A clause is closed only if it was opened, so a list with nothing checked adds no
                ' condition.
                If sGroupWhere <> "" Then
                    sGroupWhere += ")"
                    sWhere += sGroupWhere
                End If

                If sTitleWhere <> "" Then
                    sTitleWhere += ")"
                    sWhere += sTitleWhere
                End If

                ' While expired contacts are hidden, the report is limited to the IDs of the
                ' contacts in the filtered grid; while they are shown, no ID limit applies.
                If Not bShowHideExpired Then
                    Dim sContactWhere As String = ""
                    'adds clientcontactid for displayed contacts to where statement
                    For Each c As CommonClasses.ClientContact In lstDisplayedContacts
                        If sContactWhere = "" Then
                            sContactWhere = " AND (cc.ClientContactID = " & c.ClientContactID
                        Else
                            sContactWhere += " OR cc.ClientContactID = " & c.ClientContactID
                        End If
                    Next

                    If sContactWhere <> "" Then
                        sWhere += sContactWhere & ")"
                    End If
                End If

                'runs report of chosen contacts(based on checks)
                'every contact selected which fulfills all the above where statements will show up in the report
                If sWhere <> "" Then
                    ' The report runs only when at least one condition was built. The column and
                    ' where strings are passed to the stored procedure as long text parameters
                    ' next to the client ID.
                    arParams.Add(AlmeVo.BuildParam.BuildParam(oleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
                    arParams.Add(AlmeVo.BuildParam.BuildParam(oleDb.OleDbType.LongVarChar, sColumns, "@ColumnString", ParameterDirection.Input, 0))
                    arParams.Add(AlmeVo.BuildParam.BuildParam(oleDb.OleDbType.LongVarChar, sWhere, "@WhereClause", ParameterDirection.Input, 0))

                    Dim params As oleDb.OleDbParameter() = DirectCast(arParams.ToArray(GetType(oleDb.OleDbParameter)), oleDb.OleDbParameter())

                    Me.Cursor = Cursors.WaitCursor
                    System.Windows.Forms.Cursor.Show()
                    ' The report is grouped on GroupName, which matches the first entry in
                    ' sColumns.
                    Dim rpt As New Reports.DataGridReportGrouped(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr), sProcedureName, params, sReportTitle, "Contact Report", "GroupName", "", Nothing, bShowDate, bShowSummary, 0, True, 0)
                    Dim sError As String = ""

                    rpt.RunReport(sError)
                    ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Cursor.Show()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub tsbEmail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEmail.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sEmailAddress As String = ""
            Dim listEmailAddresses As ArrayList = New ArrayList()
            Dim sError As String = ""
            Dim bIncludeExpired As Boolean = False
            Dim cc As CommonClasses.ClientContact = Nothing

            ' The question is asked only while expired contacts are shown; while they are hidden,
            ' bIncludeExpired stays False.
            If bShowHideExpired Then bIncludeExpired = MsgBox("Do you wish to include expired Client Contacts in your email?", vbQuestion Or vbYesNo, "Send Email") = vbYes

            'Get all email addresses in gvMain
            For i As Integer = 0 To gvMain.RowCount - 1
                Dim ccShort As ClientContactShort = DirectCast(gvMain.GetRow(i), ClientContactShort)
                cc = ccShort.FullClientContact
                Dim bGetEmail As Boolean = False

                For Each m As ClientContactMembership In cc.MemberOf
                    ' And binds more tightly than Or, so the test reads: (already started and not
                    ' yet ended) or (end date not after the dNull value for Nothing). Unlike the
                    ' Expired property, a membership that has not yet started does not qualify
                    ' here.
                    If m.StartDate <= Today And m.EndDate >= Today Or m.EndDate <= xNullFunctions.dNull(Nothing, 0, True) Then
                        bGetEmail = True : Exit For
                    End If
                Next

                ' A contact with a current membership always contributes; when the user chose to
                ' include expired contacts, every contact in the filtered grid contributes.
                If bGetEmail Or bIncludeExpired Then
                    ' Addresses are loaded only when the contact holds none yet.
                    If cc.EmailAddresses.Count = 0 Then cc.LoadEmailAddresses(sError)

                    For Each ea As CommonClasses.EmailAddress In cc.EmailAddresses
                        ' Only addresses flagged for the mail matrix are considered.
                        If ea.UseInMailMatrix Then
                            Dim bSend As Boolean = False

                            ' For people and users, an address counts if its name option equals
                            ' the contact's or is Both or None, or if the contact's option is
                            ' above Individual. Every address of other contact types counts.
                            If cc.RefType = CommonClasses.ClientContact.RefTypeEnum.Person Or cc.RefType = CommonClasses.ClientContact.RefTypeEnum.User Then
                                'Individual Names Only
                                If ea.NameOption = cc.NameOption Or
                                    ea.NameOption = AlmeVo.Enums.NameOptions.Both Or
                                    ea.NameOption = AlmeVo.Enums.NameOptions.None Or
                                    cc.NameOption > CommonClasses.ClientContact.NameOptionEnum.Individual Then

                                    bSend = True
                                End If
                            Else
                                'Company Names Only
                                'Client Contacts of other types only
                                bSend = True
                            End If

                            If bSend Then
                                ' Duplicates are removed across all contacts by exact string
                                ' match, so addresses that differ only in letter case are both
                                ' kept.
                                If Not listEmailAddresses.Contains(ea.Email) Then
                                    listEmailAddresses.Add(ea.Email)
                                End If
                            End If

                        End If
                    Next
                End If
            Next

            ' Addresses are joined with "; ", so two addresses A and B become "A; B".
            For i As Integer = 0 To listEmailAddresses.Count - 1
                If sEmailAddress = "" Then
                    sEmailAddress = listEmailAddresses(i)
                Else
                    sEmailAddress += "; " & listEmailAddresses(i)
                End If
            Next

            Dim user As New UserLibrary.User()
            If sEmailAddress <> "" Then
                Dim cp As New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr)
                Dim lstFieldCodes As New List(Of EmailLibrary.Classes.FieldCodeHelper)
                Dim sName As String = ""
                Dim sContactEmail As String = ""
                Dim sClientName As String = ""
                Dim sManager As String = ""
                Dim sManagerEmail As String = ""

                ' The field codes use cc, which after the loop holds the contact of the last grid
                ' row, together with the global current client.
                GetEmailParameters(AlmeVo.Enums.ObjectTypes.ClientContact, cc.ClientContactID, gCore.CurrentClient.ClientID, 0, sContactEmail, sName, sManager, sManagerEmail, sClientName)

                lstFieldCodes.AddRange(New EmailLibrary.Classes.FieldCodeHelper() {
                    New EmailLibrary.Classes.FieldCodeHelper("[Name]", sName),
                    New EmailLibrary.Classes.FieldCodeHelper("[Manager]", sManager),
                    New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", sManagerEmail),
                    New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", sClientName),
                    New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                    New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                    New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")})

                ' The built-in e-mail form opens only when the beta flag is on and the user has
                ' not chosen the default mail client. Otherwise a mailto: link starts the system
                ' mail program, and a failure to start shows a message instead of propagating.
                If EmailLibrary.Email.IsEmailBeta(cp) And Not user.UseDefaultEmailClient(cp, gUsr.RefID, sError) Then
                    Dim frm As New EmailFormsLibrary.Forms.frmMain(sEmailAddress, EmailLibrary.Email.EmailProviders.Default, cp, EmailLibrary.Email.EmailSettingTypes.User, False, Nothing, "", "", False, -1, 0, lstFieldCodes)
                    frm.Show()
                Else
                    Try
                        System.Diagnostics.Process.Start("mailto:" & sEmailAddress)
                    Catch ex As Exception
                        MsgBox("Email client failed to start.", MsgBoxStyle.Information, gBrandName)
                    End Try
                End If
            Else
                MsgBox("There are no email recipients associated with these contacts.", MsgBoxStyle.Exclamation, "No Email Recipients")
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Public Sub SelectFromID(ByVal ccID As Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {ccID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Waits for any running load by pumping messages, so the worker's Invoke calls can
            ' finish and shortClientContacts is no longer changing.
            If Not bwLoad Is Nothing Then
                Do : Application.DoEvents()
                Loop Until bwLoad.IsBusy = False
            End If

            ' The first contact with a matching ID is focused and opened, in view or edit
            ' according to bReadOnly.
            For Each ccShort As ClientContactShort In shortClientContacts
                If ccShort.FullClientContact.ClientContactID = ccID Then
                    selTabIndex = 1
                    ' The list index is mapped to the grid's row handle, which differs once the
                    ' grid is sorted or filtered.
                    Dim iRowHandle As Integer = gvMain.GetRowHandle(shortClientContacts.IndexOf(ccShort))
                    ' A negative handle means the row is not in the view, for example because it
                    ' is filtered out, so the search stops without opening anything.
                    If iRowHandle < 0 Then Exit For
                    gvMain.FocusedRowHandle = iRowHandle

                    If bReadOnly Then
                        tsbView.PerformClick()
                    Else
                        tsbEdit.PerformClick()
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub


    Private Function FixColumnHeader(ByVal fn As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {fn}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sRet As String = ""

            ' Translates document field names into captions. None of the contact fields (Name,
            ' Phone, Email, Membership) match, so they reach Case Else and keep their names.
            Select Case fn
                Case "DocTitle"
                    sRet = "Document Name"
                Case "DocType"
                    sRet = "Type"
                Case "DocSize"
                    sRet = "Size"
                Case "UploadDate", "UploadDateString"
                    sRet = "Upload Date"
                Case "AddedBy"
                    sRet = "Uploaded By"
                Case Else
                    sRet = fn
            End Select

            Return sRet
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Function

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Double-click reuses the toolbar handlers, opening view when read-only and edit
            ' otherwise, and acts only on data rows.
            If gvMain.FocusedRowHandle >= 0 Then
                If bReadOnly Then
                    tsbView.PerformClick()
                Else
                    tsbEdit.PerformClick()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Contacts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Button state follows focus: view needs a data row, while edit and delete also need
            ' write permission. Before the first focus change, the buttons keep whatever state
            ' they had before.
            tsbView.Enabled = gvMain.FocusedRowHandle >= 0
            tsbEdit.Enabled = gvMain.FocusedRowHandle >= 0 And bReadOnly = False
            tsbDelete.Enabled = gvMain.FocusedRowHandle >= 0 And bReadOnly = False
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Contacts")
        End Try
    End Sub
End Class
