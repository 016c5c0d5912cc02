' Collects options for an account notes report, keeps them between sessions in a per-user binary
' file, and runs the report in the background. On load, the saved settings are read or defaults
' are created. The column list, its checked columns and the option controls are then filled from
' them, in that order. Clicking Next writes the control state back to the settings and the file,
' records the date choice, and starts the worker. The worker fetches notes through a stored
' procedure and flags each row in a Display column by permission and date. The completion handler
' builds the report from the checked columns in their listed order and opens the viewer.
Imports ControlsLib
Imports AlmeVo
Imports CommonClasses
Imports ReportGenUtility
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Public Class frmSelectAccountNotesReportOptions
    ''' <summary>
    ''' The file sits under the per-user settings folder, so each user keeps their own column order,
    ''' selections and options.
    ''' </summary>
    Private mSettingsPath As String = gUserSettingsPath & "AccountNoteReportSettings.bin"
    Private mSettings As AccountNotesReportSettings = Nothing
    Private mUnitAccountID As Integer = 0
    Private mUnitID As Integer = 0
    Private mIsRentalGroup As Boolean = False
    ''' <summary>
    ''' Filled by the background worker and read by the completion handler; the notes table inside
    ''' it is named "Notes".
    ''' </summary>
    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' Only the worker and its completion handler use this field; the other methods take a ByRef
    ''' parameter of the same name, which hides it, and the Load and Next handlers pass locals.
    ''' </summary>
    Private erMsg As String = ""
    ''' <summary>
    ''' Reset to False at the start of every run, and set to True only after the report viewer has
    ''' been shown; if it stays False, the completion handler shows the generic error.
    ''' </summary>
    Private mComplete As Boolean = False
    ''' <summary>
    ''' Set only when the stored procedure returned at least one table, which tells the completion
    ''' handler that the Display flags have been set.
    ''' </summary>
    Private mGenerateReport As Boolean = False
    ''' <summary>
    ''' Copy of cboDate.SelectedIndex taken on the UI thread in RunReport, so the worker reads this
    ''' value instead of the combo box.
    ''' </summary>
    Private mCBODateIndex As Integer = 0

    Public Sub New(bRentalGroup As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon

        mUnitAccountID = gCore.CurrentUnitAccount.ID
        ' CurrentUnit is read only for a single unit; a rental group report is scoped by the unit
        ' account alone.
        mIsRentalGroup = bRentalGroup
        If Not mIsRentalGroup Then
            mUnitID = gCore.CurrentUnit.UnitID
        End If
    End Sub

    ''' <summary>
    ''' Used when reading the settings file to limit which types it may contain.
    ''' </summary>
    Private NotInheritable Class SettingsBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Resolves a type name only against the assembly that defines AccountNotesReportSettings,
        ''' accepts a generic List(Of String) by its name prefix, and throws for anything else,
        ''' which makes Deserialize fail.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Dim t As Type = GetType(AccountNotesReportSettings).Assembly.GetType(typeName, False)
            If t Is Nothing AndAlso typeName.StartsWith("System.Collections.Generic.List`1[[System.String,", StringComparison.Ordinal) Then
                t = GetType(List(Of String))
            End If
            If t Is Nothing Then
                Throw New SerializationException("Unexpected type in settings file: " & typeName)
            End If
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Rebuilds the form from disk. A missing or unreadable file is not an error: the inner Catch
    ''' swallows it and defaults are used. Only failures while filling the controls return False.
    ''' </summary>
    Private Function LoadSettings(ByRef erMsg As String) As Boolean
        Try
            Dim fs As FileStream = Nothing
            Dim bf As New BinaryFormatter()
            bf.Binder = New SettingsBinder()

            ' Cleared first so that a failed deserialize falls through to the default settings
            ' below instead of keeping an earlier object.
            mSettings = Nothing
            If File.Exists(mSettingsPath) Then
                Try
                    fs = New FileStream(mSettingsPath, FileMode.Open, FileAccess.ReadWrite)
                    mSettings = DirectCast(bf.Deserialize(fs), AccountNotesReportSettings)
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                Catch ex As Exception
                    If Not fs Is Nothing Then
                        fs.Flush()
                        fs.Close()
                        fs.Dispose()
                    End If
                End Try
            End If

            ' Reached both when no file exists and when deserialization threw or was cut short.
            If mSettings Is Nothing Then
                'Create a new one
                mSettings = New AccountNotesReportSettings()
            End If

            ' The columns must be in the list before SetSelectedColumns, which checks items by
            ' matching their text against SelectedColumns.
            If Not LoadColumns(erMsg) Then
                Return False
            End If

            If Not SetSelectedColumns(erMsg) Then
                Return False
            End If

            If Not SetOptions(erMsg) Then
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Copies every control into mSettings and overwrites the file. RunReport depends on this
    ''' having run, because GetParams and the worker read the options from mSettings rather than
    ''' from the controls.
    ''' </summary>
    Private Function SaveSettings(ByRef erMsg As String) As Boolean
        Try
            If mSettings Is Nothing Then
                mSettings = New AccountNotesReportSettings()
            End If

            mSettings.UnitNotes = chkUnit.Checked
            mSettings.UnitAccountNotes = chkUnitAccount.Checked
            mSettings.ViolationNotes = chkViolation.Checked
            mSettings.MaintenanceNotes = chkMaintenance.Checked
            mSettings.DelinquencyNotes = chkDelinquency.Checked
            mSettings.ArchitecturalNotes = chkArchitectural.Checked
            mSettings.IncludeClosedNotes = chkClosed.Checked

            ' If no radio button is checked, Permissions keeps whatever value it already had.
            If rdoAll.Checked Then
                mSettings.Permissions = AccountNotesReportSettings.PermissionTypes.[All]
            ElseIf rdoInternal.Checked Then
                mSettings.Permissions = AccountNotesReportSettings.PermissionTypes.InternalOnly
            ElseIf rdoPublic.Checked Then
                mSettings.Permissions = AccountNotesReportSettings.PermissionTypes.PublicOnly
            ElseIf rdoPublicBoard.Checked Then
                mSettings.Permissions = AccountNotesReportSettings.PermissionTypes.PublicBoard
            End If

            mSettings.WrapColumn = chkWrap.Checked
            mSettings.AltColors = chkAltColor.Checked

            ' Columns are saved in their current list order, so reordering with the up/down
            ' buttons carries over to the next session and to the report.
            If Not SaveColumns(erMsg) Then
                Return False
            End If

            If Not SaveSelectedColumns(erMsg) Then
                Return False
            End If

            ' The old file is removed and a fresh one created, so a shorter object graph leaves no
            ' stale bytes behind.
            If File.Exists(mSettingsPath) Then
                File.Delete(mSettingsPath)
            End If

            Using fs As New FileStream(mSettingsPath, FileMode.Create, FileAccess.ReadWrite)
                Dim bf As New BinaryFormatter()

                bf.Serialize(fs, mSettings)
                fs.Flush()
                fs.Close()
                fs.Dispose()
            End Using
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Adds every stored column unchecked; SetSelectedColumns applies the checks afterwards.
    ''' </summary>
    Private Function LoadColumns(ByRef erMsg As String) As Boolean
        Try
            clbColumns.Items.Clear()
            If mSettings IsNot Nothing Then
                For Each col As String In mSettings.Columns
                    clbColumns.Items.Add(col, False)
                Next
            Else
                erMsg = "Settings not loaded."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' When SelectedColumns is empty, nothing is changed and every column stays unchecked as
    ''' LoadColumns left it. A column name in SelectedColumns that is not in the list is ignored.
    ''' </summary>
    Private Function SetSelectedColumns(ByRef erMsg As String) As Boolean
        Try
            If mSettings IsNot Nothing AndAlso mSettings.SelectedColumns.Count > 0 Then
                For col As Integer = clbColumns.Items.Count - 1 To 0 Step -1
                    If mSettings.SelectedColumns.Contains(CStr(clbColumns.Items(col))) Then
                        clbColumns.SetItemChecked(col, True)
                    Else
                        clbColumns.SetItemChecked(col, False)
                    End If
                Next col
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function SetOptions(ByRef erMsg As String) As Boolean
        Try
            If mSettings IsNot Nothing Then
                chkUnit.Checked = mSettings.UnitNotes
                chkUnitAccount.Checked = mSettings.UnitAccountNotes
                chkViolation.Checked = mSettings.ViolationNotes
                chkMaintenance.Checked = mSettings.MaintenanceNotes
                chkDelinquency.Checked = mSettings.DelinquencyNotes
                chkArchitectural.Checked = mSettings.ArchitecturalNotes
                chkClosed.Checked = mSettings.IncludeClosedNotes

                ' A stored value that matches none of these cases leaves the radio buttons as the
                ' designer set them.
                Select Case mSettings.Permissions
                    Case AccountNotesReportSettings.PermissionTypes.[All]
                        rdoAll.Checked = True
                    Case AccountNotesReportSettings.PermissionTypes.InternalOnly
                        rdoInternal.Checked = True
                    Case AccountNotesReportSettings.PermissionTypes.PublicBoard
                        rdoPublicBoard.Checked = True
                    Case AccountNotesReportSettings.PermissionTypes.PublicOnly
                        rdoPublic.Checked = True
                End Select

                chkWrap.Checked = mSettings.WrapColumn
                chkAltColor.Checked = mSettings.AltColors
            Else
                erMsg = "Settings not loaded."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function SaveColumns(ByRef erMsg As String) As Boolean
        Try
            If mSettings IsNot Nothing Then
                ' Replaced rather than cleared, so the list is rebuilt from the list box in
                ' display order.
                mSettings.Columns = New List(Of String)()
                For Each col As String In clbColumns.Items
                    mSettings.Columns.Add(col)
                Next col
            Else
                erMsg = "Settings file is NULL."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function SaveSelectedColumns(ByRef erMsg As String) As Boolean
        Try
            If mSettings IsNot Nothing Then
                mSettings.SelectedColumns = New List(Of String)()
                ' Walks forward so that SelectedColumns keeps the on-screen order, which the
                ' report uses as its column order.
                For idx As Integer = 0 To clbColumns.Items.Count - 1
                    If clbColumns.GetItemChecked(idx) Then
                        mSettings.SelectedColumns.Add(CStr(clbColumns.Items(idx)))
                    End If
                Next
            Else
                erMsg = "Settings file is NULL."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds the stored procedure's inputs from mSettings, so SaveSettings must have run first.
    ''' OleDb matches parameters by position, so this order must stay in step with the procedure.
    ''' </summary>
    Private Function GetParams() As OleDbParameter()
        Return New ArrayList() From {
            BuildParam.BuildParam(OleDbType.[Integer], mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Integer], mUnitID, "@UnitID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.UnitNotes, "@UnitNotes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.UnitAccountNotes, "@UnitAccountNotes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.ViolationNotes, "@ViolationNotes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.MaintenanceNotes, "@MaintenanceNotes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.DelinquencyNotes, "@DelinquencyNotes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.ArchitecturalNotes, "@ArchitecturalNotes", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.[Boolean], mSettings.IncludeClosedNotes, "@IncludeClosedNotes", ParameterDirection.Input, 0)
        }.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns True once the worker has started; the report's real outcome is reported later in
    ''' bwRunReport_RunWorkerCompleted, which also restores the cursor on that path.
    ''' </summary>
    Private Function RunReport(ByRef erMsg As String) As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()

            ' Captured here because the worker runs off the UI thread.
            mCBODateIndex = cboDate.SelectedIndex

            ' Persists the current choices and refreshes mSettings before the worker reads them;
            ' on failure the cursor is reset here, since the worker never starts.
            If Not SaveSettings(erMsg) Then
                Me.Cursor = Cursors.Default
                Cursor.Show()
                Return False
            End If

            bwRunReport.RunWorkerAsync()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Cursor.Show()
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Sub frmSelectAccountNotesReportOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Default to "All Notes"
        cboDate.SelectedIndex = 0

        Dim erMsg As String = ""
        ' A failure is reported, but the form stays open with whatever controls were filled before
        ' the failing step.
        If Not LoadSettings(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Dim erMsg As String = ""
        If Not RunReport(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboDate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDate.SelectedIndexChanged
        ' Index 2 is the only date choice that uses dpDate; see the matching case in
        ' bwRunReport_DoWork.
        dpDate.Visible = cboDate.SelectedIndex = 2
    End Sub

    Private Sub frmSelectAccountNotesReportOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Every row is kept; each one gets a Display flag, first from the permission choice and then
    ''' narrowed by the date choice. If the fill fails, its message goes into the erMsg field for
    ''' the completion handler.
    ''' </summary>
    Private Sub bwRunReport_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwRunReport.DoWork
        mGenerateReport = False
        mComplete = False
        mDS = New DataSet()
        Dim params As OleDbParameter() = GetParams()
        Globals.DT.ExecuteSPFill("[RPRT_LoadAccountNotesForReport]", params, "Notes", mDS, erMsg)

        ' If no table came back, mGenerateReport stays False and the completion handler shows the
        ' generic error.
        If mDS.Tables.Count > 0 Then
            'Add filter Column
            If mDS.Tables("Notes").Columns.Contains("Display") = False Then
                ' Added only when the procedure does not already return a Display column, so a
                ' second run over the same table schema does not throw on a duplicate column.
                mDS.Tables("Notes").Columns.Add(New DataColumn("Display", GetType(Boolean)))
            End If

            Select Case mSettings.Permissions
                Case AccountNotesReportSettings.PermissionTypes.[All]
                    'Display everything
                    For Each row As DataRow In mDS.Tables("Notes").Rows
                        row("Display") = True
                    Next
                ' A row shows only when InternalViewOnly is set and BoardMembersOK is not; for
                ' example, internal = True and board = True is hidden.
                Case AccountNotesReportSettings.PermissionTypes.InternalOnly
                    'Display only internal notes (BoardMembersOK not included since it makes no business sense)
                    For Each row As DataRow In mDS.Tables("Notes").Rows
                        Dim bDisplay = False
                        If xNullFunctions.bNull(row("InternalViewOnly"), 0, True) And Not xNullFunctions.bNull(row("BoardMembersOK"), 0, True) Then
                            bDisplay = True
                        End If
                        row("Display") = bDisplay
                    Next
                ' For example, internal = True with board = True shows, internal = True with board
                ' = False is hidden, and internal = False always shows.
                Case AccountNotesReportSettings.PermissionTypes.PublicBoard
                    'Display all notes that aren't marked "Internal", plus ones marked "Board Members OK"
                    For Each row As DataRow In mDS.Tables("Notes").Rows
                        Dim bDisplay = False
                        If Not xNullFunctions.bNull(row("InternalViewOnly"), 0, True) Or xNullFunctions.bNull(row("BoardMembersOK"), 0, True) Then
                            bDisplay = True
                        End If
                        row("Display") = bDisplay
                    Next
                Case AccountNotesReportSettings.PermissionTypes.PublicOnly
                    'Display all notes that are NOT marked "Internal"
                    For Each row As DataRow In mDS.Tables("Notes").Rows
                        Dim bDisplay = False
                        If Not xNullFunctions.bNull(row("InternalViewOnly"), 0, True) Then
                            bDisplay = True
                        End If
                        row("Display") = bDisplay
                    Next
            End Select

            'Now do a filter for the date
            Select Case mCBODateIndex
                ' Last 30 days, counted from the current date and time, so a note dated 31 days
                ' ago is hidden and one dated 29 days ago stays.
                Case 1
                    ' The date filters can only clear Display, never set it, so a row hidden by
                    ' permission stays hidden.
                    Dim sDate As Date = DateAdd(DateInterval.Day, -30, Date.Now)
                    For Each row As DataRow In mDS.Tables("Notes").Rows
                        If xNullFunctions.dNull(row("NoteDate"), 0, True) < sDate Then
                            row("Display") = False
                        End If
                    Next
                ' Notes dated before the picker's value are hidden; the comparison includes the
                ' picker's time of day.
                Case 2
                    Dim sDate As Date = dpDate.Value
                    For Each row As DataRow In mDS.Tables("Notes").Rows
                        If xNullFunctions.dNull(row("NoteDate"), 0, True) < sDate Then
                            row("Display") = False
                        End If
                    Next
            End Select

            mGenerateReport = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. An error stored by the fill takes priority; otherwise
    ''' the report is built only if DoWork finished its filtering.
    ''' </summary>
    Private Sub bwRunReport_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwRunReport.RunWorkerCompleted
        If erMsg <> "" Then
            Me.Cursor = Cursors.Default
            Cursor.Show()
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            erMsg = ""
            mComplete = False
        Else
            'Run the report
            If mGenerateReport Then
                ' The report receives the checked columns in saved order, together with the whole
                ' Notes table including its Display column.
                Dim report As New Reports.AccountNotesReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mSettings.SelectedColumns, mDS, "Notes")

                If mSettings.WrapColumn Then
                    report.WrapColumn.Add("Note")
                End If

                report.UseAltColors = mSettings.AltColors

                ' The report writes any failure into the erMsg field; the message is shown and
                ' cleared before returning, so the next run starts with an empty message.
                report.RunReport(erMsg)

                Me.Cursor = Cursors.Default
                Cursor.Show()
                If erMsg <> "" Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    erMsg = ""
                    mComplete = False
                    Exit Sub
                End If
                ReportGenUtility.Functions.ShowReportViewer(report, False)

                mComplete = True
            End If

            ' Reached when DoWork got no table back, because mGenerateReport was False and
            ' mComplete stayed False.
            If Not mComplete Then
                MsgBox("An error has occurred. Please try running this report again.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removing and reinserting an item drops its check state, so the state is saved first and
    ''' reapplied at the new index. The selection follows the moved item so that repeated clicks
    ''' keep moving it. The first item, and having no selection (-1), are both ignored.
    ''' </summary>
    Private Sub btnColUp_Click(sender As Object, e As EventArgs) Handles btnColUp.Click
        If clbColumns.SelectedIndex > 0 Then
            Dim idx As Integer = clbColumns.SelectedIndex
            Dim sColumn As String = CStr(clbColumns.Items(idx))
            Dim bChecked As Boolean = clbColumns.GetItemChecked(idx)
            clbColumns.Items.RemoveAt(idx)
            clbColumns.Items.Insert(idx - 1, sColumn)
            clbColumns.SetItemChecked(idx - 1, bChecked)
            clbColumns.Refresh()
            clbColumns.SelectedIndex = idx - 1
        End If
    End Sub

    Private Sub btnColDown_Click(sender As Object, e As EventArgs) Handles btnColDown.Click
        ' Ignores having no selection (-1) and the last item, so idx + 1 always stays inside the
        ' list.
        If clbColumns.SelectedIndex >= 0 AndAlso clbColumns.SelectedIndex < clbColumns.Items.Count - 1 Then
            Dim idx As Integer = clbColumns.SelectedIndex
            Dim sColumn As String = CStr(clbColumns.Items(idx))
            Dim bChecked As Boolean = clbColumns.GetItemChecked(idx)
            clbColumns.Items.RemoveAt(idx)
            clbColumns.Items.Insert(idx + 1, sColumn)
            clbColumns.SetItemChecked(idx + 1, bChecked)
            clbColumns.Refresh()
            clbColumns.SelectedIndex = idx + 1
        End If
    End Sub
End Class
