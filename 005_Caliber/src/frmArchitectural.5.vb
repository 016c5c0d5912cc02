' Fills the architectural request form's step, letter, document and note grids from the current
' item and prints or resends that item's letters. LoadSteps loads stages from the database only
' when none are cached. It marks each step of the current stage as done from the item's recorded
' step actions, preselects open steps up to the first one that needs a prior step, then binds the
' grid through SetStepDataSource before SetProcessButton runs. Printing goes through
' PrintThisArchitectural, which saves the item and then either resends archived letters or prints
' a new letter via PrintArchitectural, optionally followed by address labels for the contacts it
' reached. Each grid loader stores its source object in the row's Tag, which ViewNote reads back,
' and sets a per-grid loaded flag.
Imports System.Data.SqlClient
Imports ArcClasses.ArcStep
Imports ArcClasses.IArcEvent
Imports CaliberData.CaliberData
Imports Common_Objects.Globals
Imports CommonClasses
Imports CommonClasses.Functions
Imports ControlsLib
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.Export
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ListBoxControl
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraSpellChecker.Native
Imports DevExpress.XtraTreeList
Imports Helpers.Extensions
Imports AlmeVo.Enums
Imports Serilog
Imports ControlsLib.UObj
Imports DataCore.Core

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub LoadSteps()
        ' Each method here sits inside a PerfTimer Using block, which is disposed whenever the
        ' method leaves, including by an early Exit Sub, a Return or a rethrown exception.
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)

            Try

                Dim lDs As New DataSet()

                Try
                    ' Stages come from the database only when the process holds none (Nothing or
                    ' an empty list); a non-empty cached list is reused as it is.
                    Dim bUseDB As Boolean = False

                    If mCarc.ArcProcess.Stages IsNot Nothing Then
                        If mCarc.ArcProcess.Stages.Count = 0 Then
                            bUseDB = True
                        End If
                    Else
                        bUseDB = True
                    End If

                    If bUseDB = True Then
                        mCarc.ArcProcess.LoadStages(mArcItem.ClientID,
                                                    mArcItem.RequestTypeID, "")
                    End If


                    'this needs to catch the events so we correctly know what pathways have occurred (when looking at pathways and applying existing and actual approvals)


                    For Each lStage As ArcClasses.ArchitecturalStage In mCarc.ArcProcess.Stages

                        ' Only the stage matching the item's current stage is bound; if none
                        ' matches, mCurStage and the grid keep what they held before and
                        ' bStepsLoaded is not set.
                        If lStage.StageID = mArcItem.CurrentStageID Then
                            mCurStage = lStage

                            'Check for steps that have been DONE
                            For Each lGFStep As ArcClasses.GridFriendlyArcStep In lStage.GFSteps
                                ' Each step starts unselected and is completed only by a matching
                                ' step action whose type is not NoteAdded, so note actions never
                                ' complete a step.
                                lGFStep.Selected = False
                                For Each lAS As ArcClasses.ArcStepAction In mArcItem.StepActions
                                    If lGFStep.ArcStep.StepID = lAS.StepID And
                                       lAS.StepType <> ArcStepActions.NoteAdded Then

                                        'is an approval step
                                        If lGFStep.ArcStep.StepType = ARC_StepTypes.Approval Then
                                            lGFStep.ApprovalCount += 1
                                            lGFStep.ArcStep.ActualApprovals = lGFStep.ApprovalCount
                                            lGFStep.ArcStepText = lGFStep.ArcStep.FriendlyStepName
                                            If lGFStep.ArcStep.ApprovalCount <= lGFStep.ApprovalCount Then
                                                lGFStep.Selected = True
                                                lGFStep.ArcStep.ActionComplete = True
                                                Exit For 'although other approvals may be out there, they do not matter
                                            End If

                                        Else
                                            lGFStep.Selected = True
                                            lGFStep.ArcStep.ActionComplete = True
                                            Exit For 'jump to next GFStep
                                        End If

                                    End If
                                Next
                            Next

                            ' bInComp turns True at the first unselected step and stays True, so
                            ' every step from there on is examined in list order. A step that
                            ' RequiresPrior ends the scan; before that, steps whose responsible
                            ' party is LeaseUp are preselected. For example, with A done, B open
                            ' and LeaseUp, C requiring a prior step and D LeaseUp, B gets
                            ' selected, the scan stops at C, and D stays unselected.
                            Dim bInComp As Boolean = False
                            'Check all steps for pre-requisites
                            For Each lGFStep As ArcClasses.GridFriendlyArcStep In lStage.GFSteps
                                If lGFStep.Selected = False Then
                                    bInComp = True
                                End If

                                If bInComp Then 'if NOT selected, and not required, check-it
                                    If lGFStep.ArcStep.RequiresPrior = True Then
                                        Exit For
                                    Else
                                        If lGFStep.ArcStep.ResponsibleParty = ArcClasses.ArcStep.ResponsibleParties.LeaseUp Then
                                            lGFStep.Selected = True
                                        End If
                                    End If
                                End If
                            Next

                            ' Binding comes after both passes so the grid shows the final Selected
                            ' flags.
                            SetStepDataSource()
                            bStepsLoaded = True
                        End If
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
                    Exit Sub
                End Try

                ' Any error while loading stages is reported above, and the process button is
                ' then left as it was.
                SetProcessButton()


            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub

    Private Sub SetStepDataSource()
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            ' Errors in this method are discarded with no message, so a failed bind leaves the
            ' grid set up only as far as it got.
            Try
                ' The grid is bound straight to the stage's GFSteps list, so edits made in the
                ' grid act on those same step objects.
                dgSteps.DataSource = mCurStage.GFSteps
                'VIEW IS IN SELECT STEP POSITION
                For Each lCol As DevExpress.XtraGrid.Columns.GridColumn In gvSteps.Columns
                    ' Field names are compared trimmed and lower-cased, so case does not matter;
                    ' the step object and approval counter columns are hidden and kept out of the
                    ' customization form, and the Selected check column gets a blank caption.
                    If lCol.FieldName.Trim.ToLower = "arcstep" Then
                        lCol.Visible = False
                        lCol.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf lCol.FieldName.Trim.ToLower = "approvalcount" Then
                        lCol.Visible = False
                        lCol.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf lCol.FieldName.Trim.ToLower = "selected" Then
                        lCol.Caption = " "
                    End If

                Next

                dgSteps.SetProperties(True, gvSteps, False, True)
                ' Sorting is turned off so rows stay in list order, the same order the
                ' prerequisite scan in LoadSteps walked.
                dgSteps.DisableSorting()
            Catch ex As Exception

            End Try
        End Using
    End Sub

    Private Function GetLastStageID() As Integer
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                ' Always returns 0.
                Return 0
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    Private Sub AddAction()
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            ' The Try block is empty, so the method does nothing besides timing.
            Try
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Resends the archived letters of this template for the item without asking (no new letter is
    ''' made). False with erMsg set when none was sent before.
    ''' </summary>
    Private Function ReconstituePreviouslyPrinted(TemplateID As Integer, RefID As Integer, RefType As Integer, ByRef erMsg As String) As Boolean
        Dim bReprinted As Boolean = False
        ' Both the call and its ByRef bReprinted flag must report success; a call that succeeds
        ' without resending anything is treated as a failure, and erMsg is set here in either
        ' case.
        If Not PreviouslyPrinted(TemplateID, RefID, RefType, bReprinted, False) OrElse Not bReprinted Then
            erMsg = "No previously printed letter was found for this architectural item and template."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sends the letter of action aa for item ArchitecturalID through ArchitecturalProcessing (view/edit,
    ''' archive, email or print per recipient); labels gets an address label for each contact whose
    ''' letter was printed. stp Nothing uses an empty step; batchID 0 draws a fresh batch number.
    ''' </summary>
    Private Function PrintArchitectural(aa As ArcClasses.ArchitecturalAction, ArchitecturalID As Integer, ByRef labels As ArrayList, ByRef erMsg As String,
                                        src As Violation.ViolationSources, batchID As Integer, stp As ArcClasses.ArcStep, ByRef pDocID As Integer) As Boolean
        ' The processor is built from the global data connection's connection string, URL and
        ' connection type.
        Dim arcProcessor As New ArchitecturalProcessing(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
        Dim printedContactIDs As New List(Of Integer)
        ' On failure erMsg holds whatever PrintLetter left in it, and labels is not touched.
        If Not arcProcessor.PrintLetter(aa, stp, ArchitecturalID, batchID, erMsg, src, pDocID, printedContactIDs) Then Return False
        If labels Is Nothing Then labels = New ArrayList
        ' Distinct makes each contact's label lookup run once, however many letters that contact
        ' received. A failed lookup is skipped and the method still returns True, though erMsg may
        ' then hold that lookup's message.
        For Each contactID As Integer In printedContactIDs.Distinct()
            Dim ds As New DataSet
            Dim prms() As OleDb.OleDbParameter = {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, contactID, "@ContactID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@Option", ParameterDirection.Input, 0)}
            If Globals.DT.ExecuteSPFill("GetAddressLabelInfoForContactID", prms, "ALI", ds, erMsg) Then
                For Each row As DataRow In ds.Tables("ALI").Rows
                    labels.Add(New AddLabelInfo(row, False))
                Next
            End If
        Next
        Return True
    End Function

    Private Function PrintThisArchitectural(aa As ArcClasses.ArchitecturalAction, PrintLabels As Boolean, ByRef bEmail As Boolean, ByRef bReprinted As Boolean,
                                            ReconstitueOnly As Boolean, ByRef pDocID As Integer, ByRef erMsg As String) As Boolean
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                Dim ermsg2 As String = ""
                ' The item is saved before either path runs.
                SaveArchitectural(False)
                If ReconstitueOnly Then
                    ' The reference type is fixed at 53 here. On this path a failure comes back
                    ' only through erMsg, with no message box.
                    If Not ReconstituePreviouslyPrinted(aa.TemplateID, mArcItem.ID, 53, erMsg) Then
                        Return False
                    End If
                Else
                    Dim labelArr As New ArrayList
                    ' A new letter goes out with no violation source, batch 0 and no step. Its
                    ' errors go to ermsg2 and are shown here, so the caller's erMsg is never set
                    ' on this path.
                    If Not PrintArchitectural(aa, mArcItem.ID, labelArr, ermsg2, Nothing, 0, Nothing, pDocID) Then
                        MsgBox(ermsg2, vbExclamation + vbOKOnly, gBrandName)
                        Return False
                    Else
                        ' Labels print only when asked for and when at least one printed contact
                        ' produced a label row; a label failure is shown, but the method still
                        ' returns True.
                        If PrintLabels AndAlso labelArr.Count > 0 Then
                            If Not PrintAddressLabels(labelArr, Nothing, ermsg2) Then
                                MsgBox(ermsg2, vbExclamation + vbOKOnly, gBrandName)
                            End If
                        End If
                    End If
                End If

                ' Setting DialogResult to None keeps a modal form open even when the triggering
                ' button would otherwise close it.
                DialogResult = DialogResult.None
                Return True

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    Private Function GetReadyToPrintArchitecturalAction() As ArcClasses.ArchitecturalAction
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                ' Actions are scanned in list order, and the first Print action is returned only
                ' if no LastPrint action comes before it. For example, [LastPrint, Print] gives
                ' Nothing, while [Print, LastPrint] gives the Print action.
                For Each lAction As ArcClasses.ArchitecturalAction In mArcItem.StandardActions
                    If lAction.ActionType = ArchitecturalActions.Print Then
                        Return lAction
                    ElseIf lAction.ActionType = ArchitecturalActions.LastPrint Then
                        Return Nothing
                    End If
                Next
                Return Nothing

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    Private Function GetLastPrintArchitecturalAction() As ArcClasses.ArchitecturalAction
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                ' Returns the first LastPrint action in list order, or Nothing when there is none.
                For Each lAction As ArcClasses.ArchitecturalAction In mArcItem.StandardActions
                    If lAction.ActionType = ArchitecturalActions.LastPrint Then
                        Return lAction
                    End If
                Next
                Return Nothing

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    Private Sub LoadLetters()
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                If bIsLoading Then Exit Sub 'inappropriately timed double click on the tab page

                dgLetters.ClearDG()
                ' DoEvents lets the cleared grid repaint before the rows are built.
                Application.DoEvents()
                If mArcItem IsNot Nothing Then
                    For Each lL As ArcClasses.ArcPrintedDocument In mArcItem.Letters
                        Dim lDgr As New DJDataGridViewRow
                        ' The letter object is kept in the row's Tag, so handlers can read it back
                        ' from the selected row.
                        lDgr.Tag = lL
                        lDgr.CreateCells(dgLetters, lL.PrintDate.ToShortDateString, lL.Name, lL.Recipient)
                    Next
                End If

                ' Selection is cleared so that no row starts out selected.
                dgLetters.ClearSelection()
                dgLetters.SetProperties()
                bLettersLoaded = True
            Catch ex As Exception
                ' Unlike LoadNotes, this loader shows load errors in a message box instead of
                ' rethrowing them.
                MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
            End Try
        End Using
    End Sub

    Private Sub LoadDocuments()
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                ' Nothing is reloaded while the form is still loading, the same guard LoadLetters
                ' uses.
                If bIsLoading Then Exit Sub

                dgDocs.ClearDG()
                Application.DoEvents()
                If mArcItem IsNot Nothing Then
                    For Each lL As Document In mArcItem.Documents
                        Dim lDgr As New DJDataGridViewRow
                        lDgr.Tag = lL
                        lDgr.CreateCells(dgDocs, lL.DocTitle, lL.DocType, lL.UploadDate.ToShortDateString, lL.AddedBy)
                    Next

                End If

                dgDocs.ClearSelection()
                dgDocs.SetProperties()
                ' Index 2 counts from zero in CreateCells order, so the custom sort is on the
                ' upload date.
                dgDocs.SetCustomSortByColumn(2, True)

                bDocsLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
            End Try
        End Using
    End Sub

    Private Sub LoadNotes()
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                ' Unlike the letter and document loaders, this method has no bIsLoading guard.
                dgNotes.ClearDG()
                Application.DoEvents()
                If mArcItem IsNot Nothing Then
                    ' Notes are fetched lazily when the item holds none, so an item that really
                    ' has no notes goes back to mArcItem.LoadNotes on every call.
                    If mArcItem.Notes.Count = 0 Then
                        mArcItem.LoadNotes()
                    End If
                    For Each lN As Note In mArcItem.Notes
                        Dim lDgr As New DJDataGridViewRow
                        ' ViewNote reads this Tag back as the Note to open.
                        lDgr.Tag = lN
                        lDgr.CreateCells(dgNotes, lN.NoteDate, lN.NoteText, lN.Author, lN.Category)
                    Next
                End If

                dgNotes.ClearSelection()
                dgNotes.SetProperties()
                bNotesLoaded = True
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub

    Private Function IsRentalClient() As Boolean
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                Dim bIsRC As Boolean = False
                ' With no item loaded the result is False; otherwise the client is looked up by ID
                ' and counts as rental when its main module is APartments.
                If mArcItem IsNot Nothing Then
                    bIsRC = CType(gCore.GetObjectFromID(MainObjectTypes.Client, mArcItem.ClientID), Common_Objects.Client).MainModule = CaliberMainModules.APartments
                End If

                Return bIsRC

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    Private Sub ViewNote()
        Using Timer As New LoggingService.PerfTimer(enums.ModuleTitles.Architectural, enums.ModuleNames.ArchitecturalRequest)
            Try
                ' Only the first selected row is opened, and nothing happens when no row is
                ' selected.
                If dgNotes.SelectedRows.Count > 0 Then
                    Dim lN As Note = dgNotes.SelectedRows(0).Tag
                    ' The note opens modally, and the dialog is disposed once it closes.
                    Using fN As New Notes.frmNote(lN, False, NoteTypes.ArchitecturalRequest, IsRentalClient)
                        fN.ShowDialog()
                    End Using
                End If

            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub

End Class
