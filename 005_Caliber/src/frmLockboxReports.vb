' Lists stored lockbox reports for a chosen bank and date range, opens a selected report's PDF,
' and can rebuild that PDF from bank batch data. The constructor fills the bank list. Load queries
' reports into the grid, and each grid row's Tag keeps its source DataRow so View and Regenerate
' can read ReportID, BBID and DateCreated later. View downloads the stored bytes to a local file
' and opens it. Regenerate runs a report over batch data, converts it to PDF and uploads the bytes
' back to the same report record. Both actions need a loaded grid with a selected row.
Imports APClasses
Imports CaliberData
Imports ControlsLib
Imports CommonObjects
Imports Serilog

Public Class frmLockboxReports

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' The default range covers the last 30 days up to and including today.
        dtpFrom.Value = Date.Today.AddDays(-30)
        dtpTo.Value = Date.Today

        ' Banks are loaded here so that a bank is already selected before the first Load.
        LoadBanks()
    End Sub

    Private Sub LoadBanks()
        Try
            Dim ds As New DataSet
            Dim tTable As String = ""
            Dim xSql As String = ""
            ' The Paylease entry has ID -1 and is added before the database banks, so when it is
            ' enabled it becomes the default at index 0.
            If Globals.gMgmtCO.UsePaylease Then
                cmbBank.Items.Add(New SharedObjects.ComboObj(-1, "Paylease"))
            End If
            xSql = "EXEC LoadBanks"
            ' SelectFill reports failure by returning False, and tTable then holds the message
            ' that is shown.
            If Not DT.SelectFill(xSql, "Banks", ds, tTable) Then
                MsgBox(tTable, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each r As DataRow In ds.Tables("Banks").Rows
                ' The display text is the name, with " (Branch)" added only when the branch is not
                ' empty. For example, name "First" and branch "Main" give "First (Main)".
                Dim bankObj As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(r("BankID"), 0, True), AlmeVo.xNullFunctions.sNull(r("Name"), 0, True) & IIf(AlmeVo.xNullFunctions.sNull(r("Branch"), 0, True) = "", "", " (" & AlmeVo.xNullFunctions.sNull(r("Branch"), 0, True) & ")"))

                cmbBank.Items.Add(bankObj)
            Next


            ' Picking the first item lets LoadReports run without user action. With no banks and
            ' no Paylease, the list stays empty and LoadReports prompts instead.
            If cmbBank.Items.Count > 0 Then
                cmbBank.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LoadReports()
        Try
            ' The grid is cleared first, so a failed query leaves it empty rather than showing
            ' rows from an earlier bank or range.
            dgReports.Rows.Clear()
            Dim bankID As Integer = 0
            Dim xSql As String = ""
            If cmbBank.SelectedItem Is Nothing Then
                MsgBox("You must first select a bank to view postings for.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                bankID = CType(cmbBank.SelectedItem, SharedObjects.ComboObj).ID
            End If
            Dim date1 As Date
            date1 = dtpFrom.Value
            ' The range is widened to whole days: the start is at midnight and the end at
            ' 23:59:59. Choosing the same day for both therefore covers that entire day.
            date1 = New Date(date1.Year, date1.Month, date1.Day, 0, 0, 0)
            Dim date2 As Date
            date2 = dtpTo.Value
            date2 = New Date(date2.Year, date2.Month, date2.Day, 23, 59, 59)

            Dim ds As New DataSet
            Dim tTable As String = ""
            ' The bank ID, start and end are written into the EXEC text as three positional
            ' arguments in that order.
            xSql = "EXEC [LoadLockboxReports] " & AlmeVo.xNullFunctions.iNull(bankID, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(date1, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(date2, 1, True)
            If Not DT.SelectFill(xSql, "Reports", ds, tTable) Then
                MsgBox(tTable, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each r As DataRow In ds.Tables("Reports").Rows
                Dim dgr As New DataGridViewRow
                dgr.CreateCells(dgReports, LoadDGR(r))
                ' The full DataRow is kept in Tag because View and Regenerate need ReportID, BBID
                ' and DateCreated, which are not grid columns.
                dgr.Tag = r
                dgReports.Rows.Add(dgr)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the cell values in column order: the posting date as a short date string, then the
    ''' transaction count as text.
    ''' </summary>
    Private Function LoadDGR(rr As DataRow) As Object()
        Return New ArrayList({ _
                        CType(AlmeVo.xNullFunctions.dNull(rr("PostingDate"), 0, True), Date).ToShortDateString, _
                        AlmeVo.xNullFunctions.iNull(rr("TransCount"), 0, True).ToString _
                        }).ToArray(GetType(Object))
    End Function

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        LoadReports()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it was shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the download blocks the UI thread.
            Application.DoEvents()

            If dgReports.SelectedRows.Count > 0 Then
                Dim reportID As Integer = CType(dgReports.SelectedRows(0).Tag, DataRow)("ReportID")
                Dim fileBytes As Byte() = Nothing
                Dim tTable As String = ""
                If Not DT.DownloadObject(fileBytes, "LockboxReports", "ReportID", "DocBLOB", reportID, tTable) Then
                    Me.Cursor = Cursors.Default
                    MsgBox(tTable, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The file goes to a fixed name in the Reports folder under the user settings
                ' path. That folder must already exist, or the FileStream constructor throws and
                ' the outer catch shows the message.
                Dim dirPath As String = gUserSettingsPath & "\Reports\"
                Dim savePth As String = dirPath & "lockboxReport.pdf"
                Dim fi As Integer = 1
                Dim resolved As Boolean = False
                ' If the old file cannot be deleted, for example while a viewer still holds it,
                ' the loop tries lockboxReport(1).pdf, then (2), and so on. It stops at the first
                ' name that is absent or deletable.
                While Not resolved
                    Try
                        If IO.File.Exists(savePth) Then IO.File.Delete(savePth)
                        resolved = True
                    Catch ex As Exception
                        savePth = dirPath & "lockboxReport(" & fi.ToString & ").pdf"
                        fi = fi + 1
                    End Try
                End While

                Dim fs As New IO.FileStream(savePth, IO.FileMode.Create, IO.FileAccess.Write)
                fs.Write(fileBytes, 0, fileBytes.Length)
                fs.Flush()
                fs.Dispose()

                ' Opens the PDF with the shell's default handler for the .pdf extension.
                Process.Start(New ProcessStartInfo(savePth))
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
        ' This reset runs after success or a caught exception. The early exit on a failed download
        ' resets the cursor itself.
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub dgReports_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgReports.CellContentDoubleClick
        ' A double-click is routed through the View button so both paths share one code path.
        btnView.PerformClick()
    End Sub

    Private Sub frmLockboxReports_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnRegenReport_Click(sender As Object, e As EventArgs) Handles btnRegenReport.Click
        Try
            If dgReports.SelectedRows.Count > 0 Then
                Dim reportID As Integer = CType(dgReports.SelectedRows(0).Tag, DataRow)("ReportID")
                Dim bbID As Integer = CType(dgReports.SelectedRows(0).Tag, DataRow)("BBID")
                Dim bankID As Integer = CType(cmbBank.SelectedItem, SharedObjects.ComboObj).ID
                ' DateCreated supplies the timestamp shown in the regenerated report's title.
                Dim rDate As Date = CType(AlmeVo.xNullFunctions.dNull(CType(dgReports.SelectedRows(0).Tag, DataRow)("DateCreated"), 0, True), Date)

                ' Only rows with a positive BBID can be regenerated. Other rows, or no selection,
                ' do nothing.
                If bbID > 0 Then
                    Dim bbParam As System.Data.OleDb.OleDbParameter() = New ArrayList({AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, bbID, "@BankBatchID", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter))

                    Dim ds As New DataSet
                    Dim tTable As String = ""

                    If Not DT.ExecuteSPFill("[DAT_LoadBBDataForReport]", bbParam, "Report", ds, tTable) Then
                        MsgBox(tTable, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The first table lists bank data sources and the second holds the detail
                    ' rows. Any other table count ends silently.
                    If ds.Tables.Count = 2 Then
                        Dim bds As String = ""
                        Dim bDsPrompt As Boolean = False
                        ' A single source is used directly. With several, the user picks one, and
                        ' cancelling or choosing nothing aborts.
                        If ds.Tables(0).Rows.Count = 1 Then
                            bds = AlmeVo.xNullFunctions.sNull(ds.Tables(0).Rows(0)("BankDAtaSource"), 0, True)
                        Else
                            Dim bdss As New ArrayList
                            bDsPrompt = True
                            For Each r As DataRow In ds.Tables(0).Rows
                                bdss.Add(New SharedObjects.ComboObj(0, AlmeVo.xNullFunctions.sNull(r("BankDataSource"), 0, True)))
                            Next
                            Dim slist As New frmSelectFromList(bdss)
                            If slist.ShowDialog = DialogResult.OK Then
                                Dim [cObj] As SharedObjects.ComboObj = CType(slist.SelectedItem, SharedObjects.ComboObj)
                                If [cObj] Is Nothing Then
                                    Exit Sub
                                Else
                                    bds = [cObj].ToString
                                End If
                            Else
                                Exit Sub
                            End If
                        End If

                        ' After a user choice, detail rows from other sources are removed. They
                        ' are collected first, because deleting while enumerating Rows would
                        ' change the collection. AcceptChanges then drops the deleted rows, so the
                        ' report sees only the chosen source.
                        If bDsPrompt Then
                            Dim dd As New ArrayList
                            For Each r As DataRow In ds.Tables(1).Rows
                                If AlmeVo.xNullFunctions.sNull(r("BankDataSource"), 0, True) <> bds Then
                                    dd.Add(r)
                                End If
                            Next

                            For Each r As DataRow In dd
                                r.Delete()
                            Next

                            ds.Tables(1).AcceptChanges()
                        End If

                        ' The title is the fixed prefix followed by the creation date and time in
                        ' short formats.
                        Dim rTitle As String = "Lockbox Import Result " & rDate.ToShortDateString & " " & rDate.ToShortTimeString
                        Dim report As New Reports.LockboxReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), ds.Tables(1), rTitle)
                        If Not report.RunReport(tTable) Then
                            MsgBox(tTable, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        Dim abi As New BelteLin.AutomatedBankingIntegration(DT.ConnectionString, DT.URL, DT.ConnectionType, "")
                        Dim filePath As String = ""

                        ' Converts the report's local output to PDF and returns the new file's
                        ' path through filePath.
                        If Not abi.ConvertReportToPDF(filePath, report, report.LocalFilePath, tTable, False) Then
                            MsgBox(tTable, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        Dim fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
                        ' The buffer is sized to the file length and filled with a single Read
                        ' call.
                        Dim fileBytes(fs.Length - 1) As Byte
                        fs.Read(fileBytes, 0, fs.Length)
                        fs.Flush()
                        fs.Close()
                        fs = Nothing

                        ' Writes into the same table, key and column that View downloads from, so
                        ' viewing this report afterwards returns the regenerated PDF.
                        If Not DT.UploadObject(fileBytes, "LockboxReports", "ReportID", "DocBLOB", reportID, tTable) Then
                            tTable = "Unable to upload lockbox report: " & tTable
                            MsgBox(tTable, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
End Class
