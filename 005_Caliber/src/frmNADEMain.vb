' Exports one client's notes and documents into a folder tree on disk. The UI thread copies the
' form into the settings, saves them, resumes or discards any checkpoint in the output folder, and
' starts the worker. The worker loads the client's units and unit accounts once and maps each unit
' to a folder and each account to its unit. It then walks the chosen sections in a fixed order,
' putting each record under its unit's folder or under "No Unit". Each notes file and document is
' recorded in the checkpoint as it is written, so a later Start skips finished work.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports NotesAndDocsExtractor.Classes
Imports OT = AlmeVo.Enums.ObjectTypes
Imports NT = AlmeVo.Enums.NoteTypes

''' <summary>
''' Notes and Docs Extractor: writes one client's notes and documents to a folder, as the
''' categories in NADESettings say, on a BackgroundWorker that keeps a NADECheckpoint so that a
''' cancelled or failed run resumes where it stopped.
''' </summary>
Public Class frmNADEMain
    Inherits Form

    Private ReadOnly mSettings As NADESettings
    Private ReadOnly mUserID As Integer
    ''' <summary>
    ''' Shared by the UI thread and the worker. It is replaced only in btnStart_Click while the
    ''' worker is idle, and is deleted only after a run that ends without error or cancellation.
    ''' </summary>
    Private mCP As NADECheckpoint
    ''' <summary>
    ''' Built on the UI thread before the worker starts. The worker then uses it to build notes and
    ''' to download documents.
    ''' </summary>
    Private mConn As CaliberData.ConnectionParameters
    ''' <summary>
    ''' Unit ID to that unit's output folder, rebuilt at the start of each run. UnitFolder falls
    ''' back to "No Unit" for IDs missing here.
    ''' </summary>
    Private mUnitFolders As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Unit account ID to unit ID. It places delinquency rows whose result has no UnitID column.
    ''' </summary>
    Private mUAUnits As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Root of all output: the chosen folder, plus a client-named subfolder when that option is
    ''' set. The error log is written here too.
    ''' </summary>
    Private mBase As String

    Private WithEvents bw As New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    Private WithEvents btnStart As New Button With {.Text = "Start", .Width = 90}
    Private WithEvents btnCancel As New Button With {.Text = "Close", .Width = 90}
    Private WithEvents btnBrowse As New Button With {.Text = "...", .Width = 30}
    Private ReadOnly cboClient As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 360}
    Private ReadOnly txtFolder As New TextBox With {.Width = 325}
    Private ReadOnly cboFolderOption As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}
    Private ReadOnly chkUseClientFolder As New CheckBox With {.Text = "Put the files in a folder named for the client", .AutoSize = True}
    Private ReadOnly chkUseDates As New CheckBox With {.Text = "Only items dated from", .AutoSize = True}
    Private ReadOnly dtStart As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100}
    Private ReadOnly dtEnd As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Width = 100}
    Private ReadOnly pb As New ProgressBar With {.Width = 460}
    Private ReadOnly lblStatus As New Label With {.AutoSize = True, .Text = ""}
    ''' <summary>
    ''' Keys must match NADESettings property names exactly, because ShowSettings and ReadSettings
    ''' reach the properties by name through CallByName. A mismatch fails only at run time.
    ''' </summary>
    Private ReadOnly mChecks As New Dictionary(Of String, CheckBox)

    ''' <summary>settingsPath: the user's settings folder, where NADESettings.bin is kept.</summary>
    Public Sub New(settingsPath As String, userID As Integer)
        If settingsPath Is Nothing Then settingsPath = ""
        ' Ensures a non-empty path ends in a separator before NADESettings gets it. For example,
        ' "C:\Users\x" becomes "C:\Users\x\", while an empty path stays empty.
        If settingsPath <> "" AndAlso Not settingsPath.EndsWith("\") AndAlso Not settingsPath.EndsWith("/") Then settingsPath &= Path.DirectorySeparatorChar
        mSettings = New NADESettings(True, settingsPath)
        mUserID = userID
        BuildForm()
        LoadClients()
        ShowSettings()
    End Sub

    Private Sub BuildForm()
        Text = "Notes and Docs Extractor"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Dim fl As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .Padding = New Padding(8), .AutoScroll = True}
        fl.Controls.Add(New Label With {.Text = "Client", .AutoSize = True})
        fl.Controls.Add(cboClient)
        fl.Controls.Add(New Label With {.Text = "Output folder", .AutoSize = True})
        fl.Controls.Add(Row(txtFolder, btnBrowse))
        fl.Controls.Add(chkUseClientFolder)
        fl.Controls.Add(Row(New Label With {.Text = "Name unit folders by", .AutoSize = True, .Padding = New Padding(0, 5, 0, 0)}, cboFolderOption))
        fl.Controls.Add(Row(chkUseDates, dtStart, New Label With {.Text = "to", .AutoSize = True, .Padding = New Padding(0, 5, 0, 0)}, dtEnd))
        Dim grid As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True}
        ' Each pair is the settings key and the caption. The two-column grid fills row by row in
        ' this order.
        For Each c As String() In {({"UnitNotes", "Unit notes"}), ({"UnitAccountNotes", "Unit account notes"}), ({"CurrentUnitAccounts", "  current accounts"}), ({"PriorUnitAccounts", "  prior accounts"}),
                                  ({"ClientDocuments", "Client documents"}), ({"GroupDocuments", "Group documents"}), ({"UnitDocuments", "Unit documents"}), ({"UnitAccountDocuments", "Unit account documents"}),
                                  ({"Violations", "Violations"}), ({"WorkOrders", "Work orders"}), ({"Delinquency", "Delinquencies"}), ({"ArchitecturalDocs", "Architectural documents"}),
                                  ({"ArchitecturalLetters", "Architectural letters"}), ({"VendorInvoices", "Vendor invoices"}), ({"APChecks", "AP checks"})}
            Dim cb As New CheckBox With {.Text = c(1), .AutoSize = True}
            mChecks.Add(c(0), cb)
            grid.Controls.Add(cb)
        Next
        ' No load procedure in the program lists these per client, so they can't be extracted here.
        For Each k As String In {"ArchitecturalLetters", "VendorInvoices", "APChecks"}
            mChecks(k).Enabled = False
        Next
        fl.Controls.Add(New Label With {.Text = "Extract", .AutoSize = True})
        fl.Controls.Add(grid)
        fl.Controls.Add(pb)
        fl.Controls.Add(lblStatus)
        fl.Controls.Add(Row(btnStart, btnCancel))
        cboFolderOption.Items.AddRange({"Lot number", "Unit number", "Address", "Address and unit number"})
        Controls.Add(fl)
        ClientSize = New Size(500, 560)
    End Sub

    Private Shared Function Row(ParamArray cs() As Control) As FlowLayoutPanel
        Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(0)}
        p.Controls.AddRange(cs)
        Return p
    End Function

    Private Sub LoadClients()
        Try
            ' ClientID 0 is passed to the procedure. Rows whose ClientID comes back 0 or less are
            ' not offered.
            For Each dr As DataRow In Fill("LoadClients", Prm("@UserID", mUserID), Prm("@ClientID", 0)).Rows
                If AlmeVo.xNullFunctions.iNull(dr("ClientID")) > 0 Then
                    cboClient.Items.Add(New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(dr("ClientID")), AlmeVo.xNullFunctions.sNull(dr("ClientName"))))
                End If
            Next
        Catch ex As Exception
            ' A load failure leaves the list empty and shows the reason in the status line, so the
            ' form still opens.
            lblStatus.Text = ex.Message
        End Try
    End Sub

    Private Sub ShowSettings()
        With mSettings
            For Each o As SharedObjects.ComboObj In cboClient.Items
                If o.ID = .ClientID Then cboClient.SelectedItem = o
            Next
            txtFolder.Text = .FolderPath
            chkUseClientFolder.Checked = .UseClientFolder
            ' The stored enum value is used directly as a list index, so the item order in
            ' BuildForm must follow the FolderOptions values. ReadSettings relies on the same
            ' correspondence in reverse.
            cboFolderOption.SelectedIndex = CInt(.FolderOption)
            chkUseDates.Checked = .UseDates
            dtStart.Value = .StartDate : dtEnd.Value = .EndDate
        End With
        For Each kv In mChecks
            ' Disabled categories are never checked here. Because ReadSettings writes every box
            ' back, they are saved as False.
            If kv.Value.Enabled Then kv.Value.Checked = CBool(CallByName(mSettings, kv.Key, CallType.Get))
        Next
    End Sub

    Private Sub ReadSettings()
        With mSettings
            .ClientID = If(cboClient.SelectedItem Is Nothing, 0, CType(cboClient.SelectedItem, SharedObjects.ComboObj).ID)
            .FolderPath = txtFolder.Text.Trim
            .UseClientFolder = chkUseClientFolder.Checked
            ' With no selection (index -1), the first option is stored.
            .FolderOption = CType(Math.Max(cboFolderOption.SelectedIndex, 0), NADESettings.FolderOptions)
            .UseDates = chkUseDates.Checked
            .StartDate = dtStart.Value.Date : .EndDate = dtEnd.Value.Date
        End With
        For Each kv In mChecks
            CallByName(mSettings, kv.Key, CallType.Let, kv.Value.Checked)
        Next
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using d As New FolderBrowserDialog With {.SelectedPath = txtFolder.Text}
            If d.ShowDialog(Me) = DialogResult.OK Then txtFolder.Text = d.SelectedPath
        End Using
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        ReadSettings()
        If mSettings.ClientID <= 0 OrElse mSettings.FolderPath = "" Then
            MsgBox("Choose a client and an output folder.", MsgBoxStyle.Exclamation, Text) : Exit Sub
        End If
        Dim er As String = ""
        ' A failed save only warns; the extraction still runs.
        If Not mSettings.Save(er) Then MsgBox(er, MsgBoxStyle.Exclamation, Text)
        ' Created first so the checkpoint lookup and later saves have a folder to work in.
        Directory.CreateDirectory(mSettings.FolderPath)
        mCP = NADECheckpoint.Load(mSettings.FolderPath)
        ' A checkpoint for a different client is discarded without asking. The resume question
        ' appears only for the same client, and answering No discards it too.
        If mCP IsNot Nothing AndAlso (mCP.ClientID <> mSettings.ClientID OrElse
            MsgBox("An unfinished extraction (" & mCP.ProcessedCount & " items done, last " & mCP.LastUpdated.ToString & ") is in this folder. Resume it?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text) = MsgBoxResult.No) Then
            mCP.Delete() : mCP = Nothing
        End If
        If mCP Is Nothing Then mCP = New NADECheckpoint With {.ClientID = mSettings.ClientID, .FolderPath = mSettings.FolderPath}
        mConn = New CaliberData.ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        mBase = mSettings.FolderPath
        ' The client folder is named from the combo's display text, made usable by SafeName.
        If mSettings.UseClientFolder Then mBase = Path.Combine(mBase, SafeName(cboClient.Text))
        btnStart.Enabled = False : btnCancel.Text = "Cancel"
        bw.RunWorkerAsync()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If bw.IsBusy Then
            ' Cancellation is cooperative: the worker stops at its next row check. The button
            ' stays disabled until RunWorkerCompleted re-enables it.
            bw.CancelAsync() : btnCancel.Enabled = False
        Else
            Close()
        End If
    End Sub

    Private Sub frmNADEMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing while the worker runs is refused and cancellation is requested. The user must
        ' close again once it stops.
        If bw.IsBusy Then bw.CancelAsync() : e.Cancel = True
    End Sub

#Region " Extraction (worker thread) "

    Private Sub bw_DoWork(sender As Object, e As DoWorkEventArgs) Handles bw.DoWork
        Dim s = mSettings, cid As Integer = s.ClientID
        ' Units and unit accounts are loaded on every run, resumed or not, because later sections
        ' need the folder and unit maps even when the Units section is already done.
        Dim units = Fill("LoadAllUnitsFromClientID", Prm("@ClientID", cid))
        Dim uas = Fill("LoadAllUnitAccountsFromClientID", Prm("@ClientID", cid))
        mUnitFolders = New Dictionary(Of Integer, String)
        For Each u As DataRow In units.Rows
            ' If a unit ID repeats, the last row's folder wins.
            mUnitFolders(AlmeVo.xNullFunctions.iNull(u("UnitID"))) = Path.Combine(mBase, "Units", UnitName(u))
        Next
        mUAUnits = New Dictionary(Of Integer, Integer)
        For Each ua As DataRow In uas.Rows
            mUAUnits(AlmeVo.xNullFunctions.iNull(ua("UnitAccountID"))) = AlmeVo.xNullFunctions.iNull(ua("UnitID"))
        Next

        ' The Finally block saves the checkpoint even after an exception or an Exit Sub on
        ' cancellation, so the work done so far survives.
        Try
            If Section("ClientDocuments", s.ClientDocuments, e) Then
                ExportDocs(OT.Client, cid, Path.Combine(mBase, "Client Documents"))
                mCP.MarkSectionCompleted("ClientDocuments")
            End If
            If Section("GroupDocuments", s.GroupDocuments, e) Then
                Dim rows = Fill("LoadGroupsShortByClientID", Prm("@ClientID", cid)).Rows
                For i = 0 To rows.Count - 1
                    ' Leaving here skips MarkSectionCompleted, so a resumed run repeats this
                    ' section. The items already finished are skipped by the checkpoint.
                    If Stopped(e, "Group documents", i, rows.Count) Then Exit Sub
                    ExportDocs(OT.Group, AlmeVo.xNullFunctions.iNull(rows(i)("GroupID")), Path.Combine(mBase, "Groups", SafeName(AlmeVo.xNullFunctions.sNull(rows(i)("GroupName")))))
                Next
                mCP.MarkSectionCompleted("GroupDocuments")
            End If
            ' One section key covers both unit notes and unit documents.
            If Section("Units", s.UnitNotes Or s.UnitDocuments, e) Then
                For i = 0 To units.Rows.Count - 1
                    If Stopped(e, "Units", i, units.Rows.Count) Then Exit Sub
                    Dim id = AlmeVo.xNullFunctions.iNull(units.Rows(i)("UnitID"))
                    If s.UnitNotes Then ExportNotes(OT.Unit, id, NT.Unit, mUnitFolders(id), "Unit Notes.txt")
                    If s.UnitDocuments Then ExportDocs(OT.Unit, id, Path.Combine(mUnitFolders(id), "Unit Documents"))
                Next
                mCP.MarkSectionCompleted("Units")
            End If
            ' Runs only when notes or documents are chosen, and current or prior accounts are
            ' chosen.
            If Section("UnitAccounts", (s.UnitAccountNotes Or s.UnitAccountDocuments) And (s.CurrentUnitAccounts Or s.PriorUnitAccounts), e) Then
                For i = 0 To uas.Rows.Count - 1
                    If Stopped(e, "Unit accounts", i, uas.Rows.Count) Then Exit Sub
                    Dim ua = uas.Rows(i), id = AlmeVo.xNullFunctions.iNull(ua("UnitAccountID"))
                    ' IsCurrent decides which flag applies. A current account is skipped when
                    ' current accounts are not chosen, and a prior one when prior accounts are not
                    ' chosen.
                    If Not If(AlmeVo.xNullFunctions.bNull(ua("IsCurrent")), s.CurrentUnitAccounts, s.PriorUnitAccounts) Then Continue For
                    ' For example: <unit folder>\Account 1001 (57), or No Unit\Account 1001 (57)
                    ' when the account's unit is not in the map.
                    Dim f = Path.Combine(UnitFolder(AlmeVo.xNullFunctions.iNull(ua("UnitID"))), "Account " & SafeName(AlmeVo.xNullFunctions.sNull(ua("AccountNumber")) & " (" & id & ")"))
                    If s.UnitAccountNotes Then ExportNotes(OT.UnitAccount, id, NT.UnitAccount, f, "Account Notes.txt")
                    If s.UnitAccountDocuments Then ExportDocs(OT.UnitAccount, id, Path.Combine(f, "Account Documents"))
                Next
                mCP.MarkSectionCompleted("UnitAccounts")
            End If
            Dim ins = mUserID, dS = s.StartDate, dE = s.EndDate
            If Section("Violations", s.Violations, e) Then
                ' Positional, in the order the violation viewer passes them: unit, group, client, division,
                ' status all/awaiting printing/open/past due/monitored/closed/bypassed, custom dates, start,
                ' end, inspector, category, item, date-from option, user, show inactive clients.
                Dim t = Fill("LoadViolations", Prm("@UnitID", 0), Prm("@GroupID", 0), Prm("@ClientID", cid), Prm("@DivisionID", 0),
                             Prm("@StatusAll", True), Prm("@StatusAwaitingPrinting", False), Prm("@StatusOpen", False), Prm("@StatusPastDue", False),
                             Prm("@StatusMonitored", False), Prm("@StatusClosed", False), Prm("@StatusBypassed", False), Prm("@UseDates", s.UseDates),
                             Prm("@DateStart", dS), Prm("@DateEnd", dE), Prm("@InspectorID", ins), Prm("@CategoryID", 0), Prm("@ItemID", 0),
                             Prm("@DateFromOption", 0), Prm("@UserID", mUserID), Prm("@ShowInactiveClients", True))
                ' Items returns False only on cancellation. The section is then left unmarked.
                If Not Items(t, "ViolationID", "UnitID", OT.Violation, NT.Violation, "Violations", "Violation", e) Then Exit Sub
                mCP.MarkSectionCompleted("Violations")
            End If
            If Section("WorkOrders", s.WorkOrders, e) Then
                ' Positional, in the order the maintenance viewer passes them (level 0: no unit or common area).
                Dim t = Fill("LoadProblems", Prm("@LevelID", 0), Prm("@RefID", 0), Prm("@GroupID", 0), Prm("@ClientID", cid), Prm("@DivisionID", 0),
                             Prm("@StatusAll", True), Prm("@StatusAwaitingPrinting", False), Prm("@StatusOpen", False), Prm("@StatusPastDue", False),
                             Prm("@StatusMonitored", False), Prm("@StatusServiceRequests", False), Prm("@StatusClosed", False), Prm("@AllDates", Not s.UseDates),
                             Prm("@DateStart", dS), Prm("@DateEnd", dE), Prm("@InspectorID", ins), Prm("@CategoryID", 0), Prm("@ItemID", 0),
                             Prm("@VendorID", 0), Prm("@Invoiced", 0), Prm("@AssignedTo", 0), Prm("@DateClosed", False), Prm("@UserID", mUserID), Prm("@ShowInactiveClients", True))
                If Not Items(t, "ProblemID", "UnitID", OT.Maintenance, NT.Maintenance, "Work Orders", "Work Order", e) Then Exit Sub
                mCP.MarkSectionCompleted("WorkOrders")
            End If
            If Section("Delinquency", s.Delinquency, e) Then
                Dim t = Fill("[LoadDelinquencies]", Prm("@UnitAccountID", 0), Prm("@GroupID", 0), Prm("@ClientID", cid), Prm("@DivisionID", 0),
                             Prm("@StatusOpen", True), Prm("@StatusClosed", True), Prm("@ProcessID", 0), Prm("@StageIDs", ""), Prm("@VendorID", 0),
                             Prm("@UseDates", s.UseDates), Prm("@DateStart", dS), Prm("@DateEnd", dE), Prm("@UserID", mUserID), Prm("@ShowInactiveClients", True))
                ' When the result has no UnitID column, one is added from the account-to-unit map.
                ' An unknown account gets 0 and lands under "No Unit", unless a unit row had ID 0.
                If Not t.Columns.Contains("UnitID") Then
                    t.Columns.Add("UnitID", GetType(Integer))
                    For Each r As DataRow In t.Rows
                        Dim u As Integer = 0
                        mUAUnits.TryGetValue(AlmeVo.xNullFunctions.iNull(r("UnitAccountID")), u)
                        r("UnitID") = u
                    Next
                End If
                If Not Items(t, "DelinquencyID", "UnitID", OT.Delinquency, NT.Delinquency, "Delinquencies", "Delinquency", e) Then Exit Sub
                mCP.MarkSectionCompleted("Delinquency")
            End If
            If Section("ArchitecturalDocs", s.ArchitecturalDocs, e) Then
                Dim t = Fill("LoadArchitecturalItems", Prm("@UnitID", 0), Prm("@UnitAccountID", 0), Prm("@GroupID", 0), Prm("@ClientID", cid), Prm("@DivisionID", 0), Prm("@UserID", mUserID))
                If Not Items(t, "ArchitecturalID", "UnitID", OT.Architectural, NT.Architectural, "Architectural", "Request", e) Then Exit Sub
                mCP.MarkSectionCompleted("ArchitecturalDocs")
            End If
        Finally
            mCP.Save()
        End Try
    End Sub

    ''' <summary>True when the section is chosen and not already done in the resumed run.</summary>
    Private Function Section(key As String, chosen As Boolean, e As DoWorkEventArgs) As Boolean
        ' Done sections are skipped whether or not they are chosen this time. A section marked in
        ' an earlier run is not redone even if the settings change.
        Return chosen AndAlso Not e.Cancel AndAlso Not mCP.IsSectionCompleted(key)
    End Function

    Private Function Stopped(e As DoWorkEventArgs, what As String, i As Integer, n As Integer) As Boolean
        ' Checked before each row, so cancellation takes effect between items, not in the middle
        ' of one.
        If bw.CancellationPending Then e.Cancel = True : Return True
        ' Percent done before this row. For example, i=3 and n=8 gives CInt(37.5) = 38, since CInt
        ' rounds halves to even. n=0 maps to 100 rather than dividing by zero.
        bw.ReportProgress(If(n = 0, 100, CInt(i * 100 / n)), what & ": " & (i + 1) & " of " & n & " (" & mCP.ProcessedCount & " items done)")
        Return False
    End Function

    ''' <summary>Notes and documents of each record (violation, work order ...) go under its unit.</summary>
    Private Function Items(t As DataTable, idCol As String, unitCol As String, ot As OT, nt As NT, folder As String, label As String, e As DoWorkEventArgs) As Boolean
        ' A record can appear on several rows. Only its first row is exported, so that row's unit
        ' decides the folder.
        Dim ids As New HashSet(Of Integer)
        For i = 0 To t.Rows.Count - 1
            If Stopped(e, folder, i, t.Rows.Count) Then Return False
            Dim id = AlmeVo.xNullFunctions.iNull(t.Rows(i)(idCol))
            If Not ids.Add(id) Then Continue For
            ' For example: <unit folder>\Violations\Violation 42.
            Dim f = Path.Combine(UnitFolder(AlmeVo.xNullFunctions.iNull(t.Rows(i)(unitCol))), folder, label & " " & id)
            ExportNotes(ot, id, nt, f, label & " Notes.txt")
            ExportDocs(ot, id, f)
        Next
        Return True
    End Function

    Private Function UnitFolder(unitID As Integer) As String
        Dim f As String = Nothing
        If mUnitFolders.TryGetValue(unitID, f) Then Return f
        Return Path.Combine(mBase, "No Unit")
    End Function

    Private Function UnitName(u As DataRow) As String
        ' A missing column reads as "", so result sets without an address or lot column still
        ' produce a name.
        Dim g = Function(c As String) If(u.Table.Columns.Contains(c), AlmeVo.xNullFunctions.sNull(u(c)).Trim, "")
        Dim n As String
        Select Case mSettings.FolderOption
            Case NADESettings.FolderOptions.LotNumber : n = g("LotNumber")
            Case NADESettings.FolderOptions.UnitNumber : n = g("UnitNumber")
            Case NADESettings.FolderOptions.Address1 : n = g("Address1")
            Case Else : n = (g("Address1") & " " & g("UnitNumber")).Trim
        End Select
        ' The ID suffix keeps names distinct, and a blank name falls back to "Unit". For example,
        ' unit number 12A and ID 305 gives "12A (305)"; no value gives "Unit (305)".
        If n = "" Then n = "Unit"
        Return SafeName(n & " (" & AlmeVo.xNullFunctions.iNull(u("UnitID")) & ")")
    End Function

    Private Function InRange(d As Date) As Boolean
        ' Compares dates only, inclusive at both ends. With dates off, everything passes. For
        ' example, an end date of the 31st includes an item from 6 p.m. on the 31st.
        Return Not mSettings.UseDates OrElse (d.Date >= mSettings.StartDate.Date AndAlso d.Date <= mSettings.EndDate.Date)
    End Function

    Private Sub ExportNotes(refType As OT, refID As Integer, noteType As NT, folder As String, fileName As String)
        ' The key includes the object type because IDs of different types can be equal. The item
        ' is marked done even when it has no notes in range, so a resume does not query it again.
        Dim key = "Notes" & CInt(refType)
        If mCP.IsItemProcessed(key, refID) Then Exit Sub
        Dim sb As New StringBuilder
        For Each dr As DataRow In Fill("LoadNotes", Prm("@RefType", CInt(refType)), Prm("@RefID", refID), Prm("@Type", CInt(noteType))).Rows
            Dim n As New CommonClasses.Note(mConn, dr)
            If Not InRange(n.NoteDate) Then Continue For
            sb.AppendLine(n.NoteDate.ToString("g") & "  " & n.Author & If(n.Category <> "", "  [" & n.Category & "]", ""))
            sb.AppendLine(n.NoteText).AppendLine(New String("-"c, 60))
            mCP.IncrementStat("Notes")
        Next
        ' Nothing in range means no file and no folder are created.
        If sb.Length > 0 Then
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, fileName), sb.ToString)
        End If
        ' Marked only after the file is written. An interruption during the write makes a resume
        ' redo this item.
        mCP.MarkItemProcessed(key, refID)
        mCP.Save()
    End Sub

    Private Sub ExportDocs(itemType As OT, itemID As Integer, folder As String)
        Dim key = "Docs" & CInt(itemType)
        If mCP.IsItemProcessed(key, itemID) Then Exit Sub
        For Each dr As DataRow In Fill("LoadDocuments", Prm("@ItemType", CInt(itemType)), Prm("@ItemID", itemID)).Rows
            Dim d As New CommonClasses.Document(dr)
            ' Documents are tracked by their own ID across all items. Each one written before an
            ' interruption is skipped on resume, even if its parent item was not finished.
            If mCP.IsItemProcessed("Document", d.ID) OrElse Not InRange(d.UploadDate) Then Continue For
            Dim bin As Byte() = Nothing, er As String = ""
            Directory.CreateDirectory(folder)
            If d.DownloadDocument(mConn, bin, er) Then
                Dim ext = d.Extension.Trim("."c)
                ' The file name is "Title (ID)" plus the extension without its dot, e.g. ".pdf"
                ' becomes "pdf". A Nothing result is written as an empty file.
                File.WriteAllBytes(Path.Combine(folder, SafeName(d.DocTitle & " (" & d.ID & ")") & If(ext <> "", "." & ext, "")), If(bin, New Byte() {}))
                mCP.IncrementStat("Documents")
            Else
                ' A document that can't be read is listed in the log and the run goes on.
                File.AppendAllText(Path.Combine(mBase, "Extraction errors.txt"), folder & ": document " & d.ID & " (" & d.DocTitle & "): " & er & Environment.NewLine)
                mCP.IncrementStat("Errors")
            End If
            ' Failed downloads are marked too, so a resume does not retry them. They appear only
            ' in the error log.
            mCP.MarkItemProcessed("Document", d.ID)
            mCP.Save()
        Next
        mCP.MarkItemProcessed(key, itemID)
        mCP.Save()
    End Sub

    Private Shared Function SafeName(s As String) As String
        ' The separators and the colon are replaced explicitly, along with the platform's invalid
        ' characters. For example, "A/B: C" becomes "A_B_ C".
        For Each c In Path.GetInvalidFileNameChars().Concat({"\"c, "/"c, ":"c})
            s = s.Replace(c, "_"c)
        Next
        ' A name that is blank after replacement becomes "_".
        Return If(s.Trim = "", "_", s.Trim)
    End Function

    Private Shared Function Prm(name As String, value As Object) As OleDbParameter
        ' Only Boolean, Date and String are told apart; every other value is sent as Integer. For
        ' example, "" goes as VarChar and 0 as Integer.
        Dim t As OleDbType = If(TypeOf value Is Boolean, OleDbType.Boolean, If(TypeOf value Is Date, OleDbType.Date, If(TypeOf value Is String, OleDbType.VarChar, OleDbType.Integer)))
        Return AlmeVo.BuildParam.BuildParam(t, value, name)
    End Function

    Private Shared Function Fill(proc As String, ParamArray ps() As OleDbParameter) As DataTable
        Dim ds As New DataSet, er As String = ""
        ' A failed call throws with the procedure's name. In the worker this ends the run with
        ' e.Error set, and in LoadClients it is caught.
        If Not Common_Objects.Globals.DT.ExecuteSPFill(proc, ps, "T", ds, er) Then Throw New Exception(proc & ": " & er)
        ' A missing result table becomes an empty one, so callers' loops simply run zero times.
        Return If(ds.Tables("T"), New DataTable)
    End Function

#End Region

    Private Sub bw_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bw.ProgressChanged
        ' Clamped because ProgressBar.Value rejects values outside 0 to 100.
        pb.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
        lblStatus.Text = CStr(e.UserState)
    End Sub

    Private Sub bw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        btnStart.Enabled = True : btnCancel.Enabled = True : btnCancel.Text = "Close"
        ' For example, "12 notes, 3 documents, 1 errors", in the order the stats were first
        ' counted.
        Dim stats = String.Join(", ", mCP.Stats.Select(Function(kv) kv.Value & " " & kv.Key.ToLower))
        If e.Error IsNot Nothing Then
            ' The checkpoint is kept on error and on cancel, so the next Start offers to resume.
            lblStatus.Text = "Stopped by an error; Start resumes from here."
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, Text)
        ElseIf e.Cancelled Then
            lblStatus.Text = "Cancelled (" & stats & "); Start resumes from here."
        Else
            mCP.Delete()
            pb.Value = 100
            lblStatus.Text = "Done: " & If(stats = "", "nothing found", stats) & "."
        End If
    End Sub

End Class
