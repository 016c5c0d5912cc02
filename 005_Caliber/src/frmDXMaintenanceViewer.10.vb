' Builds the HTML fragments that show a problem's notes and pictures, writes the two header rows
' of an Excel detailed listing, and turns the current viewer settings into a readable filter
' summary. Every method uses the same wrapper: it logs entry with its arguments, times itself with
' a stopwatch, logs and rethrows any fault, and logs the elapsed time in Finally. The note and
' picture builders read rows through DT and return "&nbsp;" when they produce nothing, so a caller
' placing the text in an HTML cell always gets some content. Both builders also report a count
' back through a ByRef argument. DisplayPictures writes a JPEG copy of each picture under
' gUserSettingsPath and links it with a file URL. The filter summary depends on fMain's selected
' node and the shared vs settings object.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid

Imports Excel = Microsoft.Office.Interop.Excel
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraGrid.Localization
Imports DevExpress.Utils.MVVM
Imports System.ComponentModel
Imports DevExpress.XtraNavBar
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraGrid.Views.Tile
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports Caliber.Base.Constants
Imports DevExpress.Pdf.Native.BouncyCastle.Utilities
Imports DevExpress.XtraSpellChecker.Dialogs
Imports System.Drawing.Text
Imports DevExpress.DataAccess.ObjectBinding
Imports DevExpress.XtraTreeList.Data
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.LookAndFeel.Helpers
Imports Caliber.Base
Imports DevExpress.DataProcessing
Imports DevExpress.XtraEditors.DXErrorProvider

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Private Methods "

    ''' <summary>
    ''' Display the notes in Report Format
    ''' </summary>
    Private Function DisplayNotes(ByVal ProblemID As Integer, ByVal Type As Integer, ByRef rows As Integer) As String

        ' The rows argument is logged with the value the caller passed in, before this method
        ' replaces it.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", New Object() {ProblemID, Type, rows}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim sReturn As String = ""
            Dim sSQL As String
            Dim sError As String = ""
            Dim ProblemNotesDataSet As New DataSet

            ' The procedure receives the type, the problem ID and the _ShowNonBoardOK flag in that
            ' order, each passed through the null helpers before being joined into the statement
            ' text.
            sSQL = "EXEC [GetViewerLogNotes] " & iNull(Type, 1) & ", " & iNull(ProblemID, 1) & ", " & bNull(_ShowNonBoardOK, 1)
            DT.SelectFill(sSQL, "Notes", ProblemNotesDataSet, sError)
            ' If the fill leaves no "Notes" table, the method returns a lone non-breaking space
            ' and rows keeps the caller's value.
            If ProblemNotesDataSet.Tables("Notes") Is Nothing Then Return "&nbsp;"
            If ProblemNotesDataSet.Tables("Notes").Rows.Count > 0 Then
                sReturn &= "<table border=""0"" width=""100%"" cellspacing=""0"" style=""color:#000000; font-size:9pt;"">" & vbCrLf
            End If

            ' The caller receives the note count through the ByRef parameter, including zero when
            ' the table is empty.
            rows = ProblemNotesDataSet.Tables("Notes").Rows.Count


            For Each dr As DataRow In ProblemNotesDataSet.Tables("Notes").Rows
                Dim sNote As String = sNull(dr("Note"))
                ' A NoteDate not later than the value dNull gives for Nothing is treated as no
                ' date and left blank. Any other date becomes "(month/day/two-digit year)" with no
                ' leading zeros.
                Dim sDate As String = IIf(dNull(dr("NoteDate")) <= dNull(Nothing), "", "(" & Format(dNull(dr("NoteDate")), "M/d/yy") & ")")

                Dim sReportNote As String = ""
                ' sReportNote is always empty before this line, so the first IIf adds nothing. The
                ' note is HTML-encoded so characters such as < and & in the text cannot break the
                ' table. A period is added unless the note already ends with one. For example, a
                ' blank date and the note "Replaced filter" give " Replaced filter.".
                sReportNote = IIf(sReportNote <> "", " ", "") & sDate & " " & System.Net.WebUtility.HtmlEncode(sNote) & IIf(sNote.EndsWith("."), "", ".")

                If sReportNote <> "" Then
                    sReturn &= "   <tr>" & vbCrLf
                    sReturn &= "      <td valign=""top"" style=""font-size:9pt;"">" & vbCrLf
                    sReturn &= "         " & sReportNote & vbCrLf
                    sReturn &= "      </td>" & vbCrLf
                    sReturn &= "   </tr>" & vbCrLf
                End If

            Next

            If ProblemNotesDataSet.Tables("Notes").Rows.Count > 0 Then
                sReturn &= "</table>" & vbCrLf
            End If

            ' An empty result becomes a non-breaking space so the caller's cell is never empty.
            If sReturn = "" Then
                sReturn = "&nbsp;"
            End If

            Return sReturn

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Function
    ''' <summary>
    ''' Display Pictures in a Grid
    ''' </summary>
    Private Function DisplayPictures(ByVal ProblemID As Integer, ByVal Type As Integer, ByVal bPics As Boolean, ByRef numPics As Integer) As String
        ' numPics is logged with its incoming value; it is only assigned at the end.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", New Object() {ProblemID, Type, bPics, numPics}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim sReturn As String = ""
            Dim sError As String = ""
            Dim NumOfPics As Integer = 0

            ' When bPics is False no query runs, numPics is set to zero and the result is
            ' "&nbsp;".
            If bPics = True Then
                ' This is the length in pixels of the longer side of every thumbnail; the shorter
                ' side is scaled to keep the aspect ratio.
                Dim dSize As Decimal = 100 ' Dimensions for the pictures.
                Dim PicRecsDataSet As New DataSet

                ' Errors in this block are caught and stored in sError rather than rethrown.
                ' Pictures appended before a failure are kept, and numPics counts only those.
                Try

                    'Retrieve Pictures and Display them
                    Dim sSQL As String = "SELECT PicRecID, PicRecType, RefType, RefID, [FileName], Author, [Version] FROM PicsAndRecs " _
                                        & "WHERE IsDeleted = 0 AND PicRecType = 0 AND RefType = " & Type & " " _
                                        & "AND RefID = " & iNull(ProblemID, 1) & " ORDER BY DateCreated"
                    ' Only non-deleted records with PicRecType 0 for the given RefType and RefID
                    ' are returned, oldest first. Type is concatenated as is, while ProblemID goes
                    ' through iNull.
                    DT.SelectFill(sSQL, "Pics", PicRecsDataSet, sError)

                    For Each dr As DataRow In PicRecsDataSet.Tables("Pics").Rows
                        Dim bPicRec As Byte() = Nothing
                        Dim objMemoryStream As New MemoryStream
                        Dim drawImage As Bitmap = Nothing

                        ' The BLOB for this PicRecID is loaded into bPicRec by reference. A record
                        ' that comes back as Nothing is skipped and not counted.
                        DT.DownloadObject(bPicRec, "PicsandRecs", _
                            "PicRecID", "PicRecBLOB", iNull(dr("PicRecID"), 0), sError)

                        If bPicRec IsNot Nothing Then
                            objMemoryStream.Write(bPicRec, 0, bPicRec.Length)
                            drawImage = New Bitmap(objMemoryStream)
                            objMemoryStream.Close()
                            objMemoryStream.Dispose()
                            objMemoryStream = Nothing
                            'Collect Garbage
                            GCwrap.Collect()

                            'Set the dimensions of the pictures
                            Dim PicHeight As Decimal
                            Dim PicWidth As Decimal
                            ' The longer side becomes dSize and the other side is scaled to match.
                            ' A 400 wide by 300 high image gives width 100 and height 300/400*100
                            ' = 75. A 300 wide by 600 high image gives width 50 and height 100.
                            If drawImage.Height > drawImage.Width Then
                                PicWidth = System.Convert.ToDecimal(drawImage.Width / drawImage.Height * dSize)
                                PicHeight = dSize
                            Else
                                PicHeight = System.Convert.ToDecimal(drawImage.Height / drawImage.Width * dSize)
                                PicWidth = dSize
                            End If

                            ' The PicRecs folder is created on first use. The path is built by
                            ' plain concatenation, so gUserSettingsPath must already end with a
                            ' separator.
                            If Not Directory.Exists(gUserSettingsPath & "PicRecs") Then
                                Directory.CreateDirectory(gUserSettingsPath & "PicRecs")
                            End If

                            ' The JPEG is saved from this new Bitmap copy. The Finally block
                            ' disposes both bitmaps even if Save throws, and the outer catch then
                            ' records the error.
                            Dim bmpCopy As New Bitmap(drawImage)
                            Try
                                ' The file is named after PicRecID, so the same picture always
                                ' maps to the same path on disk.
                                bmpCopy.Save(gUserSettingsPath & "PicRecs\" & iNull(dr("PicRecID"), 0) & ".jpg", Imaging.ImageFormat.Jpeg)
                            Finally
                                'Release Resources for bitmap and temporary pictures
                                drawImage.Dispose()
                                drawImage = Nothing
                                bmpCopy.Dispose()
                                bmpCopy = Nothing
                            End Try
                            'Collect Garbage
                            GCwrap.Collect()

                            sReturn &= "&nbsp;&nbsp;<img src=""file:///" & gUserSettingsPath & "PicRecs\" & iNull(dr("PicRecID"), 0) & ".jpg" & """ style=""border: 1px solid #777777;"" height=""" & PicHeight & """ width=""" & PicWidth & """ id=""pic" & picCount & """>"

                            picCount += 1
                            NumOfPics += 1
                        End If
                    Next


                Catch ex As Exception
                    sError = ex.Message
                End Try
            End If

            ' numPics is assigned on every path through the method, so the caller always gets the
            ' number of images actually embedded.
            numPics = NumOfPics

            If sReturn = "" Then
                sReturn = "&nbsp;"
            End If

            Return sReturn

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function

    ''' <summary>
    '''  Draws the Category, Owner and Unit info for the detailed listing
    '''  This sub assumes that the appropriate Worksheet has been passed into this function, as 
    '''  it has not created a new worksheet.
    ''' </summary>
    ''' <param name="sht">Excel.Worksheet: Name of the worksheet to put the header on</param>
    ''' <param name="row">Integer:         The row the header will be put on</param>
    ''' <param name="col">Integer:         The column that this will start at</param>
    Private Sub DrawMainHeader(ByRef sht As Excel.Worksheet, ByVal row As Integer, ByVal col As Integer)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", New Object() {sht, row, col}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            With sht
                ' Labels sit at offsets 0, 2, 6 and 9 from col. With col = 1 they land in columns
                ' A, C, G and J.
                .Cells(row, col).FormulaR1C1 = "Unit"
                .Cells(row, col + 2).FormulaR1C1 = "Address"
                .Cells(row, col + 6).FormulaR1C1 = "Owner"
                .Cells(row, col + 9).FormulaR1C1 = "Group"

                ' The bottom border spans twelve columns, col through col+11, the same span
                ' DrawSubHeader uses, so the two header rows line up.
                .Range(.Cells(row, col), .Cells(row, col + 11)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
            End With

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Sub
    ''' <summary>
    '''  Draws the Problem Header for the detailed listing
    '''  all the headers for the columns that we will be displaying
    '''  This sub assumes that the appropriate Worksheet has been passed into this function, as 
    '''  it has not created a new worksheet.
    ''' </summary>
    ''' <param name="sht">Excel.Worksheet: Name of the worksheet to put the header on</param>
    ''' <param name="row">Integer:         The row the header will be put on</param>
    ''' <param name="col">Integer:         The column that this will start at</param>
    Private Sub DrawSubHeader(ByRef sht As Excel.Worksheet, ByVal row As Integer, ByVal col As Integer)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", New Object() {sht, row, col}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            With sht
                ' The font size applies to the whole worksheet row, including cells outside the
                ' twelve header columns.
                .Rows(row, Missing.Value).Font.Size = 9
                .Cells(row, col + 0).FormulaR1C1 = "St"
                .Cells(row, col + 1).FormulaR1C1 = "WO #"
                .Cells(row, col + 3).FormulaR1C1 = "WO Date"
                .Cells(row, col + 4).FormulaR1C1 = "Category"
                .Cells(row, col + 7).FormulaR1C1 = "Work Order"
                .Cells(row, col + 9).FormulaR1C1 = "Action"
                .Cells(row, col + 10).FormulaR1C1 = "Date"
                .Cells(row, col + 11).FormulaR1C1 = "Due Date"
                ' Only the two date columns, offsets 10 and 11, are right-aligned.
                .Range(.Cells(row, col + 10), .Cells(row, col + 11)).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                ' This border covers the same col to col+11 range as the main header's border.
                .Range(.Cells(row, col), .Cells(row, col + 11)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous

            End With

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Every part the summary adds ends with ", ", including the last one. For example, a "Home -
    ''' ..." node, the All date option, and only Open and Closed checked give "Filter Info:  All
    ''' Clients, All Dates, Open Problems, Closed Problems, ".
    ''' </summary>
    Public Function GetFilterInfo() As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim sReturn As String = "Filter Info:  "
            Dim sNode As String

            ' With no selected node the client part is left out. A node whose text starts with
            ' "Home -" is reported as all clients rather than by its name.
            If fMain.SelectedNode IsNot Nothing Then
                sNode = fMain.GetSelectedNodeText
                If sNode.StartsWith("Home -") Then
                    sReturn &= "All Clients, "
                Else
                    sReturn &= sNode & ", "
                End If
            End If
            ' Any date option other than All is described by GetDateFilterInfo, which supplies its
            ' own trailing separator.
            If vs.DateOption = Common_Objects.ViewerSettings.DateOptions.All Then
                sReturn &= "All Dates, "
            Else
                sReturn &= GetDateFilterInfo()
            End If
            ' StatusAll overrides the individual flags. Otherwise each set flag is added in this
            ' fixed order, and if none is set no status text appears.
            If vs.StatusAll Then
                sReturn &= "All Statuses, "
            Else
                If vs.StatusOpen Then
                    sReturn &= "Open Problems, "
                End If
                If vs.StatusPastDue Then
                    sReturn &= "Past Due Problems, "
                End If
                If vs.StatusClosed Then
                    sReturn &= "Closed Problems, "
                End If
                If vs.StatusMonitored Then
                    sReturn &= "Monitored Items, "
                End If
                If vs.StatusAwaitingPrinting Then
                    sReturn &= "Awaiting Printing, "
                End If
                If vs.StatusBypassed Then
                    sReturn &= "Bypassed Notification Process, "
                End If
            End If

            Return sReturn

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Function
    ''' <summary>
    ''' Each result ends with ", " so it can be appended directly by GetFilterInfo. Unlisted options
    ''' return an empty string.
    ''' </summary>
    Private Function GetDateFilterInfo() As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Select Case vs.DateOption
                Case Common_Objects.ViewerSettings.DateOptions.Today
                    Return "Today, "
                Case Common_Objects.ViewerSettings.DateOptions.ThisWeek
                    Return "This Week, "
                Case Common_Objects.ViewerSettings.DateOptions.ThisMonth
                    Return "This Month, "
                Case Common_Objects.ViewerSettings.DateOptions.ThisQuarter
                    Return "This Quarter, "
                Case Common_Objects.ViewerSettings.DateOptions.ThisYear
                    Return "This Year, "
                Case Common_Objects.ViewerSettings.DateOptions.Yesterday
                    Return "Yesterday, "
                Case Common_Objects.ViewerSettings.DateOptions.LastWeek
                    Return "Last Week, "
                Case Common_Objects.ViewerSettings.DateOptions.LastMonth
                    Return "Last Month, "
                Case Common_Objects.ViewerSettings.DateOptions.LastQuarter
                    Return "Last Quarter, "
                Case Common_Objects.ViewerSettings.DateOptions.LastYear
                    Return "Last Year, "
                Case Common_Objects.ViewerSettings.DateOptions.Since
                    ' Only DateStart is used for Since. ToShortDateString formats the date in the
                    ' current culture.
                    Return "Since " & vs.DateStart.ToShortDateString() & ", "
                Case Common_Objects.ViewerSettings.DateOptions.Between
                    ' Between reports both DateStart and DateEnd in the current culture's short
                    ' date format.
                    Return "Dates between " & vs.DateStart.ToShortDateString() & " and " & vs.DateEnd.ToShortDateString() & ", "
                Case Else
                    Return ""
            End Select

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Any edit to a grid cell clears bCancelCheck.
    ''' </summary>
    Private Sub gvMain_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles gvMain.CellValueChanged

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            bCancelCheck = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' A click on any grid cell clears bCancelCheck as well, so either an edit or a click resets
    ''' it.
    ''' </summary>
    Private Sub gvMain_RowCellClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvMain.RowCellClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            bCancelCheck = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

    End Sub

End Class
