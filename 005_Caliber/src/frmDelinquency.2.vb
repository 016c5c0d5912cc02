' Shows and edits one delinquency for a unit account. Both constructors resolve the client, group
' and unit through gCore and store the unit account ID. One constructor takes a Delinquency
' object; the other loads one by ID through the LoadDelinquency stored procedure. The Load handler
' then fills the labels, the vendor and manual-reason lists and the primary contact, and for a
' saved record (ID not zero) also the status, dates, vendor and next actions, before applying
' permissions and clearing bIsLoading. The note methods work on dgNotes, whose rows carry their
' Note object in Tag. The note and load methods log entry, timing and faults through
' MethodTimeLogger.
Imports Common_Objects
Imports DataCore
Imports AlmeVo
Imports Serilog

Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Wraps curUnit, which the constructors fill from the delinquency's UnitID and which Load
    ''' reads for the lot number and address labels.
    ''' </summary>
    Public Property Unit() As Unit
        Get
            Return Me.curUnit
        End Get
        Set(ByVal value As Unit)
            Me.curUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps mCurUnitAccountID. Load copies it onto a new delinquency and uses it to look up the
    ''' primary contact, so a caller must set it before the form loads for it to take effect.
    ''' </summary>
    Public Property UnitAccountID() As Integer
        Get
            Return Me.mCurUnitAccountID
        End Get
        Set(ByVal value As Integer)
            Me.mCurUnitAccountID = value
        End Set
    End Property

    Public Property Group() As Group
        Get
            Return Me.curGroup
        End Get
        Set(ByVal value As Group)
            Me.curGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps curClient; Load fills it from the delinquency's ClientID when it is still Nothing at
    ''' that point.
    ''' </summary>
    Public Property Client() As Client
        Get
            Return Me.curClient
        End Get
        Set(ByVal value As Client)
            Me.curClient = value
        End Set
    End Property

    Private bActionsLoaded As Boolean = False
    Private bPicturesLoaded As Boolean = False
    Private bVoiceRecordingsLoaded As Boolean = False
    Private bNotesLoaded As Boolean = False
    Private bFinesLoaded As Boolean = False
    Private bChargesLoaded As Boolean = False
    Private bDocumentsLoaded As Boolean = False
    ''' <summary>
    ''' Starts as Today, and Load resets it to Today again when the delinquency is new (ID 0).
    ''' </summary>
    Private LastNotificationDate As Date = Today
    Private bLastNotificationExists As Boolean = False
    ''' <summary>
    ''' Stays True while Load sets up the controls and is cleared only after LoadPermissions has
    ''' run.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private bIsPastDue As Boolean = False
    Private bReadOnly As Boolean = False
    Private bIsFirst As Boolean = True
    Private pjItems As New List(Of PrintLetterJobItem)
    Private WithEvents bwPrepPrinting As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private bPrintPrepSuccess As Boolean = False

    ''' <summary>
    ''' Builds the form around an existing Delinquency and resolves its related objects right away,
    ''' so they are ready before Load runs.
    ''' </summary>
    Sub New(ByRef del As Delinquency.Delinquency)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)
        Me.mCurDelinquency = del
        cmbManualReasons.Enabled = False
        ' The client comes from GetObjectFromIDFull while the group and unit use GetObjectFromID.
        ' DirectCast throws if an object of another type comes back, but it passes Nothing through
        ' unchanged.
        curClient = DirectCast(gCore.GetObjectFromIDFull(Core.MainObjectTypes.BMClient, del.ClientID), Common_Objects.Client)
        Me.curGroup = DirectCast(gCore.GetObjectFromID(Core.MainObjectTypes.BMGroup, del.GroupID), Common_Objects.Group)
        Me.curUnit = DirectCast(gCore.GetObjectFromID(Core.MainObjectTypes.BMUnit, del.UnitID), Common_Objects.Unit)
        mCurUnitAccountID = del.UnitAccountID

    End Sub

    ''' <summary>
    ''' Builds the form for a delinquency stored under the given delinquency and client IDs, reading
    ''' its row from the database instead of receiving an object.
    ''' </summary>
    Sub New(iDelinquencyID As Integer, iClientID As Integer)

        'This call is required by the designer
        '  initializes all controls defined in the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)

        Dim PData(1) As OleDb.OleDbParameter
        PData(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, iDelinquencyID, "@DelinquencyID", ParameterDirection.Input, 0) 'Build parameters
        PData(1) = BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0)

        Dim dsData As New DataSet
        Dim sError As String = ""
        ' ExecuteSPFill puts the result set into a table named "Del" in dsData; it returns False
        ' with the reason placed in sError.
        Dim blnResult As Boolean = Globals.DT.ExecuteSPFill("[LoadDelinquency]", PData, "Del", dsData, sError) 'execute stored procedure

        If Not blnResult Then
            'there was an error - display the message
            MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' On failure the message is shown and the constructor returns without assigning the
            ' delinquency, client, group, unit or unit account ID.
            Exit Sub
        End If

        ' Only the first returned row becomes the delinquency; any further rows are ignored
        ' because of the Exit For.
        For Each dr As DataRow In dsData.Tables("Del").Rows
            Me.mCurDelinquency = New Delinquency.Delinquency(dr)
            Exit For
        Next

        cmbManualReasons.Enabled = False
        Me.curClient = gCore.GetObjectFromIDFull(Core.MainObjectTypes.BMClient, Me.mCurDelinquency.ClientID)
        Me.curGroup = gCore.GetObjectFromID(Core.MainObjectTypes.BMGroup, Me.mCurDelinquency.GroupID)
        Me.curUnit = gCore.GetObjectFromID(Core.MainObjectTypes.BMUnit, Me.mCurDelinquency.UnitID)
        mCurUnitAccountID = Me.mCurDelinquency.UnitAccountID

    End Sub

    ''' <summary>
    ''' Opens an editable note dialog for a new delinquency note. On OK, the method adds the
    ''' returned note to the delinquency's Notes, links it to this delinquency and builds a grid row
    ''' that carries it in Tag.
    ''' </summary>
    Private Sub NewNote()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try

            ' The note gets connection parameters built from Globals.DT plus the current user, the
            ' same way the report in PrintNote does.
            Dim curNote As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            curNote.Type = Enums.NoteTypes.Delinquency
            Dim blnIsRentalClient As Boolean = False
            blnIsRentalClient = Me.IsRentalClient
            Dim f As New Notes.frmNote(curNote, True, Enums.NoteTypes.Delinquency, blnIsRentalClient)
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then 'Get note if changes were saved
                Dim r As New ControlsLib.DJDataGridViewRow
                curNote = f.Note
                ' The note joins the collection before RefID is set, and RefID is taken from the
                ' current DelinquencyID. For an unsaved delinquency that value is 0, so the note's
                ' RefID is 0 as well.
                Me.mCurDelinquency.Notes.Add(curNote) 'Add note to delinquency notes
                curNote.Type = Enums.NoteTypes.Delinquency
                curNote.RefID = Me.mCurDelinquency.DelinquencyID
                curNote.RefType = Enums.ObjectTypes.DelinquencyNote
                curNote.Type = Enums.NoteTypes.Delinquency
                r.Tag = curNote
                ' Cell order is date, text, author, category, matching the columns that EditNote
                ' updates by index.
                r.CreateCells(dgNotes, curNote.NoteDate.ToShortDateString, curNote.NoteText, curNote.Author, curNote.Category) 'Add note to datagridview
            End If
            ' Runs whether or not the dialog returned OK.
            dgNotes.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Edits the note behind the first selected row in an editable dialog. On OK, it writes the
    ''' returned text, author and category into that row; the date cell is not touched.
    ''' </summary>
    Private Sub EditNote()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try

            If dgNotes.SelectedRows.Count > 0 Then 'Edit note in list
                Dim r As DataGridViewRow
                r = dgNotes.SelectedRows(0)
                Dim curNote As CommonClasses.Note
                ' Tag holds the Note placed there when the row was built, as NewNote does.
                curNote = r.Tag
                Dim blnIsRentalClient As Boolean = False
                blnIsRentalClient = Me.IsRentalClient
                Dim f As New Notes.frmNote(curNote, True, Enums.NoteTypes.Delinquency, blnIsRentalClient)
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then 'Get note if changes were saved
                    curNote = f.Note
                    dgNotes.SetCellValue(r, colNote.Index, curNote.NoteText)
                    dgNotes.SetCellValue(r, colAuthor.Index, curNote.Author)
                    dgNotes.SetCellValue(r, colCategory.Index, curNote.Category)
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' After a Yes confirmation, the method flags the note behind the first selected row as Deleted
    ''' and removes the row from the grid.
    ''' </summary>
    Private Sub DeleteNote()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try

            If dgNotes.SelectedRows.Count > 0 Then 'Delete Event
                Dim r As DataGridViewRow
                r = dgNotes.SelectedRows(0)
                Dim curNote As CommonClasses.Note
                curNote = r.Tag

                If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    ' The Note object is only flagged here; it is not taken out of
                    ' mCurDelinquency.Notes by this method.
                    curNote.State = Enums.ObjectStates.Deleted
                    dgNotes.RemoveRow(r)
                    dgNotes.ClearSelection()
                End If

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try

    End Sub


    ''' <summary>
    ''' Opens the selected note in the same dialog as EditNote, but with False as the second
    ''' argument instead of True. The dialog result is ignored and nothing is written back.
    ''' </summary>
    Private Sub ViewNote()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try

            If dgNotes.SelectedRows.Count > 0 Then
                Dim r As DataGridViewRow
                r = dgNotes.SelectedRows(0)
                Dim curNote As CommonClasses.Note
                curNote = r.Tag
                Dim blnIsRentalClient As Boolean = False
                blnIsRentalClient = Me.IsRentalClient
                Dim f As New Notes.frmNote(curNote, False, Enums.NoteTypes.Delinquency, blnIsRentalClient)
                f.ShowDialog()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Prints the notes grid as a report headed by the client and address labels, then shows it in
    ''' a report viewer.
    ''' </summary>
    Private Sub PrintNote()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try

                Dim sClientName As String = ""
                Dim sAddress As String = ""

                sClientName = lblClient.Text

                sAddress = lblAddress.Text
                Dim iClientID As Integer = 0
                ' With no Client the report receives client ID 0.
                If Client IsNot Nothing Then iClientID = Client.ClientID
                ' The text passed in is whatever the labels currently show, as set by Load.
                Dim r As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgNotes, sClientName, sAddress, 2, iClientID)
                Dim sPreview As String = ""
                r.RunHTMLReport(sPreview)
                Dim f As New Reports.frmReportViewer(r, False)
                f.ShowDialog()

            Catch exReport As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exReport)
                MsgBox(exReport.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form for either a new delinquency (ID 0) or a saved one. Both paths then apply
    ''' permissions, clear bIsLoading and reset the cursor and dialog result.
    ''' </summary>
    Private Sub frmDelinquency_Load(sender As Object, e As EventArgs) Handles Me.Load

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try


            btnCancel.Text = "Cancel"
            ' Covers the case where Client was cleared through the property after construction.
            If Client Is Nothing AndAlso Me.mCurDelinquency IsNot Nothing Then Client = DirectCast(gCore.GetObjectFromIDFull(Core.MainObjectTypes.BMClient, Me.mCurDelinquency.ClientID), Common_Objects.Client)
            LoadVendors()
            LoadManualReasons()
            ' A new delinquency takes its display data from the form's own client, group and unit,
            ' each checked for Nothing. It gets the form's unit account ID, the current time as
            ' its date, the first status and a follow-up label of "Now".
            If Me.mCurDelinquency.DelinquencyID = 0 Then
                If Me.curClient IsNot Nothing Then lblClient.Text = curClient.Name
                If Me.curGroup IsNot Nothing Then lblGroup.Text = curGroup.Name
                If Me.curUnit IsNot Nothing Then lblLotNumber.Text = curUnit.LotNumber
                ' Builds the address from its parts, adding only the non-empty ones. For example,
                ' Address1 "12 Oak St", Address2 "" and UnitNumber "4" give "12 Oak St, #4".
                If Me.curUnit IsNot Nothing Then lblAddress.Text = curUnit.Address1 & IIf(curUnit.Address2 <> "", ", " & curUnit.Address2, "") & IIf(curUnit.UnitNumber <> "", ", #" & curUnit.UnitNumber, "")
                mCurDelinquency.UnitAccountID = mCurUnitAccountID
                ' The contact is looked up only if none is held yet. When the lookup finds
                ' nothing, the recipient label and the owner and occupant boxes keep their
                ' designer values.
                If Me.mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(Me.mCurUnitAccountID)
                If Not Me.mCurUnitAccountPrimaryContact Is Nothing Then
                    lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
                    chkOwner.Checked = mCurUnitAccountPrimaryContact.IsOwner
                    chkOccupant.Checked = mCurUnitAccountPrimaryContact.IsOccupant
                End If
                mCurDelinquency.DelinquencyDate = Now
                cboStatus.SelectedIndex = 0
                lblFollowUpDate.Text = "Now"
                txtNextFine.Text = ""
                LastNotificationDate = Today
            Else
                ' For a saved delinquency, these labels are filled without Nothing checks on the
                ' client, group or unit.
                lblClient.Text = curClient.Name
                lblGroup.Text = curGroup.Name
                lblLotNumber.Text = curUnit.LotNumber
                lblAddress.Text = curUnit.Address1 & IIf(curUnit.Address2 <> "", ", " & curUnit.Address2, "") & IIf(curUnit.UnitNumber <> "", ", #" & curUnit.UnitNumber, "")
                If Me.mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(Me.mCurUnitAccountID)
                If Not Me.mCurUnitAccountPrimaryContact Is Nothing Then
                    lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
                    chkOwner.Checked = mCurUnitAccountPrimaryContact.IsOwner
                    chkOccupant.Checked = mCurUnitAccountPrimaryContact.IsOccupant
                End If
                ' The stored Status is used directly as the combo index, so status values must
                ' line up with the order of the combo items.
                cboStatus.SelectedIndex = Me.mCurDelinquency.Status
                txtProcessName.Text = Me.mCurDelinquency.ProcessName
                ' The date is turned into text implicitly, so its format follows the current
                ' culture and includes the time.
                lblDelinquencyDate.Text = Me.mCurDelinquency.DelinquencyDate
                lblFollowUpDate.Text = Me.mCurDelinquency.NextActionDate.ToShortDateString
                dpNextFollowUpDate.Value = Me.mCurDelinquency.NextActionDate
                chkManualONly.Checked = Me.mCurDelinquency.IsManualProcessOnly
                ' Picks the vendor entry whose ComboObj.ID matches. A VendorID of 0 or less, or
                ' one that matches no item, leaves the combo unselected.
                If Me.mCurDelinquency.VendorID > 0 Then
                    For Each curCombo As SharedObjects.ComboObj In cmbVendor.Items
                        If curCombo.ID = mCurDelinquency.VendorID Then
                            cmbVendor.SelectedItem = curCombo
                            Exit For
                        End If
                    Next
                End If
                ' Next actions are loaded only for a saved delinquency; a new one skips this step.
                LoadNextActions()
            End If
            LoadPermissions()
            bIsLoading = False
            Cursor = Cursors.Default
            ' None keeps a modal form open; any other value set here would close it once it is
            ' shown.
            DialogResult = DialogResult.None
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

End Class
