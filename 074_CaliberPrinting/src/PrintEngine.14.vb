' Groups the documents in mDocuments by reference number into batches, merges each batch into one
' PDF, RTF or Word file and copies those files into a timestamped subfolder of a folder the user
' picks. The last picked folder is kept in mSelectedFolder. GetFolderSettings loads it from a
' one-line settings file before the folder dialog opens, and SaveFolderSettings writes it back
' once the user confirms. SetBatchPersistentExtFile has to run before any copy, because the
' destination extension and the save-as filter come from the fields it sets. The violation and
' work-order versions differ in settings file, error code, file name prefix and progress
' reporting, and only the violation version can show its dialogs through a caller's control.
Option Explicit On
Option Strict On

Imports System.IO
Imports EO.Pdf
Imports EO.Pdf.HtmlToPdf
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports EmailFactory.Classes
Imports EmailFactory.Enums
Imports CommonObjects
Imports DevExpress.XtraPdfViewer.Model

Partial Public Class PrintEngine

#Region "Declarations"

#End Region


    ''' <summary>
    ''' Reads only the first line of the settings file into mSelectedFolder and leaves an empty
    ''' string when the file is missing. If the file is empty, ReadLine gives Nothing, and VB string
    ''' comparison treats Nothing as equal to "", so callers still fall back to My Documents. On
    ''' failure it returns False and puts the message in erMsg for the caller to display.
    ''' </summary>
    Private Function GetFolderSettings(ByVal sPath As String, ByRef erMsg As String) As Boolean
        Try
            If File.Exists(sPath) Then
                Using sr As New StreamReader(sPath)
                    mSelectedFolder = sr.ReadLine()
                End Using
            Else
                mSelectedFolder = ""
            End If

        Catch ex As Exception
            Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_VIOLATION_PRINTER_ERROR, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Overwrites the whole file (append is False) with the path and no line ending, so the
    ''' ReadLine in GetFolderSettings gets back exactly the saved path.
    ''' </summary>
    Private Function SaveFolderSettings(ByVal sPath As String, ByRef erMsg As String) As Boolean
        Try
            Using sw As New StreamWriter(sPath, False)
                sw.Write(mSelectedFolder)
            End Using
        Catch ex As Exception
            Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_VIOLATION_SAVE_SELECTED_FILE_ERROR, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Sets the extension used for batch file names and the filter for the save-as dialog. A merge
    ''' type not listed here leaves the values from the previous call unchanged.
    ''' </summary>
    Private Sub SetBatchPersistentExtFile(ByVal mergeType As AlmeVo.Enums.DocumentMergeTypes)
        Select Case mergeType
            Case AlmeVo.Enums.DocumentMergeTypes.pdf
                mExtPersist = ".pdf"
                mFilterPersist = "PDF files (.pdf)|*.pdf"
            Case AlmeVo.Enums.DocumentMergeTypes.rtf
                mExtPersist = ".rtf"
                mFilterPersist = "Rich Text files (.rtf)|*.rtf"
            Case AlmeVo.Enums.DocumentMergeTypes.doc
                mExtPersist = ".doc"
                mFilterPersist = "Word documents (.doc/docx)|*.doc;*.docx"
        End Select
    End Sub

    ''' <summary>
    ''' Fallback used when copying a batch into the run folder fails. It lets the user choose
    ''' another target for the same merged source file. A cancelled dialog copies nothing and the
    ''' caller is not told.
    ''' </summary>
    Private Sub SaveMergedFileAs(ByVal sourcePath As String, Optional ByVal uiControl As Windows.Forms.Control = Nothing)
        Dim dlg As New Windows.Forms.SaveFileDialog()
        dlg.Filter = mFilterPersist
        ' DefaultExt expects no leading dot, so ".pdf" becomes "pdf".
        dlg.DefaultExt = mExtPersist.TrimStart("."c)
        Dim result As Windows.Forms.DialogResult
        If uiControl IsNot Nothing Then
            ' Invoke runs ShowDialog on the control's UI thread and blocks until it closes, so
            ' result is set before the check below reads it.
            uiControl.Invoke(Sub() result = dlg.ShowDialog())
        Else
            result = dlg.ShowDialog()
        End If
        If result = Windows.Forms.DialogResult.OK Then
            IO.File.Copy(sourcePath, dlg.FileName, True)
        End If
    End Sub

    ''' <summary>
    ''' Merge the violations into batch files in a selected folder.
    ''' </summary>
    Public Function MergeViolationBatchDocuments(ByVal mergeType As AlmeVo.Enums.DocumentMergeTypes, ByVal bMergeAll As Boolean, ByVal iMaxCount As Integer, Optional ByVal uiControl As Windows.Forms.Control = Nothing) As Boolean
        ' Collect the distinct reference numbers in the order they first appear in mDocuments.
        ' ArrayList.Contains drops duplicates.
        Try
            Dim count As Integer = 0
            Dim batches As New ArrayList
            batches.Add(New List(Of PrintDocument))
            Dim curBatch As List(Of PrintDocument) = CType(batches(batches.Count - 1), List(Of PrintDocument))
            Dim violationList As New ArrayList

            For Each toPrint As PrintDocument In mDocuments
                If Not violationList.Contains(toPrint.ReferenceNumber) Then
                    violationList.Add(toPrint.ReferenceNumber)
                End If
            Next

            ' Every document carrying the current reference goes into the same batch, so one
            ' reference's documents never span two batches.
            For Each ref As String In violationList
                Dim haveMatch As Boolean = False

                For Each toPrint As PrintDocument In mDocuments
                    If toPrint.ReferenceNumber = ref Then
                        haveMatch = True
                        curBatch.Add(toPrint)
                    End If
                Next

                If (haveMatch) Then
                    count = count + 1
                    ' A batch closes after iMaxCount references, not iMaxCount documents. With
                    ' iMaxCount 2 and references A, B, C, batch 1 holds all A and B documents and
                    ' batch 2 holds C. An iMaxCount of 1 or less puts each reference in its own
                    ' batch. When the reference count is an exact multiple of iMaxCount, the
                    ' trailing batch stays empty and still goes through the merge loop.
                    If (count >= iMaxCount) Then
                        batches.Add(New List(Of PrintDocument))
                        curBatch = CType(batches(batches.Count - 1), List(Of PrintDocument))
                        count = 0
                    End If
                End If
            Next


            SetBatchPersistentExtFile(mergeType)

            Dim erMsg As String = ""
            ' The saved folder is loaded here only to seed the dialog below.
            If (Not GetFolderSettings(mViolationFolderSettings, erMsg)) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If

            Dim dlg As New Windows.Forms.FolderBrowserDialog()
            If (mSelectedFolder <> "") Then
                dlg.SelectedPath = mSelectedFolder
            Else
                dlg.SelectedPath = FileIO.SpecialDirectories.MyDocuments
            End If

            Dim result As System.Windows.Forms.DialogResult
            If uiControl IsNot Nothing Then
                uiControl.Invoke(Sub() result = dlg.ShowDialog())
            Else
                result = dlg.ShowDialog()
            End If

            ' Only Cancel stops the run. Any other dialog result goes ahead with the selected
            ' path.
            If result = Windows.Forms.DialogResult.Cancel Then
                MsgBox("Cancelled by user.", MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If
            mSelectedFolder = dlg.SelectedPath.ToString

            ' The choice is saved before any merging, so it is remembered even if a later batch
            ' fails.
            If (Not SaveFolderSettings(mViolationFolderSettings, erMsg)) Then
                Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_VIOLATION_SAVE_SELECTED_FILE_ERROR, erMsg, "", SharedObjects.Globals.gUsr.RefID, DT)
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If

            ' Month, day, year and hour are not padded, the minute is padded to two digits and
            ' joined to the hour with no separator, so 11:05 gives "_1105". Runs in the same
            ' minute reuse one folder, and the overwriting copy below replaces that folder's earlier
            ' batch files.
            Dim selectedFolder As String = mSelectedFolder & "\Batch Run - " & System.DateTime.Now.Month.ToString + "-" + System.DateTime.Now.Day.ToString + "-" + System.DateTime.Now.Year.ToString + "_" + System.DateTime.Now.Hour.ToString + System.DateTime.Now.Minute.ToString("00")

            ' CreateDirectory also creates any missing parent folders.
            If Not Directory.Exists(selectedFolder) Then
                Directory.CreateDirectory(selectedFolder)
            End If

            ' count is reused here as the 1-based batch number for progress and file names.
            count = 0
            For Each docBatch In batches

                Dim strFileName As String = selectedFolder & "\Violation Batch"
                count += 1
                ' Progress is the share of batches started, raised before the batch is merged.
                ' With 4 batches the values are 25, 50, 75 and 100.
                RaiseEvent ProcessMergeDocuments_StatusChanged(CType((count * 100) / batches.Count, Decimal), "Processing Merge Document Batch " & count & " of " & batches.Count)

                Select Case mergeType
                    Case AlmeVo.Enums.DocumentMergeTypes.pdf
                        ' The merge result is a path held in mSourceFilePathPersist. If it is
                        ' empty or the file is missing, the batch is skipped without a message,
                        ' and its number is still consumed.
                        mSourceFilePathPersist = MergePDFFiles(CType(docBatch, List(Of PrintDocument)), bMergeAll, Me)
                    Case AlmeVo.Enums.DocumentMergeTypes.rtf
                        mSourceFilePathPersist = MergeRTFDocuments(CType(docBatch, List(Of PrintDocument)), bMergeAll, False, Me)
                    Case AlmeVo.Enums.DocumentMergeTypes.doc
                        mSourceFilePathPersist = MergeRTFDocuments(CType(docBatch, List(Of PrintDocument)), bMergeAll, True, Me)
                End Select
                If ((mSourceFilePathPersist <> "") AndAlso File.Exists(mSourceFilePathPersist)) Then
                    ' For example, the third PDF batch becomes "...\Batch Run -
                    ' 3-7-2024_1105\Violation Batch_3.pdf".
                    Dim destFile As String = strFileName & "_" & count.ToString & mExtPersist
                    Try
                        IO.File.Copy(mSourceFilePathPersist, destFile, True)
                    Catch ex As Exception
                        Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_VIOLATION_SAVE_SELECTED_FILE_ERROR, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
                        ' Answering No ends the run. Yes offers another location for this batch, then
                        ' the run moves on.
                        If (MsgBox("An error occurred while attempting to save the merged file.  The error was:  " & ex.Message & ControlChars.NewLine & ControlChars.NewLine & "Would you like to try and save this using a different filename/location?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "Merged File Save Error") = MsgBoxResult.No) Then
                            Return False
                        End If
                        ' Passing uiControl lets the save-as dialog appear on the same UI thread
                        ' as the folder dialog.
                        SaveMergedFileAs(mSourceFilePathPersist, uiControl)
                    End Try
                End If
            Next

            ' The stored result is the run folder, not a single file. selectedFolder is never
            ' empty, so reaching this point always returns True.
            mMergedFilePath = selectedFolder
            Return (mMergedFilePath <> "")
        Catch ex As Exception
            ' Any other failure, including one while creating the run folder or merging a batch,
            ' is logged and reported only through the False result.
            Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_VIOLATION_SAVE_SELECTED_FILE_ERROR, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Merge the work orders into batch files in a selected folder.
    ''' </summary>
    Public Function MergeMaintenanceBatchDocuments(ByVal mergeType As AlmeVo.Enums.DocumentMergeTypes, ByVal bMergeAll As Boolean, ByVal iMaxCount As Integer) As Boolean
        ' Batches and saves work orders the same way as MergeViolationBatchDocuments, with three
        ' differences: it uses its own settings file and error code, it shows its dialogs on the
        ' calling thread, and it raises no progress event.
        Try
            Dim count As Integer = 0
            Dim batches As New ArrayList
            batches.Add(New List(Of PrintDocument))
            Dim curBatch As List(Of PrintDocument) = CType(batches(batches.Count - 1), List(Of PrintDocument))
            Dim violationList As New ArrayList

            ' Distinct reference numbers in first-seen order. Each one keeps all its documents in
            ' a single batch.
            For Each toPrint As PrintDocument In mDocuments
                If Not violationList.Contains(toPrint.ReferenceNumber) Then
                    violationList.Add(toPrint.ReferenceNumber)
                End If
            Next

            For Each ref As String In violationList
                Dim haveMatch As Boolean = False

                For Each toPrint As PrintDocument In mDocuments
                    If toPrint.ReferenceNumber = ref Then
                        haveMatch = True
                        curBatch.Add(toPrint)
                    End If
                Next

                If (haveMatch) Then
                    count = count + 1
                    ' iMaxCount counts references per batch. An exact multiple leaves an empty
                    ' final batch that is still processed.
                    If (count >= iMaxCount) Then
                        batches.Add(New List(Of PrintDocument))
                        curBatch = CType(batches(batches.Count - 1), List(Of PrintDocument))
                        count = 0
                    End If
                End If
            Next

            SetBatchPersistentExtFile(mergeType)

            Dim erMsg As String = ""
            ' Reads from mMaintenanceFolderSettings, so the work-order run remembers its folder
            ' separately from the violation run.
            If (Not GetFolderSettings(mMaintenanceFolderSettings, erMsg)) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If

            Dim dlg As New System.Windows.Forms.FolderBrowserDialog()
            If (mSelectedFolder <> "") Then
                dlg.SelectedPath = mSelectedFolder
            Else
                dlg.SelectedPath = FileIO.SpecialDirectories.MyDocuments
            End If
            ' ShowDialog is called directly, so this method has to run on a thread that can show
            ' forms.
            If dlg.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                MsgBox("Cancelled by user.", MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If
            mSelectedFolder = dlg.SelectedPath.ToString

            ' The folder is saved before merging begins, so the choice survives a later failure.
            If (Not SaveFolderSettings(mMaintenanceFolderSettings, erMsg)) Then
                Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_MAINTENANCE_SAVE_SELECTED_FILE_ERROR, erMsg, "", SharedObjects.Globals.gUsr.RefID, DT)
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If

            ' Uses the same minute-resolution folder name as the violation run, so a run in the
            ' same minute overwrites the earlier batch files.
            Dim selectedFolder As String = mSelectedFolder & "\Batch Run - " & System.DateTime.Now.Month.ToString + "-" + System.DateTime.Now.Day.ToString + "-" + System.DateTime.Now.Year.ToString + "_" + System.DateTime.Now.Hour.ToString + System.DateTime.Now.Minute.ToString("00")

            If Not Directory.Exists(selectedFolder) Then
                Directory.CreateDirectory(selectedFolder)
            End If

            count = 0
            For Each docBatch In batches

                ' Files are named "Work Order Batch_N" plus the extension, where N is the 1-based
                ' batch number.
                Dim strFileName As String = selectedFolder & "\Work Order Batch"
                count += 1

                Select Case mergeType
                    Case AlmeVo.Enums.DocumentMergeTypes.pdf
                        ' An empty or missing merge result skips the batch silently, and its
                        ' number is still used up.
                        mSourceFilePathPersist = MergePDFFiles(CType(docBatch, List(Of PrintDocument)), bMergeAll, Me)
                    Case AlmeVo.Enums.DocumentMergeTypes.rtf
                        mSourceFilePathPersist = MergeRTFDocuments(CType(docBatch, List(Of PrintDocument)), bMergeAll, False, Me)
                    Case AlmeVo.Enums.DocumentMergeTypes.doc
                        mSourceFilePathPersist = MergeRTFDocuments(CType(docBatch, List(Of PrintDocument)), bMergeAll, True, Me)
                End Select
                If ((mSourceFilePathPersist <> "") AndAlso File.Exists(mSourceFilePathPersist)) Then
                    Dim destFile As String = strFileName & "_" & count.ToString & mExtPersist
                    Try
                        IO.File.Copy(mSourceFilePathPersist, destFile, True)
                    Catch ex As Exception
                        Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_MAINTENANCE_SAVE_SELECTED_FILE_ERROR, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
                        ' Answering No ends the run and returns False. Yes offers the save-as
                        ' dialog for this batch, and the loop then continues.
                        If (MsgBox("An error occurred while attempting to save the merged file.  The error was:  " & ex.Message & ControlChars.NewLine & ControlChars.NewLine & "Would you like to try and save this using a different filename/location?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "Merged File Save Error") = MsgBoxResult.No) Then
                            Return False
                        End If
                        ' Called without a control, so the save-as dialog opens on the current
                        ' thread.
                        SaveMergedFileAs(mSourceFilePathPersist)
                    End Try
                End If
            Next

            ' Records the run folder as the result. It is never empty here, so a finished loop
            ' returns True.
            mMergedFilePath = selectedFolder
            Return (mMergedFilePath <> "")
        Catch ex As Exception
            ' Logged with the maintenance error code. The caller only sees False.
            Call (New ErrorReporting.PrintErrors()).LogPrintError(AlmeVo.Enums.ObjectTypes.Print, -1, ErrorReporting.Enums.PrintingErrors.REG_MAINTENANCE_SAVE_SELECTED_FILE_ERROR, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
            Return False
        End Try
    End Function

End Class
