' Handlers for a grouped delinquency form that lets the user open letters and statements and add,
' edit, view or delete notes across several delinquencies held in mARDelinquencies. The letter
' handlers take the selected row of gvLetters, read its ActionID, and search every delinquency's
' Actions for the matching DelinquencyAction. The action's type then decides which viewer runs and
' which context-menu items are enabled. The note handlers build a CommonClasses.Note from the
' shared connection settings, show Notes.frmNote, write the result to each delinquency or to each
' ID in the row's NoteIDS, and refill the grid through LoadNotes. Every handler uses the same
' timing pattern: log entry, log and rethrow faults, and log the elapsed time in Finally.
Imports System.Reflection
Imports Newtonsoft.Json
Imports DevExpress.Utils
Imports Caliber.CustomControls
Imports CaliberData
Imports CommonObjects
Imports Caliber.Base
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class FrmGroupedDelinquency

	Inherits DevExpress.XtraEditors.XtraForm

    Private Sub mniViewDocument_Click(sender As Object, e As EventArgs) Handles mniViewDocument.Click

        ' Each handler wraps its work like this: Enter logs the call with its arguments, Catch
        ' logs a Fault and rethrows, and Finally records the elapsed time. Even an early Exit Sub
        ' is therefore timed.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            ' With no selection the handler skips everything and only resets DialogResult.
            If gvLetters.GetSelectedRows.Count > 0 Then
                Dim aRow As DataRow = gvLetters.GetDataRow(gvLetters.GetSelectedRows(0))
                Dim aAction As Common_Objects.DelinquencyAction = Nothing
                Dim aActionID As Integer = 0
                ' ActionID is assigned to an Integer, so a null or non-numeric cell throws here.
                ' The outer Catch logs that exception and rethrows it.
                aActionID = aRow("ActionID")
                ' This is a nested linear search over all delinquencies and their actions. The
                ' inner Exit For leaves only the action loop, so the check after it is needed to
                ' stop the outer loop at the first match.
                For Each aDelinquency As Delinquency.Delinquency In mARDelinquencies
                    For Each aLoopAction As Common_Objects.DelinquencyAction In aDelinquency.Actions
                        If aLoopAction.DelinquencyActionID = aActionID Then
                            aAction = aLoopAction
                            Exit For
                        End If
                    Next aLoopAction
                    If aAction IsNot Nothing Then Exit For
                Next aDelinquency
                If aAction IsNot Nothing Then
                    ' Late notices and trust form letters are archived documents, so they are
                    ' fetched by template, delinquency and PDocID rather than rebuilt.
                    If (aAction.ActionType = DelinquencyActions.Late_Notice) Or (aAction.ActionType = DelinquencyActions.Trust_Form_Letter) Then
                        If Not ViewThisLetter(aAction.TemplateID, aAction.DelinquencyID, ObjectTypes.Delinquency, aAction.PDocID) Then
                            ' A lookup may leave a wait cursor behind, so the cursor is reset and
                            ' shown before the message box appears.
                            Me.Cursor = Cursors.Default
                            System.Windows.Forms.Cursor.Show()
                            MsgBox("This letter is not available in the archive.  Be sure to check the archive settings on the 'Print Archive Settings' screen ('Management' menu).", MsgBoxStyle.Exclamation, "Letter Not Available")
                        End If
                    ElseIf (aAction.ActionType = DelinquencyActions.Statement_Generated) Or (aAction.ActionType = DelinquencyActions.Statement_Generated_Lender_Paid) Or (aAction.ActionType = DelinquencyActions.Payoff_Statement_Generated) Then
                        Dim aStatement As New Statements()
                        Dim aStatementPath As String = ""
                        Dim aErrorMessage As String = ""
                        Dim aStatementDate As Date = aAction.ActionDate
                        ' The primary delinquency's ID is passed here, not the matched action's
                        ' DelinquencyID. aStatementPath and aErrorMessage are filled through the
                        ' call's arguments.
                        If aStatement.ReconstitueIndividualStatement(Me.mPrimaryDelinquency.DelinquencyID, ObjectTypes.Delinquency, aStatementPath, aStatementDate, aErrorMessage) Then
                            ' UseShellExecute opens the statement file with the program registered
                            ' for its type, rather than starting it as an executable.
                            Process.Start(New ProcessStartInfo(aStatementPath) With {.UseShellExecute = True})
                        Else
                            ' Chr(13) & Chr(10) puts the error text on its own line under the
                            ' message.
                            MsgBox("Unable to reconstitute the statement." & Chr(13) & Chr(10) & aErrorMessage)
                            Exit Sub
                        End If
                    End If
                Else
                    ' If no action matches the row's ActionID, the handler returns at once and
                    ' DialogResult is left as it was.
                    Exit Sub
                End If
            End If

            ' DialogResult is set to None so that a click on this menu item does not close the
            ' form when it is shown modally.
            Me.DialogResult = Windows.Forms.DialogResult.None

            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click

        ' After its entry logging this handler returns at once, though the Finally block still
        ' logs its timing.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try


            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the letters context menu opens and sets which items are enabled for the
    ''' action in the selected row.
    ''' </summary>
    Private Sub cmnuLetters_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuLetters.Opening

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            Dim aAction As Common_Objects.DelinquencyAction = Nothing
            ' Both items are first made visible, so a menu opened over a row with no matching
            ' action shows them with whatever Enabled state they had last.
            DeleteToolStripMenuItem.Visible = True
            ReprintToolStripMenuItem.Visible = True
            If gvLetters.GetSelectedRows.Count > 0 Then
                Dim aRow As DataRow = gvLetters.GetDataRow(gvLetters.GetSelectedRows(0))
                Dim aActionID As Integer = 0
                ' This repeats the lookup in mniViewDocument_Click. A change to how rows map to
                ' actions must be made in both places.
                aActionID = aRow("ActionID")
                For Each aDelinquency As Delinquency.Delinquency In mARDelinquencies
                    For Each aLoopAction As Common_Objects.DelinquencyAction In aDelinquency.Actions
                        If aLoopAction.DelinquencyActionID = aActionID Then
                            aAction = aLoopAction
                            Exit For
                        End If
                    Next aLoopAction
                    If aAction IsNot Nothing Then Exit For
                Next aDelinquency
            End If

            If aAction IsNot Nothing Then
                If gvLetters.GetSelectedRows.Count > 0 Then

                    ' Only late notices and the statement types can be reprinted. Trust form
                    ' letters can be viewed only, and any other action type allows only Delete.
                    If aAction.ActionType = DelinquencyActions.Late_Notice Then
                        ReprintToolStripMenuItem.Enabled = True
                        mniViewDocument.Enabled = True
                        DeleteToolStripMenuItem.Enabled = False
                    ElseIf (aAction.ActionType = DelinquencyActions.Statement_Generated) Or (aAction.ActionType = DelinquencyActions.Statement_Generated_Lender_Paid) Or (aAction.ActionType = DelinquencyActions.Payoff_Statement_Generated) Then
                        ReprintToolStripMenuItem.Enabled = True
                        mniViewDocument.Enabled = True
                        DeleteToolStripMenuItem.Enabled = False
                    ElseIf aAction.ActionType = DelinquencyActions.Trust_Form_Letter Then
                        ReprintToolStripMenuItem.Enabled = False
                        mniViewDocument.Enabled = True
                        DeleteToolStripMenuItem.Enabled = False
                    Else
                        ReprintToolStripMenuItem.Enabled = False
                        mniViewDocument.Enabled = False
                        DeleteToolStripMenuItem.Enabled = True
                    End If
                Else
                    ReprintToolStripMenuItem.Enabled = False
                    DeleteToolStripMenuItem.Enabled = False
                    mniViewDocument.Enabled = False
                End If
                ' Once an action is found, Delete is hidden whatever its type. Its Enabled setting
                ' above therefore has no visible effect.
                DeleteToolStripMenuItem.Visible = False
            End If

            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' This handler also returns straight after logging entry.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Adds one note and saves a copy of it against every delinquency in the group.
    ''' </summary>
    Private Sub bbiAdd_Click(sender As Object, e As EventArgs) Handles bbiAdd.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aNote As CommonClasses.Note
            Dim aIsCVL As Boolean

            ' The inner Try reports failures in a message box and does not rethrow. Note errors
            ' therefore never reach the outer Fault logging.
            Try
                aNote = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                aNote.Type = NoteTypes.Delinquency
                aIsCVL = False
                For Each aDelinquency As Delinquency.Delinquency In mARDelinquencies
                    ' Only the first delinquency is checked, because Exit For runs whether or not
                    ' it matched. Its client's MainModule alone decides the CVL flag passed to the
                    ' note dialog.
                    If CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, aDelinquency.ClientID), Common_Objects.Client).MainModule = CaliberMainModules.CVLEngine Then
                        aIsCVL = True
                    End If
                    Exit For
                Next aDelinquency
                Dim aNotes As New Notes.frmNote(aNote, True, NoteTypes.Delinquency, aIsCVL)
                ' Nothing is saved unless the dialog returns OK.
                If aNotes.ShowDialog = Windows.Forms.DialogResult.OK Then
                    aNote = aNotes.Note
                    ' Example: with three delinquencies grouped, the same text is saved three
                    ' times, each with RefID set to that delinquency's ID.
                    For Each aDelinquency As Delinquency.Delinquency In mARDelinquencies
                        aNote.Type = NoteTypes.Delinquency
                        aNote.RefID = aDelinquency.DelinquencyID
                        aNote.RefType = ObjectTypes.Delinquency
                        aNote.Type = NoteTypes.Delinquency
                        ' The client ID goes through iNull with 0 as its fallback argument.
                        aNote.Save("", xNullFunctions.iNull(aDelinquency.ClientID, 0, True))
                        ' NoteID is cleared after each save, so an ID set by one save is not
                        ' carried into the next delinquency's save.
                        aNote.NoteID = 0
                    Next aDelinquency
                    ' The loaded flag is cleared before LoadNotes runs, so the reload treats the
                    ' notes as not yet loaded.
                    mbNotesLoaded = False
                    LoadNotes()
                End If
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Edits the selected grouped note and writes the new text to every underlying note record
    ''' listed in that row.
    ''' </summary>
    Private Sub bbiEdit_Click(sender As Object, e As EventArgs) Handles bbiEdit.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aNote As CommonClasses.Note
            Dim aRow As DataRow
            Dim aIsCVL As Boolean
            Try
                If gvNotes.SelectedRowsCount > 0 Then
                    aRow = gvNotes.GetDataRow(gvNotes.GetSelectedRows(0))
                    aNote = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                    ' The NoteID, Note and Note Date columns only seed the dialog. The IDs
                    ' actually updated come from the NoteIDS column further down.
                    aNote.NoteID = xNullFunctions.iNull(aRow("NoteID"), 0, True)
                    aNote.NoteText = xNullFunctions.sNull(aRow("Note"), 0, True)
                    aNote.NoteDate = xNullFunctions.dNull(aRow("Note Date"), 0, True)
                    aIsCVL = False
                    For Each aDelinquency As Delinquency.Delinquency In mARDelinquencies
                        If CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, aDelinquency.ClientID), Common_Objects.Client).MainModule = CaliberMainModules.CVLEngine Then
                            aIsCVL = True
                        End If
                        Exit For
                    Next aDelinquency
                    Dim aNotes As New Notes.frmNote(aNote, True, NoteTypes.Delinquency, aIsCVL)
                    If aNotes.ShowDialog = Windows.Forms.DialogResult.OK Then
                        aNote = aNotes.Note
                        Dim aNoteIDS As New ArrayList
                        ' NoteIDS holds the IDs of the group's copies separated by "|". Example:
                        ' "41|42|57" splits into three parts, giving IDs 41, 42 and 57.
                        Dim aNoteSplit() As String = xNullFunctions.sNull(aRow("NoteIDS"), 0, True).Split(CChar("|"))
                        For i As Integer = 0 To aNoteSplit.Length - 1
                            ' Each part goes through iNull with 0 as its fallback argument.
                            aNoteIDS.Add(xNullFunctions.iNull(aNoteSplit(i), 0, True))
                        Next i


                        ' One Note object is reused, with its NoteID switched before each
                        ' UpdateNote. All the copies receive identical edited text and date.
                        For Each lID As Integer In aNoteIDS
                            aNote.NoteID = lID
                            aNote.UpdateNote("")
                        Next lID

                        mbNotesLoaded = False
                        LoadNotes()
                    End If

                End If
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every note record behind the selected grouped row once the user confirms.
    ''' </summary>
    Private Sub bbiDelete_Click(sender As Object, e As EventArgs) Handles bbiDelete.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aNote As CommonClasses.Note
            Dim aRow As DataRow
            Try
                If gvNotes.SelectedRowsCount > 0 Then
                    ' Answering No returns before anything is deleted. The Finally block still
                    ' logs the call's timing.
                    If MsgBox("Are you sure you want to permanently delete this note.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    aRow = gvNotes.GetDataRow(gvNotes.GetSelectedRows(0))
                    aNote = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))

                    Dim aNoteIDS As New ArrayList
                    ' The "|"-separated NoteIDS value is parsed here the same way bbiEdit_Click
                    ' parses it. For example, "41|42" deletes both 41 and 42.
                    Dim aNoteSplit() As String = xNullFunctions.sNull(aRow("NoteIDS"), 0, True).Split(CChar("|"))

                    For i As Integer = 0 To aNoteSplit.Length - 1
                        aNoteIDS.Add(xNullFunctions.iNull(aNoteSplit(i), 0, True))
                    Next i

                    For Each lID As Integer In aNoteIDS
                        aNote.NoteID = lID
                        ' Each ID is deleted in its own call, in list order.
                        aNote.Delete("")
                    Next lID

                    ' Once the deletes finish, the grid is reloaded so the removed group
                    ' disappears.
                    mbNotesLoaded = False
                    LoadNotes()
                End If
            Catch ex As System.Exception
                ' A failing delete is shown to the user. Any records deleted before the failure
                ' stay deleted, and the grid is not reloaded.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the selected note in the note dialog without saving anything. The dialog's result is
    ''' ignored and the notes are not reloaded.
    ''' </summary>
    Private Sub ToolStripButton_Click(sender As Object, e As EventArgs) Handles bbiViewNote.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aRow As DataRow
            Dim aNote As CommonClasses.Note
            Dim aIsCVL As Boolean
            If gvNotes.SelectedRowsCount > 0 Then
                aRow = gvNotes.GetDataRow(gvNotes.GetSelectedRows(0))
                ' Only the text and date are copied into the note; NoteID is not set here.
                aNote = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                aNote.NoteText = xNullFunctions.sNull(aRow("Note"), 0, True)
                aNote.NoteDate = xNullFunctions.dNull(aRow("Note Date"), 0, True)
                aIsCVL = False
                For Each aDelinquency As Delinquency.Delinquency In mARDelinquencies
                    ' As in the add and edit handlers, only the first delinquency's client decides
                    ' the CVL flag.
                    If CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, aDelinquency.ClientID), Common_Objects.Client).MainModule = CaliberMainModules.CVLEngine Then
                        aIsCVL = True
                    End If
                    Exit For
                Next aDelinquency
                ' False is passed where the add and edit handlers pass True.
                Dim aNotes As New Notes.frmNote(aNote, False, NoteTypes.Delinquency, aIsCVL)
                aNotes.ShowDialog()
            End If
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub



    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when it is attached to an event at run
    ''' time.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(sender As Object, e As DXMouseEventArgs)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim aStopwatch As Stopwatch = Stopwatch.StartNew()
        Try


            ' A double-click is routed through the edit button, so it follows the same selection
            ' check, dialog and multi-ID update as bbiEdit_Click.
            bbiEdit.PerformClick()


            ' The nested edit handler keeps its own entry, fault and timing logs, and this wrapper
            ' logs its own separately.
            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            aStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, aStopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

End Class
