' Builds the HTML for an architectural-request viewer by appending table markup to the shared
' string field mh. The two header methods each emit one header row whose column spans add up to
' 13. LoadActionsNotesAndPictures finishes a row the caller has already opened with an actions
' cell. It then optionally appends a notes row and a pictures row, sizing the spans from the
' counts that DisplayActions, DisplayNotes and DisplayPictures report. DisplayActions and
' DisplayNotes query the database, HTML-encode the stored text and return either a nested table or
' &nbsp;. Every method logs its entry, any fault and its elapsed time in the same way, and
' rethrows exceptions.
Imports System.Data.OleDb
Imports System.Reflection
Imports AlmeVo

Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Self Contained Events and Objects - Do not change these"

    ''' <summary>
    ''' Closes the caller's open table row with the actions cell and can add up to two more rows. c
    ''' is the record's position and picks the alternating background, so the same c must be used
    ''' for every row of one record.
    ''' </summary>
    Private Sub LoadActionsNotesAndPictures(ViolationID As Integer, c As Integer, bPics As Boolean)
        ' Every method here follows one logging pattern: it logs entry with its arguments, times
        ' the body, logs and rethrows any exception, and logs the elapsed time in Finally.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", ViolationID, c, bPics)
        Dim sw = Stopwatch.StartNew()

        Try

            ' Starts at 1 for the row the actions cell sits in, and grows by one for each extra
            ' row that will be written.
            Dim rows As Integer = 1
            Dim notes As Integer
            Dim Actions As Integer
            Dim Pics As Integer
            ' All three fragments are built before anything is appended, because their counts
            ' decide the rowspan and column spans written below.
            Dim sActions As String = DisplayActions(ViolationID, Actions)
            Dim sNotes As String = DisplayNotes(ViolationID, 53, notes)
            Dim sPictures As String = DisplayPictures(ViolationID, 0, bPics, Pics)

            ' With 2 notes and no pictures, rows becomes 2, so the actions cell spans its own row
            ' and the notes row.
            If notes > 0 Then rows = rows + 1
            If Pics > 0 Then rows = rows + 1

            mh += "      <td valign=""top"" colspan=""4"" rowspan=""" & rows & """>" & vbNewLine
            mh += "         " & sActions & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "   </tr>" & vbNewLine

            If notes > 0 Then
                ' An even c gives a light blue (#F0F8FF) background and an odd c gives white, so
                ' consecutive records alternate.
                mh += "   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """ rowspan=""" & rows & """>" & vbNewLine
                mh += "      <td>&nbsp;</td>" & vbNewLine
                mh += "      <td align=""right"" valign=""top"" style=""font-size:9pt;"">" & vbNewLine
                mh += "         Notes:&nbsp;&nbsp;" & vbNewLine
                mh += "      </td>" & vbNewLine
                ' When there are at least two actions, the notes cell narrows from 10 to 7
                ' columns.
                mh += "      <td style=""height: 100%;"" valign=""top"" colspan=""" & IIf(Actions >= 2, 7, 10) & """>" & vbNewLine
                mh += "         " & sNotes & vbNewLine
                mh += "      </td>" & vbNewLine
                ' Adds a 3-column filler when the notes cell is narrowed to 7 columns.
                If Actions >= 2 Then mh += "<td colspan=""3"">&nbsp;</td>" & vbNewLine
                mh += "   </tr>" & vbNewLine
            End If

            If Pics > 0 Then
                mh += "   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """>" & vbNewLine
                mh += "      <td>&nbsp;</td>" & vbNewLine
                mh += "      <td>&nbsp;</td>" & vbNewLine
                mh += "      <td align=""right"" valign=""top"" style=""font-size:9pt;"">" & vbNewLine
                mh += "         Pictures:&nbsp;&nbsp;" & vbNewLine
                mh += "      </td>" & vbNewLine
                ' Pictures narrow only at three or more actions, one more than the threshold for
                ' notes, because the pictures row sits one row lower beside the actions cell.
                mh += "      <td valign=""top"" colspan=""" & IIf(Actions >= 3, 7, 10) & """>" & vbNewLine
                mh += "         " & sPictures & vbNewLine
                mh += "      </td>" & vbNewLine
                If Actions >= 3 Then mh += "      <td colspan=""3"">&nbsp;</td>" & vbNewLine
                mh += "   </tr>" & vbNewLine
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            ' Rethrows after logging so the caller still sees the failure, and mh may then hold a
            ' partly written row.
            Throw
        Finally
            ' Runs on both success and failure, so the timing is always logged.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the top header row, and bUnit selects whether the first column reads Unit or Lot. Its
    ''' spans are 2+4+3+4 = 13 columns.
    ''' </summary>
    Private Sub DrawMainHeaderUnit(bUnit As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", bUnit)
        Dim sw = Stopwatch.StartNew()

        Try
            mh += "   <tr>" & vbNewLine
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         " & IIf(bUnit, "Unit", "Lot") & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Address" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Owner" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Group" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "   </tr>" & vbNewLine
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the column captions for the request rows, with spans 2+2+1+2+2+3+1 = 13 columns,
    ''' which matches the main header.
    ''' </summary>
    Private Sub DrawSubHeaderArchitectural()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer")
        Dim sw = Stopwatch.StartNew()

        Try
            mh += "   <tr style=""font-size:9pt"">" & vbNewLine
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Request #" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Status" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Start Date" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td align=""center"" colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Next Action Date" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Request Type" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         Action" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "      <td align=""center"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" & vbNewLine
            mh += "         &nbsp;" & vbNewLine
            mh += "      </td>" & vbNewLine
            mh += "   </tr>" & vbNewLine
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

#Region "Load Notes, Pictures and Audits"

    ''' <summary>
    ''' Returns a nested table of step actions for one request and sets rows to the number of
    ''' records the stored procedure returned.
    ''' </summary>
    Private Function DisplayActions(ArchitecturalID As Integer, ByRef rows As Integer) As String
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", ArchitecturalID, rows)
        Dim sw = Stopwatch.StartNew()

        Try

            Dim strHTML As String
            Dim strTemp As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""
            ' Passes the request id as the single integer parameter @ArchitecturalID to the stored
            ' procedure.
            Dim params As OleDbParameter() = New ArrayList From {
                BuildParam.BuildParam(OleDbType.Integer, ArchitecturalID, "@ArchitecturalID")}.ToArray(GetType(OleDbParameter))
            ' On failure, the text left in sSQL is shown in a message box, the method returns
            ' &nbsp;, and rows keeps whatever value the caller passed in.
            If Not DT.ExecuteSPFill("[LoadArchitecturalStepActions]", params, "AA", ds, sSQL) Then
                MsgBox(sSQL, MsgBoxStyle.Information, gBrandName)
                strHTML = "&nbsp;"
            Else


                ' The table is opened whenever any record comes back, even if every record later
                ' proves to have blank step text.
                If ds.Tables("AA").Rows.Count > 0 Then _
                    strTemp &= "<table border=""0"" width=""100%"" cellpadding=""0"" cellspacing=""0"" style=""color:#8B0000; font-size:9pt;"">" & vbNewLine
                ' This counts every returned record, including the ones skipped below for blank
                ' text, so the caller's column spans follow the raw count.
                rows = ds.Tables("AA").Rows.Count
                For Each row As DataRow In ds.Tables("AA").Rows
                    ' Records with empty step text produce no line.
                    If sNull(row("StepText")) <> "" Then
                        strTemp &= "   <tr>" & vbNewLine
                        strTemp &= "      <td valign=""top"" align=""center"" width=""10px"">" & vbNewLine
                        strTemp &= "         <li></li>" & vbNewLine
                        strTemp &= "      </td>" & vbNewLine
                        strTemp &= "      <td colspan=""3"" valign=""top"" width=""231px"">" & vbNewLine
                        strTemp &= "         " & System.Net.WebUtility.HtmlEncode(sNull(row("StepText"))) & vbNewLine
                        strTemp &= "      </td>" & vbNewLine
                        strTemp &= "      <td valign=""top"" width=""51px"" align=""right"">" & vbNewLine
                        ' A date at or before the dNull(Nothing) value counts as missing and shows
                        ' as a blank. Otherwise it is formatted as M/d/yy.
                        strTemp &= "         " &
                                   IIf(dNull(row("ActionDate")) <= dNull(Nothing), "&nbsp;",
                                       Format(dNull(row("ActionDate")), "M/d/yy")) & vbNewLine
                        strTemp &= "      </td>" & vbNewLine
                        strTemp &= "   </tr>" & vbNewLine
                    End If
                Next

                If ds.Tables("AA").Rows.Count > 0 Then strTemp &= "</table>" & vbNewLine
                ' Only happens when no records came back, because a non-empty result always writes
                ' at least the table tags.
                If strTemp = "" Then strTemp = "&nbsp;"
                strHTML = strTemp

            End If

            Return strHTML

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Returns the log notes for one request as a nested table and sets rows to the number of
    ''' notes. Type is passed straight through to the query.
    ''' </summary>
    Private Function DisplayNotes(ArchitecturalID As Integer, Type As Integer, ByRef rows As Integer) As String
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer",
                                              ArchitecturalID, Type, rows)
        Dim sw = Stopwatch.StartNew()

        Try

            Dim strHTML As String
            Dim strTemp As String = ""
            Dim sMessage As String = ""
            Dim ds As New DataSet
            ' Builds the EXEC statement by concatenating the converted values. The third argument,
            ' _ShowNonBoardOK, is a field of the form.
            Dim sSQL As String = "EXEC [GetViewerLogNotes] " & iNull(Type) & ", " & iNull(ArchitecturalID) & ", " & bNull(_ShowNonBoardOK)
            DT.SelectFill(sSQL, "Notes", ds, sMessage)
            ' The result of SelectFill is ignored, and only a missing Notes table is treated as
            ' failure. In that case the method returns &nbsp; and rows is left unchanged.
            If ds.Tables("Notes") Is Nothing Then Return "&nbsp;"

            If ds.Tables("Notes").Rows.Count > 0 Then _
                strTemp &=
                "<table border=""0"" width=""100%"" cellspacing=""0"" style=""color:#000000; font-size:9pt;"">" & vbNewLine
            rows = ds.Tables("Notes").Rows.Count
            For Each row As DataRow In ds.Tables("Notes").Rows
                Dim Note As String = sNull(row("Note"))
                Dim NoteDate As String =
                        IIf(dNull(row("NoteDate")) <= dNull(Nothing), "", "(" & Format(dNull(row("NoteDate")), "M/d/yy") & ")")
                Dim NoteOutP As String = ""

                ' The text is the optional "(M/d/yy)" date, a space, the encoded note, and a
                ' trailing period unless the note already ends with one. For example, an undated
                ' note "Roof ok." becomes " Roof ok." with a leading space.
                NoteOutP = IIf(NoteOutP <> "", " ", "") & NoteDate & " " & System.Net.WebUtility.HtmlEncode(Note) & IIf(Note.EndsWith("."), "", ".")

                ' This is always true, because the text contains at least the space and a period,
                ' so every note yields a table row.
                If NoteOutP <> "" Then
                    strTemp &= "   <tr>" & vbNewLine
                    strTemp &= "      <td valign=""top"" style=""font-size:9pt;"">" & vbNewLine
                    strTemp &= "         " & NoteOutP & vbNewLine
                    strTemp &= "      </td>" & vbNewLine
                    strTemp &= "   </tr>" & vbNewLine
                End If

            Next

            If ds.Tables("Notes").Rows.Count > 0 Then
                ' Adds a 4px spacer row below the last note before the table is closed.
                strTemp &= "<tr style=""height:4px""><td>&nbsp;</td></tr>" & vbNewLine
                strTemp &= "</table>" & vbNewLine
            End If

            ' An empty result becomes &nbsp; so the cell still renders.
            If strTemp = "" Then strTemp = "&nbsp;"
            strHTML = strTemp
            Return strHTML

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "Toolboxes.Architectural Viewer")
        End Try

    End Function

#End Region

#End Region

End Class
