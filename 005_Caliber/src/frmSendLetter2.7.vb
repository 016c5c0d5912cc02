Imports Caliber.Forms
Imports Common_MCB.modEnums
Imports Common_Objects
Imports Common_Objects.Classes.Core

Imports Caliber.DAL
Imports Serilog

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub bwLabels_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles bwLabels.ProgressChanged
        '****************************************************************************************
        'Description:   Responds to the status update from the BackgroundWorker process and 
        '               updates the status message of the frmStatus instance 
        'Parameters:	Standard bwLabels_ProgressChanged parameters
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting bwLabels_ProgressChanged method 'Send Letter'")
        ' The elapsed time is logged in Finally, so failed calls are timed as well as successful
        ' ones.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' An empty status string leaves the previous message on screen instead of blanking it.
            If Not e.UserState.ToString = "" Then fStatus.lblMessage.Text = e.UserState.ToString

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'bwLabels_ProgressChanged' {ex.ToString}")
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending bwLabels_ProgressChanged method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' This one handler serves bwPrep, bwMerge and bwLabels, so whichever of them finishes closes
    ''' the single shared fStatus form.
    ''' </summary>
    Private Sub bwPrep_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrep.RunWorkerCompleted, bwMerge.RunWorkerCompleted, bwLabels.RunWorkerCompleted
        '****************************************************************************************
        'Description:   Closes the Worker fStatus form when the operation is complete
        'Parameters:	Standard bwPrep RunWorkerCompleted Parameters
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting bwPrep_RunWorkerCompleted method 'Send Letter'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Close frmStatus
            fStatus.Close()

            If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Send Letter")

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'bwPrep_RunWorkerCompleted' {ex.ToString}")
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending bwPrep_RunWorkerCompleted method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' This relays the status through bwPrep so that the ProgressChanged handler, not this event's
    ''' thread, updates the status form.
    ''' </summary>
    Private Sub cppe_GenerateDocuments_StatusChanged(percent As Decimal, status As String) Handles cppe.GenerateDocuments_StatusChanged
        '****************************************************************************************
        'Description:	Invokes the main ProgressChanged routine for the parent BackgroundWorker
        '               to avoid cross-thread errors
        'Parameters:	percent
        '               The percent complete number (1-100)

        '               status
        '               The status message to display
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting cppe_GenerateDocuments_StatusChanged method 'Send Letter'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' CInt rounds halves to the nearest even number, so 12.5 reports as 12 and 13.5 as 14.
            bwPrep.ReportProgress(CInt(percent), status)

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'cppe_GenerateDocuments_StatusChanged' {ex.ToString}")
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending cppe_GenerateDocuments_StatusChanged method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' Every running worker is told to stop. The shared fStatus cancel button has no way to tell
    ''' which operation it belongs to.
    ''' </summary>
    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled
        '****************************************************************************************
        'Description:   Manages the cancel button click event on fStatus by cancelling the running
        '               worker and/or merge process
        'Parameters:	None
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting fStatus_UserCancelled method 'Send Letter'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Set the cancel flag
            bPrintJobCancelled = True

            'Set the status message and cancel the worker processes
            If bwPrep IsNot Nothing AndAlso bwPrep.IsBusy And bwPrep.WorkerSupportsCancellation Then
                ' The message is posted before CancelAsync so it shows while the worker winds
                ' down. CancelAsync only sets CancellationPending, and the worker stops only when
                ' it next checks that flag.
                bwPrep.ReportProgress(0, "Send letter process cancelled by user." & ControlChars.CrLf & ControlChars.CrLf & "Please wait... ")
                bwPrep.CancelAsync()
            End If

            If bwMerge IsNot Nothing AndAlso bwMerge.IsBusy And bwMerge.WorkerSupportsCancellation Then
                bwMerge.ReportProgress(0, "Send letter process cancelled by user." & ControlChars.CrLf & ControlChars.CrLf & "Please wait... ")
                bwMerge.CancelAsync()
            End If

            If bwLabels IsNot Nothing AndAlso bwLabels.IsBusy And bwLabels.WorkerSupportsCancellation Then
                ' bwLabels_DoWork resets this flag to False when it starts. It is set here
                ' together with CancelAsync.
                bCancelLabels = True
                bwLabels.ReportProgress(0, "Address label process cancelled by user." & ControlChars.CrLf & ControlChars.CrLf & "Please wait... ")
                bwLabels.CancelAsync()
            End If

            If bwExport IsNot Nothing AndAlso bwExport.IsBusy And bwExport.WorkerSupportsCancellation Then
                ' The export flag is set before CancelAsync, alongside CancellationPending.
                bExportCanceled = True
                bwExport.ReportProgress(0, "Export process cancelled by user." & ControlChars.CrLf & ControlChars.CrLf & "Please wait... ")
                bwExport.CancelAsync()
            End If

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'fStatus_UserCancelled' {ex.ToString}")
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending fStatus_UserCancelled method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' Rows loaded here are held in the rows list until bwLoadRecipients_RunWorkerCompleted adds
    ''' them to the grid.
    ''' </summary>
    Private Sub bwLoadRecipients_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwLoadRecipients.DoWork
        '****************************************************************************************
        'Description:  	Loads the recipients in the background
        'Parameters:    Standard DoWork Parameters
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting bwLoadRecipients_DoWork method 'Send Letter'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Cycle the UI
            Application.DoEvents()

            'Invoke the main load method
            LoadRecipients()

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'bwLoadRecipients_DoWork' {ex.ToString}")
            ' An exception rethrown from DoWork is caught by the BackgroundWorker and passed to
            ' RunWorkerCompleted as e.Error. It does not reach the thread that started the worker.
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending bwLoadRecipients_DoWork method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    Private Sub bwLoadRecipients_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles bwLoadRecipients.ProgressChanged
        '****************************************************************************************
        'Description:   Responds to the status update from the BackgroundWorker process and
        '               updates the status message of the frmStatus instance
        'Parameters:    Standard bwLoadRecipients_ProgressChanged Parameters
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting bwLoadRecipients_ProgressChanged method 'Send Letter'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Set the status message
            fStatus.lblMessage.Text = e.UserState.ToString

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'bwLoadRecipients_ProgressChanged' {ex.ToString}")
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending bwLoadRecipients_ProgressChanged method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' This runs after loading ends. The grid is filled before the count is read, so the label
    ''' matches the rows just added.
    ''' </summary>
    Private Sub bwLoadRecipients_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadRecipients.RunWorkerCompleted
        '****************************************************************************************
        'Description:   Responds to the completion of the runWorker LoadRecipients event by adding
        '               the loaded rows to the grid, updating the count and closing the status form
        'Parameters:    Standard bwLoadRecipients_RunWorkerCompleted Parameters
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting bwLoadRecipients_RunWorkerCompleted method 'Send Letter'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If e.Error IsNot Nothing Then
                fStatus.Close()
                MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Send Letter")
                Return
            End If

            'Clear the grid
            dgMain.Rows.Clear()

            ' Each row built during loading is added to dgMain in the order it appears in rows.
            For Each row As DataGridViewRow In rows
                dgMain.Rows.Add(row)
            Next

            'Set Count label info
            lblCount.Text = "Count:  " & CStr(dgMain.Rows.Count)
            ' This right-aligns the count label with the grid. For example, a grid whose Right is
            ' 600 and a label 80 wide give a Left of 520.
            lblCount.Left = dgMain.Right - lblCount.Width

            'Close the frmStatus instance
            fStatus.Close()

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'bwLoadRecipients_RunWorkerCompleted' {ex.ToString}")
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending bwLoadRecipients_RunWorkerCompleted method 'Send Letter' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' The label run reads arAddressesForLabels, and any error text comes back through sError.
    ''' </summary>
    Private Sub bwLabels_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwLabels.DoWork
        '****************************************************************************************
        'Description:   Initiates the address label generation process in the background
        'Parameters:	Standard DoWork Parameters
        'Returns:		None
        '****************************************************************************************
        Logger.Information("Starting bwLabels_DoWork method 'Send Letter.Send'")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim sError As String
        Try
            'Declare variables
            sError = ""

            'Clear the cancel flag
            bCancelLabels = False

            'Initiate label generation procedure
            If Not (PrintAddressLabels(arAddressesForLabels, Nothing, sError)) Then MsgBox(sError, MsgBoxStyle.Exclamation, "Operation Canceled by User")

        Catch ex As Exception
            Logger.Fatal($"Exception processing method 'bwLabels_DoWork' {ex.ToString}")
            ' As with the other DoWork handlers, a rethrown exception surfaces in
            ' RunWorkerCompleted as e.Error.
            Throw
        Finally
            sw.Stop()
            Logger.Information("Ending bwLabels_DoWork method 'Send Letter.Send' completed in {ElapsedMilliseconds} ms.", sw.ElapsedMilliseconds)
        End Try
    End Sub

End Class
