Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.IO
Imports ArcClasses
Imports CaliberData
Imports CaliberData.EmailInfo
Imports CaliberData.MergeData
Imports CaliberData.UserInfo
Imports CommonObjects
Imports DevExpress.Office.Utils
Imports EmailFactory
Imports EO.Pdf
Imports ErrorReporting
Imports EmailLibrary
Imports AlmeVo
Imports Reports
Imports SharedObjects
Imports StaticObjects
Imports ThirdPartyPrinting

Partial Public Class PrintEngine

    ''' <summary>
    ''' Merges all the documents of ThirdPartyPrinting.PrintDocument type
    ''' NOTE:  No support at this time for RTF docs
    ''' </summary>
    ''' <param name="mergeType"></param>
    ''' <param name="bMergeAll"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MergeMiscBatchDocuments(mergeType As DocumentMergeTypes, bMergeAll As Boolean, iMaxCount As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' The inner Try turns merge failures into False. The outer Catch only sees errors raised
        ' while logging those failures, and it rethrows them after recording the fault.
        Try
            Dim returnVal As Boolean
            Try
                Dim mergedSubFile As String
                Dim subCount As Integer = 0

                ' So the problem with this is that we may be merging word docs O_o
                Dim sDestFolder As String

                Dim sErr As String

                Dim al As ArrayList = New ArrayList()

                ' Setup the collection of subcollections...
                ' For every X number of documents (pages?) add a new collection.
                al.Add(New List(Of PrintDocument))
                ' al always starts with one empty list, so every document has a list to go into.
                Dim curList As List(Of PrintDocument) = al.Item(al.Count - 1)

                For Each doc As PrintDocument In mDocuments
                    curList.Add(doc)
                    subCount += 1
                    ' An iMaxCount of zero or less puts each document in its own sub-list, because
                    ' subCount is already 1 when first compared. When the count is an exact
                    ' multiple, the last sub-list stays empty. For example, 10 documents with
                    ' iMaxCount 5 give lists of 5, 5 and 0.
                    If subCount >= iMaxCount Then
                        al.Add(New List(Of PrintDocument))
                        curList = al.Item(al.Count - 1)
                        subCount = 0
                    End If
                Next

                SetBatchPersistentExtFile(mergeType)

                ' File paths for several root locations defined in Sys Ops:
                ' - "Batched printed letters" (Can easily clutter database)
                ' - "Outgoing eDocs" (Records root location in database, inaccessible by Caliber UI)
                ' These will be archived eventually
                sErr = ""
                ' A failure here stops the run before any dialog opens or folder is created.
                If Not GetFolderSettings(mMiscFolderSettings, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Return False
                End If

                ' Choose which folder in 'Printed Letters' to save batch run to and what the run will be called
                Dim fd As New FolderBrowserDialog
                ' An empty remembered folder falls back to My Documents.
                If mSelectedFolder <> "" Then
                    fd.SelectedPath = mSelectedFolder
                Else
                    fd.SelectedPath = FileIO.SpecialDirectories.MyDocuments
                End If

                ' Only Cancel stops the run. Any other dialog result carries on with the chosen
                ' path.
                If fd.ShowDialog() = DialogResult.Cancel Then
                    MsgBox("Cancelled by user.", MsgBoxStyle.Exclamation, gBrandName)
                    Return False
                End If

                'Save last used folder; new runs will pop out where the last one finished
                mSelectedFolder = fd.SelectedPath.ToString()
                If Not SaveFolderSettings(mMiscFolderSettings, sErr) Then
                    Call New PrintErrors().LogPrintError(ObjectTypes.Misc, -1, PrintingErrors.misc_batch_error, sErr, "", gUsr.RefID, DT)
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Return False
                End If

                ' Save merged letters to a new folder inside a 'Batch Run' folder 
                sDestFolder = mSelectedFolder + "\Batch Run - " + System.DateTime.Now.ToString("MM-dd-yyyy_HHmm")

                'Create "Batch Run" folder, required regardless of number of batched files 
                If Not Directory.Exists(sDestFolder) Then
                    ' The name uses a 24-hour clock and minute precision. Two runs in the same
                    ' minute land in the same folder. Because the copy below overwrites, the later
                    ' run replaces the earlier files.
                    Directory.CreateDirectory(sDestFolder)
                End If

                ' From here on, subCount numbers the sub-lists from 1 for the batch file names.
                ' For example, the second list becomes "Misc Letter Batch_2" followed by
                ' mExtPersist.
                subCount = 0
                For Each li As List(Of PrintDocument) In al
                    mergedSubFile = sDestFolder & "\Misc Letter Batch"
                    ' Keep track of how many sub-collections there are
                    subCount += 1
                    'Merge the files into sDestFolder using loop from N to X with name at end of each 'Misc Letter Batch'.pdf  
                    Select Case mergeType
                        Case AlmeVo.Enums.DocumentMergeTypes.DocMergePDF
                            mSourceFilePathPersist = MergePDFFiles(li, bMergeAll, Me)
                        Case AlmeVo.Enums.DocumentMergeTypes.DocMergeWord
                            mSourceFilePathPersist = MergeRTFDocuments(li, bMergeAll, False, Me)
                        Case AlmeVo.Enums.DocumentMergeTypes.DocMergeAttachWord
                            mSourceFilePathPersist = MergeRTFDocuments(li, bMergeAll, True, Me)
                    End Select

                    ' A sub-list whose merge yields no file is skipped, but subCount has already
                    ' advanced, so the numbering can have gaps (for example _1, _3).
                    If mSourceFilePathPersist <> "" AndAlso File.Exists(mSourceFilePathPersist) Then
                        Dim dName As String = mergedSubFile & "_" & subCount.ToString() & (mExtPersist)
                        Try
                            ' Copy the file
                            System.IO.File.Copy(mSourceFilePathPersist, dName, True)
                        Catch ex As Exception
                            Call New PrintErrors().LogPrintError(ObjectTypes.Misc, -1, PrintingErrors.misc_batch_error, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                            ' Answering No ends the run with False. Yes offers another location
                            ' for this sub-list, then the run goes on to the next.
                            If MsgBox("An error occurred while attempting to save the merged file.  The error was:  " & ex.Message _
                                           & vbCrLf & vbCrLf & "Would you like to try and save this using a different filename/location?", _
                                           MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, _
                                           "Merged File Save Error") = MsgBoxResult.No Then Return False
                            SaveMergedFileAs(mSourceFilePathPersist)
                        End Try
                    End If
                Next
                mMergedFilePath = sDestFolder
                ' sDestFolder is never empty, so this is True whenever the loop finishes, even if
                ' no sub-list produced a file.
                returnVal = (Not mMergedFilePath = "")
            Catch ex As Exception
                Call New PrintErrors().LogPrintError(ObjectTypes.Misc, -1, PrintingErrors.misc_batch_error, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                returnVal = False
            End Try
            Return returnVal
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function


    ''' <summary>
    ''' Merges all the documents of ThirdPartyPrinting.PrintDocument type
    ''' </summary>
    ''' <param name="mergeType"></param>
    ''' <param name="bMergeAll"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MergeDocuments(mergeType As DocumentMergeTypes, bMergeAll As Boolean, Optional sFileName As String = "", Optional uiControl As Control = Nothing) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim mergedFile As String = ""
                Dim mergedSaveFile As String = ""
                Dim fileFormat As String = ""
                Dim fileFilter As String = ""

                Select Case mergeType
                    Case AlmeVo.Enums.DocumentMergeTypes.DocMergePDF
                        mergedFile = MergePDFFiles(mDocuments, bMergeAll, Me)
                        fileFormat = ".pdf"
                        fileFilter = "PDF files (.pdf)|*.pdf"
                    Case AlmeVo.Enums.DocumentMergeTypes.DocMergeWord
                        mergedFile = MergeRTFDocuments(mDocuments, bMergeAll, False, Me)
                        fileFormat = ".rtf"
                        fileFilter = "Rich Text files (.rtf)|*.rtf"
                    Case AlmeVo.Enums.DocumentMergeTypes.DocMergeAttachWord
                        mergedFile = MergeRTFDocuments(mDocuments, bMergeAll, True, Me)
                        ' The default extension is .doc even though the filter also lists .docx.
                        fileFormat = ".doc"
                        fileFilter = "Word documents (.doc/docx)|*.doc;*.docx"
                End Select

                ' If mergeType matches no case, mergedFile stays empty and no dialog is shown.
                If mergedFile <> "" AndAlso File.Exists(mergedFile) Then

                    'role save dialog for client docs
                    Dim fd As New SaveFileDialog

                    Dim saveComplete As Boolean = False

                    fd.DefaultExt = fileFormat
                    fd.Filter = fileFilter
                    fd.Title = "Save Document"
                    fd.FileName = sFileName

                    'keep asking if there are problems
                    Do
                        'show the save dialog
                        Dim dr As DialogResult
                        If uiControl IsNot Nothing Then
                            ' ShowDialog runs on uiControl's thread through Invoke, so a caller on
                            ' a worker thread can still show the dialog. The lambda writes the
                            ' result into dr.
                            uiControl.Invoke(Sub()
                                                 dr = fd.ShowDialog
                                             End Sub)
                        Else
                            dr = fd.ShowDialog
                        End If

                        ' Any result other than OK ends the loop without copying. Only a failed
                        ' copy followed by Yes asks again.
                        If dr = DialogResult.OK Then
                            mergedSaveFile = fd.FileName

                            ' Copy the merged output file to the overridden "mergedfile"
                            Try ' in case there are problems
                                ' Overwrite is True, so an existing file at the chosen path is
                                ' replaced without another prompt from this code.
                                File.Copy(mergedFile, mergedSaveFile, True)
                                saveComplete = True ' if success, keep going
                            Catch ex As Exception
                                Call New PrintErrors().LogPrintError(ObjectTypes.Misc, -1, PrintingErrors.file_save_error, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                                If MsgBox("An error occurred while attempting to save the merged file.  The error was:  " & ex.Message _
                                               & vbCrLf & vbCrLf & "Would you like to try and save this using a different filename/location?", _
                                               MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, _
                                               "Merged File Save Error") = MsgBoxResult.No Then Return False
                                'otherwise, do nothing and keep going.
                            End Try
                        Else
                            'they bailed
                            saveComplete = True
                        End If
                    Loop Until saveComplete = True

                    mMergedFilePath = mergedSaveFile

                End If

                ' mMergedFilePath is only assigned when a merged file exists. Otherwise the result
                ' reflects whatever path an earlier call left in it.
                Return (Not mMergedFilePath = "")
            Catch ex As Exception
                Call New PrintErrors().LogPrintError(ObjectTypes.Misc, -1, PrintingErrors.merge_error, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    ''' <summary>
    ''' Shows results of successfully printed documents
    ''' </summary>
    ''' <param name="prompt"></param>
    ''' <param name="note"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowResults(prompt As String, note As String, Optional bBulkPrint As Boolean = False, Optional showModal As Boolean = False) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim masterList As New List(Of PrintResult)
            'loop through all the documents and get all the print results
            For Each doc As PrintDocument In mDocuments
                ' Documents with no Results are skipped rather than failing the loop.
                If Not doc.Results Is Nothing Then
                    For Each rp As PrintResult In doc.Results
                        masterList.Add(rp)
                    Next
                End If
            Next

            If masterList.Count > 0 Then
                If MsgBox("The '" & prompt & "' function is complete.  Would you like to see the results?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Success: View Results") = MsgBoxResult.Yes Then
                    If bBulkPrint Then
                        RunSendLetterReportBulkPrint(masterList, "", note, prompt, showModal)
                    Else
                        RunSendLetterReport(masterList, note, showModal)
                    End If
                End If

                'Don't print a success message if all the results failed
                If AllResultsAreFailure(masterList) Then
                    Return False
                End If
            End If

            ' This is True when more documents exist than were cancelled. For example, 5 documents
            ' with 2 cancelled gives True, and 3 with 3 cancelled gives False.
            Return (mDocuments.Count > cancelledCount)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when no result has Success set, and an empty list counts as all failures.
    ''' </summary>
    Private Function AllResultsAreFailure(ByVal list As List(Of PrintResult)) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each r As PrintResult In list
                If r.Success Then Return False
            Next
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    ''' <summary>
    ''' Gets the PrintDocument from the mDocuments list that matches the path listed in the given ThirdPartyPrinting.ClientFile
    ''' </summary>
    ''' <param name="cf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDocumentFromClientFile(cf As ClientFile) As PrintDocument
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                For Each d As PrintDocument In mDocuments
                    ' This returns the first document whose FilePathPDF equals cf.File. If no
                    ' document matches, or the comparison throws (which is logged), it returns
                    ' Nothing.
                    If d.FilePathPDF = cf.File Then Return d
                Next
            Catch ex As Exception
                Call New PrintErrors().LogPrintError(ObjectTypes.Misc, -1, PrintingErrors.doc_cf_comparison_error, ex.ToString(), ex.StackTrace, gUsr.RefID, DT)
            End Try
            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

    ''' <summary>
    ''' Sets the parentID and templateID parameters by reference for use when printing from within the ViolationActions/ProblemActions screens within the Caliber module
    ''' </summary>
    ''' <param name="parentType">parentType (AlmeVo.ObjectTypes) - Type of parent ID to be returned</param>
    ''' <param name="actionID">actionID (String) - ID of the Violation/Problem Action</param>
    ''' <param name="parentID">parentID (Integer) - If successful, ID of the parent object whose print window is being opened</param>
    ''' <param name="templateID">templateID (Integer) - If successful, ID of the Misc Letter template that should be opened by default</param>
    ''' <remarks></remarks>
    Private Sub LoadActionInfo(parentType As ObjectTypes, actionID As Integer, ByRef parentID As Integer, ByRef templateID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sErr As String = ""
            Dim dsInfo As New DataSet
            Dim sSQL As String = ""
            ' Nothing sets both Integers to 0. They stay 0 when the query fails, returns no rows,
            ' or parentType is neither action type.
            parentID = Nothing
            templateID = Nothing

            Select Case parentType
                Case ObjectTypes.ViolationAction
                    sSQL = "SELECT ViolationID, TemplateID FROM ViolationActions WHERE VActionID = " & xNullFunctions.iNull(actionID, 1, True)
                    If Not DT.SelectFill(sSQL, "Info", dsInfo, sErr) Then
                        Exit Sub
                    End If

                    ' If several rows come back, the last row's values are kept.
                    For Each drInfo As DataRow In dsInfo.Tables("Info").Rows
                        parentID = xNullFunctions.iNull(drInfo("ViolationID"), 0, True)
                        templateID = xNullFunctions.iNull(drInfo("TemplateID"), 0, True)
                    Next

                Case ObjectTypes.ProblemAction
                    sSQL = "SELECT ProblemID, TemplateID FROM ProblemActions WHERE PActionID = " & xNullFunctions.iNull(actionID, 1, True)
                    If Not DT.SelectFill(sSQL, "Info", dsInfo, sErr) Then
                        Exit Sub
                    End If

                    For Each drInfo As DataRow In dsInfo.Tables("Info").Rows
                        parentID = xNullFunctions.iNull(drInfo("ProblemID"), 0, True)
                        templateID = xNullFunctions.iNull(drInfo("TemplateID"), 0, True)
                    Next
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Sub

    Private Function GetTotalAmountDue(UnitAccountID As Integer) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Print Engine", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sTotalAmountDue As String
            Dim totalAmountDue As Decimal = Nothing
            Dim sError As String = ""
            Dim sProc As String = ""

            sProc = "EXEC GetTotalAmountDue " & xNullFunctions.iNull(UnitAccountID, 1, True)
            If DT.SelectScalarObject(sProc, totalAmountDue, "dec", sError) Then
                ' totalAmountDue starts at 0 (Nothing for Decimal), and this comparison is against
                ' 0. A zero total and a missing total both end up as FormatCurrency(0).
                If (totalAmountDue <> Nothing) Then
                    ' The result is formatted in the current culture. For example, 1234.5 becomes
                    ' "$1,234.50" under en-US.
                    sTotalAmountDue = FormatCurrency(totalAmountDue)
                Else
                    sTotalAmountDue = FormatCurrency(0)
                End If
            Else
                ' A failed query is not reported to the caller. It reads the same as a zero
                ' balance.
                sTotalAmountDue = FormatCurrency(0)
            End If

            Return sTotalAmountDue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Print Engine")
        End Try
    End Function

End Class
