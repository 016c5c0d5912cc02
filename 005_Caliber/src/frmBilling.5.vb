' Runs the billing entry grid's lookups and its posting step. When a lookup editor opens in a grid
' cell, it is given a filtered view of a table in mDSClients, narrowed by the client and group on
' the focused row. Posting first passes ValidateInput, then starts the bwPostEntries worker and
' blocks on a modal status dialog. PostFinished releases that dialog. After that, the Master table
' is rebuilt from mARNotPostedDRS, so only rows that were not posted stay in the grid. The cancel
' handler and IsValidRow only do the shared timing and fault logging around their bodies.
Imports System.Drawing.Printing
Imports AlmeVo.xNullFunctions
Imports ControlsLib.GridTools
Imports ControlsLib.APISGrid
Imports AlmeVo.Const_AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.Other
Imports CaliberData.Const_CaliberData
Imports MCBClasses
Imports Common_Objects.GVCustomizationTools
Imports Common_Objects.XRCustomizationTools
Imports Common_Objects
Imports Common_Objects.CustomizeForm_Objects
Imports Common_Objects.CustomReportTools
Imports Common_Objects.Procedures
Imports APClasses.Const_APClasses
Imports APVBCentralDispersing.Const_CentralDispersing
Imports APApplicationLayer.ApplicationFunctions
Imports BelteLin.Utilities
Imports CaliberData.Clients
Imports Architectural
Imports System.Windows.Forms
Imports SharedObjects.ARProcessor
Imports Common_Objects.Const_CommonObjects
Imports Common_Objects.xNull
Imports Common_Objects.CommonKeystrokes
Imports Common_Objects.utilities
Imports Common_Objects.xControl
Imports Common_Objects.Entry_Form_Procedures
Imports Common_Objects.DataGridView_Tools
Imports CommonObjects
Imports DevExpress.XtraEditors

Partial Public Class frmBilling
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Form Events "

    Private Sub gvmain_ShownEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvmain.ShownEditor
        ' Each method here follows the same pattern: log entry, time the body, log any fault and
        ' rethrow it, and always log the elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The new-item row may have no DataRow yet, so the client and group reads below use
            ' the cell values of the focused row handle rather than GetRow.

            With CType(sender, DevExpress.XtraGrid.Views.Base.ColumnView)
                ' The client name and code editors keep their data source as it is. Narrowing them
                ' by the row's current client would leave only that client to choose.
                If .FocusedColumn.Name = "colClientName" Or .FocusedColumn.Name = "colClientCode" Then Return
                If TypeOf .ActiveEditor Is DevExpress.XtraEditors.GridLookUpEdit Then
                    Dim edit As DevExpress.XtraEditors.GridLookUpEdit = CType(.ActiveEditor, DevExpress.XtraEditors.GridLookUpEdit)
                    Dim iClientID As Integer = New Integer
                    ' iNull turns an empty cell into 0, so a row with no client yet filters on
                    ' "[ClientID] = 0".
                    iClientID = CInt(iNull(gvmain.GetRowCellValue(gvmain.FocusedRowHandle, "Client Name"), 0, True))
                    Dim iGroupID As Integer = New Integer
                    iGroupID = CInt(iNull(gvmain.GetRowCellValue(gvmain.FocusedRowHandle, "Group Name"), 0, True))

                    ' All five owner-related columns share one filter. With client 12 and group 0
                    ' the filter is "[ClientID] = 12". With group 3 it becomes "[ClientID] = 12
                    ' AND GroupID = 3".
                    If .FocusedColumn.Name = "colAccount#" Or .FocusedColumn.Name = "colAddress" Or .FocusedColumn.Name = "colUnitNumber" Or .FocusedColumn.Name = "colOwnerName" Or .FocusedColumn.Name = "colPriorAccount#" Then
                        ' A new DataView is made on each open, so the filter applies only to this
                        ' editor. The shared Owners table and other editors are left unfiltered.
                        Dim dvOwners As New DataView(mDSClients.Tables("Owners"))
                        dvOwners.RowFilter = "[ClientID] = " & iClientID & IIf(iGroupID = 0, "", " AND GroupID = " & iNull(iGroupID, 0, True))
                        edit.Properties.DataSource = dvOwners
                        Return
                    End If

                    If .FocusedColumn.Name = "colPostingCode" Then
                        Dim dvPC As New DataView(mDSClients.Tables("PC"))
                        dvPC.RowFilter = "[ClientID] = " & iClientID
                        edit.Properties.DataSource = dvPC
                        Return
                    End If

                    If .FocusedColumn.Name = "colCostCenter" Then
                        Dim dvCC As New DataView(mDSClients.Tables("CC"))
                        dvCC.RowFilter = "[ClientID] = " & iClientID
                        edit.Properties.DataSource = dvCC
                        Return
                    End If

                    If .FocusedColumn.Name = "colTransactionAccount" Then
                        Dim dvTAC As New DataView(mDSClients.Tables("TA"))
                        dvTAC.RowFilter = "[ClientID] = " & iClientID
                        edit.Properties.DataSource = dvTAC
                        Return
                    End If

                    ' Group name and group code look up the same GRP table, filtered only by
                    ' client.
                    If .FocusedColumn.Name = "colGroupName" Then
                        Dim dvGC As New DataView(mDSClients.Tables("GRP"))
                        dvGC.RowFilter = "[ClientID] = " & iClientID
                        edit.Properties.DataSource = dvGC
                        Return
                    End If

                    If .FocusedColumn.Name = "colGroupCode" Then
                        Dim dvGC As New DataView(mDSClients.Tables("GRP"))
                        dvGC.RowFilter = "[ClientID] = " & iClientID
                        edit.Properties.DataSource = dvGC
                        Return
                    End If
                End If
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub


    Private Sub btnPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Nothing is posted, and totals are not recalculated, unless ValidateInput passes.
            If ValidateInput() Then
                Try
                    If gvmain.RowCount > 0 Then
                        Me.Cursor = Cursors.WaitCursor
                        ' DoEvents lets the wait cursor show before the modal posting dialog takes
                        ' over.
                        System.Windows.Forms.Application.DoEvents()
                        ' This call returns only after the status dialog closes, which means after
                        ' the worker has called PostFinished.
                        PostEntriesGrouped(chkAutoApply.Checked)
                        ' Copy the rows which did not get put into the tables.  They need to be added back in
                        ' because they were already deleted in PostEntriesGrouped.
                        Dim dtTemp As DataTable = mDSClients.Tables("Master").Clone()
                        ' Values are copied through ItemArray because these DataRow objects belong
                        ' to another table and cannot be added to dtTemp directly.
                        For Each row As DataRow In mARNotPostedDRS
                            dtTemp.Rows.Add(row.ItemArray)
                        Next
                        ' Clearing and refilling from dtTemp leaves Master holding only the rows
                        ' that were not posted, ready for the user to correct and post again.
                        mDSClients.Tables("Master").Rows.Clear()
                        For Each row As DataRow In dtTemp.Rows
                            mDSClients.Tables("Master").Rows.Add(row.ItemArray)
                        Next
                        gvmain.RefreshData()
                    Else
                        MsgBox("You must have at least one complete entry in order to post transactions.  Please try again.", MsgBoxStyle.Exclamation, "Entry Error")
                    End If
                Catch ex As Exception
                    ' A posting error is shown as a message instead of being rethrown. Execution
                    ' then goes on to reset the cursor and recalculate totals.
                    Me.Cursor = Cursors.Default
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                End Try
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                ' Totals are recalculated after both a successful post and a failed one, so they
                ' match what is left in Master.
                CalculateTotals()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub                         'Posting Billing Entries

    ''' <summary>
    ''' Besides the shared logging, the handler does nothing, so clicking Cancel changes no data.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
#End Region

#Region " Functions "

    ''' <summary>
    ''' Posts the grid's entries on bwPostEntries and holds the UI on a modal status dialog until
    ''' the worker finishes.
    ''' </summary>
    Private Sub PostEntriesGrouped(ByVal bRunAutoApplications As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {bRunAutoApplications}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The checkbox state is copied into a field so the background worker reads a plain
            ' value instead of a form control.
            mRunAutoApplication = chkAutoApply.Checked
            bwPostEntries.RunWorkerAsync()
            fStat = New frmStatus("Posting Entries...", True, False, False)
            ' ShowDialog blocks here until PostFinished sets DialogResult, so the caller sees
            ' posting as finished when this method returns.
            fStat.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Ends the modal status dialog opened in PostEntriesGrouped, which lets btnPost_Click go on to
    ''' rebuild Master.
    ''' </summary>
    Private Sub PostFinished()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Setting DialogResult on a form shown with ShowDialog closes it and returns control
            ' to PostEntriesGrouped.
            fStat.DialogResult = DialogResult.OK
            fStat.Hide()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True for any row passed in. The body runs no checks besides the shared logging.
    ''' </summary>
    Private Function IsValidRow(ByVal dr As DataRow) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {dr}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        Try
            IsValidRow = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stpw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Function
#End Region

End Class
