' Payment viewer form logic that prints pipe-delimited text pages, turns the date-range radio
' buttons and pickers into a start/end range, exports the payments listed in the grid to an XML
' file, and sets the grid's context menu to fit the selected payment. pd_PrintPage keeps reading
' from the shared streamToPrint across calls, one call per page. The three pickers and
' radioButton_CheckedChanged share mBControlOpen, so value changes made while a picker's dropdown
' is open are ignored until CloseUp recomputes the range into dt_All, dt_Start and dt_End. All
' five methods log entry, faults and elapsed time through MethodTimeLogger and rethrow any
' exception.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports APVBCheckPrinting
Imports APVBCentralDispersing
Imports ControlsLib
Imports APClasses.Payment
Imports System.Windows.Forms
Imports APClasses
Imports AlmeVo
Imports AlmeVo.xNullFunctions

Partial Public Class frmPaymentViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Called once per printed page, with each call picking up streamToPrint where the previous
    ''' page stopped. Each line must split on "|" into at least four fields, because s(3) is read.
    ''' Fields past the fourth are not printed. The title docName is drawn at the top margin in
    ''' titleFont.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                               New Object() {sender, ev}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim linesPerPage As Decimal = 0
            Dim yPos As Decimal = 0
            Dim yMargin As Decimal = 0
            Dim xPos As Decimal = 0

            Dim linesPrinted As Integer = 0
            Dim line As String = Nothing
            Dim s() As String

            linesPerPage = 0
            xPos = ev.MarginBounds.Left
            yMargin = ev.MarginBounds.Top
            line = Nothing
            Dim firstRow As Boolean = True

            ' Fixed column offsets from the left margin. For example, a left margin of 100 puts
            ' the four columns at 100, 250, 350 and 600.
            Dim x1 As Integer = xPos + 150
            Dim x2 As Integer = xPos + 250
            Dim x3 As Integer = xPos + 500
            yPos = 0
            ' This is the number of whole lines that fit between the margins below the title. For
            ' example, a 900-unit margin height and a 15-unit font line give 56.
            linesPerPage = Math.Floor(CDec((ev.MarginBounds.Height - 50) / printFont.GetHeight(ev.Graphics)))
            ev.Graphics.DrawString(docName, titleFont, Brushes.Black, xPos, yMargin)
            ' Rows start 50 units below the title, which matches the 50 units taken off the height
            ' when linesPerPage is computed.
            yMargin = yMargin + 50
            While linesPrinted < linesPerPage
                line = streamToPrint.ReadLine()
                ' When the stream runs out mid-page, the loop ends early and line stays Nothing,
                ' so no further page is requested below.
                If line Is Nothing Then Exit While
                s = line.Split("|")
                ' Rows are spaced one font height apart from the shifted margin. For example, with
                ' yMargin 150 and a 15-unit font, the third row (linesPrinted 2) lands at 180.
                yPos = yMargin + (linesPrinted * printFont.GetHeight(ev.Graphics))
                ' firstRow is local and starts True on every call, so the first line printed on
                ' each page is underlined, not only the stream's first line.
                If firstRow Then
                    firstRow = False
                    Using underlineFont As New Font(printFont, FontStyle.Underline), fmt As New StringFormat
                        ev.Graphics.DrawString(s(0), underlineFont, Brushes.Black, xPos, yPos, fmt)
                        ev.Graphics.DrawString(s(1), underlineFont, Brushes.Black, x1, yPos, fmt)
                        ev.Graphics.DrawString(s(2), underlineFont, Brushes.Black, x2, yPos, fmt)
                        ev.Graphics.DrawString(s(3), underlineFont, Brushes.Black, x3, yPos, fmt)
                    End Using
                Else
                    Using fmt As New StringFormat
                        ev.Graphics.DrawString(s(0), printFont, Brushes.Black, xPos, yPos, fmt)
                        ev.Graphics.DrawString(s(1), printFont, Brushes.Black, x1, yPos, fmt)
                        ev.Graphics.DrawString(s(2), printFont, Brushes.Black, x2, yPos, fmt)
                        ev.Graphics.DrawString(s(3), printFont, Brushes.Black, x3, yPos, fmt)
                    End Using
                End If
                linesPrinted = linesPrinted + 1
            End While
            ' A non-Nothing line means the loop stopped on the line count rather than at the end
            ' of the stream, so another page is requested when more text remains in the stream.
            If line IsNot Nothing AndAlso streamToPrint.Peek() <> -1 Then
                ev.HasMorePages = True
            Else
                ' With no more pages requested, the print job ends after this page.
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            ' A bare Throw rethrows the logged exception with its original stack trace.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                             "AP.Payment Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Handles the dropdowns of all three pickers. The flag makes radioButton_CheckedChanged ignore
    ''' the ValueChanged events raised while the user moves through the calendar.
    ''' </summary>
    Private Sub dpBetween1_DropDown(ByVal sender As Object, ByVal e As EventArgs) _
        Handles dpBetween2.DropDown, dpBetween1.DropDown, dpSince.DropDown
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                               New Object() {sender, e}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Open date picker
            mBControlOpen = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                             "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The flag must be cleared before the range is recomputed, or radioButton_CheckedChanged would
    ''' return without doing anything. The sender here is a picker, so the picker branch runs once
    ''' with the final value.
    ''' </summary>
    Private Sub dpBetween_CloseUp(ByVal sender As Object, ByVal e As EventArgs) _
        Handles dpBetween2.CloseUp, dpBetween1.CloseUp, dpSince.CloseUp
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                               New Object() {sender, e}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Close
            mBControlOpen = False
            radioButton_CheckedChanged(sender, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                             "AP.Payment Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Sets dt_All, dt_Start and dt_End, and only while no picker dropdown is open. Each radio
    ''' button also raises CheckedChanged when it is unchecked, but only the newly checked one
    ''' changes the range. Every bounded range ends at 11:59:59 PM of its last day.
    ''' </summary>
    Private Sub radioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles dpBetween2.ValueChanged, dpBetween1.ValueChanged, dpSince.ValueChanged,
    rdToday.CheckedChanged, rdLastYear.CheckedChanged, rdThisYear.CheckedChanged, rdLastQuarter.CheckedChanged,
    rdThisQuarter.CheckedChanged, rdLastMonth.CheckedChanged, rdThisMonth.CheckedChanged, rdLastWeek.CheckedChanged,
    rdThisWeek.CheckedChanged, rdYesterday.CheckedChanged, rdAll.CheckedChanged

        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                               New Object() {sender, e}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            If mBControlOpen = False Then
                If TypeOf sender Is RadioButton Then
                    If CType(sender, RadioButton).Checked Then
                        Select Case sender.Name
                            Case "rdAll"
                                dt_All = True
                                dt_Start = dNull(Nothing, 0, True)
                                dt_End = dNull(Nothing, 0, True)
                            Case "rdToday"
                                dt_All = False
                                ' ToShortDateString drops the time, so the range covers today from
                                ' its start through 11:59:59 PM.
                                dt_Start = Now.ToShortDateString
                                dt_End = CDate(dt_Start & " 11:59:59 PM")
                            Case "rdYesterday"
                                dt_All = False
                                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                                dt_End = CDate(dt_Start & " 11:59:59 PM")
                            Case "rdThisWeek"
                                dt_All = False
                                ' Weekday with Sunday as the first day gives 1 for Sunday through
                                ' 7 for Saturday, so this steps back to the latest Sunday. For
                                ' example, on a Wednesday (4) it goes back 3 days, and the end is
                                ' 6 days later, Saturday at 11:59:59 PM.
                                dt_Start = DateAdd(DateInterval.Day, 1 - Weekday(Now, FirstDayOfWeek.Sunday), Now).ToShortDateString
                                dt_End = CDate(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM")
                            Case "rdLastWeek"
                                dt_All = False
                                ' The same Sunday moved back 7 days, so the range runs from the
                                ' previous Sunday through the previous Saturday.
                                dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, 1 - Weekday(Now, FirstDayOfWeek.Sunday), Now)).ToShortDateString
                                dt_End = CDate(DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM")
                            Case "rdThisMonth"
                                dt_All = False
                                ' For the month, quarter and year cases, this method does not set
                                ' the bounds itself. It passes both fields to
                                ' SharedObjects.Functions.GetDateRangeFromNow with the matching
                                ' DateRangeTypes value.
                                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisMonth, dt_Start, dt_End)
                            Case "rdLastMonth"
                                dt_All = False
                                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastMonth, dt_Start, dt_End)
                            Case "rdThisQuarter"
                                dt_All = False
                                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisQuarter, dt_Start, dt_End)
                            Case "rdLastQuarter"
                                dt_All = False
                                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastQuarter, dt_Start, dt_End)
                            Case "rdThisYear"
                                dt_All = False
                                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.ThisYear, dt_Start, dt_End)
                            Case "rdLastYear"
                                dt_All = False
                                SharedObjects.Functions.GetDateRangeFromNow(DateRangeTypes.LastYear, dt_Start, dt_End)
                            ' Runs from the chosen date through the end of today.
                            Case "rdSince"
                                dt_All = False
                                dt_Start = dpSince.Value.ToShortDateString
                                dt_End = CDate(Now.ToShortDateString & " 11:59:59 PM")
                            Case "rdBetween"
                                dt_All = False
                                ' The start comes from the first Between picker and the end comes
                                ' from the second.
                                dt_Start = dpBetween1.Value.ToShortDateString
                                dt_End = CDate(dpBetween2.Value.ToShortDateString & " 11:59:59 PM")
                        End Select
                    End If
                Else
                    ' Senders that are not radio buttons are the three pickers, reached through
                    ' ValueChanged or the CloseUp call. The name is read late-bound. A picker sets
                    ' the range whether or not its radio button is checked.
                    Dim datePickerName = sender.name
                    Select Case datePickerName
                        Case "dpSince"
                            dt_All = False
                            dt_Start = dpSince.Value.ToShortDateString
                            dt_End = CDate(Now.ToShortDateString & " 11:59:59 PM")

                        ' Either Between picker recomputes the whole range from both pickers.
                        Case "dpBetween1", "dpBetween2"
                            dt_All = False
                            dt_Start = dpBetween1.Value.ToShortDateString
                            dt_End = CDate(dpBetween2.Value.ToShortDateString & " 11:59:59 PM")
                    End Select
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                             "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter from every payment in the grid, loads the matching data through a stored
    ''' procedure, and saves it as XML to a file the user picks.
    ''' </summary>
    Private Sub btnExportToXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnExportToXML.Click

        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                               New Object() {sender, e}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            Dim ds As New DataSet
            Dim errString As String = ""
            Dim wc As String = ""
            Dim xml As String = ""
            Dim qString As String = ""
            Dim infs As System.IO.FileStream
            Dim sw2 As System.IO.StreamWriter

            ' Every row's Tag must hold a Payment. For two rows with IDs 5 and 9, the filter
            ' becomes "(p.PaymentID = 5 OR p.PaymentID = 9)" once it is closed below.
            For Each dgr As DataGridViewRow In dgMain.Rows
                If wc = "" Then
                    wc = "(p.PaymentID = " & iNull(CType((dgr.Tag), Payment).PaymentID, 1, True)
                Else
                    wc &= " OR p.PaymentID = " & iNull(CType((dgr.Tag), Payment).PaymentID, 1, True)
                End If
            Next

            ' An empty grid leaves wc empty, so nothing is queried, no dialog opens and no file is
            ' written.
            If wc <> "" Then
                wc &= ")"
                ' The whole filter text goes through sNull and is appended as the procedure's
                ' argument.
                qString = "EXEC LoadPaymentsForXML " & sNull(wc, 1, True)

                ' Fills a "Payment" table in ds. When this returns False, errString is not shown
                ' and the handler simply ends.
                If Globals.DT.SelectFill(qString, "Payment", ds, errString) Then
                    xml = Functions.DatasetXML(ds).InnerXml
                    ' The save dialog opens only when the XML is non-empty, and cancelling it
                    ' writes nothing.
                    If xml <> "" AndAlso sfd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' FileMode.Create replaces any existing file of that name. The writer is
                        ' flushed before the stream is closed so its buffered text reaches the
                        ' file.
                        infs = New System.IO.FileStream(sfd1.FileName, IO.FileMode.Create)
                        sw2 = New System.IO.StreamWriter(infs)
                        sw2.Write(xml)
                        sw2.Flush()
                        infs.Flush()
                        infs.Close()
                        ' If the form was opened with ShowDialog, setting DialogResult closes it
                        ' with OK after a successful save.
                        Me.DialogResult = DialogResult.OK
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                             "AP.Payment Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The context menu is removed first, so it shows only when the first selected row qualifies.
    ''' Other selected rows are not considered.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.Payment Viewer",
                                               New Object() {sender, e}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            dgMain.ContextMenuStrip = Nothing
            If dgMain.SelectedRows.Count > 0 Then
                Dim pmt As Payment
                ' Assumes the row Tag holds a Payment, as the export handler does.
                pmt = dgMain.SelectedRows(0).Tag
                ' The menu applies only to check payments whose GL account passes either bank
                ' test. Or and And do not short-circuit, so both bank functions run on every
                ' selection.
                If (Common_Objects.CommonFunctions.BankIsQUAVENO(pmt.PaymentGLAccountID1, False) Or Common_Objects.CommonFunctions.IsBankIntegrationPartner(pmt.PaymentGLAccountID1)) And pmt.PaymentType1 = AlmeVo.Enums.PaymentTypes.Checks Then
                    dgMain.ContextMenuStrip = ContextMenuStrip1
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                             "AP.Payment Viewer")
        End Try
    End Sub
End Class
