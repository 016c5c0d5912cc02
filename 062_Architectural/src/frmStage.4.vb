' Loads the current stage into the stage editing form and backs the form's trees, fee grid and
' document and template viewers. LoadCurrentStage copies the stage's fields into the controls. It
' then rebuilds the template, document and checklist nodes under each submission-type node and
' fills the fee grid. The next-stage combos and the other-stages tree share Stage IDs.
' ShowHideStages hides the nodes matching either chosen next stage, and GetOtherStages joins the
' IDs of the checked, visible nodes with "|". ViewDocument writes a stored document to a local
' file and opens it, ViewTemplate opens a template as PDF, and Initialize_OfficeApplication reuses
' or recreates the Word instance tracked in wordProcesses.
Imports ControlsLib
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils.Paint
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmStage
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Only a saved stage (StageID above zero) or a pending one is loaded; otherwise every control
    ''' keeps its current contents.
    ''' </summary>
    Private Sub LoadCurrentStage()
        If curStage.StageID > 0 Or bIsPending Then
            With curStage
                txtName.Text = .Name
                txtCode.Text = .Code
                txtStatus.Text = .StatusText

                ' SelectedIndex is set straight from the numeric StageType and ResponsibleParty
                ' values, so the combo items must be listed in the same order as those values.
                cboStageTypes.SelectedIndex = .StageType
                cboResponsibleParties.SelectedIndex = .ResponsibleParty

                txtInstructions.Text = .Instructions

                txtNotes.Text = .InternalNotes

                chkBoardOKForNotes.Checked = .BoardOK

                chkSendNotifications.Checked = .SendEmail
                chkNoticeOnArrival.Checked = .EmailOnArrival
                chkNoticeOnDeparture.Checked = .EmailOnDeparture

                chkSendLetter.Checked = .SendLetter
                chkLetterOnArrival.Checked = .LetterOnArrival
                chkLetterOnDeparture.Checked = .LetterOnDeparture

                chkCriticalPath.Checked = .CriticalPath

                chkApproveManager.Checked = .MgmtCoApproval
                chkApproveBoard.Checked = .BoardApproval
                chkVoteBoard.Checked = .BoardVoting
                chkApproveARC.Checked = .ARCApproval
                chkVoteARC.Checked = .ARCVoting

                udDuration.Value = .Duration

                cboExpiryActions.SelectedIndex = .ExpiryAction

                ' GetNextStageFromID returns Nothing when no listed stage has the stored ID, which
                ' leaves the combo with no selection.
                cboApprovalStages.SelectedItem = GetNextStageFromID(cboApprovalStages, .ApproveNextStageID)

                cboRejectStages.SelectedItem = GetNextStageFromID(cboRejectStages, .RejectNextStageID)

                ' Ticks each other-stage node whose Value appears in the stage's listOtherStages
                ' and unticks the rest.
                SetOtherStages()

                chkSendExpiryWarnings.Checked = .SendExpiryWarnings

                chkFirstWarning.Checked = .Warning1
                udFirstWarning.Value = .Warning1Days

                chkSecondWarning.Checked = .Warning2
                udSecondWarning.Value = .Warning2Days

                chkThirdWarning.Checked = .Warning3
                udThirdWarning.Value = .Warning3Days

                chkAllowHold.Checked = .AllowHold

                ' Each of these loaders reloads its collection for ClientID and then attaches
                ' nodes under the existing submission-type nodes, so those nodes must already be
                ' built.
                LoadStageTemplates()

                LoadStageDocuments()

                LoadStageChecklistItems()
            End With

            ' A pending stage shows the fees already on the object; only a non-pending stage
            ' reloads them from the database first.
            LoadFees(Not bIsPending)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the templates, then finds the child tagged "TemplateParent" under each
    ''' submission-type node of the arrival and departure trees, empties it and re-adds the matching
    ''' templates. A template is placed only when its SubmissionTypeID equals that node's Value and
    ''' its Type matches the tree's direction, so a template whose submission type has no node is
    ''' not shown.
    ''' </summary>
    Private Sub LoadStageTemplates()
        curStage.LoadTemplates(ClientID)
        For Each subNode As BMTreeViewNode In mHomeNodeArrival.Nodes
            Dim subID As Integer = subNode.Value

            For Each parentNode As BMTreeViewNode In subNode.Nodes
                ' Only parents with this tag are rebuilt; sibling groups such as the document
                ' parents are left as they are.
                If sNull(parentNode.Tag, 0, True) = "TemplateParent" Then
                    parentNode.Nodes.Clear()
                    parentNode.HasChildren = False

                    For Each t As ARC_StageTemplate In curStage.Templates
                        If t.SubmissionTypeID = subID And t.Type = ARC_StageTemplate.StageTemplateTypes.Arrival Then
                            ' AppendNode returns the new node, and its Value becomes the
                            ' TemplateID that ViewTemplate later passes to LoadTemplate.
                            AppendNode(tvNotificationArrival, t.Name, parentNode, t, False).Value = t.TemplateID
                        End If
                    Next

                    ' HasChildren was reset to False above and is set again only here, so a parent
                    ' with no matching templates shows no expander.
                    If parentNode.Nodes.Count > 0 Then
                        parentNode.HasChildren = True
                        parentNode.Expanded = True
                    End If
                End If
            Next
        Next

        For Each subNode As BMTreeViewNode In mHomeNodeDeparture.Nodes
            Dim subID As Integer = subNode.Value

            For Each parentNode As BMTreeViewNode In subNode.Nodes
                If sNull(parentNode.Tag, 0, True) = "TemplateParent" Then
                    parentNode.Nodes.Clear()
                    parentNode.HasChildren = False

                    For Each t As ARC_StageTemplate In curStage.Templates
                        If t.SubmissionTypeID = subID And t.Type = ARC_StageTemplate.StageTemplateTypes.Departure Then
                            AppendNode(tvNotificationDeparture, t.Name, parentNode, t, False).Value = t.TemplateID
                        End If
                    Next

                    If parentNode.Nodes.Count > 0 Then
                        parentNode.HasChildren = True
                        parentNode.Expanded = True
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same rebuild as LoadStageTemplates, but for children tagged "DocumentParent", with each node
    ''' holding the ARC_StageDocument in its Tag and the DocumentID in its Value, which ViewDocument
    ''' relies on.
    ''' </summary>
    Private Sub LoadStageDocuments()
        curStage.LoadDocuments(ClientID)
        For Each subNode As BMTreeViewNode In mHomeNodeArrival.Nodes
            Dim subID As Integer = subNode.Value

            For Each parentNode As BMTreeViewNode In subNode.Nodes
                If sNull(parentNode.Tag, 0, True) = "DocumentParent" Then
                    parentNode.Nodes.Clear()
                    parentNode.HasChildren = False

                    For Each sd As ARC_StageDocument In curStage.Documents
                        If sd.SubmissionTypeID = subID And sd.Type = ARC_StageDocument.StageDocumentTypes.Arrival Then
                            AppendNode(tvNotificationArrival, sd.Name, parentNode, sd, False).Value = sd.DocumentID
                        End If
                    Next

                    If parentNode.Nodes.Count > 0 Then
                        parentNode.HasChildren = True
                        parentNode.Expanded = False
                    End If
                End If
            Next
        Next

        For Each subNode As BMTreeViewNode In tvNotificationDeparture.Nodes
            Dim subID As Integer = subNode.Value

            For Each parentNode As BMTreeViewNode In subNode.Nodes
                If sNull(parentNode.Tag, 0, True) = "DocumentParent" Then
                    parentNode.Nodes.Clear()
                    parentNode.HasChildren = False

                    For Each sd As ARC_StageDocument In curStage.Documents
                        If sd.SubmissionTypeID = subID And sd.Type = ARC_StageDocument.StageDocumentTypes.Departure Then
                            AppendNode(tvNotificationDeparture, sd.Name, parentNode, sd, False).Value = sd.DocumentID
                        End If
                    Next

                    If parentNode.Nodes.Count > 0 Then
                        parentNode.HasChildren = True
                        parentNode.Expanded = True
                    End If
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Checklist items are appended directly under each submission-type node whose Value equals
    ''' their SubmissionTypeID, with no grouping parent and without clearing that node first.
    ''' </summary>
    Private Sub LoadStageChecklistItems()
        curStage.LoadChecklistItems(ClientID)
        For Each subNode As BMTreeViewNode In mHomeNodeChecklistItems.Nodes
            Dim subID As Integer = subNode.Value
            For Each ci As ARC_ChecklistItem In curStage.ChecklistItems
                If ci.SubmissionTypeID = subID Then
                    AppendNode(tvChecklistItems, ci.Name, subNode, ci, False).Value = ci.ChecklistItemID
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Clears the grid, reloads fees from the database only when bDBLoad is True, and then walks
    ''' the fees. Fees in the DeleteMe state stay in the collection but get no row. A Nothing
    ''' curStage leaves the grid empty, and SetProperties still runs.
    ''' </summary>
    Private Sub LoadFees(ByVal bDBLoad As Boolean)
        dgFeesDX.ClearDG()
        If Not curStage Is Nothing Then
            If bDBLoad Then curStage.LoadFees()
            For Each f As Fee In curStage.Fees
                If f.State <> Enums.ObjectStates.DeleteMe Then
                    Dim newRow As New DJDataGridViewRow
                    ' The cell order (ID, type text, amount, description) must match the grid's
                    ' column order; FormatCurrency uses the current culture, so 25 becomes
                    ' "$25.00" under en-US.
                    newRow.CreateCells(dgFeesDX, New Object() {f.FeeID, f.FeeTypeString, FormatCurrency(f.Amount), f.Description})
                    ' The Fee kept in Tag is what SelectThisFee reads back to match rows.
                    newRow.Tag = f
                End If
            Next
        End If
        dgFeesDX.SetProperties()
    End Sub

    ''' <summary>
    ''' Linear search over the combo items by StageID that returns the first match or Nothing; every
    ''' item must be a Stage for the loop's cast to succeed.
    ''' </summary>
    Private Function GetNextStageFromID(ByVal cbo As BMComboBox, ByVal stageID As Integer) As Stage
        For Each s As Stage In cbo.Items
            If s.StageID = stageID Then Return s
        Next
        Return Nothing
    End Function

    Private Sub SetOtherStages()
        Dim os As List(Of Integer) = curStage.listOtherStages
        For Each node As BMTreeViewNode In tvOtherStages.Nodes
            node.Checked = os.Contains(CInt(node.Value))
        Next
    End Sub

    ''' <summary>
    ''' Counts only nodes that are both checked and visible, so a stage hidden by ShowHideStages is
    ''' left out even if ticked. For example, checked visible values 3, 7 and 12 give "3|7|12", and
    ''' none gives an empty string.
    ''' </summary>
    Private Function GetOtherStages() As String
        Dim rv As String = ""
        For Each node As BMTreeViewNode In tvOtherStages.Nodes
            If node.Checked And node.Visible Then
                If rv = "" Then
                    rv = node.Value
                Else
                    rv = rv & ("|" & node.Value)
                End If
            End If
        Next
        Return rv
    End Function

    ''' <summary>
    ''' Matches rows by FeeID, selects the first match and stops; it expects each row's Tag to hold
    ''' a Fee, as LoadFees sets.
    ''' </summary>
    Private Sub SelectThisFee(ByVal f As Fee)
        For Each dr As DataGridViewRow In dgFeesDX.AllRows
            With CType(dr.Tag, Fee)
                If .FeeID = f.FeeID Then
                    dr.Selected = True
                    Exit For
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' A stage chosen as the approval or rejection next stage is hidden from the other-stages list;
    ''' every other node is made visible again, so earlier hiding is undone when a selection
    ''' changes.
    ''' </summary>
    Private Sub ShowHideStages()
        For Each node As BMTreeViewNode In mHomeNodeOtherStages.Nodes
            Dim hide As Boolean = False
            If Not cboApprovalStages.SelectedItem Is Nothing Then
                If CType(cboApprovalStages.SelectedItem, Stage).StageID = node.Value Then
                    hide = True
                End If
            End If
            If Not cboRejectStages.SelectedItem Is Nothing Then
                If CType(cboRejectStages.SelectedItem, Stage).StageID = node.Value Then
                    hide = True
                End If
            End If
            node.Visible = Not hide
        Next
    End Sub

    ''' <summary>
    ''' Acts only on document nodes with a positive DocumentID. It looks up the stored extension,
    ''' strips its dots and builds the local path, so DocumentID 42 with ".pdf" becomes
    ''' Documents\Doc_42.pdf under the user settings path.
    ''' </summary>
    Private Sub ViewDocument(ByVal selNode As BMTreeViewNode)
        If TypeOf (selNode.Tag) Is ARC_StageDocument Then
            Dim sd As ARC_StageDocument = selNode.Tag
            Dim fileName As String
            Dim FileExtension As String = ""
            Dim errMsg As String = ""
            Dim extensionLookUp As String = ""

            If sd.DocumentID > 0 Then
                extensionLookUp = "SELECT Extension FROM Documents WHERE DocumentID = " & iNull(sd.DocumentID, 1, True)
                DT.SelectScalarString(extensionLookUp, FileExtension, errMsg)
                FileExtension = FileExtension.Replace(".", "")

                Dim sPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                fileName = sPath & "Documents\" & "Doc_" & sd.DocumentID & "." & FileExtension

                If Not IO.Directory.Exists(sPath & "Documents") Then IO.Directory.CreateDirectory(sPath & "Documents")

                ' An old copy is deleted first; if the delete throws, as when the file is held
                ' open, the name becomes Doc_42_tmp.pdf.
                If IO.File.Exists(fileName) Then
                    Try
                        IO.File.Delete(fileName)
                    Catch ex As Exception
                        fileName = fileName.Replace(("." & FileExtension), ("_tmp." & FileExtension))
                    End Try
                End If

                Dim BLOB() As Byte = Nothing
                If DT.DownloadObject(BLOB, "Documents", "DocumentID", "DocBLOB", sd.DocumentID, errMsg) Then
                    Dim fstrm As IO.FileStream = Nothing
                    Dim tmpFileName As String = fileName
                    Dim iCount As Integer = 1

                    ' Retries until a FileStream opens. fileName changes only on success, so each
                    ' retry renames from the same base: Doc_42_tmp.pdf becomes Doc_42(1)_tmp.pdf,
                    ' then Doc_42(2)_tmp.pdf. Without "_tmp", Replace changes nothing, and the
                    ' fallback inserts the count before the extension instead, giving
                    ' Doc_42(1).pdf. Only IOException is retried; other exceptions leave the
                    ' method.
                    While fstrm Is Nothing
                        Try
                            fstrm = New IO.FileStream(tmpFileName, IO.FileMode.Create)
                            fileName = tmpFileName
                        Catch ioExcept As IO.IOException
                            tmpFileName = fileName.Replace("_tmp." & FileExtension, "(" & iCount.ToString & ")_tmp." & FileExtension)
                            If tmpFileName = fileName Then tmpFileName = IO.Path.Combine(IO.Path.GetDirectoryName(fileName), IO.Path.GetFileNameWithoutExtension(fileName) & "(" & iCount.ToString & ")" & IO.Path.GetExtension(fileName))
                            iCount += 1
                        End Try
                    End While
                    fstrm.Write(BLOB, 0, BLOB.Length)
                    fstrm.Flush()
                    fstrm.Close()
                    fstrm.Dispose()
                    ' The path is quoted so names with spaces reach explorer.exe as one argument,
                    ' and explorer opens the file with its associated program.
                    System.Diagnostics.Process.Start("explorer.exe", """" & fileName & """")
                Else
                    ' A failed download with an empty errMsg shows no message.
                    If errMsg <> "" Then
                        MsgBox("An error occurred while opening this document.  The error was:  " & errMsg, vbExclamation + vbOKOnly, "Document Error")
                    End If
                End If
            End If
            ' Cleared whenever the node holds a document, whether or not the file was opened.
            cmenuSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs LoadTemplate with the node's Value (the TemplateID set in LoadStageTemplates) and
    ''' builds a Template from the first returned row only. The RTF is converted and opened as PDF
    ''' only when a row came back and LoadRTFDocument succeeds; otherwise nothing is shown.
    ''' </summary>
    Private Sub ViewTemplate(ByVal selNode As BMTreeViewNode)
        Dim ds As New DataSet
        Dim errMsg As String = ""
        Dim sQry As String = ""
        Dim t As Template = Nothing
        If TypeOf (selNode.Tag) Is ARC_StageTemplate Then
            sQry = "EXEC LoadTemplate " & iNull(selNode.Value, 1, True)
            DT.SelectFill(sQry, "Template", ds, errMsg)
            For Each row As DataRow In ds.Tables("Template").Rows
                t = New Template(row, SharedObjects.Globals.gUsr)
                Exit For
            Next
            If Not t Is Nothing Then
                If t.LoadRTFDocument(errMsg) Then
                    OpenRTFDocumentAsPDF(t.RTF.Replace("\v0 ]", "\v0]"))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves officeApplication pointing at a usable Word instance. With nothing tracked in
    ''' wordProcesses, a new instance is created. Otherwise the current instance is kept if it still
    ''' answers, or the running Word is taken from GetActiveObject and kept if it answers. When
    ''' neither works, tracked processes are killed as needed and a new instance is made.
    ''' </summary>
    Public Sub Initialize_OfficeApplication()
        Dim bInitialized As Boolean = False
        If wordProcesses.Count = 0 Then
            officeApplication = CreateWordApplication(False)
            bInitialized = True
        Else
            If Not officeApplication Is Nothing Then
                Try
                    ' Reading Caption is used as a liveness probe; if it throws, the instance is
                    ' treated as unusable and the code falls through to the recovery below.
                    Dim checkReadOnly As String = officeApplication.Caption
                    bInitialized = True
                Catch ex As Exception

                End Try
            End If
            If Not bInitialized Then
                Try
                    Dim tmp As Microsoft.Office.Interop.Word.Application =
                        CType(Runtime.InteropServices.Marshal.GetActiveObject("Word.Application"), Microsoft.Office.Interop.Word.Application)

                    ' Entries to drop are gathered here and removed after the loop, because
                    ' removing from wordProcesses inside its own For Each would break the
                    ' enumeration.
                    Dim orphanedProcesses As New List(Of WordProcess)

                    For Each wp As WordProcess In wordProcesses
                        If wp.WordApplication.Equals(tmp) Then
                            officeApplication = tmp
                            Try
                                Dim checkReadOnly As String = officeApplication.Caption
                                bInitialized = True
                            Catch ex As Exception
                                If Not wp.Process Is Nothing Then wp.Process.Kill()
                                orphanedProcesses.Add(wp)
                            End Try
                        Else
                            ' Every tracked entry that is not the active Word object has its
                            ' process killed and is dropped from tracking.
                            If Not wp.Process Is Nothing Then wp.Process.Kill()
                            orphanedProcesses.Add(wp)
                        End If
                    Next

                    For Each wp As WordProcess In orphanedProcesses
                        wordProcesses.Remove(wp)
                    Next

                    If Not bInitialized Then
                        officeApplication = CreateWordApplication(True)
                        bInitialized = True
                    End If
                Catch ex As Exception
                    ' GetActiveObject throws when no Word instance is registered as running, so
                    ' this path also creates a fresh instance.
                    officeApplication = CreateWordApplication(True)
                    bInitialized = True
                End Try
            End If
        End If
        If bInitialized Then
            ' The window is set to minimised before being made visible.
            officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize
            officeApplication.Visible = True
        End If
    End Sub

End Class
