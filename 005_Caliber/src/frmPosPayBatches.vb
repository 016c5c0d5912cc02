' Lists positive pay batches from a stored procedure and lets the user open a batch's stored file
' in the system's default viewer or clear that batch. On load, LoadList fills mDS and builds one
' grid row per data row, keeping the source DataRow in each row's Tag. The view and clear handlers
' read the batch ID from that Tag on the first selected row. The two link labels only click the
' matching menu items, so each action has a single implementation. Every method except the
' constructor logs entry, faults and elapsed milliseconds, and rethrows any exception that reaches
' its outer catch.
Imports System.Data.OleDb
Imports System.Reflection
Imports Serilog
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools

Public Class frmPosPayBatches

    ''' <summary>
    ''' Replaced on every LoadList call; the DataRows stored in the grid rows' Tags belong to its
    ''' "PP" table.
    ''' </summary>
    Private mDS As DataSet
    Public Sub New(ByVal u As Usr)
        InitializeComponent()
        Me.Icon = Favicon
        SharedObjects.Globals.gUsr = u
    End Sub
    ''' <summary>
    ''' Errors from the fill or the row building are shown in a message box and turn into False.
    ''' frmPosPayBatches_Load ignores the result, so a failed load leaves the grid empty or partly
    ''' filled.
    ''' </summary>
    Private Function LoadList() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim lError As String = ""
                Dim lSQL As String = ""

                mDS = New DataSet

                lSQL = "EXEC LoadPositivePayBatches"
                If Not DT.SelectFill(lSQL, "PP", mDS, lError) Then
                    MsgBox(lError, vbExclamation + vbOKOnly, gBrandName)
                    Return False
                End If

                ' Clearing first means a repeated call replaces the grid's rows rather than
                ' appending duplicates.
                dgPosPayFiles.Rows.Clear()

                For Each Row As DataRow In mDS.Tables("PP").Select
                    Dim NewRow As DataGridViewRow = New DataGridViewRow

                    ' The values must come in the grid's column order, which LoadParams fixes.
                    NewRow.CreateCells(dgPosPayFiles, LoadParams(Row))
                    ' The batch ID is not one of the displayed cells, so the handlers reach it
                    ' through this Tag.
                    NewRow.Tag = Row

                    dgPosPayFiles.Rows.Add(NewRow)
                Next
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                         "AP.Positive Pay.Positive Pay Files")
        End Try
    End Function

    ''' <summary>
    ''' Builds one row's cell values in display order: bank name, run date, start date and
    ''' transaction count. Each column value passes through sNull, dNull or iNull before display.
    ''' </summary>
    Private Function LoadParams(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {dr}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim rParams As Object()

            rParams = New ArrayList From {
                sNull(dr("BankName")),
                dNull(dr("RunDate")),
                dNull(dr("StartDate")),
                iNull(dr("TransactionCount"))
            }.ToArray

            Return rParams
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Function

    Private Sub frmPosPayBatches_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            LoadList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' On a form shown modally, setting DialogResult closes it and hands OK back to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub

    Private Sub llViewPosPayFile_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llViewPosPayFile.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Routes the link through the menu item's Click handler so both share the same
            ' download and open logic.
            Me.mniViewFile.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub

    Private Sub llClearPosPayFile_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llClearPosPayFile.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Me.mniClearFile.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub

    Private Sub mniViewFile_Click(sender As Object, e As EventArgs) Handles mniViewFile.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' With nothing selected the click silently does nothing; with several selected,
                ' only the first is used.
                If Me.dgPosPayFiles.SelectedRows.Count <> 0 Then
                    Dim lId As Integer = iNull(CType(Me.dgPosPayFiles.SelectedRows(0).Tag, DataRow)("ID"))
                    Dim pBytes As Byte() = Nothing
                    Dim lError As String = ""
                    ' Pulls the FileBlob column of the PositivePayFiles row whose ID matches. Exit
                    ' Sub on failure still runs the outer Finally, so the timing is still logged.
                    If DT.DownloadObject(pBytes, "PositivePayFiles", "ID", "FileBlob", lId, lError) = False Then
                        MsgBox(lError, vbExclamation + vbOKOnly, gBrandName)
                        Exit Sub
                    End If

                    Dim lPath = gUserSettingsPath
                    ' The folder name is joined without a separator, so gUserSettingsPath must
                    ' already end with one.
                    If System.IO.Directory.Exists(lPath & "TempPP") = False Then
                        System.IO.Directory.CreateDirectory(lPath & "TempPP")
                    End If

                    Dim bTrying As Boolean = True
                    Dim sAppend As String = ""
                    Dim iCount As Integer = 0
                    Dim sFile As String = lPath & "TempPP\PositivePay" & sAppend & ".txt"

                    ' Old temp files are removed first; a file that cannot be deleted stays, and
                    ' the loop below then moves on to another name.
                    Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(lPath & "TempPP")
                    For Each fi As System.IO.FileInfo In dir.GetFiles()
                        Try
                            fi.Delete()
                        Catch ex As Exception

                        End Try
                    Next

                    ' Tries PositivePay.txt, then PositivePay(1).txt, PositivePay(2).txt and so
                    ' on, stopping at the first name that is absent or can be deleted. Example: if
                    ' PositivePay.txt exists but cannot be deleted, the first pass sets iCount to
                    ' 1. The second pass builds PositivePay(1).txt, finds it absent and stops.
                    ' sFile is rebuilt at the top of each pass, so the suffix computed after the
                    ' last pass is never used.
                    Do While (bTrying)
                        sFile = lPath & "TempPP\PositivePay" & sAppend & ".txt"
                        If System.IO.File.Exists(sFile) Then
                            Try
                                System.IO.File.Delete(sFile)
                                bTrying = False
                            Catch ex As Exception

                            End Try
                        Else
                            bTrying = False
                        End If
                        iCount += 1
                        sAppend = "(" & iCount.ToString & ")"
                    Loop

                    ' CreateNew throws if the file already exists; the loop above has just made
                    ' sure the chosen name is free. Any exception here reaches the message box
                    ' below.
                    Dim stream As IO.FileStream = New IO.FileStream(sFile, IO.FileMode.CreateNew)
                    stream.Write(pBytes, 0, pBytes.Length)
                    stream.Flush()
                    stream.Close()
                    stream.Dispose()

                    ' Starting a file path opens it with whatever application the system
                    ' associates with .txt files.
                    System.Diagnostics.Process.Start(sFile)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub

    Private Sub mniClearFile_Click(sender As Object, e As EventArgs) Handles mniClearFile.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                If Me.dgPosPayFiles.SelectedRows.Count <> 0 Then
                    Dim lId As Integer = iNull(CType(Me.dgPosPayFiles.SelectedRows(0).Tag, DataRow)("ID"))

                    ' With Yes and No as the only buttons, anything other than No means the user
                    ' confirmed.
                    If MsgBox("Are you sure you wish to clear this file?  Doing so will cause included payments to be available for other positive pay output files.", vbQuestion + vbYesNo, "Confirm") <> vbNo Then
                        Dim lError As String = ""
                        Dim lParams As OleDbParameter()
                        ' The user ID comes from gUsr, set in the constructor; parameter names
                        ' must match those of the stored procedure.
                        lParams = New ArrayList From {
                            BuildParam.BuildParam(OleDbType.Integer, lId, "@PosPayFileID"),
                            BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID")
                        }.ToArray(GetType(OleDbParameter))

                        If Not DT.ExecuteSP("[ClearPositivePayFile]", lParams, lError) Then
                            MsgBox(lError, vbExclamation + vbOKOnly, gBrandName)
                            Exit Sub
                        End If

                        ' The grid row is dropped locally instead of reloading, so mDS still holds
                        ' the cleared batch until LoadList runs again.
                        Me.dgPosPayFiles.Rows.Remove(Me.dgPosPayFiles.SelectedRows(0))
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub

    Private Sub frmPosPayBatches_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay.Positive Pay Files", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Repaints the gradient over the whole client area on every Paint event.
            PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Positive Pay.Positive Pay Files")
        End Try
    End Sub

End Class
