' Runs one shared Word automation instance to view, edit, save, print and convert RTF files to
' PDF, and prints mail-merge labels in a separate Word instance. Initialize_OfficeApplication must
' run before officeApplication is used: it reuses the live instance when that still responds, and
' otherwise rebuilds it and prunes wordProcesses. CreateWordApplication and KillWordProcesses keep
' wordProcesses in step with the instances this module started, and killing empties that list.
' ViewEditDocument opens the file and shows a modal form that can ask for a reload through an
' event, then saves or discards the active document depending on the dialog result.
Imports System.IO
Imports Common_Objects 'Has the word interops
Imports Microsoft.Office.Interop.Word

Module WordFunctions

#Region " App Initializers "
    ''' <summary>
    ''' Shared Word instance used by every routine here except PrintLabels; it can refer to a COM
    ''' server that has gone away until Initialize_OfficeApplication checks it again.
    ''' </summary>
    Public officeApplication As Microsoft.Office.Interop.Word.Application
    ''' <summary>
    ''' Word processes this module started, in creation order; BringWordToFront looks only at the
    ''' first entry, and KillWordProcesses empties the list.
    ''' </summary>
    Public wordProcesses As New List(Of Common_Objects.WordProcess)

    ''' <summary>
    ''' Leaves officeApplication on a responding Word that is minimized, visible and has alerts off,
    ''' or exits early without those settings when Word cannot be started.
    ''' </summary>
    Public Sub Initialize_OfficeApplication()
        Dim bRes As Boolean = False

        ' An empty list means no instance of ours is known, so a fresh one is created without
        ' probing.
        If wordProcesses.Count = 0 Then
            officeApplication = CreateWordApplication(False)

            If Not officeApplication Is Nothing Then bRes = True
        Else
            If Not officeApplication Is Nothing Then
                Try
                    ' Reading Caption is a cheap round trip; if the COM server has died or been
                    ' closed it throws, and bRes stays False.
                    Dim sCaption As String = officeApplication.Caption
                    bRes = True
                Catch ex As Exception
                End Try
            End If

            If bRes = False Then
                Try
                    ' Asks the running object table for any registered Word; this throws when none
                    ' is running, which lands in the outer Catch and builds a new instance.
                    Dim applicationObject As Microsoft.Office.Interop.Word.Application = System.Runtime.InteropServices.Marshal.GetActiveObject("Word.Application")

                    Dim wpRemoved As New List(Of Common_Objects.WordProcess)
                    For Each wp As Common_Objects.WordProcess In wordProcesses
                        ' Only a tracked entry wrapping this same running instance is adopted, and
                        ' only if it responds; every other tracked entry is killed when its
                        ' IsKillable allows, then dropped.
                        If wp.WordApplication.Equals(applicationObject) Then
                            officeApplication = applicationObject
                            Try
                                Dim sCaption As String = officeApplication.Caption
                                bRes = True
                            Catch exRef As Exception
                                If Not wp.Process Is Nothing And wp.IsKillable Then
                                    wp.Process.Kill()
                                End If
                                wpRemoved.Add(wp)
                            End Try
                        Else
                            If Not wp.Process Is Nothing And wp.IsKillable Then
                                wp.Process.Kill()
                            End If
                            wpRemoved.Add(wp)
                        End If
                    Next

                    ' Entries are removed after the loop because changing wordProcesses inside its
                    ' own For Each would throw.
                    For Each wp As Common_Objects.WordProcess In wpRemoved
                        wordProcesses.Remove(wp)
                    Next

                    ' No tracked entry matched and responded, so Word is started over.
                    If bRes = False Then
                        'Doesn't match is should, so we need to create a new Word application
                        officeApplication = CreateWordApplication(True)
                        If officeApplication Is Nothing Then Exit Sub 'no Office
                        bRes = True
                    End If

                Catch ex As Exception
                    'Hmmm... Word process wasn't found.  Lets kill those we know of and start from scratch.
                    officeApplication = CreateWordApplication(True)

                    If officeApplication Is Nothing Then
                        Exit Sub
                    Else
                        bRes = True
                    End If
                End Try
            End If

        End If

        ' Applied whether the instance was reused or new, so callers always begin from a
        ' minimized, visible Word with no alert prompts.
        If bRes = True Then
            officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize
            officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
            officeApplication.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Starts a new Word and records it in wordProcesses, after first killing the killable tracked
    ''' processes; on a COM activation error or any other error it shows a message and returns
    ''' Nothing.
    ''' </summary>
    Private Function CreateWordApplication(bKillAllOthers As Boolean) As Microsoft.Office.Interop.Word.Application
        CreateWordApplication = Nothing

        KillWordProcesses()

        Try
            CreateWordApplication = New Microsoft.Office.Interop.Word.Application()
            Dim word_process As New Common_Objects.WordProcess(CreateWordApplication)
            wordProcesses.Add(word_process)

        Catch ex As System.Runtime.InteropServices.COMException
            ' IntPtr.Size is 8 in a 64-bit process and 4 in a 32-bit one, which decides whether
            ' the user sees the architecture hint or the raw error text.
            Dim x64bit As Boolean = (System.IntPtr.Size = 8)
            Dim errorMessage As String = "Unable to start Microsoft Word." & vbCrLf & vbCrLf
            If x64bit Then
                errorMessage = errorMessage & "This application is running in 64-bit mode, but Microsoft Office may be installed as 32-bit." & vbCrLf
                errorMessage = errorMessage & "Please contact your system administrator to ensure Office architecture matches the application."
            Else
                errorMessage = errorMessage & "Error: " & ex.Message
            End If
            MessageBox.Show(errorMessage, "Word Initialization Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CreateWordApplication = Nothing
        Catch ex As Exception
            MessageBox.Show("Unable to start Microsoft Word: " & ex.Message, "Word Initialization Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CreateWordApplication = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Kills tracked processes that have a Process and whose IsKillable is set, or every tracked
    ''' process that has one when bOverrideIsKillable is True. A failed kill, for instance of a
    ''' process that already exited, is ignored.
    ''' </summary>
    Public Sub KillWordProcesses(Optional bOverrideIsKillable As Boolean = False)
        'kill any outstanding WinWord processes...'
        For Each wpX As Common_Objects.WordProcess In wordProcesses
            If Not wpX.Process Is Nothing And (wpX.IsKillable Or bOverrideIsKillable) Then
                Try
                    wpX.Process.Kill()
                Catch ex As Exception
                End Try
            End If
        Next
        ' The list is cleared even for processes that were not killed, so the next
        ' Initialize_OfficeApplication takes the fresh-start branch.
        wordProcesses.Clear()
    End Sub

    ''' <summary>
    ''' Returns True only when a document was open and got closed without saving; eMsg is set only
    ''' on a COMException, and any other exception reaches the caller.
    ''' </summary>
    Public Function CloseActiveDocumentWithoutSaving(ByRef eMsg As String) As Boolean
        If Not officeApplication Is Nothing Then
            Try
                If officeApplication.Documents.Count > 0 Then
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
                    officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                    Return True
                End If
            Catch ex As System.Runtime.InteropServices.COMException
                eMsg = ex.Message

                Return False
            End Try
        End If

        Return False
    End Function
    ''' <summary>
    ''' Handler for the form's RefreshDocument event. It discards the open copy and kills the
    ''' tracked processes, which empties wordProcesses, so OpenDocumentInWord starts a new Word and
    ''' shows the file as it now is on disk.
    ''' </summary>
    Private Sub ReloadOpenDocument(ByRef file As String)
        Dim reMsg As String = ""

        CloseActiveDocumentWithoutSaving(reMsg)
        KillWordProcesses()
        OpenDocumentInWord([file])
    End Sub

    ''' <summary>
    ''' Saves and closes the active document, then minimizes Word; the result and eMsg follow the
    ''' same rules as CloseActiveDocumentWithoutSaving, with Functions.IsDocumentOpen as an extra
    ''' gate.
    ''' </summary>
    Public Function SaveActiveDocument(ByRef eMsg As String) As Boolean
        If Functions.IsDocumentOpen(officeApplication, True) = True Then
            Try
                If officeApplication.Documents.Count > 0 Then
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
                    officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdSaveChanges)
                    officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                    Return True
                End If
            Catch ex As System.Runtime.InteropServices.COMException
                eMsg = ex.Message

                Return False
            End Try
        End If

        Return False
    End Function
#End Region

    ''' <summary>
    ''' Returns True only when the user confirms with OK and the save succeeds. On cancel, eMsg is
    ''' overwritten with a fixed text even if closing reported an error.
    ''' </summary>
    Public Function ViewEditDocument(ByVal [file] As String, ByRef eMsg As String) As Boolean
        OpenDocumentInWord([file])

        'Show the document form and see what happens...
        Dim fApplication As New CaliberPrinting.frmViewEditDocument([file])
        ' The handler is detached again before each return.
        AddHandler fApplication.RefreshDocument, AddressOf ReloadOpenDocument
        eMsg = ""

        If fApplication.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Save the changes made in the document.
            If SaveActiveDocument(eMsg) Then
                RemoveHandler fApplication.RefreshDocument, AddressOf ReloadOpenDocument
                Return True
            Else
                ' An empty eMsg means SaveActiveDocument returned False without an exception, for
                ' example because no document was open, so no message is shown.
                If eMsg <> "" Then
                    MsgBox("An error occurred while saving this document.  The error was:  " & eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Document Error")
                End If
            End If
        Else
            CloseActiveDocumentWithoutSaving(eMsg)
            eMsg = "Document cancelled by user."
        End If

        RemoveHandler fApplication.RefreshDocument, AddressOf ReloadOpenDocument

        Return False
    End Function

    Public Sub BringWordToFront()
        ' A Word whose window was not found (WordProcess leaves its Process Nothing) is left where it is.
        If wordProcesses.Count > 0 AndAlso wordProcesses(0).Process IsNot Nothing Then
            ' MainWindowHandle is narrowed to Integer to match the declared BringWindowToTop
            ' signature.
            BringWindowToTop(CType(wordProcesses(0).Process.MainWindowHandle, Integer))
        End If
    End Sub

    ''' <summary>
    ''' Win32 call that raises the given window to the top of the Z order; callers ignore its return
    ''' value.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("User32.DLL", EntryPoint:="BringWindowToTop")> _
    Private Function BringWindowToTop(ByVal Hwnd As Integer) As Integer
    End Function

    ''' <summary>
    ''' Opens file in the shared Word with the window restored and visible, then raises the window
    ''' of the first tracked process.
    ''' </summary>
    Public Function OpenDocumentInWord(ByVal file As String) As Process
        Initialize_OfficeApplication()

        officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateNormal

        Dim doc As Microsoft.Office.Interop.Word.Documents = officeApplication.Documents
        ' The path is wrapped in double quotes, and the second argument False is
        ' ConfirmConversions, so Word does not ask about the file format.
        doc.Open("""" & [file] & """", False)
        officeApplication.Visible = True
        BringWordToFront()

        Return Nothing
    End Function

    ''' <summary>
    ''' Writes pDoc.FilePathRTF to pDoc.FilePathPDF, either through the DevExpress rich edit server
    ''' or through Word, depending on a setting; any exception becomes eMsg and a False result.
    ''' </summary>
    Public Function ConvertRTFToPDF(ByVal pDoc As PrintDocument, ByRef eMsg As String) As Boolean
        Try
            'Using the new DevExpress RichTextControl here
            If String.Compare(AlmeVo.xNullFunctions.sNull(Common_Objects.CommonFunctions.GetSetting("PDFConvert.UseDevExpressRTFtoPDF"), 0, True), "true", True) = 0 Then
                Dim richServer As New DevExpress.XtraRichEdit.RichEditDocumentServer()
                'Load RTF document...
                richServer.LoadDocument(pDoc.FilePathRTF, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
                'Export to PDF format...
                Dim link As New DevExpress.XtraPrinting.PrintableComponentLink(New DevExpress.XtraPrinting.PrintingSystem())
                ' The link renders the loaded server through the PrintingSystem, and that output
                ' is written as the PDF.
                link.Component = richServer
                link.ExportToPdf(pDoc.FilePathPDF)

                Return True
            Else
                Initialize_OfficeApplication()
                ' Hidden during conversion, because Initialize_OfficeApplication has just made
                ' Word visible.
                officeApplication.Visible = False

                Dim doc As Microsoft.Office.Interop.Word.Documents = officeApplication.Documents
                doc.Open("""" & pDoc.FilePathRTF & """", False)

                ' A zero count means Open returned without loading anything, so Word is restarted
                ' once and the open is retried; if that also fails, the failure is reported
                ' through eMsg below.
                If officeApplication.Documents.Count = 0 Then
                    'Retry once to open this file in word:
                    KillWordProcesses()
                    Initialize_OfficeApplication()
                    officeApplication.Visible = False

                    Dim docX As Microsoft.Office.Interop.Word.Documents = officeApplication.Documents
                    docX.Open("""" & pDoc.FilePathRTF & """", False)
                End If

                If officeApplication.Documents.Count > 0 Then
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone

                    ' ConvertWordDocToPDF shows its own message box on error; here only the target
                    ' path is added to eMsg.
                    If Not ConvertWordDocToPDF(officeApplication.ActiveDocument, pDoc.FilePathPDF) Then
                        eMsg = "ConvertWordDocToPDF function failed (" & pDoc.FilePathPDF & ")"
                        Return False
                    End If

                    officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll

                    Return True
                Else
                    eMsg = "Unable to open file (" & pDoc.FilePathRTF & ")."
                    Return False
                End If
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports WordDoc to filename as a print-optimized PDF of the whole document, with Word
    ''' bookmarks, document properties and structure tags, and not as PDF/A. Returns False for
    ''' Nothing, and shows a message box on any failure.
    ''' </summary>
    Public Function ConvertWordDocToPDF(ByVal WordDoc As Microsoft.Office.Interop.Word.Document, ByVal filename As String) As Boolean
        Try
            Dim oExportFormat As Microsoft.Office.Interop.Word.WdExportFormat = WdExportFormat.wdExportFormatPDF
            Dim bOpenAfterExport As Boolean = False
            Dim oExportOptimizeFor As Microsoft.Office.Interop.Word.WdExportOptimizeFor = WdExportOptimizeFor.wdExportOptimizeForPrint
            Dim oExportRange As Microsoft.Office.Interop.Word.WdExportRange = WdExportRange.wdExportAllDocument
            ' Start and end pages are not used, because the range is the whole document.
            Dim iStartPage As Integer = 0
            Dim iEndPage As Integer = 0
            Dim oExportItem As Microsoft.Office.Interop.Word.WdExportItem = WdExportItem.wdExportDocumentContent
            Dim bIncludeDocProps As Boolean = True
            Dim bKeepIRM As Boolean = True
            Dim oCreateBookmarks As Microsoft.Office.Interop.Word.WdExportCreateBookmarks = WdExportCreateBookmarks.wdExportCreateWordBookmarks
            Dim bDocStructureTags As Boolean = True
            Dim bBitmapMissingFonts As Boolean = True
            Dim bUseISO19005_1 As Boolean = False

            If Not WordDoc Is Nothing Then
                ' Alerts are switched off around the export so that no prompt can block it.
                WordDoc.Application.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
                WordDoc.ExportAsFixedFormat(filename, _
                                            oExportFormat, _
                                            bOpenAfterExport, _
                                            oExportOptimizeFor, _
                                            oExportRange, _
                                            iStartPage, _
                                            iEndPage, _
                                            oExportItem, _
                                            bIncludeDocProps, _
                                            bKeepIRM, _
                                            oCreateBookmarks, _
                                            bDocStructureTags, _
                                            bBitmapMissingFonts, _
                                            bUseISO19005_1)

                WordDoc.Application.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("ConvertWordDocToPDF function error:  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Informational Message")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Without the dialog, prints silently to ActivePrinter, or to Word's current printer when that
    ''' is empty; with UseWordPrintDialog it shows Word's print dialog instead. On failure, eMsg
    ''' gets the exception text, and the cleanup tries to restore alerts, close the opened document
    ''' and reset the printer, ignoring its own errors.
    ''' </summary>
    Public Function PrintRTFDocument(ByVal [file] As String, ByVal DefaultPrinter As String, ByVal ActivePrinter As String, ByVal UseWordPrintDialog As Boolean, ByRef eMsg As String) As Boolean
        ' Declared outside the Try so the Catch can close exactly the document that was opened.
        Dim openedDoc As Microsoft.Office.Interop.Word.Document = Nothing
        Try
            Initialize_OfficeApplication()
            officeApplication.Visible = False

            Dim doc As Microsoft.Office.Interop.Word.Documents = officeApplication.Documents
            openedDoc = doc.Open("""" & [file] & """", False)

            If officeApplication.Documents.Count > 0 Then
                If Not UseWordPrintDialog Then
                    ' ActivePrinter is Word's application-wide printer, which is why
                    ' DefaultPrinter is written back after printing.
                    If ActivePrinter <> "" Then officeApplication.ActivePrinter = ActivePrinter

                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
                    officeApplication.ActiveDocument.PrintOut()
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll

                    officeApplication.ActivePrinter = DefaultPrinter
                Else
                    officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateNormal
                    officeApplication.Visible = True
                    BringWordToFront()

                    ' Show blocks until the dialog closes, so the document is closed only after
                    ' the user has finished.
                    With officeApplication.Dialogs(WdWordDialog.wdDialogFilePrint)
                        'OK button also prints the document...
                        .Show()
                    End With

                    officeApplication.Visible = False
                End If

                ' Closes ActiveDocument rather than openedDoc, relying on the file just opened
                ' being the active one.
                officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)

                Return True
            Else
                eMsg = "Unable to open file (" & [file] & ")."
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Try
                officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                If openedDoc IsNot Nothing Then openedDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                If Not UseWordPrintDialog Then officeApplication.ActivePrinter = DefaultPrinter
            Catch
            End Try
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a label document in its own Word instance, not the shared one, and binds it to the
    ''' data source lblFile. It lays out the fields from lblSet, then merges to a new document that
    ''' is left visible. Returns False with erMsg on any failure.
    ''' </summary>
    Public Function PrintLabels(lblFile As String, lblSet As LabelSetting, ByRef erMsg As String) As Boolean
        Try
            Dim oWD As New Microsoft.Office.Interop.Word.Application
            Dim oWDD As Microsoft.Office.Interop.Word.Documents = oWD.Documents()
            ' The blank document serves only as a placeholder: it is closed unsaved once
            ' CreateNewDocumentByID has produced the label document that replaces oDoc.
            Dim oDoc As Microsoft.Office.Interop.Word.Document = oWDD.Add
            oWD.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
            oWD.MailingLabel.DefaultPrintBarCode = False
            Dim oDocLabel As Microsoft.Office.Interop.Word.Document = oDoc
            oDoc = oWD.MailingLabel.CreateNewDocumentByID()
            oDocLabel.Close(WdSaveOptions.wdDoNotSaveChanges)
            ' Text and fields typed through this selection fill the first label, which
            ' MailMergePropagateLabel later copies to the rest.
            Dim oSelection As Microsoft.Office.Interop.Word.Selection = oDoc.ActiveWindow.Selection
            oDoc.MailMerge.MainDocumentType = Microsoft.Office.Interop.Word.WdMailMergeMainDocType.wdMailingLabels
            oDoc.MailMerge.OpenDataSource([lblFile], WdOpenFormat.wdOpenFormatAuto)

            If Not lblSet Is Nothing Then
                OrganizeMergeFields(oDoc, lblSet, oSelection)
            End If

            With oSelection.ParagraphFormat
                .SpaceBefore = 0.0F
                .SpaceBeforeAuto = 0
                .SpaceAfter = 0.0F
                .SpaceAfterAuto = 0
                .LineSpacingRule = WdLineSpacing.wdLineSpaceSingle
                .LineUnitBefore = 0.0F
                .LineUnitAfter = 0.0F
            End With

            ' WholeStory selects everything, so the font size applies to all the typed text and
            ' fields.
            oSelection.WholeStory()
            If Not lblSet Is Nothing Then
                oSelection.Font.Size = lblSet.FontSize
            End If

            ' Copies the first label's content into every other label on the sheet, so it has to
            ' come after the layout and formatting steps above.
            oWD.WordBasic.MailMergePropagateLabel() 'All the fields 
            With oDoc.MailMerge
                .Destination = WdMailMergeDestination.wdSendToNewDocument
                .SuppressBlankLines = True
                ' Execute(False) runs the merge without pausing on errors; the result goes to a
                ' new document, so the label template is then closed unsaved.
                .Execute(False)
            End With
            oDoc.Close(False)
            ' Made visible so the merged labels remain on screen for the user, before the
            ' reference is passed to Globals.releaseObject.
            oWD.Visible = True
            Globals.releaseObject(oWD)
        Catch ex As Exception
            erMsg = "Labels failed to print" & vbCrLf & ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Turns lblSet.Format, one label line per LF-separated line, into typed text and MERGEFIELD
    ''' fields at Selection. Static text next to a field goes into the field's \b (before) and \f
    ''' (after) switches, so Word prints it only when that field is not blank.
    ''' </summary>
    Private Sub OrganizeMergeFields(ByRef doc As Microsoft.Office.Interop.Word.Document, lblSet As LabelSetting, ByRef Selection As Microsoft.Office.Interop.Word.Selection)
        Dim Textcase As String = ""
        ' Splitting on LF leaves the CR of CRLF text at the end of each line, so the CR is
        ' stripped wherever a line is used.
        Dim LineColl As String() = lblSet.Format.Split(vbLf)
        Dim MergeFields As String() = {"[AccountNumber]", "[Address1]", "[Address2]", "[City]", "[DisplayName]", "[State]", "[ZipCode]", "[Country]", "[UnitNumber]", "[LotNumber]", "[ParcelNumber]", "[Title]", "[GroupName]"}
        ' The chosen switch is appended to every field; for example, Upper adds \* UPPER, and None
        ' adds nothing.
        Select Case lblSet.TextCase
            Case LabelSetting.TextCases.Proper
                Textcase = " \*lower \*Caps"
            Case LabelSetting.TextCases.Upper
                Textcase = " \* UPPER"
            Case LabelSetting.TextCases.Lower
                Textcase = " \* lower"
            Case Else 'None
                Textcase = ""
        End Select

        'Need to find 1. MergeFields 2. Specific Text 3. Spaces       **not sure how to handle new lines
        For i As Integer = 0 To LineColl.Length - 1
            Dim BeforeSpacer As String = ""
            Dim AfterSpacer As String = ""
            ' A line with no merge field is typed as plain text.
            If Not (LineColl(i).Contains("[") And LineColl(i).Contains("]")) And LineColl(i).Replace(vbCr, "") <> "" Then
                Selection.TypeText(LineColl(i).Replace(vbCr, ""))
            End If
            ' Each pass cuts one field off the front of the line, and the loop ends once no [ and
            ' ] remain. For example, "Lot [LotNumber], [City]" first gives field LotNumber with \b
            ' "Lot " and no \f, because "[City]" is still left, then field City with \b ", ".
            Do While (LineColl(i).Contains("[") And LineColl(i).Contains("]"))
                Dim MergeField As String = ""
                BeforeSpacer = "" : AfterSpacer = ""


                'Before the merge field if there is any text.
                If Not LineColl(i).StartsWith("[") Then
                    BeforeSpacer = LineColl(i).Substring(0, LineColl(i).IndexOf("["))
                    LineColl(i) = LineColl(i).Substring(LineColl(i).IndexOf("["))
                End If

                'The merge field itself.
                MergeField = LineColl(i).Substring(LineColl(i).IndexOf("["), LineColl(i).IndexOf("]") - LineColl(i).IndexOf("[") + 1)


                ' Removing the field's text leaves only what follows it for the next pass or for
                ' the after-text.
                LineColl(i) = LineColl(i).Replace(MergeField, "").Replace(vbLf, "").Replace(vbCr, "")

                'The text after the field if there is any text.
                If Not (LineColl(i).Contains("[") And LineColl(i).Contains("]")) Then
                    AfterSpacer = LineColl(i)
                End If

                ' Builds a field code such as "City" \b ", " \* UPPER, with brackets stripped from
                ' the name and each switch added only when its text is present.
                doc.Fields.Add(Selection.Range, WdFieldType.wdFieldMergeField, """" & MergeField.Replace("[", "").Replace("]", "") & """" _
                                            & IIf(BeforeSpacer <> "", " \b """ & BeforeSpacer & """", "") _
                                            & IIf(AfterSpacer <> "", " \f """ & AfterSpacer & """", "") _
                                            & Textcase)
            Loop
            ' No paragraph mark follows the last line, so the label does not end with an empty
            ' line.
            If i < LineColl.Length - 1 Then Selection.TypeParagraph()
        Next
    End Sub

End Module
