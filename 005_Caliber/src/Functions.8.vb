' Prints, saves, closes and merges RTF letters through the shared Word automation object
' officeApplication, which Initialize_OfficeApplication prepares before PrintRTFDocument or
' MergeDelinquencyRTFDocuments use it. Both of those run Word hidden, while SaveActiveDocument and
' CloseActiveDocumentWithoutSaving act on whatever document Word has active. Merging writes
' per-letter copies and the master files into the temp folder under Globals.gUserSettingsPath,
' which EmptyTempFolder clears file by file. IsFieldCodeInsideATable works on raw RTF text, not
' through Word. Failures are mostly reported through a Boolean result and a ByRef eMsg.
Imports System.Data.OleDb
Imports System.IO
Imports APClasses
Imports MCBClasses
Imports CaliberObjects

Imports DevExpress.Utils
Imports CaliberPrinting.PrintingFunctions
Imports Common_Objects
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports AlmeVo
Imports Hydra.Delinquency.Models

Imports DevExpress.XtraEditors

Partial Module Functions

#Region "Printing Functions"
    ''' <summary>
    ''' Opens the file hidden, then either prints it silently on ActivePrinter or shows Word's print
    ''' dialog, depending on UseWordPrintDialog. It closes the document without saving and returns
    ''' True; on failure it returns False with eMsg set.
    ''' </summary>
    Public Function PrintRTFDocument(file As String, DefaultPrinter As String, ActivePrinter As String, ByRef eMsg As String) As Boolean
        Dim openedDoc As Microsoft.Office.Interop.Word.Document = Nothing
        Try
            Call Initialize_OfficeApplication()
            officeApplication.Visible = False

            ' The path is passed wrapped in double quotes, and ConfirmConversions is False so Word
            ' does not ask about converting the RTF.
            openedDoc = officeApplication.Documents.Open("""" + file + """", False)

            ' The count covers every document open in the Word instance, not only openedDoc.
            If officeApplication.Documents.Count > 0 Then

                If Not Globals.gMgmtCO.UseWordPrintDialog Then
                    ' An empty ActivePrinter leaves Word's current printer in place.
                    If ActivePrinter <> "" Then officeApplication.ActivePrinter = ActivePrinter
                    ' Alerts are suppressed only around the print call. PrintOut(False) turns off
                    ' background printing, so the job is spooled before the document is closed
                    ' below.
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsNone
                    Call officeApplication.ActiveDocument.PrintOut(False)
                    officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                    ' DefaultPrinter is restored even when ActivePrinter was empty, so it must
                    ' name a printer Word accepts.
                    officeApplication.ActivePrinter = DefaultPrinter
                Else
                    officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateNormal
                    officeApplication.Visible = True
                    BringWordToFront() 'This will put Word in front of Caliber, so it doesn't get lost behind Caliber
                    ' Show blocks until the user closes the dialog, and its result is not checked,
                    ' so True is returned whether the user printed or cancelled.
                    officeApplication.Dialogs(Microsoft.Office.Interop.Word.WdWordDialog.wdDialogFilePrint).Show()
                    officeApplication.Visible = False
                End If

                ' Closes ActiveDocument, which is assumed to be the file just opened.
                officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                Return True
            Else
                eMsg = "Unable to open file (" & file & ")."
                Return False
            End If

        Catch ex As Exception
            eMsg = ex.Message
            ' Cleanup runs in its own Try that swallows errors, so eMsg keeps the original
            ' exception message.
            Try
                officeApplication.DisplayAlerts = Microsoft.Office.Interop.Word.WdAlertLevel.wdAlertsAll
                If openedDoc IsNot Nothing Then openedDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                If Not Globals.gMgmtCO.UseWordPrintDialog Then officeApplication.ActivePrinter = DefaultPrinter
            Catch
            End Try
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Handle closing and saving a document
    ''' </summary>
    Public Function SaveActiveDocument(ByRef eMsg As String, Optional valueReturnedIfNoWordDoc As Boolean = False) As Boolean
        ' Returns valueReturnedIfNoWordDoc when Word was never started or no document is open.
        ' Only COMException is caught, so other errors reach the caller.
        If (officeApplication Is Nothing) = True Then
            Return valueReturnedIfNoWordDoc
        End If
        If CaliberPrinting.Functions.IsDocumentOpen(officeApplication, True) = True Then
            Try
                'close the document without closing the program
                officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdSaveChanges)
                'minimize the program again
                officeApplication.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize
                Return True
            Catch ex As COMException
                eMsg = ex.Message
                Return False
            End Try
        End If

        Return valueReturnedIfNoWordDoc
    End Function

    ''' <summary>
    ''' Close active word document without saving any changes
    ''' </summary>
    Public Function CloseActiveDocumentWithoutSaving(ByRef eMsg As String) As Boolean
        ' Returns False both when no document is open and when closing fails, but eMsg is set only
        ' in the second case.
        If CaliberPrinting.Functions.IsDocumentOpen(officeApplication, True) = True Then
            Try
                'close the document WITHOUT saving any changes
                officeApplication.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                Return True
            Catch ex As COMException
                eMsg = ex.Message
                Return False
            End Try
        End If

        Return False
    End Function

    ''' <summary>
    ''' Sorts each letter into a main master and/or a certified master. Each master starts from its
    ''' first letter, and every later letter is appended after a next-page section break. Both
    ''' masters are saved to new GUID-named temp files, and their paths are returned through the
    ''' ByRef arguments. DocumentMerged can fire twice for one letter with the same count.
    ''' </summary>
    Public Sub MergeDelinquencyRTFDocuments(documents As List(Of CaliberPrinting.PrintDocument), ByRef masterdocpath As String, ByRef masterCERTdocpath As String, Optional bMergeAll As Boolean = False)
        '-----masterdocpath is the RTF file that has all accounts
        '-----masterCERTdocpath is the RTF file that has all CERTIFIED accounts
        Dim masterPath As String = ""
        Dim masterCERTPath As String = ""
        Dim filepath As String = ""

        'make an Stopwatch object, we need to time the process
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Names are fixed before the loop. The folder check below uses "Temp", but Windows
            ' paths are case-insensitive, so both spellings refer to the same folder.
            masterPath = Globals.gUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".rtf"
            masterCERTPath = Globals.gUserSettingsPath & "temp\CERTIFIED" & Guid.NewGuid.ToString & ".rtf"
            Dim doc As Microsoft.Office.Interop.Word.Document = Nothing
            Dim docCERT As Microsoft.Office.Interop.Word.Document = Nothing

            Try


                ' An empty list clears masterdocpath but leaves masterCERTdocpath as passed. The
                ' Finally block still logs the elapsed time.
                If documents.Count = 0 Then
                    masterdocpath = ""
                    Exit Sub
                End If

                Initialize_OfficeApplication()
                officeApplication.Visible = False
                Dim docCount As Integer = 0

                'check to see if the temp directory exists on this partitcular user. If not, create it
                If Not System.IO.Directory.Exists(Globals.gUserSettingsPath & "Temp") Then
                    System.IO.Directory.CreateDirectory(Globals.gUserSettingsPath & "Temp")
                End If

                For Each pDoc As CaliberPrinting.PrintDocument In documents
                    Dim sDocInRTF As String = ""
                    Dim bGoCoding As Boolean = True
                    Dim bGoCERTIFIED As Boolean = False
                    filepath = pDoc.FilePathRTF
                    sDocInRTF = File.ReadAllText(pDoc.FilePathRTF)
                    docCount += 1
                    ' Both introductory letter types go to the certified master.
                    If pDoc.MailingType = AlmeVo.Enums.DelinquencyMailingTypes.ArmIntroductoryLetter Or pDoc.MailingType = AlmeVo.Enums.DelinquencyMailingTypes.NonArmIntroductoryLetter Then bGoCERTIFIED = True

                    'Order the delivery methods.  Only coding is included.  
                    'So, all, Coding, CODing PLUS ispmb go to the Master RTF (unless merging all, then all go to master RTF).  
                    If Not bMergeAll Then
                        Dim delmethod As AlmeVo.Enums.DeliveryMethods = AlmeVo.Enums.DeliveryMethods.Coding
                        ' The delivery method comes from a hidden header. Take the text before the
                        ' first "}", strip "{\rtf1\v{" and braces, then split on "|". For example,
                        ' "{\rtf1\v{A|B|3}" gives ["A","B","3"], so delmethod is 3. With no "}" at
                        ' all, Substring throws and the inner Catch handles it.
                        Dim tagsSplit As String() = sDocInRTF.Substring(0, sDocInRTF.IndexOf("}")).Replace("{\rtf1\v{", "").Replace("}", "").Split("|")
                        ' With fewer than three fields the method stays Coding. A non-numeric
                        ' third field makes CInt throw.
                        If tagsSplit.Length >= 3 Then delmethod = CInt(tagsSplit(2))
                        bGoCoding = (delmethod = AlmeVo.Enums.DeliveryMethods.Coding Or delmethod = AlmeVo.Enums.DeliveryMethods.ISPMB)
                    End If

                    'Do not merge intro letters into the main letter.
                    If pDoc.MailingType = AlmeVo.Enums.DelinquencyMailingTypes.ArmIntroductoryLetter And bGoCoding = True Then bGoCoding = False

                    ' An ArmIntroductoryLetter never reaches the main master, but a
                    ' NonArmIntroductoryLetter with a Coding or ISPMB method goes into both
                    ' masters.
                    If bGoCoding Then
                        ' The text is copied to a new temp file, so the source RTF is never opened
                        ' or changed by Word.
                        Dim _StackPath As String = Globals.gUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".rtf"
                        File.WriteAllText(_StackPath, sDocInRTF)
                        If doc Is Nothing Then
                            doc = officeApplication.Documents.Open("""" + _StackPath + """", False)
                        Else
                            ' The break is inserted at the end first. Content is then fetched
                            ' again and collapsed, so the file lands after the break and each
                            ' letter begins on a new page in its own section.
                            Dim range3 = doc.Content
                            range3.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                            range3.InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdSectionBreakNextPage)

                            Dim range2 = doc.Content
                            range2.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                            range2.InsertFile(_StackPath)
                        End If

                        '----raises an event at the end of every document merged
                        RaiseEvent DocumentMerged(docCount, documents.Count)
                    End If

                    ' Certified letters build a separate master in the same way, regardless of
                    ' delivery method.
                    If bGoCERTIFIED Then
                        Dim _CertStackPath As String = Globals.gUserSettingsPath & "temp\CERTIFIED" & Guid.NewGuid.ToString & ".rtf"
                        File.WriteAllText(_CertStackPath, sDocInRTF)

                        If docCERT Is Nothing Then
                            docCERT = officeApplication.Documents.Open("""" + _CertStackPath + """", False)
                        Else
                            Dim range3 = docCERT.Content
                            range3.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                            range3.InsertBreak(Microsoft.Office.Interop.Word.WdBreakType.wdSectionBreakNextPage)

                            Dim range2 = docCERT.Content
                            range2.Collapse(Microsoft.Office.Interop.Word.WdCollapseDirection.wdCollapseEnd)
                            range2.InsertFile(_CertStackPath)
                        End If

                        '----raises an event at the end of every document merged
                        RaiseEvent DocumentMerged(docCount, documents.Count)
                    End If
                Next

                'Close(and save) the document
                If docCERT IsNot Nothing Then
                    ' The path is returned only when at least one letter went to this master.
                    ' Otherwise the caller's value is left unchanged.
                    docCERT.SaveAs(masterCERTPath)
                    docCERT.Close(False)
                    docCERT = Nothing
                    masterCERTdocpath = masterCERTPath
                End If
                'Close(and save) the document
                If doc IsNot Nothing Then
                    doc.SaveAs(masterPath)
                    doc.Close(False)
                    masterdocpath = masterPath
                End If
            Catch ex As Exception
                ' Errors during merging close any open masters, show a message box and are not
                ' rethrown. Paths that were already assigned keep their values.
                Try
                    If docCERT IsNot Nothing Then docCERT.Close(False)
                    If doc IsNot Nothing Then doc.Close(False)
                Catch
                End Try
                MsgBox("Path:  " & masterPath & ControlChars.NewLine &
                      "FilePath:  " & filepath & ControlChars.NewLine & ControlChars.NewLine &
                      "Error:  " & ex.Message)
            End Try
        Catch ex As Exception
            ' Only errors outside the merge block, such as a failure in the message box, are
            ' logged and rethrown.
            LoggingService.WriteToDebugTrace(ex)
            Throw

        Finally
            'Stop the stopwatch
            sw.Stop()
            ' Timing is logged on every exit, including the early Exit Sub.
            LoggingService.LogMethodTime(MethodInfo.GetCurrentMethod(), sw)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all files from the user's temp folder
    ''' </summary>
    Public Function EmptyTempFolder() As Boolean
        'Removes all of the files from the user's temp folder
        Try
            ' GetFiles does not recurse into subfolders. The first file that cannot be deleted
            ' ends the loop and returns False, leaving the rest of the files in place. A missing
            ' folder also returns False.
            For Each tempFile As String In Directory.GetFiles(Globals.gUserSettingsPath & "temp")
                File.Delete(tempFile)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function IsFieldCodeInsideATable(rtf As String, tfc As Common_Objects.TemplateFieldCode) As Boolean
        ' The tagged form inserts the ID before the code's last character. For example, code
        ' "{NAME}" with ID 7 becomes "{NAME\v fc:7\v0}".
        Dim FCWithIdentifier As String = tfc.Code.Insert(tfc.Code.Length - 1, "\v fc:" & tfc.ID & "\v0")
        Dim findFC As Integer = rtf.IndexOf(FCWithIdentifier)
        ' A field code that is not in the text counts as outside a table.
        If findFC = -1 Then Return False
        Dim firstCellLocationAfterFC As Integer = rtf.IndexOf("\cell", findFC)
        ' \nestcell is searched only when no \cell appears after the field code.
        If firstCellLocationAfterFC = -1 Then firstCellLocationAfterFC = rtf.IndexOf("\nestcell", findFC)
        If firstCellLocationAfterFC = -1 Then Return False

        ' Despite its name, this looks forward from the field code. True means no \trowd follows,
        ' or the next \trowd comes after the next cell end, so the code sits in a row already
        ' defined.
        Dim firstRowLocationBeforeFC As Integer = rtf.IndexOf("\trowd", findFC)
        If firstRowLocationBeforeFC = -1 Or firstRowLocationBeforeFC > firstCellLocationAfterFC Then
            Return True
        End If
        Return False
    End Function

#End Region

End Module
