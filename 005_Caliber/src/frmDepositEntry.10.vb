' Partial code for the deposit entry form. It keeps pending deposits keyed by the GUID in the
' "GUID" column of the first selected gvBatch row. It posts the batch on a background worker and
' hands any failure back to the UI thread through two fields. It saves and restores the gvBatch
' layout as XML under the user's application data folder, and it resets the client-specific
' pickers when either client selector changes. The helper classes at the end order posted rows and
' posting exceptions by their DepositType value and pair a row with a message.
Imports System.ComponentModel
Imports System.Math
Imports Caliber.Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports Serilog
Imports System.IO

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Type declarations"
    ''' <summary>
    ''' Two modes, New = 0 and Edit = 1, numbered by declaration order because no values are given.
    ''' </summary>
    Private Enum EntryModes As Integer
        [New]
        Edit
    End Enum
#End Region

#Region "Pending deposits"

    ''' <summary>
    ''' Drops the pending deposit whose key is the GUID of the first selected gvBatch row; with
    ''' several rows selected only that first one counts. The row must have a selection, because
    ''' indexing an empty selection array throws; the fault is logged and rethrown.
    ''' </summary>
    Private Sub RemovePendingDepositForSelectedRow()
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                Dim depositGuid As Guid = gNull(CType(gvBatch.GetRow(gvBatch.GetSelectedRows(0)), DataRowView).Row("GUID"))

                ' The key passes through gNull first, so a DBNull GUID cell is converted before
                ' the lookup rather than failing the cast here.
                pendingDeposits.Remove(depositGuid)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Finds the selected row's deposit by a linear scan over pendingDeposits and returns the
    ''' payment applications of the first deposit whose GUID matches. It returns Nothing when no
    ''' pending deposit has that GUID, so callers must test for Nothing before using the list.
    ''' </summary>
    Private Function GetPaymentApplicationsForSelectedRow() As List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication)
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                Dim depositGuid As Guid = gNull(CType(gvBatch.GetRow(gvBatch.GetSelectedRows(0)), DataRowView).Row("GUID"))

                For Each pd As PendingDepositsCollection.PendingDeposit In pendingDeposits.PendingDeposits
                    If pd.GUID = depositGuid Then
                        Return pd.PaymentApplications
                    End If
                Next
                Return Nothing
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Stores the given list on every pending deposit whose GUID matches the selected row, because
    ''' the loop does not stop at the first match. If none matches, nothing changes and no error is
    ''' raised. The parameter is ByRef but is never reassigned, so the caller's variable is left as
    ''' it was.
    ''' </summary>
    Private Sub SetPaymentApplicationsForSelectedRow(ByRef pas As List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication))
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False, pas)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                Dim depositGuid As Guid = gNull(CType(gvBatch.GetRow(gvBatch.GetSelectedRows(0)), DataRowView).Row("GUID"))

                For Each pd As PendingDepositsCollection.PendingDeposit In pendingDeposits.PendingDeposits
                    If pd.GUID = depositGuid Then
                        pd.PaymentApplications = pas
                    End If
                Next
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub
#End Region

#Region "Payment post"

    ''' <summary>
    ''' Runs on a BackgroundWorker thread, so PostBatch executes off the UI thread. Rethrowing after
    ''' logging matters: BackgroundWorker catches an exception from DoWork and delivers it as
    ''' e.Error to RunWorkerCompleted, which turns it into the failure flag.
    ''' </summary>
    Private Sub bwPostBatch_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPostBatch.DoWork
        Using LoggingService.MethodTimeLogger.RegisterComplexMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", , sender, e)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                PostBatch()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry.Post")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Raised through the synchronization context captured when the worker started, so it is the
    ''' place to touch UI objects such as the status dialog.
    ''' </summary>
    Private Sub bwPostBatch_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPostBatch.RunWorkerCompleted
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", , sender, e)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                ' The status dialog is closed first, and both failure fields are written within
                ' this same handler. Control therefore has not yet returned to the message loop
                ' that ends the dialog when they are set, so the waiting code sees them.
                If fStatus IsNot Nothing Then
                    fStatus.Close()
                End If
                ' The post handler reports the failure once the dialog returns, with this reason.
                If e.Error IsNot Nothing Then
                    bBatchFailed = True
                    BatchFailedMsg = e.Error.Message
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub
#End Region

#Region "Controls events"
    ''' <summary>
    ''' Closing with items in gvBatch asks Yes/No/Cancel. Yes runs the save toolbar button and then
    ''' closes, No closes without saving, and Cancel leaves the form open. An empty grid closes
    ''' without asking.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", , sender, e)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                If gvBatch.RowCount > 0 Then
                    Dim dr As MsgBoxResult = MsgBox("Do you want to save the items in the pending batch area?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Pending Batch Items")

                    ' Exit Sub leaves from inside the Try, so the Finally block still stops the
                    ' timer and logs the call.
                    If dr = MsgBoxResult.Cancel Then Exit Sub
                    If dr = MsgBoxResult.Yes Then
                        tsbSaveFile.PerformClick()
                    End If
                End If

                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Replaces the default caption drawing of Panel3 with a vertical gradient from DarkSeaGreen at
    ''' the top to White at the bottom, with the caption text in black and centred both ways.
    ''' </summary>
    Private Sub Panel3_CustomDrawCaption(sender As Object, e As GroupCaptionCustomDrawEventArgs) Handles Panel3.CustomDrawCaption
        Dim brush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(e.CaptionBounds, Color.DarkSeaGreen, Color.White, Drawing2D.LinearGradientMode.Vertical)
        Dim stringFormat As StringFormat = New StringFormat With {
            .Alignment = StringAlignment.Center,
            .LineAlignment = StringAlignment.Center
            }

        e.Graphics.FillRectangle(brush, e.CaptionBounds)
        e.Graphics.DrawString(e.Info.Caption, e.Info.AppearanceCaption.Font, e.Cache.GetSolidBrush(Color.Black), e.CaptionBounds, stringFormat)
        ' The gradient brush and the string format are created here, so they are disposed here.
        ' The solid brush comes from e.Cache, which owns it, so it is not disposed.
        brush.Dispose()
        stringFormat.Dispose()
        ' Marking the event handled stops the control from painting its own caption over this one.
        e.Handled = True
    End Sub

#End Region

#Region "Grid layout"

    ''' <summary>
    ''' Loads grid view settings (column width, order etc.) when form is opened
    ''' </summary>
    Public Sub LoadViewSettings()
        ' Looks for the layout file named with the extra string first and falls back to the name
        ' without it. In this method the extra string is always empty, so both lookups resolve to
        ' the same file. Nothing is restored when the folder or the file is absent, and the grid
        ' keeps its designer layout.
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry")
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                If gvBatch IsNot Nothing Then
                    Dim sPathName As String = ""
                    Dim sFileName As String = ""
                    Dim sViewSettingsExtraString As String = ""

                    GetViewName(sPathName, sFileName, sViewSettingsExtraString)
                    If IO.Directory.Exists(sPathName) AndAlso IO.File.Exists($"{sPathName}{sFileName}") = False Then
                        'if default file doesn't exist and now we add client level (not entity
                        'level) to view settings, first time start the user will get client view settings (if existing)
                        'by checking with no extra string.
                        'The first time the user saves settings it will save it with the client string...
                        GetViewName(sPathName, sFileName, "")
                    End If
                    ' The check is repeated because the fallback may have changed sFileName, and
                    ' RestoreLayoutFromXml is only given a file that exists.
                    If IO.Directory.Exists(sPathName) AndAlso IO.File.Exists($"{sPathName}{sFileName}") Then
                        gvBatch.RestoreLayoutFromXml($"{sPathName}{sFileName}")
                    End If
                End If
            Catch ex As Exception
                ' Exceptions are only written to the console and not rethrown, so a bad or
                ' unreadable layout file does not stop the form from opening.
                Console.WriteLine(ex.ToString)
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves grid view settings (column width, order etc.) when changes are made to the grid layout
    ''' </summary>
    Public Sub SaveViewSettings()
        ' Writes the current gvBatch layout to the file named with the extra string, creating the
        ' ViewSettings folder first if it does not exist. It overwrites any earlier file on each
        ' call.
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry")
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                If gvBatch IsNot Nothing Then
                    Dim sPathName As String = ""
                    Dim sFileName As String = ""
                    Dim sViewSettingsExtraString As String = ""

                    GetViewName(sPathName, sFileName, sViewSettingsExtraString)
                    If Not IO.Directory.Exists(sPathName) Then System.IO.Directory.CreateDirectory(sPathName)
                    If IO.Directory.Exists(sPathName) Then
                        gvBatch.SaveLayoutToXml($"{sPathName}{sFileName}")
                    End If
                    'save if file with no extra string doesn't exist so 1st time the user will get
                    'view settings if exist and 1st time they save view settings it will save it with the extra string (by client)
                    If sViewSettingsExtraString <> "" Then
                        GetViewName(sPathName, sFileName, "")
                        If Not IO.File.Exists($"{sPathName}{sFileName}") Then
                            gvBatch.SaveLayoutToXml($"{sPathName}{sFileName}")
                        End If
                    End If
                End If
            Catch ex As Exception
                ' As when loading, a failed save goes only to the console, so a locked or
                ' read-only folder never interrupts the grid event that triggered the save.
                Console.WriteLine(ex.ToString)
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Builds the layout path and file name and returns them through the ByRef parameters. The path
    ''' ends with a backslash, so callers join path and name by plain concatenation.
    ''' </summary>
    Private Sub GetViewName(ByRef sPathName As String, ByRef sFileName As String, ByVal sExtraViewSettingString As String)
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False, sPathName, sFileName, sExtraViewSettingString)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                Dim appPathName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\" + mViewSettingsFolder + "\ViewSettings\"
                Dim sViewSettingsExtension As String = "_ViewSettings.xml"
                ' Worked name: with an empty extra string this gives
                ' frmDepositEntry_gvBatches_ViewSettings.xml, and with an extra string "X" it
                ' gives frmDepositEntry_gvBatchesX_ViewSettings.xml. The extra string is inserted
                ' as-is, with no separator added.
                Dim sViewSettingsFileName As String = $"{NameOf(frmDepositEntry)}_{"gvBatches"}{sExtraViewSettingString}{sViewSettingsExtension}"

                sPathName = appPathName
                sFileName = sViewSettingsFileName
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    Private Sub GetParent(ByRef oPrnt As Object)
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False, oPrnt)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                If oPrnt Is Nothing Then
                    oPrnt = Parent
                ElseIf (TypeOf oPrnt IsNot Form And TypeOf oPrnt IsNot XtraForm And TypeOf oPrnt IsNot UserControl) Then
                    GetParent(oPrnt)
                End If
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub
#End Region

#Region "Grid events"

    ''' <summary>
    ''' Each column move saves the whole layout at once, except while bIsLoading is True, so moves
    ''' made during loading are not written back to the file.
    ''' </summary>
    Private Sub gvBatch_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gvBatch.ColumnPositionChanged
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False, sender, e)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                If bIsLoading = False Then
                    SaveViewSettings()
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

#End Region

#Region "Client"

    Private Sub uSGL_Load(sender As Object, e As EventArgs) Handles uSGL.Load
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False, sender, e)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Clears everything tied to the current client: the selected GL account and owner, the item
    ''' lists of the four combo boxes, and then the entry area through ClearEntryArea. This keeps
    ''' choices from the previous client from remaining selectable.
    ''' </summary>
    Private Sub ClearFormForClient()
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                SelectedGLAccount = Nothing
                SelectedOwner = Nothing
                cboDebitGLAccount.Items.Clear()
                cboCostCenter.Items.Clear()
                cboPostingCode.Items.Clear()
                cboTransactionAccount.Items.Clear()

                ClearEntryArea()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Handles ClientChanged from both uSGL and uSO, so changing the client in either selector
    ''' resets the form the same way.
    ''' </summary>
    Private Sub uSGL_ClientChanged() Handles uSGL.ClientChanged, uSO.ClientChanged
        Using LoggingService.MethodTimeLogger.RegisterMethod(Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False)
            Dim stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                ClearFormForClient()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            Finally
                stopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Accounting.Deposit Entry")
            End Try
        End Using
    End Sub

#End Region

End Class

''' <summary>
''' Orders DataRows by the DepositType column in ascending order, with values read through iNull.
''' Example: x with type 2 and y with type 1 returns 1, so x sorts after y. Equal types return 0, so
''' the order of rows within one type depends on the sort that uses this comparer.
''' </summary>
Public Class PostedRowSorter
    Implements IComparer(Of DataRow)
    Public Function Compare(x As DataRow, y As DataRow) As Integer Implements IComparer(Of DataRow).Compare
        If xNullFunctions.iNull(x.Item("DepositType")) > xNullFunctions.iNull(y.Item("DepositType")) Then
            Return 1
        ElseIf xNullFunctions.iNull(x.Item("DepositType")) < xNullFunctions.iNull(y.Item("DepositType")) Then
            Return -1
        Else
            Return 0
        End If
    End Function
End Class
''' <summary>
''' Uses the same key as PostedRowSorter, taken from each exception's Row, so exceptions group by
''' DepositType in the same order as the posted rows. An exception whose Row is Nothing would throw
''' when its item is read.
''' </summary>
Public Class ExceptionSorter
    Implements IComparer(Of DepositException)
    Public Function Compare(x As DepositException, y As DepositException) As Integer Implements IComparer(Of DepositException).Compare
        If xNullFunctions.iNull(x.Row.Item("DepositType")) > xNullFunctions.iNull(y.Row.Item("DepositType")) Then
            Return 1
        ElseIf xNullFunctions.iNull(x.Row.Item("DepositType")) < xNullFunctions.iNull(y.Row.Item("DepositType")) Then
            Return -1
        Else
            Return 0
        End If
    End Function
End Class

''' <summary>
''' Pairs the DataRow that failed with a message string. The parameterless constructor leaves both
''' properties Nothing, so a caller must set Row before ExceptionSorter compares the instance.
''' </summary>
Public Class DepositException
    Public Property Row As DataRow
    Public Property Exception As String

    Public Sub New()
    End Sub

    Public Sub New(row As DataRow, e As String)
        Me.Row = row
        Me.Exception = e
    End Sub
End Class
