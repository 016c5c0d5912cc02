' Lists scheduled tasks in a grid and opens the matching settings dialog to create or edit each
' one, reloading the grid after any dialog that returns OK. LoadItems runs the LoadScheduleItems
' procedure, wraps each row in a ScheduleItem and, for the task types it handles, builds a grid
' row whose cells come from LoadDGRArray and whose Tag holds the item. Edit, delete and reset all
' read that Tag from the first selected row. The selection handler keeps Edit and Delete enabled
' only while a row is selected.
Imports ControlsLib
Imports CaliberData
Imports System.Data.OleDb
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports AlmeVo.xConversions
Imports AlmeVo.xDBFunctions
Imports AlmeVo.xNullFunctions
Imports AlmeVo.xStringFunctions
Imports Common_Objects
Imports Common_Objects.Globals
Imports SharedObjects.Globals

Public Class frmScheduleItems
    Public Sub New(ByVal bUsePaylease As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' The flag is stored before LoadItems runs, so anything that reads gUsePaylease while the
        ' grid loads already sees the value passed in.
        gUsePaylease = bUsePaylease
        LoadItems()
    End Sub
    Private Sub LoadItems()
        Try

            ' The grid is cleared first so that calling this again after a save or delete rebuilds
            ' the list instead of adding to it.
            dgMain.ClearDG()

            Dim sSQL As String = ""
            Dim ds As DataSet

            sSQL = "EXEC [LoadScheduleItems]"


            ds = New DataSet
            Dim sError As String = ""
            ' If the fill fails, the error text is shown and the method returns before
            ' SetProperties, so the grid stays cleared.
            If Not Globals.DT.SelectFill(sSQL, "SI", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            For Each dr As DataRow In ds.Tables("SI").Rows
                Dim si As New ScheduleItem(dr)
                ' Only the listed task types get a row. CaliberAuto and CaliberAutoExce have empty
                ' cases, and any type not named here is passed over the same way.
                Select Case si.TaskType
                    Case TaskTypes.APPtoDDA
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        ' Edit, delete and reset later recover the ScheduleItem from this Tag, so
                        ' every row built here must carry its item.
                        dgr.Tag = si
                    Case TaskTypes.ACHItemsEmail
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                    Case TaskTypes.LockboxEmail
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                    Case TaskTypes.CouponQueue_Email
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                    Case TaskTypes.PositivePayDownload
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                    Case TaskTypes.AutoRec
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                    Case TaskTypes.BankStatementImport
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                    Case TaskTypes.CaliberAuto
                    Case TaskTypes.CaliberAutoExce
                    Case TaskTypes.AutomatedCDAP
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgMain, LoadDGRArray(si))
                        dgr.Tag = si
                End Select
            Next

            ' Runs once, after all rows are built, rather than once per row.
            dgMain.SetProperties()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the four display values in column order: name, task type text, frequency text and
    ''' last run. The columns in dgMain must stay in this order.
    ''' </summary>
    Private Function LoadDGRArray(ByVal si As ScheduleItem) As Object()
        Dim sDGValues As New ArrayList

        sDGValues.Add(si.ItemName)
        sDGValues.Add(si.TaskTypeString)
        sDGValues.Add(si.FrequencyString)
        Dim s As String = ""
        ' Any date before 2001 counts as never run, so an unset date such as the Date default
        ' (1/1/0001) shows "[NEVER]".
        If si.LastRunDate < #1/1/2001# Then
            s = "[NEVER]"
        Else
            ' A run on 3/5/2020 at 14:30 is shown as its short date, a space, then its short time,
            ' in the current culture's format.
            s = si.LastRunDate.ToShortDateString & " " & si.LastRunDate.ToShortTimeString
        End If
        sDGValues.Add(s)
        Return sDGValues.ToArray(GetType(Object))
    End Function
    ''' <summary>
    ''' After a task type is picked, a blank ScheduleItem goes to that type's settings form. The
    ''' grid reloads only when that form returns OK, so a cancelled form leaves the list as it was.
    ''' </summary>
    Private Sub tsbNew_Click(sender As System.Object, e As System.EventArgs) Handles tsbNew.Click
        Dim ttf As New frmSchedTaskType
        If ttf.ShowDialog = DialogResult.OK Then
            Select Case ttf.SelectedTaskTYpe
                ' This mapping is shared with tsbEdit_Click: APPtoDDA opens
                ' frmACHSchedulerSettings and ACHItemsEmail opens frmAPPSchedulerSettings. A
                ' change to one handler has to be made in the other.
                Case TaskTypes.APPtoDDA
                    Dim si As New ScheduleItem

                    Dim acf As New frmACHSchedulerSettings(si)
                    If acf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.ACHItemsEmail
                    Dim si As New ScheduleItem

                    Dim if1 As New frmAPPSchedulerSettings(si)
                    If if1.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.LockboxEmail
                    Dim si As New ScheduleItem
                    Dim lf As New frmLockboxSchedulerSettings(si)
                    If lf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.CouponQueue_Email
                    Dim si As New ScheduleItem
                    Dim cf As New FrmCouponQueueSchedulerSettings(si)
                    If cf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                ' The three file-processing purge types have no settings form, so choosing one
                ' closes the picker with no effect.
                Case TaskTypes.FileProcessingPurgeE, TaskTypes.FileProcessingSysPurgeE, TaskTypes.FileProcessingPAYPurgeE

                Case TaskTypes.PositivePayDownload
                    Dim si As New ScheduleItem
                    Dim ptf As New frmPositivePaySchedulerSettings(si)
                    If ptf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.AutoRec
                    Dim si As New ScheduleItem
                    Dim arf As New frmAutoRecSchedulerSettings(si)
                    If arf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.BankStatementImport
                    Dim si As New ScheduleItem
                    Dim bsf As New frmBankStatementSchedulerSettings(si)
                    If bsf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                ' AutomatedCDAP is the only type here whose form is not named after a scheduler
                ' setting; it opens frmAutomatedBankingIntegration.
                Case TaskTypes.AutomatedCDAP
                    Dim si As New ScheduleItem
                    Dim iapf As New frmAutomatedBankingIntegration(si)
                    If iapf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the form for the selected row's own item, which it takes from the Tag. A form
    ''' returning anything other than OK leaves the grid unchanged.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As System.Object, e As System.EventArgs) Handles tsbEdit.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim si As ScheduleItem = dgMain.SelectedRows(0).Tag
            Select Case si.TaskType
                Case TaskTypes.APPtoDDA
                    Dim acf As New frmACHSchedulerSettings(si)
                    If acf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.ACHItemsEmail
                    Dim if1 As New frmAPPSchedulerSettings(si)
                    If if1.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.LockboxEmail
                    Dim lf As New frmLockboxSchedulerSettings(si)
                    If lf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.CouponQueue_Email
                    Dim cf As New FrmCouponQueueSchedulerSettings(si)
                    If cf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.FileProcessingPurgeE, TaskTypes.FileProcessingSysPurgeE, TaskTypes.FileProcessingPAYPurgeE

                Case TaskTypes.PositivePayDownload
                    Dim ptf As New frmPositivePaySchedulerSettings(si)
                    If ptf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.AutoRec
                    Dim arf As New frmAutoRecSchedulerSettings(si)
                    If arf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.BankStatementImport
                    Dim bsf As New frmBankStatementSchedulerSettings(si)
                    If bsf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
                Case TaskTypes.AutomatedCDAP
                    Dim iapf As New frmAutomatedBankingIntegration(si)
                    If iapf.ShowDialog = DialogResult.OK Then
                        LoadItems()
                        Exit Sub
                    End If
            End Select
        End If
    End Sub

    Private Sub tsbDelete_Click(sender As System.Object, e As System.EventArgs) Handles tsbDelete.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim si As ScheduleItem = dgMain.SelectedRows(0).Tag
            ' The box offers Yes, No and Cancel, but only Yes goes on to delete.
            If MsgBox("Are you sure that you wish to permanently delete this task?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes Then
                ' The flag is cleared on the in-memory item before Delete is called, so the item
                ' carries it during the delete.
                si.ProcessThisTask = False
                Dim sError As String = ""
                ' On failure the message is shown and the grid is not reloaded, so the row stays
                ' listed.
                If Not si.Delete(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                LoadItems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking any cell routes through the Edit button. PerformClick does nothing while the
    ''' button is disabled, which the selection handler below controls.
    ''' </summary>
    Private Sub dgMain_CellContentDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        tsbEdit.PerformClick()
    End Sub

    ''' <summary>
    ''' Only Edit and Delete follow the selection; the reset button has its own selection check.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgMain.SelectionChanged
        If dgMain.SelectedRows.Count > 0 Then
            tsbEdit.Enabled = True
            tsbDelete.Enabled = True
        Else
            tsbEdit.Enabled = False
            tsbDelete.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it was shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmScheduleItems_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills the whole client area with a gradient on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then runs ResetTask for the selected item's ID.
    ''' </summary>
    Private Sub tsbResetTask_Click(sender As System.Object, e As System.EventArgs) Handles tsbResetTask.Click
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you wish to reset the last run date of the selected task?  This will force the task to be processed at the next automated scheduler run, within 30 minutes.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                Dim si As ScheduleItem = dgMain.SelectedRows(0).Tag
                Dim sSQL As String = ""
                ' The item ID is passed through iNull and joined into the EXEC text.
                sSQL = "EXEC ResetTask " & iNull(si.ItemID, 1, True)
                Globals.DT.ExecuteSQL(sSQL, "", Nothing)
                ' The message is shown as soon as ExecuteSQL returns. The grid is not reloaded, so
                ' the last-run column keeps its old value until LoadItems runs again.
                MsgBox("Task Reset", MsgBoxStyle.Information, gBrandName)
            End If
        End If
    End Sub

End Class
