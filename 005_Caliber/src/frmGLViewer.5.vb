' Handles the GL viewer form's user actions and its saved state: printing the grid as a report,
' choosing the history range, loading a check in the background, and restoring the window's
' position and size. Viewer options live in mSettings. LoadSettings fills it from a
' binary-serialized file in the user settings folder, and SaveSettings writes it back. The column
' dialog changes those options, reloads transactions when the range changed, and then saves. Every
' method uses the same wrapper: log entry with its arguments, start a stopwatch, log and rethrow
' any fault, and log the elapsed time in Finally, so errors still reach the caller.
Imports INI
Imports SharedObjects
Imports System.ComponentModel
Imports Caliber.Base.Extensions
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CommonObjects.EnumsDB
Imports CommonObjects.StaticCommonFunctions
Imports AlmeVo.Enums
Imports ControlsLib.Functions
Imports CaliberData
Imports CommonObjects
Imports AlmeVo

Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Asks the database, through the IsCheckEntry procedure, whether the given GL source and
    ''' transaction form a check entry.
    ''' </summary>
    Private Function IsCheckEntry(ByVal source As CaliberData.GeneralLedgerEntry.GLSources, ByVal GLTransactionID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {source, GLTransactionID})
        Dim timer = Stopwatch.StartNew()
        Try
            Dim sError As String = ""
            ' RetVal starts as False, and whatever it holds after the scalar query is the
            ' function's result.
            Dim RetVal As Boolean = False
            Dim sql As String = ""

            ' The procedure call is built by string concatenation, with each argument first passed
            ' through iNull with 1 as its second argument.
            sql = "EXEC IsCheckEntry " & iNull(source, 1) & ", " & iNull(GLTransactionID, 1)

            DT.SelectScalarObject(sql, RetVal, "b", sError)

            IsCheckEntry = RetVal
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Prints the main grid as a data grid report, titled with the current account's number and
    ''' name when an account is set.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbiToolStripButton7.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        Try
            Dim cID As Integer = 0

            ' The report's client ID comes from the current client, falling back to the current
            ' account's client. It stays 0 when neither is set.
            If Not mCurClient Is Nothing Then
                cID = mCurClient.ClientID
            ElseIf Not mCurAccount Is Nothing Then
                cID = mCurAccount.ClientID
            End If

            Dim sError As String = ""

            ' A missing client leaves the legal name empty, and a missing account leaves the title
            ' as just "GL Report ".
            Dim rpt As New Reports.DataGridReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dgMainGL, If(mCurClient Is Nothing, "", mCurClient.LegalName),
                                      "GL Report " & If(mCurAccount Is Nothing, "", mCurAccount.AccountNumber & " - " & mCurAccount.AccountName), 1,
                                      cID)
            ' The report is shown in the viewer after RunReport, even if RunReport filled sError.
            rpt.RunReport(sError)
            ReportGenUtility.Functions.ShowReportViewer(rpt, False)
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the column chooser with the current history option and month count, and applies the
    ''' choice only when the dialog returns OK.
    ''' </summary>
    Private Sub tsbHideLongDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbiColumnConfig.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        Try
            Dim Cols As New ArrayList()

            For Each c As DataGridViewColumn In dgMainGL.Columns
                If Not c Is colCheck Then
                    Cols.Add(c.HeaderText)
                End If
            Next

            Dim fa As New frmColumnChooser(mSettings.GLHI, mSettings.Months)

            If fa.ShowDialog() = DialogResult.OK Then
                Dim SaveOptions As Boolean = False

                ' Transactions are reloaded only when the history option changes, or when it stays
                ' Months and the month count changes. For example, Months with 6 changed to Months
                ' with 12 reloads. A month change under any other option does not reload, yet the
                ' new count is still stored.
                If mSettings.GLHI <> fa.GLHI Then
                    SaveOptions = True
                ElseIf mSettings.GLHI = GLHistoryOptions.Months And mSettings.Months <> fa.XMonths Then
                    SaveOptions = True
                End If

                ' Both values are copied into mSettings before LoadTransactions runs, so the
                ' reload sees the new range.
                mSettings.GLHI = fa.GLHI
                mSettings.Months = fa.XMonths

                If SaveOptions Then
                    LoadTransactions()
                End If

                ' The settings are saved on every OK, whether or not a reload happened.
                SaveSettings()
            End If
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the wait cursor each time the form is activated. DoEvents lets the cursor change show
    ''' at once.
    ''' </summary>
    Private Sub frmGLViewer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        Try
            Cursor.Current = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub frmGLViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        Try
            ' Restores the location and size held in mLoc and mSz when the form loads.
            Me.Location = mLoc
            Me.Size = mSz
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub frmGLViewer_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        Try
            ' Paints the background gradient over the whole client area on every paint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    Private Sub frmGLViewer_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        ' Only the timing log runs at the end of a resize.
        Try
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the older text settings file. Any line starting with "HideLongDescription=" hides the
    ''' long description column, whatever value follows the equals sign.
    ''' </summary>
    Private Sub LoadOldSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer")
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                If File.Exists(gUserSettingsPath & "glvsettings.ini") Then
                    Dim sr As New StreamReader(gUserSettingsPath & "glvsettings.ini")
                    Dim sLine As String = ""
                    Dim sArr As Array

                    Do
                        ' At end of file ReadLine returns Nothing, which VB compares as equal to
                        ' "". So the loop stops at end of file or at the first blank line, and
                        ' later lines are never read.
                        sLine = sr.ReadLine

                        If sLine <> "" Then
                            sArr = sLine.Split("="c)

                            If sLine.StartsWith("HideLongDescription=") Then
                                colLongDesc.Visible = False
                            End If
                        End If
                    Loop Until sLine = ""

                    sr.Close()
                    sr.Dispose()
                End If
            Catch ex As Exception

            End Try
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Loads mSettings from glviewer.ini by binary deserialization, falling back to a new
    ''' GLViewerSettings object.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer")
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                Dim fs As FileStream = Nothing
                Dim bf As New BinaryFormatter
                Dim f As String

                ' Clearing mSettings first means any failed or missing read ends in the defaults
                ' below rather than in stale settings.
                mSettings = Nothing

                f = gUserSettingsPath & "glviewer.ini"

                If File.Exists(f) Then
                    Try
                        fs = New FileStream(gUserSettingsPath & "glviewer.ini", FileMode.Open)
                        mSettings = bf.Deserialize(fs)
                        fs.Flush()
                        fs.Close()
                    Catch ex2 As Exception
                        If Not fs Is Nothing Then
                            fs.Flush()
                            fs.Close()
                        End If
                    End Try
                End If

                ' This guarantees mSettings is non-null after the method, which the column dialog
                ' and SaveSettings rely on.
                If mSettings Is Nothing Then
                    mSettings = New GLViewerSettings
                End If
            Catch ex As Exception
            End Try
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Serializes mSettings to glviewer.ini. FileMode.Create replaces any existing file.
    ''' </summary>
    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer")
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                Using fs As New FileStream(gUserSettingsPath & "glviewer.ini", FileMode.Create)
                    Dim bf As New BinaryFormatter

                    bf.Serialize(fs, mSettings)
                End Using
            Catch ex As Exception

            End Try
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the check for the first selected GL row and reports when no item was found. Nothing
    ''' happens when no row is selected.
    ''' </summary>
    Private Sub ViewCheckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewCheckToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.GL Viewer", New Object() {sender, e})
        Dim timer = Stopwatch.StartNew()
        Try
            If dgMainGL.SelectedRows.Count > 0 Then
                Dim dr As DataRow
                Dim IntegrationBank As AdvancedIntegrationBanks

                ' The row's Tag holds its source DataRow, which supplies TransactionID and Source
                ' below.
                dr = dgMainGL.SelectedRows(0).Tag
                ' bNoItemFound is reset before the worker starts, so the message further down
                ' reflects only this request.
                bNoItemFound = False

                ' Holding Ctrl while choosing the menu item sets demo mode for this load. It is
                ' cleared once the status dialog closes.
                bDemoMode = My.Computer.Keyboard.CtrlKeyDown

                bwViewCheck = New System.ComponentModel.BackgroundWorker()
                bwViewCheck.WorkerSupportsCancellation = True
                ' The worker receives the DataRow and is started before the modal status dialog is
                ' shown, so the work runs while the dialog blocks this method.
                bwViewCheck.RunWorkerAsync(dr)

                IntegrationBank = Common_Objects.CommonFunctions.AdvancedBankingIntegrationType(0, iNull(dr.Item("TransactionID"), 0))

                Dim RetStr As String = ""
                Dim BankIdentifier As String = ""
                Dim BankAbbr As String = ""

                ' The integration type picks the names used in the status text and the not-found
                ' message. Any other type leaves all three strings empty.
                If IntegrationBank = AdvancedIntegrationBanks.DataVault Then
                    RetStr = "DataVault."
                    BankIdentifier = "Columbia Bank."
                    BankAbbr = "DataVault"
                ElseIf IntegrationBank = AdvancedIntegrationBanks.ConnectLive Then
                    RetStr = "ConnectLive!"
                    BankIdentifier = "Western Alliance Bank (WAB)."
                    BankAbbr = "ConnectLive!"
                End If

                fStatus = New Common_Objects.frmStatus("Loading check(s) from " & RetStr, True, False, False)
                fStatus.ShowDialog()
                bDemoMode = False

                If bNoItemFound Then
                    ' The extra hint about uncleared checks, or checks cleared before integration
                    ' began, is added only when the row's Source is 1.
                    MsgBox("Unable to locate the check at " & BankIdentifier & IIf(iNull(dr.Item("Source"), 0) = 1, "" & "  It may not have cleared yet, or it may be a check that was cleared prior to starting " & BankAbbr & " integration.", ""), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Check Not Found")
                End If
            End If
        Catch
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, Err.GetException)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

End Class
