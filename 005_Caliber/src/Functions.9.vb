' Builds and displays HTML reports of letter-sending outcomes, wraps a Word view/edit dialog, logs
' errors to a file, runs small database lookups, rounds currency and resizes DevExpress dock
' panels. Both report builders scan the result list once to decide which sections need a table,
' then loop over the full list once per section, so a result appears in exactly one section based
' on its Success flag. The Word helpers rely on a shared active document: ViewEditDocument opens
' it, and the dialog's RefreshDocument event can reload it through ReloadOpenDocument while the
' dialog is up. ResizeDockPanels finds the panels stacked inward of a given panel and shifts their
' sizes by the same amount the panel grows or shrinks.
Imports APClasses.APFunctions
Imports System.IO
Imports System.Reflection
Imports AlmeVo
Imports CaliberData.CaliberFunctions
Imports ReportGenUtility.ReportFunctions
Imports DevExpress.XtraBars.Docking
Imports ArcClasses
Imports Alerts.AlertsClass

Partial Module Functions
    ''' <summary>
    ''' Runs the sendletter report to display to the user
    ''' </summary>
    ''' <param name="listResults">List of send letter results</param>
    ''' <param name="TemplateName">Name of template used to produce letters</param>
    Public Sub RunSendLetterReport(ByVal listResults As List(Of Common_Objects.SendLetterResult), ByVal TemplateName As String)

        ' Entry is logged with both arguments under the "Shared.Letter Documents" category, and
        ' the Finally block logs the elapsed time under the same category, so every call produces
        ' a timed log pair even when it throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Letter Documents", New Object() {listResults, TemplateName}, False)

        ' Started before the Try so the Finally block can always stop it and report the duration.
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim htmlText As String = ""
            Dim anySuccessfulLetterSent As Boolean = False
            Dim anyFailedLetterSent As Boolean = False
            Dim iCount As Integer = 0

            ' One pass decides whether the success and failure sections each need a table or just
            ' "[NONE]"; an empty list leaves both flags False and produces "[NONE]" in both
            ' sections.
            For Each result As Common_Objects.SendLetterResult In listResults
                If result.Success Then
                    anySuccessfulLetterSent = True
                Else
                    anyFailedLetterSent = True
                End If

                ' Once both kinds have been seen nothing more can change, so the scan stops early.
                If anySuccessfulLetterSent And anyFailedLetterSent Then
                    Exit For
                End If
            Next

            htmlText &= "<html>" & vbNewLine
            htmlText &= "<body style=""font-family:Arial; "">" & vbNewLine
            htmlText &= "  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbNewLine
            htmlText &= "    <tr>" & vbNewLine
            htmlText &= "      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbNewLine
            htmlText &= "        Send Letter Report</td>" & vbNewLine
            htmlText &= "    </tr>" & vbNewLine
            htmlText &= "    <tr>" & vbNewLine
            htmlText &= "      <td colspan=""5"" align=""center"">" & vbNewLine
            ' Today is converted with the current culture's date format, so the report header
            ' follows the user's regional settings.
            htmlText &= "        " & CType(Today, String) & "</td>" & vbNewLine
            htmlText &= "    </tr>" & vbNewLine
            htmlText &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbNewLine
            htmlText &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbNewLine
            htmlText &= "    <tr><td colspan=""5"">Template:&nbsp;&nbsp;" & TemplateName & "<br /><br /></td></tr>" & vbNewLine
            htmlText &= "    <tr>" & vbNewLine
            htmlText &= "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbNewLine
            htmlText &= "        This letter was sent successfully to the following recipients:&nbsp;&nbsp;</td>" & vbNewLine
            htmlText &= "    </tr>" & vbNewLine
            htmlText &= "    <tr>" & vbNewLine
            htmlText &= "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbNewLine

            ' Without any successes the section gets the literal text "[NONE]" inside the cell
            ' instead of a table.
            If anySuccessfulLetterSent Then
                htmlText &= "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbNewLine
                htmlText &= "          <tr>" & vbNewLine
                htmlText &= "              <td nowrap><u>Delivery Method</u></td>" & vbNewLine
                htmlText &= "              <td><u>Recipient</u></td>" & vbNewLine
                htmlText &= "              <td><u>Address</u></td>" & vbNewLine
                htmlText &= "          </tr>" & vbNewLine

                ' The counter advances for every result in the list, not only the rows written, so
                ' shading follows a result's position in the whole list; for example, successes at
                ' positions 1 and 3 are both AliceBlue.
                iCount = 0
                For Each sendLetterResult As Common_Objects.SendLetterResult In listResults
                    iCount += 1
                    If sendLetterResult.Success Then
                        ' Odd positions get AliceBlue and even positions White.
                        htmlText &= "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbNewLine
                        ' A suffix is added only for Fax or Printer delivery when either a
                        ' third-party printer with a non-empty name was used or the letter was
                        ' saved as a file, because And binds tighter than Or here. The suffix
                        ' shows "via <printer>" whenever Used3rdPartyPrinter is true and otherwise
                        ' "Saved to File"; for example, Printer with printer name P1 gives
                        ' "Printer ( via P1)".
                        htmlText &= "              <td>" & sendLetterResult.DeliveryMethod.ToString() & IIf((sendLetterResult.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Fax Or sendLetterResult.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.Printer) And (sendLetterResult.Used3rdPartyPrinter And sendLetterResult.PrinterName <> "" Or sendLetterResult.SavedAsFile), " ( " & IIf(sendLetterResult.Used3rdPartyPrinter, "via " & sendLetterResult.PrinterName, "Saved to File") & ")", "") & "</td>" & vbNewLine
                        htmlText &= "              <td nowrap>" & sendLetterResult.Recipient & "</td>" & vbNewLine
                        htmlText &= "              <td nowrap>" & sendLetterResult.Address & "</td>" & vbNewLine
                        htmlText &= "          </tr>" & vbNewLine
                    End If
                Next
                htmlText &= "        </table>" & vbNewLine
            Else
                ' Same placeholder as the success section when no letter failed.
                htmlText &= "[NONE]"
            End If

            htmlText &= "        </td>" & vbNewLine
            htmlText &= "    </tr>" & vbNewLine

            htmlText &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbNewLine

            htmlText &= "    <tr>" & vbNewLine
            htmlText &= "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbNewLine
            htmlText &= "        Letters to the following recipients failed:&nbsp;&nbsp;</td>" & vbNewLine
            htmlText &= "    </tr>" & vbNewLine
            htmlText &= "    <tr>" & vbNewLine
            htmlText &= "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbNewLine

            If anyFailedLetterSent Then
                htmlText &= "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbNewLine
                htmlText &= "          <tr>" & vbNewLine
                htmlText &= "              <td nowrap><u>Delivery Method</u></td>" & vbNewLine
                htmlText &= "              <td><u>Recipient</u></td>" & vbNewLine
                htmlText &= "              <td><u>Address</u></td>" & vbNewLine
                htmlText &= "              <td><u>Reason for Failure</u></td>" & vbNewLine
                htmlText &= "          </tr>" & vbNewLine

                iCount = 0
                For Each sendLetterResult As Common_Objects.SendLetterResult In listResults
                    iCount += 1
                    If Not sendLetterResult.Success Then
                        htmlText &= "          <tr style=""background-color:" & IIf(iCount Mod 2 = 1, "AliceBlue", "White") & """>" & vbNewLine
                        htmlText &= "              <td>" & sendLetterResult.DeliveryMethod.ToString() & "</td>" & vbNewLine
                        htmlText &= "              <td nowrap>" & sendLetterResult.Recipient & "</td>" & vbNewLine
                        htmlText &= "              <td nowrap>" & sendLetterResult.Address & "</td>" & vbNewLine
                        htmlText &= "              <td>" & sendLetterResult.FailReason & "</td>" & vbNewLine
                        htmlText &= "          </tr>" & vbNewLine
                    End If
                Next
                htmlText &= "        </table>" & vbNewLine
            Else
                htmlText &= "[NONE]"
            End If

            htmlText &= "        </td>" & vbNewLine
            htmlText &= "    </tr>" & vbNewLine

            htmlText &= "  </table>" & vbNewLine
            htmlText &= "</body>" & vbNewLine
            htmlText &= "</html>" & vbNewLine

            ' The finished HTML goes to the shared report viewer as a SendLetterReport titled
            ' "Send Letter Report".
            ReportGenUtility.Functions.ShowReportViewer(htmlText, AlmeVo.Enums.ReportTypes.SendLetterReport, "Send Letter Report")
            Application.DoEvents()

        Catch ex As Exception
            ' The fault is logged and then rethrown unchanged, so callers still see the original
            ' exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Letter Documents")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the sendletter report to display to the user
    ''' </summary>
    ''' <param name="listResults">List of send letter results</param>
    ''' <param name="TemplateName">Name of template used to produce letters</param>
    Public Sub RunSendLetterReportBulkPrint(ByVal listResults As List(Of Common_Objects.SendLetterResult), ByVal TemplateName As String)

        ' Produces the same two-section report as RunSendLetterReport, but every row also gets a
        ' Template column taken from each result, the header shows no template line, there is no
        ' method-time logging, and the viewer form is created and shown directly.
        Dim htmlText As String = ""
        Dim anySuccessfulLetterSent As Boolean = False
        Dim anyFailedLetterSent As Boolean = False
        Dim iCount As Integer = 0

        For Each result As Common_Objects.SendLetterResult In listResults
            If result.Success Then
                anySuccessfulLetterSent = True
            Else
                anyFailedLetterSent = True
            End If

            If anySuccessfulLetterSent And anyFailedLetterSent Then
                Exit For
            End If
        Next

        htmlText &= "<html>" & vbNewLine
        htmlText &= "<body style=""font-family:Arial; "">" & vbNewLine
        htmlText &= "  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbNewLine
        htmlText &= "    <tr>" & vbNewLine
        htmlText &= "      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbNewLine
        htmlText &= "        Send Letter Report</td>" & vbNewLine
        htmlText &= "    </tr>" & vbNewLine
        htmlText &= "    <tr>" & vbNewLine
        htmlText &= "      <td colspan=""5"" align=""center"">" & vbNewLine
        htmlText &= "        " & CType(Today, String) & "</td>" & vbNewLine
        htmlText &= "    </tr>" & vbNewLine
        htmlText &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbNewLine
        htmlText &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbNewLine
        htmlText &= "    <tr>" & vbNewLine

        htmlText &= "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbNewLine
        htmlText &= "        This letter was sent successfully to the following recipients:&nbsp;&nbsp;</td>" & vbNewLine
        htmlText &= "    </tr>" & vbNewLine
        htmlText &= "    <tr>" & vbNewLine
        htmlText &= "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbNewLine

        If anySuccessfulLetterSent Then
            htmlText &= "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbNewLine
            htmlText &= "          <tr>" & vbNewLine
            htmlText &= "              <td nowrap><u>Delivery Method</u></td>" & vbNewLine
            htmlText &= "              <td><u>Recipient</u></td>" & vbNewLine
            htmlText &= "              <td><u>Address</u></td>" & vbNewLine
            ' Each result carries its own template name, so a bulk run can mix templates in one
            ' report.
            htmlText &= "              <td><u>Template</u></td>" & vbNewLine
            htmlText &= "          </tr>" & vbNewLine

            iCount = 0
            For Each sendLetterResult As Common_Objects.SendLetterResult In listResults
                iCount += 1
                If sendLetterResult.Success Then
                    ' Shading uses the position in the whole list, as in the single-template
                    ' report.
                    htmlText &= "          <tr style=""background-color:" & IIf((iCount Mod 2) = 1, "AliceBlue", "White") & """>" & vbNewLine
                    htmlText &= "              <td>" & sendLetterResult.DeliveryMethod.ToString() & "</td>" & vbNewLine
                    htmlText &= "              <td nowrap>" & sendLetterResult.Recipient & "</td>" & vbNewLine
                    htmlText &= "              <td nowrap>" & sendLetterResult.Address & "</td>" & vbNewLine
                    htmlText &= "              <td nowrap>" & sendLetterResult.TemplateName & "</td>" & vbNewLine
                    htmlText &= "          </tr>" & vbNewLine
                End If
            Next
            htmlText &= "        </table>" & vbNewLine
        Else
            htmlText &= "[NONE]"
        End If

        htmlText &= "        </td>" & vbNewLine
        htmlText &= "    </tr>" & vbNewLine

        htmlText &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbNewLine

        htmlText &= "    <tr>" & vbNewLine
        htmlText &= "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbNewLine
        htmlText &= "        Letters to the following recipients failed:&nbsp;&nbsp;</td>" & vbNewLine
        htmlText &= "    </tr>" & vbNewLine
        htmlText &= "    <tr>" & vbNewLine
        htmlText &= "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbNewLine

        If anyFailedLetterSent Then
            htmlText &= "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbNewLine
            htmlText &= "          <tr>" & vbNewLine
            htmlText &= "              <td nowrap><u>Delivery Method</u></td>" & vbNewLine
            htmlText &= "              <td><u>Recipient</u></td>" & vbNewLine
            htmlText &= "              <td><u>Address</u></td>" & vbNewLine
            htmlText &= "              <td><u>Template</u></td>" & vbNewLine
            htmlText &= "              <td><u>Reason for Failure</u></td>" & vbNewLine
            htmlText &= "          </tr>" & vbNewLine

            iCount = 0
            For Each sendLetterResult As Common_Objects.SendLetterResult In listResults
                iCount += 1
                If Not sendLetterResult.Success Then
                    htmlText &= "          <tr style=""background-color:" & IIf((iCount Mod 2) = 1, "AliceBlue", "White") & """>" & vbNewLine
                    htmlText &= "              <td>" & sendLetterResult.DeliveryMethod.ToString() & "</td>" & vbNewLine
                    htmlText &= "              <td nowrap>" & sendLetterResult.Recipient & "</td>" & vbNewLine
                    htmlText &= "              <td nowrap>" & sendLetterResult.Address & "</td>" & vbNewLine
                    htmlText &= "              <td nowrap>" & sendLetterResult.TemplateName & "</td>" & vbNewLine
                    htmlText &= "              <td>" & sendLetterResult.FailReason & "</td>" & vbNewLine
                    htmlText &= "          </tr>" & vbNewLine
                End If
            Next
            htmlText &= "        </table>" & vbNewLine
        Else
            htmlText &= "[NONE]"
        End If

        htmlText &= "        </td>" & vbNewLine
        htmlText &= "    </tr>" & vbNewLine

        htmlText &= "  </table>" & vbNewLine
        htmlText &= "</body>" & vbNewLine
        htmlText &= "</html>" & vbNewLine

        ' Show is non-modal, so this method returns while the viewer stays open.
        Dim frmRptBulkPrint As New Reports.frmReportViewer(htmlText, AlmeVo.Enums.ReportTypes.SendLetterReport)
        frmRptBulkPrint.Show()
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Opens document in MS Word and allows user to view/edit a document and make changes to it before saving
    ''' </summary>
    ''' <param name="file">Path of document to view/edit</param>
    ''' <param name="eMsg">Error message</param>
    ''' <returns>True if document was successfully saved, false if document cancelled or not successful</returns>
    Public Function ViewEditDocument(ByVal [file] As String, ByRef eMsg As String) As Boolean

        'Open document
        OpenDocumentInWord([file])

        'Show ViewEditDoc Dialog
        Dim dlgEditDoc As New CaliberPrinting.frmViewEditDocument([file])

        ' While the dialog is open it can ask for the document to be reloaded from disk; the
        ' handler is detached on every exit path below.
        AddHandler dlgEditDoc.RefreshDocument, AddressOf ReloadOpenDocument

        eMsg = ""

        ' OK means the user wants to keep the edits; any other result closes the Word document
        ' without saving.
        If dlgEditDoc.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' A successful save detaches the handler and returns True; a failed save falls through
            ' and returns False.
            If SaveActiveDocument(eMsg, False) Then
                RemoveHandler dlgEditDoc.RefreshDocument, AddressOf ReloadOpenDocument
                Return True
            Else
                ' A failed save with an empty message shows no box and simply returns False.
                If eMsg <> "" Then
                    MsgBox("An error occurred while saving this document.  The error was:  " & eMsg, MsgBoxStyle.Exclamation, "Save Document Error")
                End If
            End If

        Else
            ' The message from the close call is overwritten, so callers see only "Document
            ' cancelled by user." after a cancel.
            CloseActiveDocumentWithoutSaving(eMsg)
            eMsg = "Document cancelled by user."
        End If

        ' Reached on both cancel and failed save, so the handler is removed before False is
        ' returned.
        RemoveHandler dlgEditDoc.RefreshDocument, AddressOf ReloadOpenDocument

        Return False

    End Function


    ''' <summary>
    ''' Closes the active document and reopens it in MS Word
    ''' </summary>
    ''' <param name="file">Path of document to view/edit</param>
    Private Sub ReloadOpenDocument(ByRef [file] As String)

        ' The close message is collected but not passed on; a reload reports no errors to the
        ' dialog.
        Dim eMsg As String = ""
        CloseActiveDocumentWithoutSaving(eMsg)
        ' Word processes are ended after the close and before the reopen, so the file is opened in
        ' a fresh Word instance.
        KillWordProcesses()
        OpenDocumentInWord([file])

    End Sub

    ''' <summary>
    ''' Logs an error based on the parameters
    ''' </summary>
    ''' <param name="errorString">Error to be loaded into the error file</param>
    ''' <param name="methodName">Method that the error occurred</param>
    Public Function LogError(ByVal errorString As String, Optional ByVal methodName As String = "") As Boolean

        ' With logging turned off nothing is written.
        If gErrorLoggingIsOn Then
            ' Each entry is one line such as "<timestamp>:  (MethodName)  message", and the method
            ' part is left out when methodName is empty. The file path is joined directly to
            ' gUserSettingsPath, so that path must end with a directory separator, and
            ' File.AppendAllText creates the file if it does not exist yet.
            Dim errString As String = Now.ToString & ":  " & IIf(methodName <> "", "(" & methodName & ")  ", "") & errorString & vbCrLf
            File.AppendAllText(gUserSettingsPath & "CaliberErrors.log", errString)
        End If

    End Function

    ''' <summary>
    ''' Returns the manager name for the given client by looking in the AssignmentLog table
    ''' </summary>
    Public Function GetManagerName(ByVal ClientID As Integer) As String
        Dim mgrName As String = ""
        Dim sErrOut As String = ""
        Dim sSQL As String = ""

        ' Zero or negative IDs skip the query and return an empty string.
        If ClientID > 0 Then
            sSQL = "SELECT e.FirstName + ' ' + e.LastName AS ManagerName FROM EmployeeAssignments ea INNER JOIN Employees e ON ea.EmployeeID = e.EmployeeID " & _
                "WHERE ea.IsDeleted = 0 AND e.IsDeleted = 0 AND ea.AssignmentType = 0 AND ea.RefType = 1 AND ea.RefID = " & xNullFunctions.iNull(ClientID, 1, True)

            ' The manager name is first name and last name joined by a space, from non-deleted
            ' assignment rows of type 0 on reference type 1 that point to this client. If the
            ' lookup finds nothing, mgrName keeps its empty starting value unless
            ' DT.SelectScalarString changes it.
            DT.SelectScalarString(sSQL, mgrName, sErrOut)
        End If

        Return mgrName
    End Function

    ''' <summary>
    ''' Wrapper for the stored procedure and mapping back to a posting code object
    ''' </summary>
    ''' <param name="PostingCodeID">The ID of the Posting Code being retrieved</param>
    Public Function GetPostingCodeFromID(ByVal PostingCodeID As Integer) As CaliberData.PostingCode
        ' The result stays Nothing when the fill fails or the procedure returns no rows.
        Dim ds As New DataSet, sErrOut As String = ""
        Dim myPostingCode As CaliberData.PostingCode = Nothing
        Dim sSQL As String = ""
        sSQL = "EXEC LoadPostingCode " & xNullFunctions.iNull(PostingCodeID, 1, True)

        If DT.SelectFill(sSQL, "PC", ds, sErrOut) Then

            'load the result into the myPostingCode object
            'should only be one record anyway.
            For Each dr As DataRow In ds.Tables("PC").Rows
                ' Each row replaces the previous object, so if several rows come back the last one
                ' is returned.
                myPostingCode = New CaliberData.PostingCode(dr)
            Next
        End If

        Return myPostingCode
    End Function

    ''' <summary>
    ''' Rounds a decimal to a currency amount
    ''' </summary>
    ''' <param name="rndOption">Indicates what type of rounding to do</param>
    ''' <param name="amt">Amount being rounded</param>
    ''' <returns>New rounded amount</returns>
    Public Function RoundCurrency(ByVal rndOption As Common_Objects.BillingRecord.RoundingOptions, ByVal amt As Decimal) As Decimal

        ' An option not listed here falls out of the Select and returns the Decimal default.
        Select Case rndOption
            Case Common_Objects.BillingRecord.RoundingOptions.AllowDecimalFractions
                Return amt
            Case Common_Objects.BillingRecord.RoundingOptions.RoundToNearestWholeDollar
                ' Int floors toward negative infinity, so adding 0.5 rounds halves upward; for
                ' example 2.5 becomes 3, 2.4 becomes 2, and -2.5 becomes -2.
                Return Microsoft.VisualBasic.Int(amt + 0.5)
            Case Common_Objects.BillingRecord.RoundingOptions.RoundUpToNearestWholeDollar
                ' Whole amounts are returned unchanged; otherwise adding 1 before flooring rounds
                ' up, so 2.3 becomes 3 and -2.3 becomes -2.
                If (Microsoft.VisualBasic.Int(amt) = amt) Then
                    Return amt
                Else
                    Return Microsoft.VisualBasic.Int(amt + 1.0)
                End If
            Case Common_Objects.BillingRecord.RoundingOptions.RoundDownToNearestWholeDollar
                ' Flooring moves negative amounts away from zero, so -2.3 becomes -3.
                Return Microsoft.VisualBasic.Int(amt)
        End Select

    End Function

    ''' <summary>
    ''' Gets the posting date of the general ledger transaction
    ''' </summary>
    Public Function GetPostingDateFromGLTransactionID(ByVal glID As Integer) As Date

        Dim sErrOut As String = ""
        ' This starting value is returned when the query finds no row, unless
        ' DT.SelectScalarObject changes it.
        Dim postingDate As Date = dNull(Nothing, 0, True)
        Dim sSQL As String = ""
        sSQL = "SELECT TOP 1 PostingDate FROM GeneralLedger WHERE TransactionID = " & xNullFunctions.iNull(glID, 1, True)
        Globals.DT.SelectScalarObject(sSQL, postingDate, "d", sErrOut)
        ' Going through ToShortDateString and back drops the time part, so callers get midnight of
        ' the posting day.
        Return CDate(postingDate.ToShortDateString)
    End Function

    ''' <summary>
    ''' get the index of a Telerik control searching by Name
    ''' </summary>
    Public Function GetTelerikControlIndexFromName(ByVal pc As Control.ControlCollection, ByVal rd2Name As String) As Integer

        ' -1 means the name was not found anywhere in the tree.
        Dim TelControlIndex As Integer = -1

        For Each ctrl As Control In pc
            If ctrl.Name = rd2Name Then
                ' The index is taken from the collection that holds the match, so a control found
                ' at a nested level gets an index within its own parent's collection, not within
                ' pc.
                TelControlIndex = pc.IndexOf(ctrl)
            Else
                'no luck, try drilling down a level
                TelControlIndex = GetTelerikControlIndexFromName(ctrl.Controls, rd2Name)
            End If

            'first hit should be good.
            If TelControlIndex >= 0 Then Exit For

        Next

        ' Search is depth-first in collection order: each control is checked, then its children,
        ' before moving to the next sibling, and the first match wins.
        Return TelControlIndex
    End Function

    ''' <summary>
    ''' Checks that the specified dockpanel has a parent and a dock manager
    ''' </summary>
    ''' <param name="dp">A DX dockpanel</param>
    Public Function ResizeDevExpressToolbox(ByRef dp As DockPanel, ByVal sizeValue As Integer) As Boolean
        ' Only reading the two properties is attempted; sizeValue is not used.
        Try
            'Do we have a dptoolbox?
            Dim tbParent As Control = dp.Parent, dpManager As DockManager = dp.DockManager
            ' True whenever both properties can be read, even if either is Nothing; False only
            ' when reading them throws, for example when dp is Nothing.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resizes all docked panels that are of the same docking style as the parameter
    ''' Made from code in the ShortcutInitialize Sub
    ''' </summary>
    ''' <param name="dpX">The panel that needs resizing</param>
    ''' <param name="sizeValue">The value that will be used to resize</param>
    Public Sub ResizeDockPanels(ByRef dpX As DockPanel, ByVal sizeValue As Integer)
        ' The sizeValue var is so the user can customize the width from a CaliberSetting

        If dpX.Dock = DockingStyle.Fill And TypeOf (dpX.Parent) Is DockPanel Then
            ' A panel filling a parent DockPanel is sized through that parent, and because dpX is
            ' ByRef the caller's variable is switched to the parent too.
            dpX = CType(dpX.Parent, DockPanel)
        End If

        ' Only visible panels docked to an edge are resized; filled and floating panels are left
        ' as they are.
        If dpX.Visibility = DockVisibility.Visible And Not dpX.Dock = DockingStyle.Fill And dpX.Dock <> DockingStyle.Float Then
            ' horiz is true for Top and Bottom docking, where height is the size that changes; for
            ' Left and Right the width changes.
            Dim drawer As List(Of DockPanel) = New List(Of DockPanel),
                horiz As Boolean = ((dpX.Dock = DockingStyle.Top) Or (dpX.Dock = DockingStyle.Bottom)),
                rootPanels As DockPanelCollection = Nothing

            ' Neighbours are looked for among the dock manager's root panels when dpX is one of
            ' them.
            If dpX.DockManager.RootPanels.Contains(dpX) Then
                rootPanels = dpX.DockManager.RootPanels
            Else
                ' For a nested panel, the children of dpX's parent panel are collected into the
                ' root collection of a new DockManager so they can be searched the same way as
                ' root panels.
                Dim dm As DockManager = New DockManager()
                For index = 0 To dpX.ParentPanel.Count - 1
                    dm.RootPanels.AddRange({dpX.ParentPanel(index)}) ' i have no idea why they made add from the root panel preventing static calls to add
                Next
                rootPanels = dm.RootPanels
            End If

            ' The drawer collects visible panels on the same edge that sit further inward than
            ' dpX: below it for Top, above it for Bottom, right of it for Left, left of it for
            ' Right.
            For Each dpTool As DockPanel In rootPanels
                If dpTool.Dock = dpX.Dock And dpTool IsNot dpX And
                dpTool.Visibility = DockVisibility.Visible Then
                    If _
                        ((dpX.Dock = DockingStyle.Top And (dpTool.Location.Y > dpX.Location.Y)) Or
                         (dpX.Dock = DockingStyle.Bottom And (dpTool.Location.Y < dpX.Location.Y))) Or
                        ((dpX.Dock = DockingStyle.Left And (dpTool.Location.X > dpX.Location.X)) Or
                         (dpX.Dock = DockingStyle.Right And (dpTool.Location.X < dpX.Location.X))) Then
                        drawer.Add(dpTool)
                    End If
                End If
            Next

            ' Each edge gets its own sorter setting so the drawer is ordered before sizes are
            ' adjusted; any other docking style leaves all sizes unchanged.
            Dim toolSorter As DockPanelSorter = Nothing
            Select Case dpX.Dock
                Case DockingStyle.Top : toolSorter = New DockPanelSorter(False, True)
                Case DockingStyle.Bottom : toolSorter = New DockPanelSorter(True, True)
                Case DockingStyle.Left : toolSorter = New DockPanelSorter(False, False)
                Case DockingStyle.Right : toolSorter = New DockPanelSorter(True, False)
                Case Else : Exit Sub
            End Select
            drawer.Sort(toolSorter)

            ' The original size is saved because the shrink branch changes dpX before it adjusts
            ' the other panels.
            Dim origSizeValue As Integer = CInt(IIf(horiz, dpX.Height, dpX.Width))
            ' If current dim is less than the sizeValue. Recalc properly the other toolboxes in the group
            If (horiz And (dpX.Height < sizeValue)) Or (Not horiz And (dpX.Width < sizeValue)) Then
                ' dpX is still at its old size inside this loop, so each panel gains the same
                ' amount; for example, growing a height of 100 to 150 adds 50 to every drawer
                ' panel before dpX is set to 150.
                For Each dpTool As DockPanel In drawer
                    If horiz Then dpTool.Height += (sizeValue - dpX.Height) Else dpTool.Width += (sizeValue - dpX.Width)
                Next
                ' The target panel is resized last when growing.
                If horiz Then dpX.Height = sizeValue Else dpX.Width = sizeValue
            Else ' dim is > size value
                ' When shrinking, the panels are adjusted in reverse sorted order, after dpX has
                ' been set to its new size.
                drawer.Reverse()
                ' An equal size also lands here and results in a change of zero.
                If horiz Then dpX.Height = sizeValue Else dpX.Width = sizeValue
                For Each dpTool As DockPanel In drawer
                    ' The saved original gives a fixed delta; for example, shrinking from 200 to
                    ' 150 takes 50 off every drawer panel.
                    If horiz Then dpTool.Height -= (origSizeValue - sizeValue) Else dpTool.Width -= (origSizeValue - sizeValue)
                Next
            End If

        End If

    End Sub

End Module
