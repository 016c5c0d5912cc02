' Fills the violation form's controls when it loads, choosing between defaults for an unsaved
' violation and the stored values of an existing one. The load handler takes its input from the
' curViolation, curClient, curGroup, curUnit and curUnitAccountID fields. It calls the helpers
' here to load the primary contact, the knowledge-base categories, the language name and the
' permissions, and then decides whether the next follow-up picker is enabled. LoadLetters fills
' the letters grid from a stored procedure and marks resent letters. Every method here wraps its
' work in the same MethodTimeLogger Enter, Fault and Log calls with a stopwatch, and rethrows
' after logging a fault.
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports Caliber.Base.EO
Imports Newtonsoft.Json.Linq
Imports ApplicationLayer = APPLICATION_LAYER
Imports Caliber.Base.Cloud
Imports BelteLin
Imports Caliber.Integrations
Imports Newtonsoft.Json
Imports CaliberData
Imports AlmeVo

Partial Public Class frmViolation
   Inherits DevExpress.XtraEditors.XtraForm

#Region "Loading and Viewing Data"

   ''' <summary>
   ''' Expects the cur* fields to be populated before the form loads, because the existing-violation
   ''' branch dereferences curClient, curGroup and curUnit without null checks.
   ''' </summary>
   Private Sub frmViolation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

      Dim MethodStopwatch As Stopwatch = Stopwatch.StartNew()

      Try
         Me.bUseNewProcess = True

         ' The auto-fines checkbox appears only when the global AutoFines setting is on, and it is
         ' later ticked only when both this flag and the violation's own flag are true.
         Me.chkAutoFines.Visible = Globals.gMgmtCO.AutoFines

         ' The employee and monitored-reason combos are filled before branching because both
         ' branches pick inspector and monitored-reason entries from them.
         Me.LoadEmployees()

         LoadMonitoredReasons()

         Me.lblCreatedBy.Text = ""

         ' A ViolationID of 0 takes the new-violation path, which fills in defaults and hides the
         ' duplicate controls because there is no stored record to copy.
         If curViolation.ViolationID = 0 Then
            Me.btnDuplicate.Visible = False
            Me.pbHelpDuplicate.Visible = False

            If Not curClient Is Nothing Then
               Me.lblClient.Text = curClient.Name
            End If

            If Not curGroup Is Nothing Then
               Me.lblGroup.Text = curGroup.Name
            End If

            If Not curUnit Is Nothing Then
               lblLotNumber.Text = curUnit.LotNumber
               ' Empty parts are skipped along with their separator, so Address1 "12 Main St",
               ' Address2 "" and UnitNumber "4B" give "12 Main St, 4B".
               Me.lblAddress.Text = curUnit.Address1 & IIf(curUnit.Address2 <> "", ", " & curUnit.Address2, "") & IIf(curUnit.UnitNumber <> "", ", " & curUnit.UnitNumber, "")
            End If

            curViolation.UnitAccountID = curUnitAccountID

            ' The contact is loaded only if it has not been set already, so a contact supplied
            ' before loading is kept.
            If mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(curUnitAccountID)

            ' A new violation can't be created without a primary contact: the form closes and
            ' Return stops the rest of the load from running on a closing form.
            If mCurUnitAccountPrimaryContact Is Nothing Then
               MsgBox("There is no owner for the owner account for this unit.  In order to add a violation, you must first create an owner for this owner account.  Please do so and then try again.", MsgBoxStyle.Exclamation, "Missing Owner Record")
               Me.Close()
               Return
            Else
               Me.lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
               Me.chkOwner.Checked = mCurUnitAccountPrimaryContact.IsOwner
               Me.chkOccupant.Checked = mCurUnitAccountPrimaryContact.IsOccupant
            End If


            ' A new violation has no number until it is saved, so the field stays blank and the
            ' explanatory link is shown.
            Me.txtViolationNumber.Text = ""
            Me.llWhyBlank.Visible = True


            ' Preselects the inspector whose value matches the current user's RefID. iNull turns a
            ' null value into 0, and if nothing matches, the combo's selection is left unchanged.
            For Each InspectorItem As Common_Objects.ListItem In Me.cboInspectors.GetItems
               If xNullFunctions.iNull(InspectorItem.Value, 0, True) = SharedObjects.Globals.gUsr.RefID Then
                  Me.cboInspectors.SelectedItem = InspectorItem
                  Exit For
               End If
            Next InspectorItem

            ' Now includes the time of day, and the same value feeds both the date picker and the
            ' time picker.
            curViolation.ViolationDate = Now
            Me.dpViolationDate.Value = curViolation.ViolationDate
            Me.dpViolationTime.EditValue = curViolation.ViolationDate

            Me.cboStatus.SelectedIndex = 0

            Me.lblFollowUpDate.Text = "Now"
            Me.lblPendingFine.Text = ""
            Me.txtNextFine.Text = ""

            Me.txtRequiredAction.Text = ""

            Me.chkAutoFines.Checked = curViolation.AutoFines And Globals.gMgmtCO.AutoFines

            ' For example, AppealDays of 14 sets today plus 14 days and ticks the picker, while 0
            ' or a negative value leaves today's date with the picker unticked.
            If curClient.AppealDays > 0 Then
               Me.dpAppealDate.Value = DateAdd(DateInterval.Day, CDbl(curClient.AppealDays), Today)
               Me.dpAppealDate.Checked = True
            Else
               Me.dpAppealDate.Value = Today
               Me.dpAppealDate.Checked = False
            End If

            Me.LastNotificationDate = Today

            ' The first category is selected only when LoadKBCategories produced at least one,
            ' because selecting index 0 in an empty list isn't possible.
            LoadKBCategories()
            If Me.cboCategories.GetItems.Count > 0 Then
               Me.cboCategories.SelectedIndex = 0
            End If

            Me.LoadNextActions()
         Else

            Me.Text = String.Format("Violation ({0})", curViolation.ViolationNumber)

            Me.btnDuplicate.Visible = True
            Me.pbHelpDuplicate.Visible = True
            With curViolation
               Me.lblClient.Text = curClient.Name
               Me.lblGroup.Text = curGroup.Name


               Me.lblLotNumber.Text = curUnit.LotNumber
               Me.lblAddress.Text = curUnit.Address1 & IIf(curUnit.Address2 <> "", ", " & curUnit.Address2, "") & IIf(curUnit.UnitNumber <> "", ", " & curUnit.UnitNumber, "")
               ' Unlike the new path, a missing contact does not close the form here; the
               ' recipient labels simply stay as they were.
               If mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(curUnitAccountID)
               If Not mCurUnitAccountPrimaryContact Is Nothing Then
                  Me.lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
                  Me.chkOwner.Checked = mCurUnitAccountPrimaryContact.IsOwner
                  Me.chkOccupant.Checked = mCurUnitAccountPrimaryContact.IsOccupant
               End If

               Me.txtRequiredAction.Text = xNullFunctions.sNull(.RequiredAction, 0, True)

               Me.LoadKBCategories()
               ' Category and item are selected by matching their IDs. If no entry matches, the
               ' selection stays at the -1 that LoadKBCategories leaves for categories.
               For lngCounter As Integer = 0 To Me.cboCategories.GetItems.Count - 1
                  If CType(Me.cboCategories.GetItems.Item(lngCounter), Common_Objects.KBCategory).KBCatID = .KBCatID Then
                     Me.cboCategories.SelectedIndex = lngCounter
                     Exit For
                  End If
               Next lngCounter

               For lngCounter As Integer = 0 To Me.cboItems.GetItems.Count - 1
                  If CType(Me.cboItems.GetItems.Item(lngCounter), Common_Objects.KBItem).KBItemID = .KBItemID Then
                     Me.cboItems.SelectedIndex = lngCounter
                     Exit For
                  End If
               Next lngCounter

               Me.txtViolationNumber.Text = .ViolationNumber
               Me.llWhyBlank.Visible = False

               ' The selection is cleared first, so it stays Nothing when the stored InspectorID
               ' is not in the list.
               Me.cboInspectors.SelectedItem = Nothing
               For Each InspectorItem As Common_Objects.ListItem In Me.cboInspectors.GetItems
                  If xNullFunctions.iNull(InspectorItem.Value, 0, True) = .InspectorID Then
                     Me.cboInspectors.SelectedItem = InspectorItem
                     Exit For
                  End If
               Next


               Me.lblCreatedBy.Text = ""
               ' The creator note appears only when a selected inspector differs from the creator;
               ' for example, inspector 5 with CreatedBy 9 shows "(created by:  name)".
               If Not Me.cboInspectors.SelectedItem Is Nothing AndAlso xNullFunctions.iNull(CType(Me.cboInspectors.SelectedItem, Common_Objects.ListItem).Value, 0, True) <> .CreatedBy Then
                  Me.lblCreatedBy.Text = String.Format("(created by:  {0})", .CreatedByName)
               End If

               Me.dpViolationDate.Value = .ViolationDate
               Me.dpViolationTime.EditValue = .ViolationDate
               ' The status combo index is taken directly from the Status enum's integer value, so
               ' the combo's item order has to match the enum's values.
               Me.cboStatus.SelectedIndex = CInt(.Status)
               Me.SelectMonitoredReasonInCombo(.MonitoredReasonID)
               Me.chkPrint.Checked = .Print
               Me.txtDescription.Text = .Description
               Me.txtLatitude.Text = .Latitude
               Me.txtLongitude.Text = .Longitude
               Me.txtLocX.Text = .LocX
               Me.txtLocY.Text = .LocY

               Me.chkAutoFines.Checked = curViolation.AutoFines And Globals.gMgmtCO.AutoFines

               ' Any appeal date later than the value dNull returns for Nothing counts as set; an
               ' earlier or equal date is shown as today with the picker unticked.
               If .AppealDate > xNullFunctions.dNull(Nothing, 0, True) Then
                  Me.dpAppealDate.Value = .AppealDate
                  Me.dpAppealDate.Checked = True
               Else
                  Me.dpAppealDate.Value = Today
                  Me.dpAppealDate.Checked = False
               End If


            End With

            ' In this branch bIsLoading is cleared only while LoadNextActions runs, set again
            ' afterwards, and finally cleared at the end of the load.
            Me.bIsLoading = False

            LoadNextActions()

            Me.bIsLoading = True
            ' bLastNotificationExists is read right after this call. When it is true the label
            ' copies the next follow-up picker's date, otherwise it shows "Now".
            Me.LastNotificationDate = GetLastNotificationDateAndSetNextAction()
            If bLastNotificationExists Then
               Me.lblFollowUpDate.Text = Me.dpNextFollowUpDate.Value.ToShortDateString
            Else
               Me.lblFollowUpDate.Text = "Now"
            End If
         End If

         ' This runs for both branches, and the label reads "None" when there is no contact, no
         ' contact object, or no matching language.
         If (Not mCurUnitAccountPrimaryContact Is Nothing) AndAlso (Not mCurUnitAccountPrimaryContact.Contact Is Nothing) Then
            Me.lblPreferredLanguage.Text = LoadLanguageNameById(mCurUnitAccountPrimaryContact.Contact.PreferredLanguageId)
         Else
            Me.lblPreferredLanguage.Text = "None"
         End If
         ' Permissions are applied after every control is filled, so read-only mode covers the
         ' populated values, and bReadOnly is read just below.
         LoadPermissions()
         If Not Me.chkHistoryMode.Checked Then
            If Not bReadOnly Then
               ' The follow-up picker is enabled only outside history mode, for a user who is not
               ' read-only, and when HasASendLetterAction is true. In history mode its enabled
               ' state is left untouched.
               Me.dpNextFollowUpDate.Enabled = HasASendLetterAction()
            Else
               Me.dpNextFollowUpDate.Enabled = False
            End If
         End If

         Me.tabMain.SelectedTabPage = Me.tbInfo
         Me.UpdateMonitoredReasonVisibility()

         Me.bIsLoading = False

         Me.Cursor = Cursors.Default

         Me.Cursor = Cursors.Default
         ' DoEvents lets pending window messages, such as the cursor change and repaints, be
         ' processed before the handler returns.
         Application.DoEvents()

      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
         ' A bare Throw rethrows the original exception with its stack trace after the fault has
         ' been logged.
         Throw

      Finally
         MethodStopwatch.Stop()
         LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodStopwatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
      End Try
   End Sub


   ''' <summary>
   ''' Returns "None" when languageId is null, when the query fails (after showing the error
   ''' message), or when no row matches; otherwise it returns the Name column of the first row.
   ''' </summary>
   Public Function LoadLanguageNameById(languageId As Integer?) As String
      LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", New Object() {languageId}, False)

      Dim MethodStopwatch As Stopwatch = Stopwatch.StartNew()

      Try

         If languageId.HasValue Then
            Dim dt As New DataTable
            Dim strMessage As String = String.Empty
            ' This is reached only when languageId has a value, so the concatenation appends a
            ' numeric id.
            Dim SQL = "SELECT Name FROM Languages WHERE LanguageId = " & languageId

            If Not Globals.DT.SelectFillTable(SQL, dt, strMessage, "") Then
               MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
               If dt.Rows.Count > 0 Then
                  Return dt.Rows(0)("Name")
               End If
            End If
         End If

         Return "None"
      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
         Throw

      Finally
         MethodStopwatch.Stop()
         LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodStopwatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
      End Try

   End Function

   ''' <summary>
   ''' Sets mCurUnitAccountPrimaryContact from the first row returned by the LoadPrimaryContact
   ''' procedure. If the query fails or returns no rows the field is left unchanged, and the load
   ''' handler checks it for Nothing.
   ''' </summary>
   Private Sub LoadPrimaryContact(ByVal UnitAccountID As Integer)
      LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", New Object() {UnitAccountID}, False)

      Dim MethodStopwatch As Stopwatch = Stopwatch.StartNew()

      Try

         Dim ds As New DataSet
         Dim strMessage As String = ""
         Dim strSQL As String = ""

         strSQL = "EXEC LoadPrimaryContact " & xNullFunctions.iNull(UnitAccountID, 1, True)

         ' On failure the error message is shown and the method ends without touching the contact
         ' field.
         If Not Globals.DT.SelectFill(strSQL, "PC", ds, strMessage) Then
            MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
         Else

            For Each dr As DataRow In ds.Tables("PC").Rows
               Dim Contact As New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr, False)
               Dim UnitAccountContact As New Common_Objects.UnitAccountContact
               UnitAccountContact.Contact = Contact
               ' UnitAccountContactID is read only when the result includes that column; otherwise
               ' it keeps its default.
               If dr.Table.Columns.Contains("UnitAccountContactID") Then
                  UnitAccountContact.UnitAccountContactID = CInt(xNullFunctions.iNull(dr("UnitAccountContactID"), 0, True))
               End If
               UnitAccountContact.IsOccupant = CBool(xNullFunctions.bNull(dr("IsOccupant"), 0, True))
               UnitAccountContact.IsOwner = CBool(xNullFunctions.bNull(dr("IsOwner"), 0, True))
               UnitAccountContact.IsPrimary = CBool(xNullFunctions.bNull(dr("IsPrimary"), 0, True))
               UnitAccountContact.IsPrimaryOccupant = CBool(xNullFunctions.bNull(dr("IsPrimaryOccupant"), 0, True))
               ' Return inside the loop means only the first row is used and any later rows are
               ' ignored.
               mCurUnitAccountPrimaryContact = UnitAccountContact
               Return
            Next dr


         End If

      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
         Throw

      Finally
         MethodStopwatch.Stop()
         LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodStopwatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
      End Try
   End Sub

   ''' <summary>
   ''' Sets bReadOnly from the "Manage Violations" role. When read-only, every control except the
   ''' cancel button is made read-only and the hearing, picture, voice-recording and note containers
   ''' are disabled.
   ''' </summary>
   Private Sub LoadPermissions()
      LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", False)

      Dim MethodStopwatch As Stopwatch = Stopwatch.StartNew()

      Try
         If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Violations") Then
            bReadOnly = False
         Else
            bReadOnly = True
         End If

         If bReadOnly Then
            Functions.RecurseReadonlyControls(Me, New ArrayList From {Me.btnCancel})
            Me.tsHearingContainer.Enabled = False
            Me.tsPicturesContainer.Enabled = False
            Me.tsVoiceRecordingsContainer.Enabled = False
            Me.tsNotesContainer.Enabled = False
         End If

      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
         Throw

      Finally
         MethodStopwatch.Stop()
         LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodStopwatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
      End Try

   End Sub

   ''' <summary>
   ''' Clears the categories combo and refills it for the current client. On a query failure the
   ''' list stays empty and Exit Try jumps to the Finally block.
   ''' </summary>
   Private Sub LoadKBCategories()
      LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", False)

      Dim MethodStopwatch As Stopwatch = Stopwatch.StartNew()

      Try
         Dim strMessage As String = ""
         Dim ds As New DataSet
         Dim strSQL As String = ""

         cboCategories.ClearItems()

         strSQL = "EXEC LoadClientKBCategories 0, " & xNullFunctions.iNull(curClient.ClientID, 1, True)
         If Not Globals.DT.SelectFill(strSQL, "KBC", ds, strMessage) Then
            MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Try
         End If

         For Each dr As DataRow In ds.Tables("KBC").Rows
            ' If the category is not currently checked as inactive, or if it's the
            ' currently stored KB Category, then add it.  Makes it so, for newly
            ' created violations, it won't show you inactive categories but it will
            ' show you inactive categories that were in use when this item was created.

            If (Not xNullFunctions.bNull(dr("Inactive"), 0, True) Or curViolation.KBCatID = xNullFunctions.iNull(dr("KBCatID"), 0, True)) AndAlso xNullFunctions.bNull(dr("Assigned"), 0, True) Then
               ' The Assigned flag is required in every case, so an unassigned category is never
               ' listed, even when it is the violation's stored category.
               Dim KBCat As New Common_Objects.KBCategory(dr)
               cboCategories.AddItem(KBCat)
            End If
         Next dr

         ' The selection is reset to -1 so the caller decides which category to select.
         Me.cboCategories.SelectedIndex = -1

      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
         Throw

      Finally
         MethodStopwatch.Stop()
         LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodStopwatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
      End Try
   End Sub

   ''' <summary>
   ''' Fills the letters grid for the current violation. mbDisposing is checked between steps so the
   ''' work stops once the form is being disposed, and errors inside the inner Try are shown in a
   ''' message box instead of being rethrown.
   ''' </summary>
   Private Sub LoadLetters()
      LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer.Violation", False)

      Dim MethodStopwatch As Stopwatch = Stopwatch.StartNew()

      Try
         Try
            If mbDisposing Then Exit Try
            If (Not mbDisposing) Then dgLetters.ClearDG()

            Dim letters As New List(Of ActionLetter)
            Dim strMessage As String = ""
            Dim dsLetters As New DataSet
            Dim para As New ArrayList

            ' The procedure is queried with RefType set to the violation object type and RefID set
            ' to the current ViolationID.
            para.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Enums.ObjectTypes.Violation, "@RefType", ParameterDirection.Input, 0))
            para.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curViolation.ViolationID, "@RefID", ParameterDirection.Input, 0))

            If mbDisposing Then Exit Try

            If Not Globals.DT.ExecuteSPFill("[LoadLettersForViolationsAndWorkOrders]", para.ToArray(GetType(OleDb.OleDbParameter)), "Letters", dsLetters, strMessage) Then
               MessageBox.Show(strMessage, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Exit Try
            End If
            If mbDisposing Then Exit Try

            For Each dr As DataRow In dsLetters.Tables("Letters").Rows
               If mbDisposing Then Exit Try

               Dim letter As New ActionLetter(dr)

               letters.Add(letter)

            Next dr


            ' Letters whose Reftype is DocManager and whose RefID equals an action's DocManagerID
            ' get a suffix. A SendLetter action whose text contains "from archive" adds " (resent
            ' from archive)", another SendLetter action adds " (resent)", and other action types
            ' add nothing.
            If curViolation.Actions.Count > 0 Then
               For Each actType As Common_Objects.ViolationAction In curViolation.Actions

                  For Each letter In letters.FindAll(Function(x) x.Reftype = Enums.ObjectTypes.DocManager AndAlso x.RefID = actType.DocManagerID)
                     letter.TemplateName &= IIf(actType.ActionType = Enums.ViolationActions.SendLetter, IIf(actType.Action.Contains("from archive"), " (resent from archive)", " (resent)"), "")
                  Next letter

               Next actType
            End If

            If letters.Count > 0 Then
               For Each letter In letters
                  If mbDisposing Then Exit Try

                  Dim dgLetter As New ControlsLib.DJDataGridViewRow
                  ' Each row's cells are the action date, template name and username, and the
                  ' row's Tag holds the ActionLetter it was built from.
                  dgLetter.CreateCells(dgLetters, letter.ActionDate, letter.TemplateName, letter.Username)

                  dgLetter.Tag = letter
               Next letter
            End If
         Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
         End Try

      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
         Throw

      Finally
         MethodStopwatch.Stop()
         LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodStopwatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
      End Try
   End Sub

#End Region

End Class
