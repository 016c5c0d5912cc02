' Builds the HTML table fragments for the violation viewer. These are the column header rows, the
' sub-header rows for problem and violation listings, and the block that shows a violation's
' actions, notes and pictures. Each function appends markup to a StringBuilder and returns the
' finished string. LoadActionsNotesAndPictures calls DisplayActions, DisplayNotes and
' DisplayPictures first, so their row counts and heights can decide the rowspans and colspans it
' writes. Display options come from class fields such as bShowRequiredAction,
' bShowLatestActionOnly, bShowLastStatusChangeOrLetter and bShowLastActionPerson. Every function
' uses the same timing wrapper: log entry, start a stopwatch, log a fault and rethrow, then log
' the elapsed time in Finally.
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports AlmeVo

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Functions"

    ''' <summary>
    ''' Returns markup that starts with the actions cell and closes the row the caller already
    ''' opened, then adds a Notes row and a Pictures row only when those have content. c is the row
    ''' index used to alternate the background colour. The height passed in is handed straight to
    ''' DisplayActions, so the caller gets back the actions table height (rows × 20).
    ''' </summary>
    Private Function LoadActionsNotesAndPictures(ViolationID As Integer, c As Integer, bPics As Boolean, ByRef height As Integer)
        ' Entry logging records the arguments as they are on the way in, so height is logged
        ' before DisplayActions overwrites it.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {ViolationID, c, bPics, height}, False)
        Dim sWatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sb As StringBuilder

            Dim sActions As String

            Dim sNotes As String
            Dim sPictures As String

            Dim iCount As Integer
            Dim rows As Integer
            Dim iHeight As Integer
            Dim iPicHeight As Integer

            ' Filled by DisplayPictures and written into the Pictures row's height style. It
            ' starts at 0 so the value is defined before that call.
            Dim decMaxHeight As Decimal

            ' iCount becomes the actions cell's rowspan: 1 for the actions row itself, plus one
            ' each for a Notes row and a Pictures row. For example, notes present and no pictures
            ' gives rowspan 2.
            iCount = 1 'Default number of rows taken for Actions
            decMaxHeight = 0

            'Actions
            sActions = DisplayActions(ViolationID, rows, height)

            'Notes
            sNotes = DisplayNotes(ViolationID, 5, iHeight)

            'Pictures
            sPictures = DisplayPictures(ViolationID, 0, bPics, iPicHeight, decMaxHeight)

            ' A positive height from DisplayNotes is the only test for whether the Notes row is
            ' emitted further down, so this check and the one below must stay in step with those
            ' If blocks.
            If iHeight > 0 Then
                iCount = iCount + 1
            End If

            If iPicHeight > 0 Then
                iCount = iCount + 1
            End If

            'Start building the return string
            sb = New StringBuilder("      <td valign=""top"" style=""height:auto"" colspan=""4"" rowspan=""")
            ' The actions cell is a 4-column cell on the right, spanning down beside the Notes and
            ' Pictures rows. Closing </tr> here means the caller must have opened the row and
            ' written the cells to its left.
            sb.Append(iCount)
            sb.Append(""">")
            sb.Append(vbNewLine)
            sb.Append("         ")
            sb.Append(sActions)
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("   </tr>")
            sb.Append(vbNewLine)

            Dim count As Integer
            ' Notes take 8 columns. With the 3 leading cells and the 4 columns held by the actions
            ' cell, the row fills the 15-column grid.
            count = 12 - 4

            'Notes
            If iHeight > 0 Then
                ' The rowspan written onto this <tr> is the same iCount used for the actions cell.
                sb.Append("   <tr style=""height: 100%; background-color:")
                ' Alternating row shading: an even c gives the light blue, an odd c gives white.
                ' For example, c = 3 gives #FFFFFF. The same expression is repeated in the
                ' Pictures rows so every row of one violation shares one colour.
                sb.Append(IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
                sb.Append(""" rowspan=""")
                sb.Append(iCount)
                sb.Append(""">")
                sb.Append(vbNewLine)
                sb.Append("      <td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td align=""right"" valign=""top"" style=""font-size:9pt;"">")
                sb.Append(vbNewLine)
                sb.Append("         Notes:&nbsp;&nbsp;")
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
                sb.Append("      <td style=""height: 100%;"" valign=""top"" colspan=""")
                ' The Notes row has two blank cells and a label, then this cell. With 8 columns it
                ' totals 11, leaving 4 for the actions cell spanning down from above. The actions
                ' cell always spans this row, so it stays at 8, for 15 in total.
                sb.Append(count)
                sb.Append(""">")
                sb.Append(vbNewLine)
                sb.Append("         ")
                sb.Append(sNotes)
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
                sb.Append("   </tr>")
                sb.Append(vbNewLine)
            End If

            'Pictures
            If iPicHeight > 0 Then
                ' The Pictures section first emits an empty spacer row with the same shading.
                ' colspan 100 simply spans whatever columns the table has.
                sb.Append("   <tr style=""background-color:")
                sb.Append(IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
                sb.Append("""><td colspan=""100""></td></tr>")
                sb.Append("   <tr style=""height: ")
                ' decMaxHeight is appended as a bare number, with no unit, into the height style.
                sb.Append(decMaxHeight)
                sb.Append("; background-color:")
                sb.Append(IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
                sb.Append(""">")
                sb.Append(vbNewLine)
                sb.Append("      <td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td align=""right"" valign=""top"" style=""font-size:9pt;"">")
                sb.Append(vbNewLine)
                sb.Append("         Pictures:&nbsp;&nbsp;")
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
                sb.Append("      <td valign=""top"" colspan=""")
                ' With 3 or more action rows, the actions cell is assumed to still occupy the
                ' right 4 columns here. Pictures then get 8 columns and a 4-column filler is added
                ' below, for 3 + 8 + 4 = 15. With fewer action rows, pictures stretch across 12
                ' columns (3 + 12 = 15) and no filler is written.
                sb.Append(IIf(rows >= 3, 8, 12))
                sb.Append(""">")
                sb.Append(vbNewLine)
                sb.Append("         ")
                sb.Append(sPictures)
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
                ' This condition must match the colspan choice above, or the row would come out
                ' one 4-column cell short or long.
                If rows >= 3 Then
                    sb.Append("      <td colspan=""4"">&nbsp;</td>")
                    sb.Append(vbNewLine)
                End If
                sb.Append("   </tr>")
                sb.Append(vbNewLine)
            End If

            ' sb is only assigned after all three Display calls succeed. Any exception goes to the
            ' Catch block and is rethrown, so the function never returns a partial string.
            LoadActionsNotesAndPictures = sb.ToString

        Catch ex As Exception
            ' Log the fault with the method identity, then rethrow unchanged so the caller still
            ' sees the original exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on success and on failure alike, so every call logs its elapsed milliseconds
            ' under the same category.
            sWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Top header row for the list: a 2-column Unit or Lot label, then Address (4), Owner (3),
    ''' Group (3) and Preferred Language (3). That is 15 columns, matching the grid used by the
    ''' violation rows.
    ''' </summary>
    Private Function DrawMainHeaderUnit(bUnit As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {bUnit}, False)
        Dim sWatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sb As New StringBuilder("   <tr>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         ")
            ' bUnit only switches the first heading's text between "Unit" and "Lot"; the column
            ' layout stays the same.
            sb.Append(IIf(bUnit = True, "Unit", "Lot"))
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Address")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Owner")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Group")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Preferred Language")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("   </tr>")
            sb.Append(vbNewLine)

            DrawMainHeaderUnit = sb.ToString

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Sub-header for problem listings: St 1, WO # 2, Prob Date 1, Category 3, Problem 2, Action 1,
    ''' Sent 1, Due Date 1, and a blank last column. That adds up to 13 columns. Every heading cell
    ''' gets the same 1px solid black bottom border.
    ''' </summary>
    Private Function DrawSubHeaderProblem()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sWatch As Stopwatch = Stopwatch.StartNew
        Try
            ' The 9pt font on the row keeps the sub-header smaller than the main header, which
            ' sets no size.
            Dim sb As New StringBuilder("   <tr style=""font-size:9pt"">")
            sb.Append(vbNewLine)
            sb.Append("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         St")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         WO #")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Prob Date")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Category")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Problem")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Action")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""right"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Sent")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""right"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Due Date")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""right"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("&nbsp;")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("   </tr>")
            sb.Append(vbNewLine)

            DrawSubHeaderProblem = sb.ToString

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Sub-header for violation listings. Its column spans always add up to 15, whether or not the
    ''' Required Action column is shown.
    ''' </summary>
    Private Function DrawSubHeaderViolation()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sWatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sb As New StringBuilder("   <tr style=""font-size:9pt"">")
            sb.Append(vbNewLine)
            sb.Append("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         St")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Viol #")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Viol Date")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Due Date")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Category")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td colspan=""")
            ' Item is 2 columns wide when Required Action is shown and 3 when it is not. For
            ' example: 1+2+1+1+3+2+1+2+1+1 = 15 with it, and 1+2+1+1+3+3+2+1+1 = 15 without it.
            sb.Append(IIf(bShowRequiredAction, 2, 3))
            sb.Append(""" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Item")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)

            ' This check must use the same flag as the Item colspan above, or the row would no
            ' longer total 15 columns.
            If bShowRequiredAction Then
                sb.Append("      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"" nowrap=""true"">")
                sb.Append(vbNewLine)
                sb.Append("         Required Action")
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
            End If

            sb.Append("      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Action")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"" nowrap=""true"">")
            sb.Append(vbNewLine)
            sb.Append("         Action Date")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">")
            sb.Append(vbNewLine)
            sb.Append("         Fine")
            sb.Append(vbNewLine)
            sb.Append("      </td>")
            sb.Append(vbNewLine)
            sb.Append("   </tr>")
            sb.Append(vbNewLine)
            DrawSubHeaderViolation = sb.ToString

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Loads a violation's actions and renders them as a nested table, one line per action: a
    ''' bullet, the action text (optionally with who did it), the action date and any fine amount.
    ''' The row count and the pixel height (rows × 20) are passed back by reference so
    ''' LoadActionsNotesAndPictures can plan its layout.
    ''' </summary>
    Private Function DisplayActions(ViolationID As Integer, ByRef rows As Integer, ByRef height As Integer) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {ViolationID, rows, height}, False)
        Dim sWatch As Stopwatch = Stopwatch.StartNew
        Try

            Dim sb As New StringBuilder("")

            Dim ds As New DataSet
            Dim sSQL As String
            Dim sErrorMessage As String

            sErrorMessage = ""
            sSQL = ""

            ' Status-change/letter mode takes only the newest action of type 1 or 2 and joins
            ' Employees to get the creator's name. Because of the inner join, an action whose
            ' creator has no Employees row is left out. In that mode the Fines join, which only
            ' matches ActionType 4, can never match, so Amount is null. Otherwise all non-deleted
            ' actions are listed oldest first, or only the newest one when bShowLatestActionOnly
            ' is set (TOP 1 with DESC). In that case Employee is returned as an empty string.
            If bShowLastStatusChangeOrLetter Then
                'Just the most recent status change or letter
                sSQL = "SELECT TOP 1 va.*, f.Amount, e.FirstName + ' ' + e.LastName AS Employee FROM ViolationActions va INNER JOIN Employees e ON va.CreatedBy = e.EmployeeID LEFT JOIN Fines f ON va.ActionType = 4 AND va.RefType = 1 AND va.RefID = f.FineID WHERE va.IsDeleted = 0 AND va.ViolationID = " & xNullFunctions.iNull(ViolationID, 1, True) & " AND (va.ActionType = 1 OR va.ActionType = 2) ORDER BY va.ActionDate DESC"
            Else
                'Return All Actions or Just the most recent
                sSQL = "SELECT " & IIf(bShowLatestActionOnly = True, "TOP 1", "") & " va.*, f.Amount, '' AS Employee FROM ViolationActions va LEFT JOIN Fines f ON va.ActionType = 4 AND va.RefType = 1 AND va.RefID = f.FineID WHERE va.IsDeleted = 0 AND va.ViolationID = " & xNullFunctions.iNull(ViolationID, 1, True) & " ORDER BY va.ActionDate" & IIf(bShowLatestActionOnly = True, " DESC", "")
            End If

            ' The query goes through the shared Globals.DT helper into a table named "VA".
            ' Everything below reads that table by that name.
            Globals.DT.SelectFill(sSQL, "VA", ds, sErrorMessage)

            ' rows counts every returned record, including ones whose Action text is empty and is
            ' skipped in the loop below. Height and the caller's layout are still based on this
            ' full count.
            rows = ds.Tables("VA").Rows.Count
            ' Each action line is given 20px. For example, 3 actions gives a height of 60, used
            ' both here and in the table's inline style.
            height = rows * 20

            If rows > 0 Then
                ' The outer table is opened only when there is at least one record. That keeps the
                ' output empty for the "&nbsp;" fallback at the end.
                sb.Append("<table border=""0"" width=""100%"" cellpadding=""0"" cellspacing=""0"" style=""color:#8B0000; font-size:9pt;height:" & (rows * 20) & "px"">")
                sb.Append(vbNewLine)
            End If

            For Each rv As DataRow In ds.Tables("VA").Rows
                ' Records with blank Action text produce no line at all. They still count toward
                ' rows and height.
                If xNullFunctions.sNull(rv("Action"), 0, True) <> "" Then

                    sb.Append("   <tr>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" align=""center"" width=""10px"">•&nbsp;</td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" width=""63.05%"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    ' The action text comes from the database and is HTML-encoded before it goes
                    ' into the markup.
                    sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(rv("Action"), 0, True)))
                    ' The employee name is also encoded. It is shown in parentheses only when
                    ' bShowLastActionPerson is set.
                    sb.Append(IIf(bShowLastActionPerson = True, " (" & WebUtility.HtmlEncode(xNullFunctions.sNull(rv("Employee"), 0, True)) & ")", ""))

                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" width=""17%"" align=""right"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    ' A date at or below what dNull gives for Nothing is treated as missing and
                    ' shown as a non-breaking space. Any other date is printed as month and day
                    ' without leading zeros and a two-digit year.
                    sb.Append(IIf(xNullFunctions.dNull(rv("ActionDate"), 0, True) <= xNullFunctions.dNull(Nothing, 0, True), "&nbsp;", Format(xNullFunctions.dNull(rv("ActionDate"), 0, True), "M/d/yy")))
                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" width=""19%"" align=""right"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    ' A zero amount leaves the fine cell blank. Any other amount is formatted as
                    ' currency with a "$" symbol through Functions.FormatCurrency.
                    sb.Append(IIf(xNullFunctions.decNull(rv("Amount"), 0, True) = 0, "&nbsp;", Functions.FormatCurrency(xNullFunctions.decNull(rv("Amount"), 0, True),,,,, "$")))

                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("   </tr>")
                    sb.Append(vbNewLine)
                End If
            Next

            ' Closes the table only when it was opened above. Both checks use the same row count,
            ' so the tags stay balanced.
            If ds.Tables("VA").Rows.Count > 0 Then
                sb.Append("</table>")
            End If

            ' This trailing newline is always added. With no records it is the only content, which
            ' is what the check below looks for.
            sb.Append(vbNewLine)

            ' An empty result becomes "&nbsp;" so the actions cell still renders with content when
            ' the violation has no actions.
            If sb.ToString = vbNewLine Then
                DisplayActions = "&nbsp;"
            Else
                DisplayActions = sb.ToString
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

#End Region

End Class
