' Code for a form that edits one architectural request: it manages the request's attached
' documents and fills the form from the request being edited. Each document lives in the grid
' dgDocs, and its Document object is kept in the row's Tag, so NewDocument must store it there for
' ViewDocument, EditDocument and DeleteDocument to find it through SelectedRows(0).Tag. The Load
' handler calls LoadVendors and then LoadArchitectural, which reads the shared fields mArcItem,
' mCurUnit, curClient and mCurUnitAccountPrimaryContact. ReloadArchitectural queries the request
' again, rebuilds mArcItem and runs LoadArchitectural once more. Every method times itself with a
' Stopwatch and reports Enter, Fault and elapsed time to MethodTimeLogger.
Imports System.Data.OleDb
Imports CommonClasses
Imports SharedObjects
Imports AlmeVo
Imports Notes
Imports BelteLin
Imports APVendorManagement
Imports CaliberData
Imports CommonObjects
Imports CaliberPrinting
Imports Serilog
Imports ReportGenUtility
Imports Reports
Imports System.IO
Imports Architectural
Imports Common_Objects
Imports DevExpress.XtraBars
Imports ControlsLib
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSpellChecker

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Documents"

    ''' <summary>
    ''' Downloads the selected document's stored bytes into a per-user Documents folder and opens
    ''' the file through Explorer. The inner handler shows any error in a message box, so the outer
    ''' Fault-and-rethrow path is reached only by exceptions raised by that handler itself.
    ''' </summary>
    Private Sub ViewDocument()
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("ViewDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try


                If dgDocs.SelectedRows.Count > 0 Then
                    Dim doc As Document = dgDocs.SelectedRows(0).Tag
                    ' Example: a document with ID 42 and Extension "pdf" gives gUserSettingsPath &
                    ' "Documents\Doc_42.pdf".
                    Dim fname As String = gUserSettingsPath & "Documents\Doc_" & doc.ID & "." & doc.Extension
                    ' A document with ID 0 or below has nothing stored to download, so the method
                    ' ends without any message.
                    If doc.ID > 0 Then
                        If File.Exists(fname) Then
                            ' An older copy is removed so the download replaces it. If the delete
                            ' fails, for example because the file is still open, the name switches
                            ' to a "_tmp" variant such as Doc_42_tmp.pdf.
                            Try
                                File.Delete(fname)
                            Catch ex As Exception
                                fname = fname.Replace("." & doc.Extension, "_tmp." & doc.Extension)
                            End Try
                        End If
                        ' FileStream does not create missing folders, so the Documents folder must
                        ' exist before the file is written.
                        If Not Directory.Exists(gUserSettingsPath & "Documents") Then
                            Directory.CreateDirectory(gUserSettingsPath & "Documents")
                        End If
                        Dim img As Byte() = Nothing
                        Dim errString As String = ""
                        ' DownloadObject fills img by reference from the DocBlob column of the
                        ' Documents row whose DocumentID matches doc.ID. When it returns False,
                        ' nothing is written or opened.
                        If DT.DownloadObject(img, "Documents", "DocumentID", "DocBlob", doc.ID, errString) Then
                            ' FileMode.Create overwrites an existing file, including an older
                            ' "_tmp" copy. The stream is closed before Shell runs, so the opening
                            ' program sees the complete file.
                            Dim fs As New IO.FileStream(fname, IO.FileMode.Create)
                            fs.Write(img, 0, img.Length)
                            fs.Close()
                            fs.Dispose()
                            ' The path is wrapped in quotes so that a path with spaces reaches
                            ' Explorer as a single argument. Explorer then opens the file with the
                            ' program associated with its extension.
                            Shell("Explorer.exe """ & fname & """", AppWinStyle.NormalFocus)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The error is shown to the user and not rethrown, so the caller goes on as if the
                ' call had succeeded.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("ViewDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("ViewDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick one or more files and asks for a title for each one. Each file becomes a
    ''' Document tied to mArcItem, is saved at once and gets its own grid row.
    ''' </summary>
    Private Sub NewDocument()
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("NewDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try


                ' With Multiselect on, one dialog can add several documents. The loop below then
                ' asks for a title for each file in turn.
                ofd1.Multiselect = True
                If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    For Each file As String In ofd1.FileNames
                        ' The default title is the text after the last backslash, so
                        ' "C:\x\plan.pdf" suggests "plan.pdf". InputBox returns "" on Cancel, and
                        ' the check below then skips that file.
                        Dim sTitle As String = InputBox("Please enter the Title of the document (" & file & ")", "Title of Document", file.Substring(file.LastIndexOf("\") + 1))
                        If sTitle <> "" Then
                            Dim d As New Document

                            ' If Save throws, the row is never filled, the files after this one
                            ' are skipped, and the document is already in mArcItem.Documents.
                            Dim r As New DJDataGridViewRow
                            d.CreatedBy = gUsr.RefID
                            d.AddedBy = gUsr.FirstName & " " & gUsr.LastName

                            d.DocTitle = sTitle
                            ' DocPath keeps the local path the user picked.
                            d.DocPath = file
                            ' The extension is the text after the last dot of the file name.
                            ' Example: "C:\x\plan.v2.pdf" gives "pdf". With no dot it is empty.
                            d.Extension = System.IO.Path.GetExtension(file).TrimStart("."c)
                            d.ItemID = mArcItem.ID
                            d.ItemType = ObjectTypes.tblArchitectural
                            ' The document is marked New and added to the request's collection
                            ' before Save is called.
                            d.State = ObjectStates.New
                            mArcItem.Documents.Add(d)
                            d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), "")

                            ' The Tag is how the other document methods get the Document back.
                            ' Cell order is title, type, upload date, added by, and EditDocument
                            ' writes columns 0 and 1 on the basis of this order.
                            r.Tag = d
                            ' DocType and UploadDate are read after Save returns, so the row shows
                            ' whatever values the document holds at that point.
                            r.CreateCells(dgDocs, d.DocTitle, d.DocType, d.UploadDate, d.AddedBy)

                        End If
                    Next
                    ' Runs once after the loop, and only when the dialog was confirmed with OK.
                    dgDocs.SetProperties()
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("NewDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("NewDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmEditDocument on the selected row's Document. On OK it saves the document and writes
    ''' the new title and type into grid columns 0 and 1.
    ''' </summary>
    Private Sub EditDocument()
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("EditDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try


                If dgDocs.SelectedRows.Count > 0 Then
                    Dim r As DataGridViewRow = dgDocs.SelectedRows(0)
                    Dim d As Document = r.Tag
                    Dim fEdit As New frmEditDocument(d, False)
                    If fEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The Document saved here is the same object that was handed to the
                        ' dialog. The grid cells, though, take their values from the dialog's
                        ' DocumentTitle and Doc properties.
                        d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), "")
                        dgDocs.SetCellValue(r, 0, fEdit.DocumentTitle)
                        dgDocs.SetCellValue(r, 1, fEdit.Doc.DocType)
                        ' Only a document in the Original state becomes Modified, and this happens
                        ' after it has already been saved. New or Deleted states are left as they
                        ' are.
                        If d.State = ObjectStates.Original Then d.State = ObjectStates.Modified
                    End If
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("EditDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("EditDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, marks the selected Document as Deleted, removes its row and
    ''' then deletes it through the data layer. Answering No changes nothing.
    ''' </summary>
    Private Sub DeleteDocument()
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("DeleteDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try


                If dgDocs.SelectedRows.Count > 0 Then
                    Dim d As Document = dgDocs.SelectedRows(0).Tag
                    If MsgBox("Are you sure you want to delete this document?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
                        ' The row is removed and the selection cleared before Delete runs. If
                        ' Delete throws, the message box appears but the row is already gone from
                        ' the grid.
                        d.State = ObjectStates.Deleted
                        dgDocs.RemoveRow(dgDocs.SelectedRows(0))
                        dgDocs.ClearSelection()
                        d.Delete(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), "")
                    End If
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("DeleteDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("DeleteDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' On the first activation only, selects the actions tab and then the information tab, so the
    ''' form opens showing the information tab. Clearing bIsFirst stops this from happening on later
    ''' activations.
    ''' </summary>
    Private Sub frmArchitectural_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("frmArchitectural_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try

            If bIsFirst Then
                tabMain.SelectedTabPage = tpActionsDX
                tabMain.SelectedTabPage = tpArchitecturalInfoDX
                bIsFirst = False
            End If
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("frmArchitectural_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("frmArchitectural_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Vendors must be loaded first, because LoadArchitectural selects the request's vendor by
    ''' matching VendorID against the items already in cmbVendor.
    ''' </summary>
    Private Sub frmArchitectural_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("frmArchitectural_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadVendors()

            LoadArchitectural()
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("frmArchitectural_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("frmArchitectural_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub


    ''' <summary>
    ''' Fills the form from mArcItem. ID 0 means a new request, whose defaults come from the current
    ''' client, unit and account. Any other ID means an existing request, which is given a process
    ''' if it has none and then shows its stored values. Both paths then finish with the application
    ''' number, permissions and the approved or rejected display.
    ''' </summary>
    Private Sub LoadArchitectural()
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("LoadArchitectural", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mArcItem.ID = 0 Then

                ' A new request starts with StatusID -1 and has its start date set to the current
                ' time.
                mArcItem.StatusID = -1

                If Not curClient Is Nothing Then lblClient.Text = curClient.Name

                If Not mCurUnit Is Nothing Then
                    ' The unit number is preferred over the lot number. For example, UnitNumber
                    ' "12" with LotNumber "7" gives "Unit:12", and if both are empty the label
                    ' stays blank.
                    lblLotNumber.Text = ""
                    If mCurUnit.UnitNumber <> "" Then
                        lblLotNumber.Text = "Unit:" & mCurUnit.UnitNumber
                    ElseIf mCurUnit.LotNumber <> "" Then
                        lblLotNumber.Text = "Lot:" & mCurUnit.LotNumber
                    End If
                    ' "1 Main St" with Address2 "Apt 4" gives "1 Main St, Apt 4". An empty
                    ' Address2 adds no comma.
                    lblAddress.Text = mCurUnit.Address1 & IIf(mCurUnit.Address2 <> "", ", " & mCurUnit.Address2, "")
                End If

                mArcItem.UnitAccountID = mCurUnitAccountID

                ' The contact is queried only when none is cached. If the query finds no rows the
                ' field stays Nothing and the recipient label is left unchanged.
                If mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(mCurUnitAccountID)
                If Not mCurUnitAccountPrimaryContact Is Nothing Then
                    lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
                End If

                mArcItem.ProcessStartDate = Now
                lblFollowUpDate.Text = "Now"

                lblRequestType.Text = mArcItem.RequestType

                ' LastNotificationDate takes the date only, while ProcessStartDate above includes
                ' the time of day.
                LastNotificationDate = Today
            Else
                ' An existing request without a process is given one through
                ' ArchitecturalProcessing. On success the newly loaded item replaces mArcItem when
                ' one is returned. On failure the form closes with Cancel, and Exit Sub skips the
                ' rest of this method, including LoadPermissions and clearing bIsLoading. The
                ' Finally block still logs the timing.
                If mArcItem.ProcessID = 0 Then
                    Dim aProc As New ArchitecturalProcessing(DT.ConnectionString, DT.URL, DT.ConnectionType)
                    If aProc.AddNewArchitectural(mArcItem.ClientID, mArcItem.UnitAccountID, "", curGroup, mCurUnit, 0, mArcItem.UserDefinition, True, mArcItem.ProcessStartDate, mArcItem.ID, mArcItem.RequestTypeID) Then
                        If aProc.NewlyLoadedArcItem Is Nothing Then
                        Else
                            mArcItem = aProc.NewlyLoadedArcItem
                        End If
                    Else
                        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Me.Close()
                        Exit Sub
                    End If
                End If

                ' Unlike the new-request branch, this branch reads curClient and mCurUnit without
                ' checking them for Nothing, so both must be set before an existing request is
                ' loaded.
                lblClient.Text = curClient.Name
                lblCurrentStatus.Text = mArcItem.CurrentStatus
                lblLotNumber.Text = ""
                If mCurUnit.UnitNumber <> "" Then
                    lblLotNumber.Text = "Unit:" & mCurUnit.UnitNumber
                ElseIf mCurUnit.LotNumber <> "" Then
                    lblLotNumber.Text = "Lot:" & mCurUnit.LotNumber
                End If
                lblAddress.Text = mCurUnit.Address1 & IIf(mCurUnit.Address2 <> "", ", " & mCurUnit.Address2, "")
                lblRequestNumber.Text = "Application #" & mArcItem.ApplicationNumber

                If mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(mCurUnitAccountID)
                If Not mCurUnitAccountPrimaryContact Is Nothing Then
                    lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
                End If
                txtProcessName.Text = mArcItem.ProcessName

                lblProcessName.Text = mArcItem.ProcessName
                lblArchitecturalDate.Text = mArcItem.ProcessStartDate
                lblFollowUpDate.Text = mArcItem.NextActionDate.ToShortDateString
                dpNextFollowUpDate.Value = mArcItem.NextActionDate
                lblRequestType.Text = mArcItem.RequestType

                ' The first vendor item whose ID equals VendorID is selected. A VendorID of 0 or
                ' below leaves the combo box as it was.
                If mArcItem.VendorID > 0 Then
                    For Each item As ComboObj In cmbVendor.Items
                        If item.ID = mArcItem.VendorID Then
                            cmbVendor.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If

                ' Next actions and steps are loaded only for an existing request.
                LoadNextActions()
                LoadSteps()

            End If

            txtApplicationNumber.Text = mArcItem.ApplicationNumber


            LoadPermissions()

            ' bIsLoading is cleared only after every control is filled. DialogResult is reset to
            ' None because any other value would close a modal form.
            bIsLoading = False
            Me.DialogResult = DialogResult.None
            ' A PrimaryStatus of -2 shows "APPROVED" and -3 shows "REJECTED". Both hide the
            ' approve and reject buttons and set the follow-up and next-stage labels to "N/A".
            ' Other values leave the buttons as they were, and nothing in this file makes them
            ' visible again.
            If mArcItem.PrimaryStatus = -3 Or mArcItem.PrimaryStatus = -2 Then
                btnApprove.Visible = False
                btnReject.Visible = False

                If mArcItem.PrimaryStatus = -2 Then
                    lblCurrentStatus.Text = "APPROVED"
                    lblFollowUpDate.Text = "N/A"
                    lblNextStage.Text = "N/A"
                ElseIf mArcItem.PrimaryStatus = -3 Then
                    lblCurrentStatus.Text = "REJECTED"
                    lblFollowUpDate.Text = "N/A"
                    lblNextStage.Text = "N/A"
                End If
            End If

        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("LoadArchitectural", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("LoadArchitectural", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every tab's loaded flag and fetches the request again with the LoadArchitecturalItem
    ''' procedure. It then rebuilds mArcItem, refills the form through LoadArchitectural and calls
    ''' tabMain_stuff directly.
    ''' </summary>
    Private Sub ReloadArchitectural()
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("ReloadArchitectural", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            bActionsLoaded = False
            bNotesLoaded = False
            bDocsLoaded = False
            bLettersLoaded = False
            bChargesLoaded = False
            bStepsLoaded = False
            bFeesLoaded = False

            Dim ds As New DataSet
            Dim msg As String
            ' Builds a single integer input parameter carrying the current request's ID.
            Dim sprocData() As OleDb.OleDbParameter = New ArrayList(New OleDb.OleDbParameter() {
                                            BuildParam(OleDb.OleDbType.Integer, mArcItem.ID, "@ArchitecturalID", ParameterDirection.Input, 0)
                                        }).ToArray(GetType(OleDb.OleDbParameter))


            ' On failure the message is shown and the method returns. The loaded flags are already
            ' cleared at that point, and mArcItem is unchanged.
            If DT.ExecuteSPFill("[LoadArchitecturalItem]", sprocData, "AI", ds, msg) = False Then
                MsgBox(msg, vbInformation, gBrandName)
                Return
            End If

            Dim dr As DataRow
            ' ItemUpdated is raised with each row before mArcItem is rebuilt from it, so with
            ' several rows the last one wins. With no rows, mArcItem keeps the previous object,
            ' and LoadArchitectural shows it again.
            For Each dr In ds.Tables("AI").Rows

                RaiseEvent ItemUpdated(dr)
                mArcItem = New ArchitecturalItem(dr)

            Next

            LoadArchitectural()


            tabMain_stuff(Me, EventArgs.Empty)

            If mArcItem.PrimaryStatus = -3 Or mArcItem.PrimaryStatus = -2 Then
                btnApprove.Visible = False
                btnReject.Visible = False
            End If
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("ReloadArchitectural", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("ReloadArchitectural", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the LoadPrimaryContact procedure for the given unit account and caches the first row it
    ''' returns in mCurUnitAccountPrimaryContact, as a Contact wrapped in a UnitAccountContact with
    ''' its role flags.
    ''' </summary>
    Private Sub LoadPrimaryContact(UnitAccountID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmArchitectural).GetMethod("LoadPrimaryContact", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {UnitAccountID}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim msg As String = "", sSQL As String = ""
            sSQL = "EXEC LoadPrimaryContact " & xNullFunctions.iNull(UnitAccountID, 1, True)
            ' When the query fails, the cached contact is not touched and the user sees the
            ' message.
            If Not DT.SelectFill(sSQL, "PC", ds, msg) Then
                MsgBox(msg, vbExclamation, gBrandName)
                Exit Sub
            Else
                ' If no rows come back, the cache stays Nothing, so the next LoadArchitectural
                ' call queries again.
                For Each dr As DataRow In ds.Tables("PC").Rows
                    Dim c As New Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dr, False)
                    Dim uac As New UnitAccountContact
                    uac.Contact = c
                    ' UnitAccountContactID is read only when the result has that column. The flag
                    ' columns below are read unconditionally, so indexing a missing column there
                    ' throws.
                    If dr.Table.Columns.Contains("UnitAccountContactID") Then uac.UnitAccountContactID = xNullFunctions.iNull(dr("UnitAccountContactID"), 0, True)
                    uac.IsOccupant = xNullFunctions.bNull(dr("IsOccupant"), 0, True)
                    uac.IsOwner = xNullFunctions.bNull(dr("IsOwner"), 0, True)
                    uac.IsPrimary = xNullFunctions.bNull(dr("IsPrimary"), 0, True)
                    uac.IsPrimaryOccupant = xNullFunctions.bNull(dr("IsPrimaryOccupant"), 0, True)
                    mCurUnitAccountPrimaryContact = uac
                    ' Only the first row is used, and any further rows are ignored.
                    Exit For
                Next
            End If
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmArchitectural).GetMethod("LoadPrimaryContact", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), exFault)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmArchitectural).GetMethod("LoadPrimaryContact", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), _sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

End Class
