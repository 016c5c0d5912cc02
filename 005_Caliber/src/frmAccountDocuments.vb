''' <summary>
''' Shows the current unit account's documents in a grid, filtered by seven checkable menu items,
''' and lets the user open, copy to the clipboard or delete the selected document. The Load handler
''' sets the delete permission and copies the saved ADSettings flags onto the menu items.
''' LoadDocuments then runs a stored procedure, keeps each row whose Source passes IsFilterChosen,
''' and tags each grid row with a CommonClasses.Document. Viewing and copying download the
''' document's bytes through DT.DownloadObject into a Documents folder under a user settings path.
''' Changing a filter reloads the grid and saves the flags, but only once bIsLoading has been
''' cleared at the end of Load. Each method of the form itself logs its entry, elapsed milliseconds
''' and any fault under one category, then rethrows the exception.
''' </summary>
Public Class frmAccountDocuments

    <Serializable()> _
    Public Class ADSettings
        Inherits CommonClasses.FormSettings
        ''' <summary>
        ''' These initializers are the defaults for a new instance: unit documents and unit account
        ''' documents are shown, and the five letter, work order and statement kinds are hidden.
        ''' </summary>
        Private bShowUnitDocs As Boolean = True
        Private bShowUnitAccountDocs As Boolean = True
        Private bShowViolationLetters As Boolean = False
        Private bShowWorkOrders As Boolean = False
        Private bShowDelinquencyLetters As Boolean = False
        Private bShowArchLetters As Boolean = False
        Private bShowStatements As Boolean = False

        Public Property ShowUnitDocs() As Boolean
            Get
                Return bShowUnitDocs
            End Get
            Set(ByVal Value As Boolean)
                bShowUnitDocs = Value
            End Set
        End Property

        Public Property ShowUnitAccountDocs() As Boolean
            Get
                Return bShowUnitAccountDocs
            End Get
            Set(ByVal Value As Boolean)
                bShowUnitAccountDocs = Value
            End Set
        End Property

        Public Property ShowViolationLetters() As Boolean
            Get
                Return bShowViolationLetters
            End Get
            Set(ByVal Value As Boolean)
                bShowViolationLetters = Value
            End Set
        End Property

        Public Property ShowWorkOrders() As Boolean
            Get
                Return bShowWorkOrders
            End Get
            Set(ByVal Value As Boolean)
                bShowWorkOrders = Value
            End Set
        End Property

        Public Property ShowDelinquencyLetters() As Boolean
            Get
                Return bShowDelinquencyLetters
            End Get
            Set(ByVal Value As Boolean)
                bShowDelinquencyLetters = Value
            End Set
        End Property

        Public Property ShowArchLetters() As Boolean
            Get
                Return bShowArchLetters
            End Get
            Set(ByVal Value As Boolean)
                bShowArchLetters = Value
            End Set
        End Property

        Public Property ShowStatements() As Boolean
            Get
                Return bShowStatements
            End Get
            Set(ByVal Value As Boolean)
                bShowStatements = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Stays True until the first focus event, so the grid selection is cleared only that one time.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Created in LoadFormSettings. A Nothing value tells LoadDocuments that settings have not been
    ''' read yet.
    ''' </summary>
    Private fSettings As ADSettings
    ''' <summary>
    ''' Blocks the shared CheckedChanged handler while LoadFormSettings sets the menu items from
    ''' saved values. Without it, each restored flag would reload the grid and save the settings
    ''' back before loading had finished.
    ''' </summary>
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' Runs on GotFocus despite its name. On the first focus it clears whatever row the grid
    ''' selected by default, so no document looks chosen until the user picks one.
    ''' </summary>
    Private Sub frmAccountDocuments_Activated(sender As Object, e As EventArgs) Handles Me.GotFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bIsFirst = True Then
                bIsFirst = False
                dgDocs.ClearSelection()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try

    End Sub

    ''' <summary>
    ''' Enables Delete only for users whose role grants "Delete Account Documents", then restores
    ''' the filter flags. The flag is cleared only after LoadFormSettings returns, so filter changes
    ''' made while restoring are ignored.
    ''' </summary>
    Private Sub frmAccountDocuments_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Delete Account Documents", False) = True Then
                tsbDelete.Enabled = True
            Else
                tsbDelete.Enabled = False
            End If

            LoadFormSettings()
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a fresh ADSettings, passes it to the inherited loader, and copies each of its seven
    ''' flags onto the matching menu item. After this call the menu items, not fSettings, are what
    ''' LoadDocuments and IsFilterChosen read.
    ''' </summary>
    Private Sub LoadFormSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            fSettings = New ADSettings
            fSettings.LoadFormSettings(fSettings)

            ShowUnitDocsToolStripMenuItem.Checked = fSettings.ShowUnitDocs
            ShowUnitAccountDocsToolStripMenuItem.Checked = fSettings.ShowUnitAccountDocs
            ShowViolationLettersToolStripMenuItem.Checked = fSettings.ShowViolationLetters
            ShowWorkOrdersToolStripMenuItem.Checked = fSettings.ShowWorkOrders
            ShowDelinquencyLettersToolStripMenuItem.Checked = fSettings.ShowDelinquencyLetters
            ShowArchLettersToolStripMenuItem.Checked = fSettings.ShowArchLetters
            ShowStatementsToolStripMenuItem.Checked = fSettings.ShowStatements
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Does the reverse of LoadFormSettings: it copies the seven menu check states into fSettings
    ''' and persists them. fSettings must already exist, which LoadFormSettings guarantees when it
    ''' runs first, either from Load or from LoadDocuments.
    ''' </summary>
    Private Sub SaveFormSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            fSettings.ShowUnitDocs = ShowUnitDocsToolStripMenuItem.Checked
            fSettings.ShowUnitAccountDocs = ShowUnitAccountDocsToolStripMenuItem.Checked
            fSettings.ShowViolationLetters = ShowViolationLettersToolStripMenuItem.Checked
            fSettings.ShowWorkOrders = ShowWorkOrdersToolStripMenuItem.Checked
            fSettings.ShowDelinquencyLetters = ShowDelinquencyLettersToolStripMenuItem.Checked
            fSettings.ShowArchLetters = ShowArchLettersToolStripMenuItem.Checked
            fSettings.ShowStatements = ShowStatementsToolStripMenuItem.Checked

            fSettings.SaveFormSettings(fSettings)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point that fills the grid. It is a logged wrapper around LoadDocuments.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadDocuments()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database for gCore.CurrentUnitAccount. If there is no current
    ''' account, or SelectFill reports failure, the grid stays empty and only SetProperties runs.
    ''' </summary>
    Private Sub LoadDocuments()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strSQL As String = ""

            ' Covers calls that arrive before the Load handler has read the settings, such as
            ' through the public LoadForm.
            If fSettings Is Nothing Then LoadFormSettings()

            ' The delete permission is checked again on every reload, as well as in Load.
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Delete Account Documents", False) = True Then
                tsbDelete.Enabled = True
            Else
                tsbDelete.Enabled = False
            End If


            Dim dsDocs As New DataSet
            Dim msg As String = ""

            Dim bShowUnitDocs As Boolean = ShowUnitDocsToolStripMenuItem.Checked
            Dim bShowUnitAccountDocs As Boolean = ShowUnitAccountDocsToolStripMenuItem.Checked
            Dim bShowViolationLetters As Boolean = ShowViolationLettersToolStripMenuItem.Checked
            Dim bShowWorkOrders As Boolean = ShowWorkOrdersToolStripMenuItem.Checked
            Dim bShowDelinquencyLetters As Boolean = ShowDelinquencyLettersToolStripMenuItem.Checked
            Dim bShowArchLetters As Boolean = ShowArchLettersToolStripMenuItem.Checked
            Dim bShowStatements As Boolean = ShowStatementsToolStripMenuItem.Checked

            ' The grid is cleared first, so a failed query leaves it empty rather than showing the
            ' previous account's rows.
            dgDocs.ClearDG()

            If (gCore.CurrentUnitAccount Is Nothing) = False Then
                strSQL = "EXEC LoadAccountDocuments " & AlmeVo.xNullFunctions.iNull(gCore.CurrentUnitAccount.ID, 1, True)
                If DT.SelectFill(strSQL, "Docs", dsDocs, msg) = True Then
                    ' The column is shown while rows are added and is set to its final visibility
                    ' after the loop.
                    colRecipient.Visible = True
                    For Each row As DataRow In dsDocs.Tables("Docs").Rows
                        Dim docSource As String = AlmeVo.xNullFunctions.sNull(row("Source"), 0, True)
                        ' Rows whose source matches no known kind, or whose filter is unchecked,
                        ' are left out. The Source text becomes the first cell, which
                        ' IsPrintedDocs later reads back.
                        If Me.IsFilterChosen(docSource) = True Then
                            ' The Document built from the row is stored in the grid row's Tag.
                            ' View, copy and delete cast the Tag back to Document, so every row
                            ' must be added this way.
                            Dim doc As New CommonClasses.Document(row)
                            Dim dr As New ControlsLib.DJDataGridViewRow()
                            dr.Tag = doc
                            ' The title cell appends a non-empty Addendum in parentheses, so a
                            ' title of "Notice" with addendum "Revised" shows as "Notice
                            ' (Revised)", while an empty addendum leaves just "Notice".
                            dr.CreateCells(Me.dgDocs, docSource, doc.DocTitle & IIf(AlmeVo.xNullFunctions.sNull(row("Addendum"), 0, True) <> "", " (" & AlmeVo.xNullFunctions.sNull(row("Addendum"), 0, True) & ")", ""), AlmeVo.xNullFunctions.sNull(row("Recipient"), 0, True), doc.DocType, doc.UploadDate, doc.AddedBy)
                        End If
                    Next
                    ' Recipient stays visible only when at least one of violation, work order,
                    ' delinquency or architectural letters is checked. The unit, unit account and
                    ' statement filters do not affect it.
                    colRecipient.Visible = bShowViolationLetters Or bShowWorkOrders Or bShowDelinquencyLetters Or bShowArchLetters
                    dgDocs.ClearSelection()
                End If
            End If


            dgDocs.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a row's Source text to the menu item that controls it, returning that item's current
    ''' check state. "Unit Account" and "Misc Letter" share one filter. A source ending in " Note"
    ''' is checked against its base kind, so "Violation Note" becomes "Violation" and follows the
    ''' violation filter. Any other text returns False, so unknown sources are never shown.
    ''' </summary>
    Private Function IsFilterChosen(ByVal src As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {src}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Select Case src
                Case "Unit"
                    Return ShowUnitDocsToolStripMenuItem.Checked
                Case "Unit Account", "Misc Letter"
                    Return ShowUnitAccountDocsToolStripMenuItem.Checked
                Case "Violation"
                    Return ShowViolationLettersToolStripMenuItem.Checked
                Case "Work Order"
                    Return ShowWorkOrdersToolStripMenuItem.Checked
                Case "Delinquency"
                    Return ShowDelinquencyLettersToolStripMenuItem.Checked
                Case "Architectural"
                    Return ShowArchLettersToolStripMenuItem.Checked
                Case "Statement"
                    Return ShowStatementsToolStripMenuItem.Checked
                Case Else
                    If src.EndsWith(" Note") Then
                        ' Replace removes every " Note" in the text, not only the trailing one,
                        ' before the recursive lookup.
                        Return IsFilterChosen(src.Replace(" Note", ""))
                    Else
                        Return False
                    End If

            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Function

    ''' <summary>
    ''' Treats a row as printed correspondence when its first cell, the Source written by
    ''' LoadDocuments, is one of four letter or work order kinds. View and copy use this to choose
    ''' between the PrintedDocuments table keyed by PDocID and the Documents table keyed by
    ''' DocumentID.
    ''' </summary>
    Private Function IsPrintedDocs(ByVal dgr As DataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {dgr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strType As String = dgDocs.GetCellValue(dgr, 0)
            Return strType = "Violation" Or strType = "Work Order" Or strType = "Delinquency" Or strType = "Architectural"
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Function

    ''' <summary>
    ''' Opens the first selected document. A CRM note opens in the note dialog instead of a file.
    ''' Any other item with an ID above zero is downloaded to
    ''' gUserSettingsPath\Documents\Doc_&lt;ID&gt;.&lt;Extension&gt; and opened through the shell.
    ''' IDs of zero or less do nothing.
    ''' </summary>
    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgDocs.SelectedRows.Count > 0 Then
                Dim dgr As DataGridViewRow = dgDocs.SelectedRows(0)
                Dim dr As CommonClasses.Document = CType(dgr.Tag, CommonClasses.Document)

                Dim strDoc As String = gUserSettingsPath & "Documents\Doc_" & dr.ID & "." & dr.Extension
                Dim bIsCorrespondence As Boolean = False
                bIsCorrespondence = IsPrintedDocs(dgr)

                If dr.ID > 0 Then
                    If dr.ItemType = AlmeVo.Enums.ObjectTypes.CRMNote Then
                        Dim bIsCRM As Boolean = False
                        Try
                            ' Any exception while reading the current client's module leaves
                            ' bIsCRM False, so the note still opens, just not in CRM mode.
                            bIsCRM = gCore.CurrentClient.MainModule = AlmeVo.Enums.CaliberMainModules.CRM
                        Catch exCRM As Exception

                        End Try
                        Dim frm As New Notes.frmNote(dr.ItemID, True, AlmeVo.Enums.NoteTypes.AccountNote, bIsCRM, dr.ID)
                        frm.ShowDialog()
                        ' Notes never reach the file download below.
                        Exit Sub
                    End If

                    ' An earlier copy of the same document is removed first. If deleting it
                    ' throws, the download goes to a _tmp name instead, so Doc_42.pdf becomes
                    ' Doc_42_tmp.pdf.
                    If System.IO.File.Exists(strDoc) = True Then
                        Try
                            System.IO.File.Delete(strDoc)
                        Catch ex As Exception
                            strDoc = strDoc.Replace("." & dr.Extension, "_tmp." & dr.Extension)
                        End Try
                    End If

                    ' The folder is created on first use, because the FileStream below cannot
                    ' create missing directories.
                    If System.IO.Directory.Exists(gUserSettingsPath & "Documents") = False Then
                        System.IO.Directory.CreateDirectory(gUserSettingsPath & "Documents")
                    End If

                    Dim file() As Byte = Nothing
                    Dim msg As String = ""
                    Dim bSuccess As Boolean = True
                    ' Statements are stored in their own table and column. Every other item uses
                    ' DocBLOB in either PrintedDocuments or Documents, as IsPrintedDocs decides.
                    If dr.ItemType = AlmeVo.Enums.ObjectTypes.Statement Then
                        bSuccess = DT.DownloadObject(file, "Statements", "StatementID", "StatementBLOB", dr.ID, msg)
                    Else
                        bSuccess = DT.DownloadObject(file, IIf(bIsCorrespondence = True, "PrintedDocuments", "Documents"), IIf(bIsCorrespondence = True, "PDocID", "DocumentID"), "DocBLOB", dr.ID, msg)
                    End If

                    If bSuccess = True Then
                        ' FileMode.Create overwrites an existing file of the same name. The stream
                        ' is closed in Finally so the file is released before the shell opens it.
                        Dim ub As New System.IO.FileStream(strDoc, IO.FileMode.Create)
                        Try
                            ub.Write(file, 0, file.Length)
                        Finally
                            ub.Close()
                            ub.Dispose()
                        End Try
                        ' UseShellExecute hands the path to the shell, which opens it with the
                        ' application registered for its extension.
                        Process.Start(New ProcessStartInfo(strDoc) With {.UseShellExecute = True})
                    Else
                        ' On a failed download the message from DownloadObject is shown and
                        ' nothing is written or opened.
                        MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    Private Sub tsbRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRefresh.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Reloads the grid using the current filter state without touching the saved settings.
            LoadDocuments()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all seven filter items. After loading, every change re-queries the
    ''' database and then saves all seven flags, so the saved settings always match the menu.
    ''' </summary>
    Private Sub ShowUnitDocsToolStripMenuItem_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowUnitDocsToolStripMenuItem.CheckedChanged, ShowUnitAccountDocsToolStripMenuItem.CheckedChanged, ShowViolationLettersToolStripMenuItem.CheckedChanged, ShowWorkOrdersToolStripMenuItem.CheckedChanged, ShowDelinquencyLettersToolStripMenuItem.CheckedChanged, ShowArchLettersToolStripMenuItem.CheckedChanged, ShowStatementsToolStripMenuItem.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bIsLoading = False Then
                LoadDocuments()
                SaveFormSettings()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Checks every filter, reloads and saves. If setting Checked raises CheckedChanged, the shared
    ''' handler also reloads and saves for each item that changed, in addition to the explicit calls
    ''' here.
    ''' </summary>
    Private Sub CheckAllToolStripMenuItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CheckAllToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ShowUnitDocsToolStripMenuItem.Checked = True
            ShowUnitAccountDocsToolStripMenuItem.Checked = True
            ShowViolationLettersToolStripMenuItem.Checked = True
            ShowWorkOrdersToolStripMenuItem.Checked = True
            ShowDelinquencyLettersToolStripMenuItem.Checked = True
            ShowArchLettersToolStripMenuItem.Checked = True
            ShowStatementsToolStripMenuItem.Checked = True
            LoadDocuments()
            SaveFormSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' With every filter off, IsFilterChosen returns False for any source, so the grid is simply
    ''' cleared here instead of querying the database for rows that would all be dropped.
    ''' </summary>
    Private Sub UncheckAllToolStripMenuItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles UncheckAllToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ShowUnitDocsToolStripMenuItem.Checked = False
            ShowUnitAccountDocsToolStripMenuItem.Checked = False
            ShowViolationLettersToolStripMenuItem.Checked = False
            ShowWorkOrdersToolStripMenuItem.Checked = False
            ShowDelinquencyLettersToolStripMenuItem.Checked = False
            ShowArchLettersToolStripMenuItem.Checked = False
            ShowStatementsToolStripMenuItem.Checked = False

            dgDocs.ClearDG()
            dgDocs.ClearSelection()
            SaveFormSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the first selected document after confirmation. Only notes, unit account items and
    ''' statements can be deleted here. Other kinds get a message pointing to their source, and IDs
    ''' of zero or less do nothing.
    ''' </summary>
    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgDocs.SelectedRows.Count > 0 Then
                Dim dgr As DataGridViewRow = dgDocs.SelectedRows(0)
                Dim dr As CommonClasses.Document = CType(dgr.Tag, CommonClasses.Document)


                If dr.ID > 0 Then
                    If (dr.ItemType = AlmeVo.Enums.ObjectTypes.Note Or dr.ItemType = AlmeVo.Enums.ObjectTypes.UnitAccount Or dr.ItemType = AlmeVo.Enums.ObjectTypes.Statement) = False Then
                        MsgBox("Documents of this type cannot be deleted in this area, they can only be deleted from their source.")
                        Exit Sub
                    End If

                    If MsgBox("Are you sure you wish to delete this document?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                        Dim sMsg As String = ""
                        ' The connection parameters are built from the shared DT settings and the
                        ' current user. A False result shows the returned message and leaves the
                        ' grid unchanged.
                        If dr.Delete(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), sMsg) = False Then
                            MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        Else
                            ' On success only this row is removed, so the rest of the grid is not
                            ' re-queried.
                            dgDocs.RemoveRow(dgr)

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking routes through the View button, so opening a document goes through a single
    ''' code path.
    ''' </summary>
    Private Sub dgDocs_DoubleClick(sender As Object, e As EventArgs) Handles dgDocs.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            tsbView.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' The context-menu View item reuses the toolbar View handler.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            tsbView.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' The context-menu Delete item reuses the toolbar Delete handler.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            tsbDelete.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the first selected document to a file under the unified user settings path and
    ''' puts that file on the clipboard as a file drop, so it can be pasted as a file. A wait cursor
    ''' is shown during the work, and DoEvents lets it repaint before the download blocks the
    ''' thread.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Any failure inside this block is reported and caught, so the cursor reset after it still runs.
            Try
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                If dgDocs.SelectedRows.Count > 0 Then
                    Dim dgr As DataGridViewRow = dgDocs.SelectedRows(0)
                    Dim dr As CommonClasses.Document = CType(dgr.Tag, CommonClasses.Document)

                    Dim bIsCorrespondence As Boolean = False
                    bIsCorrespondence = IsPrintedDocs(dgr)

                    Dim unifiedUserSettingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    Dim strDoc As String = unifiedUserSettingsPath & "Documents\Doc_" & dr.ID & "." & dr.Extension
                    ' On first use the folder is created. Otherwise every file in the Documents
                    ' folder under gUserSettingsPath is deleted, and any file that cannot be
                    ' deleted, or any failure to list the folder, is ignored.
                    If System.IO.Directory.Exists(unifiedUserSettingsPath & "Documents") = False Then
                        System.IO.Directory.CreateDirectory(unifiedUserSettingsPath & "Documents")
                    Else
                        Try
                            Dim filesList As New ArrayList
                            Dim di As New IO.DirectoryInfo(gUserSettingsPath & "Documents")
                            Dim aryFi As IO.FileInfo() = di.GetFiles()
                            For Each fi As IO.FileInfo In aryFi
                                filesList.Add(fi.FullName)
                            Next
                            For Each fileItem As String In filesList
                                Try
                                    System.IO.File.Delete(fileItem)
                                Catch ex As Exception

                                End Try
                            Next
                        Catch ex As Exception
                            'don't need to do anything here
                        End Try
                    End If

                    If dr.ID > 0 Then
                        ' Same fallback as View: if the old copy cannot be deleted, the target
                        ' name gains _tmp before the extension.
                        If System.IO.File.Exists(strDoc) = True Then
                            Try
                                System.IO.File.Delete(strDoc)
                            Catch ex As Exception
                                strDoc = strDoc.Replace("." & dr.Extension, "_tmp." & dr.Extension)
                            End Try
                        End If

                        Dim file() As Byte = Nothing
                        Dim msg As String = ""
                        ' Table and key selection mirror View: Statements for statements, and
                        ' otherwise PrintedDocuments or Documents depending on IsPrintedDocs.
                        Dim bSuccess As Boolean = True
                        If dr.ItemType = AlmeVo.Enums.ObjectTypes.Statement Then
                            bSuccess = DT.DownloadObject(file, "Statements", "StatementID", "StatementBLOB", dr.ID, msg)
                        Else
                            bSuccess = DT.DownloadObject(file, IIf(bIsCorrespondence = True, "PrintedDocuments", "Documents"), IIf(bIsCorrespondence = True, "PDocID", "DocumentID"), "DocBLOB", dr.ID, msg)
                        End If

                        If bSuccess = True Then
                            Dim ub As System.IO.FileStream = Nothing
                            Dim strDocTmp As String = strDoc
                            Dim iCtr As Integer = 1
                            ' Tries names until one opens, catching only IOException. Example:
                            ' Doc_42_tmp.pdf, then Doc_42(1)_tmp.pdf, then Doc_42(2)_tmp.pdf. Any
                            ' other exception ends the copy through the outer catch, which reports it.
                            While ub Is Nothing
                                Try
                                    ub = New System.IO.FileStream(strDocTmp, IO.FileMode.Create)
                                    ' strDoc is updated to whichever name finally opened, so it
                                    ' always reflects the file actually written.
                                    strDoc = strDocTmp
                                Catch ex As System.IO.IOException
                                    ' After a failure the base name is forced to carry _tmp, and
                                    ' the counter is inserted before it. Starting from Doc_42.pdf,
                                    ' the next try is Doc_42(1)_tmp.pdf, and iCtr increases by one
                                    ' after each failure.
                                    If Not strDoc.EndsWith("_tmp." & dr.Extension) Then strDoc = strDoc.Insert(strDoc.LastIndexOf("."), "_tmp")
                                    strDocTmp = strDoc.Replace("_tmp." & dr.Extension, "(" & iCtr.ToString & ")_tmp." & dr.Extension)
                                    iCtr += 1
                                End Try
                            End While

                            ub.Write(file, 0, file.Length)
                            ub.Close()
                            ub.Dispose()

                            ' strDocTmp holds the name that opened successfully, so the clipboard
                            ' gets the file that was just written.
                            Dim strC() As String = {strDocTmp}
                            ' The True argument keeps the data on the clipboard after the
                            ' application exits.
                            Clipboard.SetDataObject(New DataObject(DataFormats.FileDrop, strC), True)

                        Else
                            ' The cursor is reset before the message box so the user is not left
                            ' with a wait cursor. An empty message from DownloadObject shows
                            ' nothing.
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            If msg <> "" Then MsgBox("An error occurred while accessing this document.  The error was:  " & msg, MsgBoxStyle.Exclamation, "Document Error")
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Covers failures from the download, the file write or the clipboard, and reports
                ' them without rethrowing.
                Me.Cursor = Cursors.Default
                MsgBox("An error occurred while accessing this document.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Document Error")
            End Try

            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Enables View, Delete and Copy only when a row is selected, because each of them reads
    ''' SelectedRows(0) when it runs.
    ''' </summary>
    Private Sub cmnuDocuments_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuDocuments.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ViewToolStripMenuItem.Enabled = dgDocs.SelectedRows.Count > 0
            DeleteToolStripMenuItem.Enabled = dgDocs.SelectedRows.Count > 0
            CopyToolStripMenuItem.Enabled = dgDocs.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub
End Class
