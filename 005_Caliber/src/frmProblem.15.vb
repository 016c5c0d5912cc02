' Event handlers for a maintenance problem form: adding recurring work-order categories from a
' combo box, printing the notes grid as a report, painting gradient backgrounds, preparing print
' documents on a background worker, keeping two status combos in step, managing status types,
' deciding what happens to unsaved notes, and accepting file drags onto the picture list. Every
' method uses the same wrapper: it logs entry with its arguments through MethodTimeLogger, times
' the body with a Stopwatch, logs and rethrows any fault, and logs the elapsed time in Finally.
' The handlers share form state such as DT, curProblem, curClient, mNotesChanged,
' bPrintPrepSuccess and fStatus. For printing, bwPrepPrinting's DoWork sets bPrintPrepSuccess
' before RunWorkerCompleted closes fStatus.
Imports System.Data.SqlClient
Imports System.Reflection

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Problem Code "

#Region " Combo Events "

    ''' <summary>
    ''' Acts only when the selected item's Value is -1, which stands for adding a new category. It
    ''' prompts for a name, rejects duplicates, inserts the name, reloads the list and selects the
    ''' new entry. Every path that gives up (cancel, duplicate, insert error) sets SelectedIndex
    ''' back to 1. Selecting an ordinary category does nothing here.
    ''' </summary>
    Private Sub cboRecCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRecCategories.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim i As Integer
            Dim newCategory As String
            Dim erMsg As String
            Dim sSQL As String
            Dim li As Common_Objects.ListItem
            If cboRecCategories.SelectedItem IsNot Nothing Then
                newCategory = ""
                erMsg = ""
                li = CType(cboRecCategories.SelectedItem, Common_Objects.ListItem)
                sSQL = ""
                If li.Value = -1 Then
                    ' InputBox returns an empty string both when the user cancels and when nothing
                    ' is typed, so both cases take the Else branch below.
                    newCategory = InputBox("Please enter the new Category:", "Enter New Category")
                    If newCategory <> "" Then

                        ' Matching starts at index 2, so the first two items are never compared
                        ' against the typed name. For example, typing the exact text of an
                        ' existing entry shows the warning and inserts nothing.
                        For i = 2 To cboRecCategories.Items.Count - 1
                            If CType(cboRecCategories.Items(i), Common_Objects.ListItem).Text = newCategory Then
                                MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Entry")
                                cboRecCategories.SelectedIndex = 1
                                ' Exit Sub inside the Try still runs the Finally block, so the
                                ' timing entry is logged on this early return too.
                                Exit Sub
                            End If
                        Next i

                        'Insert new category into DB
                        sSQL = "INSERT INTO RecurringWOCategories(Category) VALUES (" & AlmeVo.xNullFunctions.sNull(newCategory, 1, True) & ")"
                        ' DT.Insert reports failure through erMsg rather than by throwing, so a
                        ' non-empty erMsg is the only failure signal checked. The name is passed
                        ' through sNull before being placed in the SQL text.
                        DT.Insert(sSQL, erMsg)
                        If erMsg <> "" Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error Adding Category")
                            cboRecCategories.SelectedIndex = 1
                            Exit Sub
                        End If

                        'Refresh categories list and re-select new category
                        LoadRecCategories()
                        ' LoadRecCategories rebuilds the items, so old indexes no longer apply and
                        ' the new entry is found again by its text. If no item matches, the
                        ' selection is left as the reload set it.
                        For i = 2 To cboRecCategories.Items.Count - 1
                            If CType(cboRecCategories.Items(i), Common_Objects.ListItem).Text = newCategory Then
                                cboRecCategories.SelectedIndex = i
                                Exit For
                            End If
                        Next i
                    Else
                        cboRecCategories.SelectedIndex = 1
                    End If
                End If

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

#End Region

#Region " buttons "

    ''' <summary>
    ''' Explains that the work order number stays blank until the maintenance issue is first saved.
    ''' </summary>
    Private Sub llWhyBlank_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llWhyBlank.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            MsgBox("The work order number will be generated upon saving the maintenance issue.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Help")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

#End Region

#End Region

#Region " Notes "

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler. It clears
    ''' bNotesLoaded before calling LoadNotes.
    ''' </summary>
    Private Sub tsbReloadNotes_Click(ByVal sender As Object, ByVal e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            bNotesLoaded = False
            LoadNotes()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds a DataGridReport from the dgNotes grid. The client and common-area label texts become
    ''' the report's type and project names, and the report is rendered to HTML before being shown
    ''' in a viewer.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Errors from building or showing the report are logged and shown here. They are not
            ' rethrown to the outer handler.
            Try
                Dim rptTypeName, rptProjectName As String
                rptTypeName = ""
                rptProjectName = ""

                rptTypeName = lblClient.Text
                rptProjectName = lblHCommonArea.Text

                Dim cID As Integer = 0
                ' With no current client, the report gets client ID 0.
                If curClient IsNot Nothing Then cID = curClient.ClientID
                Dim rr As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgNotes, rptTypeName, rptProjectName, 0, cID)
                Dim strFile As String = ""
                rr.RunHTMLReport(strFile)
                ' ShowDialog is modal, so the handler returns only after the viewer is closed.
                Dim rptViewer As New Reports.frmReportViewer(rr, False)
                rptViewer.ShowDialog()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Report Error")
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a forward-diagonal gradient on every repaint.
    ''' DebuggerStepThrough keeps the debugger from stopping in this frequently raised handler.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub frmProblem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.ForwardDiagonal)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Shared by seven tab pages. The sender is cast to XtraTabPage, so only tab pages can be wired
    ''' here, and each page paints the gradient over its own client rectangle.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub tpActions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpMaintCo.Paint, tpLocation.Paint, tpInfo.Paint, tpVoiceRecordings.Paint, tpPictures.Paint, tpNotes.Paint, tpActions.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ThemeTools.Functions.PaintGradient(CType(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e, ThemeTools.Functions.GradientTypes.ForwardDiagonal)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the BackgroundWorker's thread. The result of GenerateDocuments is stored in
    ''' bPrintPrepSuccess so code running after the worker can read it, and erMsg holds the reason
    ''' when generation returns False. An exception rethrown here is caught by BackgroundWorker and
    ''' handed to RunWorkerCompleted in e.Error.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim erMsg As String = ""
            Dim tolNotes As String = String.Empty
            bPrintPrepSuccess = cppe.GenerateDocuments(pjItems, erMsg, tolNotes, False, 0D, 0D)
            If Not bPrintPrepSuccess Then MsgBox(erMsg, MsgBoxStyle.Exclamation, "Print Preparation Error")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Raised after DoWork ends, whether it succeeded, failed or threw, because e.Error and
    ''' bPrintPrepSuccess are not checked. fStatus must already refer to a form; if it is Nothing,
    ''' Close throws, and that exception is logged and rethrown.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            fStatus.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    Private Sub cmbProblemStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProblemStatus.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The chosen ProblemStatus's BaseType is used directly as an index into cboStatus, so
            ' BaseType values must fall within cboStatus's item range. For example, BaseType 2
            ' selects the third item.
            If cmbProblemStatus.SelectedItem IsNot Nothing Then cboStatus.SelectedIndex = DirectCast(cmbProblemStatus.SelectedItem, ProblemStatus).BaseType
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Remembers the selected status ID, opens the status manager modally, then passes that ID to
    ''' LoadProblemStatuses once the list has been rebuilt. With no status selected, the manager is
    ''' not opened at all.
    ''' </summary>
    Private Sub btnManageTypes_Click(sender As Object, e As EventArgs) Handles btnManageTypes.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim curProblemStatusID As Integer
            curProblemStatusID = 0
            If cmbProblemStatus.SelectedItem IsNot Nothing Then
                curProblemStatusID = DirectCast(cmbProblemStatus.SelectedItem, ProblemStatus).StatusID
                Dim maintStatusManager As New FrmManageMaintStatuses
                maintStatusManager.ShowDialog()
                LoadProblemStatuses(curProblemStatusID)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub
    ''' <summary>
    ''' Returns True when there is nothing to do, when the user saves successfully, or when the user
    ''' declines. Returns False, with erMsg set, when Save fails or an exception occurs. It acts
    ''' only on a problem that already has a non-zero ProblemID and whose notes changed
    ''' (mNotesChanged).
    ''' </summary>
    Private Function AskToSaveNotes(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' This inner Try turns exceptions into a False result plus a message, so callers get a
            ' return value instead of an exception. The outer Catch only sees failures from
            ' outside it, such as the logging calls.
            Try
                If curProblem IsNot Nothing AndAlso curProblem.ProblemID <> 0 AndAlso mNotesChanged Then
                    If MessageBox.Show("Do you wish to save this Work Order in order to save the changes to the notes?", "Save Work Order", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' Save reports its own failure through erMsg; that False is passed
                        ' straight back to the caller.
                        If Not curProblem.Save(erMsg) Then Return False
                    Else
                        If curProblem.Notes.Count > 0 Then
                            ' On decline, notes never saved (NoteID 0) are removed. The loop runs
                            ' backwards so that RemoveAt does not shift indexes not yet visited.
                            ' For example, IDs [5, 0, 0] lose index 2, then index 1, leaving [5].
                            For i As Integer = curProblem.Notes.Count - 1 To 0 Step -1
                                If CType(curProblem.Notes(i), CommonClasses.Note).NoteID = 0 Then
                                    curProblem.Notes.RemoveAt(i)
                                End If
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Function

    Private Sub pbHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbHelp.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The clicked control itself is passed as the sender to look up and show its
            ' navigation tooltip.
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Offers the copy effect only when the drag carries dropped files. Any other data gets
    ''' DragDropEffects.None, so Windows Forms shows the no-drop cursor and will not raise a drop
    ''' for it.
    ''' </summary>
    Private Sub lstPictures_DragEnter(sender As Object, e As DragEventArgs) Handles lstPictures.DragEnter
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

End Class
