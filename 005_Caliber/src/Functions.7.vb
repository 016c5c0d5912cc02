' Drives Microsoft Word through COM interop to convert stored letter templates and to open,
' preview and convert RTF documents. Each document operation first calls
' Initialize_OfficeApplication, which reuses or replaces the shared officeApplication and keeps
' the module-level wordProcesses list in step with the Word instances it tracks.
' CreateWordApplication is the only place that adds to that list. Documents are opened from
' temporary GUID-named copies under the user settings temp folder. The two conversion routines
' close the active document without saving on their normal paths.
Imports System.IO
Imports System.Runtime.InteropServices
Imports APVBCheckPrinting
Imports ControlsLib
Imports Common_Objects
Imports AlmeVo
Imports Microsoft.Office.Interop

Partial Module Functions

    ''' <summary>
    ''' Converts every live, non-RTF template one at a time, raising ConvertTemplateStatusChanged
    ''' before each so a caller can show progress; eMsg is set only when the query or the loop
    ''' itself fails.
    ''' </summary>
    Public Function ConvertTemplatesToRTF(ByRef eMsg As String) As Boolean
        Try
            Dim dsTmp As New DataSet
            Dim X As Integer = 0

            ' get all existing templates that are not RTF but contain a BLOB
            Dim sSQL As String = "SELECT TemplateID, Name, Type, Usage, Filename, Version, UseAsStage, DefaultFollowUpDays, DefaultAssessFine, DefaultFineAmount, AssignType, " &
                "IsRTF, InMailMatrix, IsDeleted, DateCreated, CreatedBy, LastModified, ModifiedBy, xID FROM Templates t LEFT JOIN Settings s ON SettingName = 'Document_Storage_Option' WHERE " &
                "(t.DocBLOB IS NOT NULL OR s.SettingValue = 2) AND t.IsDeleted = 0 AND ISNULL(t.IsRTF, 0) = 0 ORDER BY t.Name"
            ' The LEFT JOIN picks up the storage setting. If no such setting row exists,
            ' SettingValue is NULL, so only templates that actually hold a DocBLOB qualify; when
            ' it equals 2, every undeleted non-RTF template qualifies.
            If Not Globals.DT.SelectFill(sSQL, "Templates", dsTmp, eMsg) Then Return False

            For Each drTmp As DataRow In dsTmp.Tables("Templates").Rows
                X += 1
                ' X is 1-based, so with 4 rows the event fires as (1,4), (2,4), (3,4), (4,4).
                RaiseEvent ConvertTemplateStatusChanged(X, dsTmp.Tables("Templates").Rows.Count)

                Dim tCaliber As New Common_Objects.Template(SharedObjects.Globals.gUsr)
                With tCaliber
                    .TemplateID = xNullFunctions.iNull(drTmp("TemplateID"), , True)
                    .Name = xNullFunctions.sNull(drTmp("Name"), , True)
                    .RecipientType = xNullFunctions.iNull(drTmp("Type"), , True)
                    .FileName = xNullFunctions.sNull(drTmp("Filename"), , True)
                    .Version = xNullFunctions.dNull(drTmp("Version"), , True)
                    .UseAsStage = xNullFunctions.bNull(drTmp("UseAsStage"), , True)
                    .DefaultFollowUpDays = xNullFunctions.iNull(drTmp("DefaultFollowUpDays"), , True)
                    .DefaultAssessFine = xNullFunctions.bNull(drTmp("DefaultAssessFine"), , True)
                    .DefaultFineAmount = xNullFunctions.decNull(drTmp("DefaultFineAmount"), , True)
                    .AssignType = xNullFunctions.iNull(drTmp("AssignType"), , True)
                    .Usage = xNullFunctions.iNull(drTmp("Usage"), , True)
                    .IsRTF = xNullFunctions.bNull(drTmp("IsRTF"), , True)

                    Dim sMsg As String = ""
                    ' A failure on one template is logged and the loop moves on, so the batch
                    ' still returns True.
                    Try
                        .ConvertExistingWordTemplateToRTF(sMsg)
                    Catch ex As Exception
                        LogError(ex.Message, "Template.ConvertExistingWordTemplateToRTF")
                    End Try
                End With
            Next

            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes officeApplication point to a live Word instance that is minimized but visible. Any
    ''' failure is logged but not raised, so officeApplication may still be stale afterwards.
    ''' </summary>
    Public Sub Initialize_OfficeApplication()
        Try
            Dim bMustCreate As Boolean = False

            ' With nothing tracked there is no instance to probe, so a fresh Word is started and
            ' only needs minimizing.
            If wordProcesses.Count = 0 Then
                officeApplication = CreateWordApplication(False)
                bMustCreate = True
            Else
                ' If the current instance already has a document open, it is kept as is and the
                ' probing below is skipped.
                bMustCreate = CaliberPrinting.Functions.IsDocumentOpen(officeApplication, False)
            End If

            If Not bMustCreate Then
                Try
                    ' GetActiveObject throws when no Word instance is registered as running; the
                    ' outer Catch then starts a new one.
                    Dim wApp As Word.Application = Marshal.GetActiveObject("Word.Application")
                    Dim obsoleteProcesses As List(Of WordProcess) = New List(Of WordProcess)
                    For Each wordProcess As WordProcess In wordProcesses
                        ' Only the tracked process matching the running instance survives. All
                        ' others are killed and queued for removal, because the list cannot change
                        ' while the For Each walks it.
                        If wordProcess.WordApplication.Equals(wApp) Then
                            officeApplication = wApp
                            Try
                                ' Reading Caption is a cheap COM call that fails on a dead
                                ' instance; success marks the reused instance for the
                                ' minimize-and-show step.
                                Dim sCaption As String = officeApplication.Caption
                                bMustCreate = True
                            Catch ex As Exception
                                ' The caption could not be retrieved. This indicates that the word application is not available (or exists in some zombie form)
                                If wordProcess.Process IsNot Nothing Then wordProcess.Process.Kill()
                                obsoleteProcesses.Add(wordProcess)
                            End Try
                        Else
                            If wordProcess.Process IsNot Nothing Then wordProcess.Process.Kill()
                            obsoleteProcesses.Add(wordProcess)
                        End If
                    Next

                    For Each obsoleteProcess In obsoleteProcesses
                        wordProcesses.Remove(obsoleteProcess)
                    Next

                    ' No healthy tracked instance matched, so a replacement is created.
                    If bMustCreate = False Then
                        officeApplication = CreateWordApplication(True)
                        bMustCreate = True
                    End If
                Catch ex As Exception
                    officeApplication = CreateWordApplication(True)
                    bMustCreate = True
                End Try
            End If

            ' Despite its name, bMustCreate here means the instance should be minimized and made
            ' visible.
            If bMustCreate Then
                officeApplication.WindowState = Word.WdWindowState.wdWindowStateMinimize
                officeApplication.Visible = True
            End If

        Catch ex As Exception
            LogError(ex.Message, "Initialize_OfficeApplication")
        End Try
    End Sub

    Public Sub BringWordToFront()
        ' Only the first tracked process is used; the list normally holds at most one entry after
        ' Initialize_OfficeApplication.
        If wordProcesses IsNot Nothing AndAlso wordProcesses.Count > 0 Then
            Dim process As Process = wordProcesses(0).Process
            If process IsNot Nothing Then BringWindowToTop(process.MainWindowHandle)
        End If
    End Sub

    Public Function OpenDocumentInWord(ByVal file As String) As Process

        Initialize_OfficeApplication()
        ' Initialize_OfficeApplication leaves Word minimized, so it is restored before the
        ' document opens.
        officeApplication.WindowState = Word.WdWindowState.wdWindowStateNormal
        ' The path is wrapped in quotes so names with spaces reach Word intact.
        officeApplication.Documents.Open(FileName:="""" & file & """", ConfirmConversions:=False)
        officeApplication.Visible = True
        officeApplication.DisplayAlerts = Word.WdAlertLevel.wdAlertsNone
        BringWordToFront()

        Return Nothing
    End Function

    Private Function CreateWordApplication(bKillAllOthers As Boolean) As Word.Application
        ' Every tracked instance is killed before a new one starts, so the list ends with exactly
        ' this one entry.
        KillWordProcesses()

        Try
            Dim officeApplication As Word.Application

            officeApplication = New Word.Application()
            Dim wordProcess As WordProcess = New WordProcess(officeApplication)
            wordProcesses.Add(wordProcess)

            Return officeApplication
        Catch ex As Exception
            ' On failure Nothing is returned and the list has been emptied; callers then fail on
            ' their next property access.
            Return Nothing
        End Try

    End Function

    Private Sub KillWordProcesses()
        ' Kill failures, such as an already exited process, are ignored so that each entry is
        ' still attempted.
        For Each wordProcess As WordProcess In wordProcesses
            If wordProcess.Process IsNot Nothing Then
                Try
                    wordProcess.Process.Kill()
                Catch ex As Exception

                End Try
            End If
        Next

        wordProcesses.Clear()
    End Sub

    Public Function OpenRTFDocumentAsPDF(ByVal documentRTF As String) As Boolean
        Try
            ' A fresh GUID name per call keeps concurrent previews from overwriting each other's
            ' files.
            Dim tempFile As String = Guid.NewGuid.ToString.Replace("{", "").Replace("}", "") & ".rtf"
            ' The GUID contains no ".rtf", so only the extension changes, e.g. "abc.rtf" becomes
            ' "abc.pdf".
            Dim tempPDFFile As String = tempFile.Replace(".rtf", ".pdf")
            ' The temp folder must already exist; otherwise WriteAllText throws and the function
            ' returns False.
            Dim tempFilePath As String = gUserSettingsPath & "temp\" & tempFile
            Dim tempPDFFilePath As String = gUserSettingsPath & "temp\" & tempPDFFile

            ' Save the RTF to disk
            File.WriteAllText(tempFilePath, documentRTF)

            ' Open the RTF file
            Initialize_OfficeApplication()
            ' Word stays hidden here because the user sees only the resulting PDF.
            officeApplication.Visible = False
            officeApplication.WindowState = Word.WdWindowState.wdWindowStateNormal
            officeApplication.Documents.Open(FileName:="""" & tempFilePath & """", ConfirmConversions:=False)

            ' Convert to PDF
            If officeApplication.Documents.Count > 0 Then
                ' Only try if we know we have a document for the current office application session opened
                If Common_Objects.Globals.ConvertWordDocToPDF(officeApplication.ActiveDocument, tempPDFFilePath) Then
                    ' Open the pdf
                    If File.Exists(tempPDFFilePath) Then
                        ' Passing the PDF path to explorer opens it in the system's default PDF
                        ' viewer.
                        Process.Start("explorer.exe", """" & tempPDFFilePath & """")
                    End If
                End If

                ' Close without saving changes
                officeApplication.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)

            End If

            ' True means no exception occurred, not that a PDF was produced or shown.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function OpenRTFFileInWord(ByVal rtfFilePath As String, ByVal templateName As String, ByRef tempDocPath As String) As Boolean
        Dim isClosed As Boolean
        ' The caller gets this copy's path back through tempDocPath, so edits land in the copy and
        ' the source file stays untouched.
        tempDocPath = gUserSettingsPath & "temp\" & Guid.NewGuid.ToString.Replace("{", "").Replace("}", "") & ".rtf"
        File.Copy(rtfFilePath, tempDocPath, True)

        Initialize_OfficeApplication()
        officeApplication.WindowState = Word.WdWindowState.wdWindowStateNormal
        officeApplication.Documents.Open(FileName:="""" & tempDocPath & """", ConfirmConversions:=False)
        ' Word's title bar shows the template name instead of the GUID file name.
        officeApplication.Caption = templateName
        officeApplication.Visible = True
        BringWordToFront()

        Return isClosed
    End Function

    Public Function SaveRTFDocumentAs(ByVal srcFile As String, ByVal destFile As String, ByVal docType As Integer, ByRef eMsg As String) As Boolean
        ' Timing is logged under the same category on entry, on fault and in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Letter Documents", New Object() {srcFile, destFile, docType, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                ' The function-name variable carries the result, so it is set on every path before
                ' the Finally runs.
                SaveRTFDocumentAs = False

                Initialize_OfficeApplication()
                officeApplication.Visible = False
                officeApplication.Documents.Open(FileName:="""" & srcFile & """", ConfirmConversions:=False)
                If officeApplication.Documents.Count > 0 Then
                    Select Case docType
                        Case 1      ' doc
                            ' Dropping the last character turns "Letter.docx" into "Letter.doc",
                            ' so the name matches the binary Word format saved below.
                            If destFile.ToLower.EndsWith(".docx") Then destFile = destFile.Substring(0, destFile.Length - 1)
                            officeApplication.ActiveDocument.SaveAs(FileName:="""" & destFile & """", FileFormat:=Word.WdSaveFormat.wdFormatDocument)
                        Case 2      ' pdf
                            ' When PDF conversion fails, the document is closed here because the
                            ' early Return skips the shared Close further down.
                            If Not Common_Objects.Globals.ConvertWordDocToPDF(officeApplication.ActiveDocument, destFile) Then
                                eMsg = "Unable to convert file (" & srcFile & ") to PDF."
                                officeApplication.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                                Return False
                            End If
                    End Select
                    ' Any docType other than 1 or 2 just opens and closes the file and still
                    ' reports success.
                    officeApplication.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                    SaveRTFDocumentAs = True
                Else
                    eMsg = "Unable to open file (" & srcFile & ")."
                    SaveRTFDocumentAs = False
                End If

            Catch ex As Exception
                eMsg = ex.Message
                SaveRTFDocumentAs = False
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' The elapsed time is logged even on early returns and rethrown exceptions.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Letter Documents")
        End Try
    End Function

End Module
