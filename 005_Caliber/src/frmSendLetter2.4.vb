' Builds a mailing list in a new Excel workbook from the grid's chosen recipients, applies saved
' column layout settings to the recipient grid, and renders an HTML report of letter send results.
' Export and RunSendLetterReport depend on cboTemplates for the current template. Export also
' reads ColumnPrefixes, dgMain and bExportCanceled, and RunSendLetterReport reads listResults.
' Each method logs entry, logs and rethrows any exception, and logs its elapsed time in a Finally
' block, so timing is recorded even on failure.
Imports Newtonsoft.Json
Imports Serilog
Imports System.Linq
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports Caliber.Enums

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Writes one header row and then one row per exported recipient. After the recipients come a
    ''' blank row and six summary rows with per-type counts and a total, and Excel is then shown to
    ''' the user. The workbook is never saved here, so the user owns it once it becomes visible.
    ''' </summary>
    Private Sub Export()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Data Hierarchy.Send Letter", False)
        Dim iStartTime As Stopwatch = Stopwatch.StartNew()

        ' Declared outside the Try so that the Finally block can see whether Excel is still owned
        ' by this method and must be quit.
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet

        Try
            xlApp = New Microsoft.Office.Interop.Excel.Application
            xlSheet = xlApp.Workbooks.Add().Worksheets(1)

            Dim iCountOwners As Integer = 0
            Dim iCountOccupants As Integer = 0
            Dim iCountRenters As Integer = 0
            Dim iCountClientContacts As Integer = 0
            Dim iCountVendors As Integer = 0

            Dim col As New ColumnPrefix
            ' Holds the prefix rule for the UnitNumber column. If ColumnPrefixes is Nothing or has
            ' no UnitNumber entry, it stays a freshly constructed ColumnPrefix.
            Dim UnitColPrefix As New ColumnPrefix
            If ColumnPrefixes IsNot Nothing Then
                For Each col In ColumnPrefixes
                    If col.ColumnName <> "LotNumber" _
                    AndAlso col.ColumnName = "UnitNumber" Then
                        UnitColPrefix = col
                    End If
                Next
            End If

            Dim iRowNum As Integer = 1
            ' Zero means no template is selected. The inclusion test below treats that case as
            ' postal, so every selected row is exported.
            Dim iCurrentTemplateID As Integer = 0
            If cboTemplates.SelectedItem IsNot Nothing Then
                iCurrentTemplateID = CType(cboTemplates.SelectedItem, Template).TemplateID
            End If

            xlSheet.Cells(iRowNum, 1).FormulaR1C1 = "Name"
            xlSheet.Cells(iRowNum, 2).FormulaR1C1 = "c/o"
            xlSheet.Cells(iRowNum, 3).FormulaR1C1 = "Address1"
            xlSheet.Cells(iRowNum, 4).FormulaR1C1 = "Address2"
            xlSheet.Cells(iRowNum, 5).FormulaR1C1 = "UnitNumber"
            xlSheet.Cells(iRowNum, 6).FormulaR1C1 = "City"
            xlSheet.Cells(iRowNum, 7).FormulaR1C1 = "State"
            xlSheet.Cells(iRowNum, 8).FormulaR1C1 = "ZipCode"
            xlSheet.Cells(iRowNum, 9).FormulaR1C1 = "Country"
            xlSheet.Cells(iRowNum, 10).FormulaR1C1 = "Owner"
            xlSheet.Cells(iRowNum, 11).FormulaR1C1 = "Occupant"
            xlSheet.Cells(iRowNum, 12).FormulaR1C1 = "Renter"
            xlSheet.Cells(iRowNum, 13).FormulaR1C1 = "ClientContact"
            xlSheet.Cells(iRowNum, 14).FormulaR1C1 = "Vendor"
            xlSheet.Range(xlSheet.Cells(iRowNum, 1), xlSheet.Cells(iRowNum, 14)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous

            iRowNum += 1

            For Each r As DataGridViewRow In dgMain.Rows
                ' Exit Sub leaves before the totals are written. The Finally block still runs,
                ' closes the hidden Excel application and logs the elapsed time.
                If bExportCanceled = True Then
                    Exit Sub
                End If
                ' Only rows for which bNull returns True on the first cell are exported; all other
                ' rows are skipped without counting.
                If bNull(r.Cells(0).Value) Then

                    Dim srecip As SendLetterRecipient = CType(r.Tag, SendLetterRecipient)
                    Dim dm As DeliveryMethods = srecip.GetDeliveryMethod(iCurrentTemplateID)
                    ' A row goes to the postal list when printing is chosen, when no template is
                    ' selected, or when the recipient's delivery method for this template is
                    ' Postal or Both. An email-only recipient is left out unless the print option
                    ' is checked.
                    If rPrint.Checked _
                    Or iCurrentTemplateID = 0 _
                    Or dm = DeliveryMethods.Postal _
                    Or dm = DeliveryMethods.Both Then
                        ' Each account is counted once, in the first matching category in the
                        ' order owner, renter, occupant. The Y flags written below can still mark
                        ' several of those columns for the same row. A RefType other than these
                        ' three is written to the sheet but not counted in any total.
                        Select Case srecip.RefType
                            Case ObjectTypes.Account
                                If srecip.IsOwner Then
                                    iCountOwners += 1
                                ElseIf srecip.IsRenter Then
                                    iCountRenters += 1
                                Else 'occupant only
                                    iCountOccupants += 1
                                End If
                            Case ObjectTypes.Contact
                                iCountClientContacts += 1
                            Case ObjectTypes.Vendor
                                iCountVendors += 1
                        End Select

                        ' The leading apostrophe makes Excel store each value as literal text. Zip
                        ' codes keep their leading zeros, and a value starting with "=" is not
                        ' evaluated as a formula.
                        xlSheet.Cells(iRowNum, 1).FormulaR1C1 = "'" & srecip.DisplayName
                        xlSheet.Cells(iRowNum, 2).FormulaR1C1 = "'" & srecip.InCareOf
                        xlSheet.Cells(iRowNum, 3).FormulaR1C1 = "'" & srecip.MailingAddress.Address1
                        xlSheet.Cells(iRowNum, 4).FormulaR1C1 = "'" & srecip.MailingAddress.Address2
                        Dim UnitPrefix As String = UnitColPrefix.Prefix
                        ' The prefix is added only when both the prefix and the unit number are
                        ' non-empty. This also guarantees the Substring calls below never run on
                        ' an empty prefix.
                        If UnitPrefix <> "" And srecip.MailingAddress.UnitNumber <> "" Then
                            ' With IfNotExists set, the prefix is trimmed to avoid doubling. For
                            ' prefix "Apt #" and unit "#5", the unit starts with the prefix's last
                            ' character, so the prefix becomes "Apt " and the cell reads "Apt #5".
                            ' A unit of "Apt #5" takes the ElseIf branch, the prefix becomes
                            ' empty, and the cell again reads "Apt #5".
                            If UnitColPrefix.IfNotExists Then
                                If srecip.MailingAddress.UnitNumber.StartsWith(UnitPrefix.Substring(UnitPrefix.Length - 1, 1)) Then
                                    UnitPrefix = UnitPrefix.Substring(0, UnitPrefix.Length - 1)
                                ElseIf srecip.MailingAddress.UnitNumber.StartsWith(UnitPrefix) Then
                                    UnitPrefix = ""
                                End If
                            End If
                        Else
                            UnitPrefix = ""
                        End If
                        xlSheet.Cells(iRowNum, 5).FormulaR1C1 = "'" + UnitPrefix + srecip.MailingAddress.UnitNumber
                        xlSheet.Cells(iRowNum, 6).FormulaR1C1 = "'" & srecip.MailingAddress.City
                        xlSheet.Cells(iRowNum, 7).FormulaR1C1 = "'" & srecip.MailingAddress.State
                        xlSheet.Cells(iRowNum, 8).FormulaR1C1 = "'" & srecip.MailingAddress.Zip
                        xlSheet.Cells(iRowNum, 9).FormulaR1C1 = "'" & srecip.MailingAddress.Country
                        Select Case srecip.RefType
                            Case ObjectTypes.Account
                                If srecip.IsOwner Then
                                    xlSheet.Cells(iRowNum, 10).FormulaR1C1 = "Y"
                                End If
                                If srecip.IsOccupant Then
                                    xlSheet.Cells(iRowNum, 11).FormulaR1C1 = "Y"
                                End If
                                If srecip.IsRenter Then
                                    xlSheet.Cells(iRowNum, 12).FormulaR1C1 = "Y"
                                End If
                            Case ObjectTypes.Contact
                                xlSheet.Cells(iRowNum, 13).FormulaR1C1 = "Y"
                            Case ObjectTypes.Vendor
                                xlSheet.Cells(iRowNum, 14).FormulaR1C1 = "Y"
                        End Select

                        iRowNum += 1
                    End If
                End If
            Next

            ' Skips one row so that a blank line separates the recipient rows from the summary
            ' block.
            iRowNum += 1
            xlSheet.Cells(iRowNum, 1).FormulaR1C1 = "Owners:"
            xlSheet.Cells(iRowNum, 2).FormulaR1C1 = iCountOwners
            xlSheet.Cells(iRowNum + 1, 1).FormulaR1C1 = "Renters:"
            xlSheet.Cells(iRowNum + 1, 2).FormulaR1C1 = iCountRenters
            xlSheet.Cells(iRowNum + 2, 1).FormulaR1C1 = "Occupants:"
            xlSheet.Cells(iRowNum + 2, 2).FormulaR1C1 = iCountOccupants
            xlSheet.Cells(iRowNum + 3, 1).FormulaR1C1 = "Client Contacts:"
            xlSheet.Cells(iRowNum + 3, 2).FormulaR1C1 = iCountClientContacts
            xlSheet.Cells(iRowNum + 4, 1).FormulaR1C1 = "Vendors:"
            xlSheet.Cells(iRowNum + 4, 2).FormulaR1C1 = iCountVendors
            xlSheet.Cells(iRowNum + 5, 1).FormulaR1C1 = "Total Mailings"
            ' The total is the sum of the five category counts. It therefore matches the number of
            ' exported rows only when every row has one of the three counted RefTypes.
            xlSheet.Cells(iRowNum + 5, 2).FormulaR1C1 = iCountOwners + iCountRenters + iCountOccupants + iCountClientContacts + iCountVendors
            xlSheet.Range(xlSheet.Cells(iRowNum + 5, 1), xlSheet.Cells(iRowNum + 5, 2)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous

            For i = 10 To 14
                xlSheet.Columns(i).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Next

            xlSheet.Columns.AutoFit()
            xlApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            xlApp.Visible = True
            ' Clearing the reference stops the Finally block from quitting Excel, so the workbook
            ' the user is now looking at stays open. If an exception occurs before this line,
            ' Finally closes the hidden instance without prompting.
            xlApp = Nothing

            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            ' Rethrowing with a bare Throw keeps the original stack trace for the caller after the
            ' fault is logged.
            Throw
        Finally
            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = False
                xlApp.Quit()
                xlApp = Nothing
            End If
            iStartTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, iStartTime.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try

    End Sub

    ''' <summary>
    ''' Applies each saved setting in mColSett to the grid column with the same name, setting its
    ''' position and visibility. Settings are applied in list order. Assigning a DisplayIndex in a
    ''' DataGridView shifts the other columns, so a later setting can move a column that an earlier
    ''' setting already placed.
    ''' </summary>
    Private Sub SetColumns()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Data Hierarchy.Send Letter", False)
        Dim iStartTime As Stopwatch = Stopwatch.StartNew()
        Try
            For Each col As ColumnSettings.ColSetting In mColSett.Columns
                For Each gridCol As DataGridViewColumn In dgMain.Columns
                    ' The inner loop stops at the first name match, so each setting affects at
                    ' most one matching column.
                    If col.ColumnName = gridCol.Name Then
                        gridCol.DisplayIndex = col.DisplayIndex
                        gridCol.Visible = col.Visible
                        Exit For
                    ElseIf col.ColumnName = colSelect.Name Then
                        gridCol.DisplayIndex = 0
                    End If
                Next
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            iStartTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, iStartTime.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a standalone HTML page that shows the selected template's name, then a table of
    ''' successful sends, then a table of failed sends with their reasons. The page opens in a
    ''' non-modal report viewer. A template must be selected, because t1.Name is read without a null
    ''' check.
    ''' </summary>
    Private Sub RunSendLetterReport()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Data Hierarchy.Send Letter", False)
        Dim iStartTime As Stopwatch = Stopwatch.StartNew()

        Try
            Dim t1 As Common_Objects.Template = CType(cboTemplates.SelectedItem, Template)

            Dim hasSuccess As Boolean = False
            Dim hasFailure As Boolean = False

            ' A single pass sets flags that decide whether each section gets a table or the text
            ' [NONE]. The loop exits early once both outcomes have been seen.
            For Each r As SendLetterResult In listResults
                If r.Success = True Then
                    hasSuccess = True
                Else
                    hasFailure = True
                End If
                If hasSuccess And hasFailure Then Exit For
            Next

            Dim sHTML As New System.Text.StringBuilder
            sHTML.AppendLine("<html>" + vbCrLf)
            sHTML.AppendLine("<body style=""font-family:Arial; "">" + vbCrLf)
            sHTML.AppendLine("  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" + vbCrLf)
            sHTML.AppendLine("    <tr>" + vbCrLf)
            sHTML.AppendLine("      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" + vbCrLf)
            sHTML.AppendLine("        Send Letter Report</td>" + vbCrLf)
            sHTML.AppendLine("    </tr>" + vbCrLf)
            sHTML.AppendLine("    <tr>" + vbCrLf)
            sHTML.AppendLine("      <td colspan=""5"" align=""center"">" + vbCrLf)
            sHTML.AppendLine("        " + Today + "</td>" + vbCrLf)
            sHTML.AppendLine("    </tr>" + vbCrLf)
            sHTML.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" + vbCrLf)
            sHTML.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" + vbCrLf)
            sHTML.AppendLine("    <tr><td colspan=""5"">Template:&nbsp;&nbsp;" + t1.Name + "<br /><br /></td></tr>" + vbCrLf)
            sHTML.AppendLine("    <tr>" + vbCrLf)
            sHTML.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" + vbCrLf)
            sHTML.AppendLine("        This letter was sent successfully to the following recipients:&nbsp;&nbsp;</td>" + vbCrLf)
            sHTML.AppendLine("    </tr>" + vbCrLf)
            sHTML.AppendLine("    <tr>" + vbCrLf)
            sHTML.AppendLine("      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" + vbCrLf)
            If hasSuccess Then
                sHTML.AppendLine("        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" + vbCrLf)
                sHTML.AppendLine("          <tr>" + vbCrLf)
                sHTML.AppendLine("              <td nowrap><u>Delivery Method</u></td>" + vbCrLf)
                sHTML.AppendLine("              <td><u>Recipient</u></td>" + vbCrLf)
                sHTML.AppendLine("              <td><u>Address</u></td>" + vbCrLf)
                sHTML.AppendLine("          </tr>" + vbCrLf)
                ' The counter advances for every result, including ones this section does not
                ' show, so row shading follows each result's position in listResults. For the
                ' results success, failure, success, the two success rows are positions 1 and 3
                ' and are both shaded AliceBlue.
                Dim iRowNum As Integer = 0
                For Each r As SendLetterResult In listResults
                    iRowNum += 1
                    If r.Success Then
                        ' IIf evaluates both branches and returns Object, which the & operator
                        ' turns back into the colour name.
                        sHTML.AppendLine("          <tr style=""background-color:" & IIf(iRowNum Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf)
                        sHTML.AppendLine("              <td>" + r.DeliveryMethod.ToString + "</td>" + vbCrLf)
                        sHTML.AppendLine("              <td nowrap>" + r.Recipient + "</td>" + vbCrLf)
                        sHTML.AppendLine("              <td nowrap>" + r.Address + "</td>" + vbCrLf)
                        sHTML.AppendLine("          </tr>" + vbCrLf)
                    End If
                Next
                sHTML.AppendLine("        </table>" + vbCrLf)
            Else
                sHTML.AppendLine("[NONE]" + vbCrLf)
            End If
            sHTML.AppendLine("        </td>" + vbCrLf)
            sHTML.AppendLine("    </tr>" + vbCrLf)
            sHTML.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" + vbCrLf)
            sHTML.AppendLine("    <tr>" + vbCrLf)
            sHTML.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" + vbCrLf)
            sHTML.AppendLine("        Letters to the following recipients failed:&nbsp;&nbsp;</td>" + vbCrLf)
            sHTML.AppendLine("    </tr>" + vbCrLf)
            sHTML.AppendLine("    <tr>" + vbCrLf)
            sHTML.AppendLine("      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" + vbCrLf)
            If hasFailure Then
                sHTML.AppendLine("        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" + vbCrLf)
                sHTML.AppendLine("          <tr>" + vbCrLf)
                sHTML.AppendLine("              <td nowrap><u>Delivery Method</u></td>" + vbCrLf)
                sHTML.AppendLine("              <td><u>Recipient</u></td>" + vbCrLf)
                sHTML.AppendLine("              <td><u>Address</u></td>" + vbCrLf)
                sHTML.AppendLine("              <td><u>Reason for Failure</u></td>" + vbCrLf)
                sHTML.AppendLine("          </tr>" + vbCrLf)
                ' Uses the same positional striping as the success table, so the shading of failed
                ' rows depends on where they sit in listResults.
                Dim iRowNum As Integer = 0
                For Each r As SendLetterResult In listResults
                    iRowNum += 1
                    If Not r.Success Then
                        sHTML.AppendLine("          <tr style=""background-color:" & IIf(iRowNum Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf)
                        sHTML.AppendLine("              <td>" + r.DeliveryMethod.ToString + "</td>" + vbCrLf)
                        sHTML.AppendLine("              <td nowrap>" + r.Recipient + "</td>" + vbCrLf)
                        sHTML.AppendLine("              <td nowrap>" + r.Address + "</td>" + vbCrLf)
                        ' FailReason and the other fields are inserted as they are, so any markup
                        ' they contain becomes part of the page.
                        sHTML.AppendLine("              <td>" + r.FailReason + "</td>" + vbCrLf)
                        sHTML.AppendLine("          </tr>" + vbCrLf)
                    End If
                Next
                sHTML.AppendLine("        </table>" + vbCrLf)
            Else
                sHTML.AppendLine("[NONE]" + vbCrLf)
            End If
            sHTML.AppendLine("        </td>" + vbCrLf)
            sHTML.AppendLine("    </tr>" + vbCrLf)
            sHTML.AppendLine("  </table>" + vbCrLf)
            sHTML.AppendLine("</body>" + vbCrLf)
            sHTML.AppendLine("</html>" + vbCrLf)
            ' The viewer receives the finished HTML and the report type. Show returns at once,
            ' leaving the viewer open on its own.
            Dim rpt As New Reports.frmReportViewer(sHTML.ToString, ReportTypes.SendLetterReport)
            rpt.Show()
            ' Processes pending window messages so the new viewer can paint before this method
            ' returns to its caller.
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            iStartTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, iStartTime.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub


End Class
