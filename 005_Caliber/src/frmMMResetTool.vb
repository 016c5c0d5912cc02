' The constructor lays out both checked lists and the bottom row in code, then fills them through
' LoadData. btnProcess_Click checks that both lists have ticks, confirms with the user and expands
' the choices into mCalls, one parameter array per checked client and type pair, before starting
' the worker. bw_DoWork runs those arrays in order and leaves any data host message in mErMsg,
' which bw_RunWorkerCompleted reads back on the UI thread. The form stays disabled from the start
' of a run until it completes, so the lists cannot be changed while the worker uses mCalls.
Imports System.Data.OleDb

''' <summary>
''' Mail matrix reset tool (Tools menu, and the templates window's global mail matrix override):
''' sets the mail matrix of the chosen clients' contacts back to the defaults kept under Manage
''' Default Mail Matrix, for the chosen correspondence types and contacts (all, owners only or
''' non owners only, coded 0, 1 and 2 as in the phone/email tool). Each client and type is one
''' call of the data host's [ResetMailMatrixToDefaults]; the calls run in the background.
''' </summary>
Public Class frmMMResetTool
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly clbClients As New CheckedListBox With {.CheckOnClick = True, .Dock = DockStyle.Fill}
    Private ReadOnly clbMatrixTypes As New CheckedListBox With {.CheckOnClick = True, .Dock = DockStyle.Fill}
    Private ReadOnly rdoAllContacts As New RadioButton With {.Text = "All Contacts", .Checked = True, .AutoSize = True}
    Private ReadOnly rdoOwnersOnly As New RadioButton With {.Text = "Owners Only", .AutoSize = True}
    Private ReadOnly rdoNonOwnersOnly As New RadioButton With {.Text = "Non Owners Only", .AutoSize = True}
    Private ReadOnly btnProcess As New Button With {.Text = "Process Selections", .AutoSize = True}
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach DoWork and RunWorkerCompleted to this
    ''' worker.
    ''' </summary>
    Private WithEvents bw As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Filled on the UI thread before each run and only read by the worker, one array per stored
    ''' procedure call.
    ''' </summary>
    Private mCalls As List(Of OleDbParameter())
    ''' <summary>
    ''' Written by the worker when a call fails and shown by the completion handler.
    ''' </summary>
    Private mErMsg As String = ""

    Public Sub New()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.Text = "Mail Matrix Reset Tool"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(560, 420)

        Dim lists As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 2, .Padding = New Padding(8)}
        lists.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        lists.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        lists.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        lists.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        lists.Controls.Add(New Label With {.Text = "Check clients to apply this process to.", .AutoSize = True}, 0, 0)
        lists.Controls.Add(New Label With {.Text = "Check correspondence types to reset.", .AutoSize = True}, 1, 0)
        lists.Controls.Add(clbClients, 0, 1)
        lists.Controls.Add(clbMatrixTypes, 1, 1)

        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .Padding = New Padding(4)}
        Dim btnClose As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel}
        bottom.Controls.AddRange(New Control() {rdoAllContacts, rdoOwnersOnly, rdoNonOwnersOnly, btnProcess, btnClose})
        AddHandler btnProcess.Click, AddressOf btnProcess_Click
        Me.Controls.Add(lists)
        Me.Controls.Add(bottom)
        Me.CancelButton = btnClose
        ' LoadData runs last, once the lists it fills have been placed on the form.
        LoadData()
    End Sub

    Private Sub LoadData()
        ' Only active clients are offered, and each item's ID is what later goes in as @ClientID.
        For Each cl As Common_Objects.Client In Globals.gCore.Clients
            If cl.IsActive Then clbClients.Items.Add(New ComboObj(cl.ClientID, cl.Name))
        Next
        Dim ds As New DataSet
        Dim msg As String = ""
        ' If the defaults cannot be loaded, the types list stays empty, so Process stops at its
        ' no-types message.
        If Not Globals.DT.ExecuteSPFill("[GetDefaultMailMatrix]", "MM", ds, msg) Then
            MsgBox(msg, MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        For Each row As DataRow In ds.Tables("MM").Rows
            Dim mm As New Common_Objects.MailingMatrixDefault(row)
            clbMatrixTypes.Items.Add(New ComboObj(mm.MailingMatrixID, mm.Correspondence))
        Next
    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs)
        If clbClients.CheckedItems.Count = 0 Then
            MsgBox("You have not selected any clients to run this reset process for.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        If clbMatrixTypes.CheckedItems.Count = 0 Then
            MsgBox("You have not selected any correspondence types to reset.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        ' Owners Only gives 1 and Non Owners Only gives 2; otherwise All Contacts is checked and
        ' the code is 0.
        Dim ownership As Integer = If(rdoOwnersOnly.Checked, 1, If(rdoNonOwnersOnly.Checked, 2, 0))
        If MsgBox("The mail matrix of the selected contacts will be set back to the defaults. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName) <> MsgBoxResult.Yes Then Exit Sub

        ' Each click builds a new list, so arrays from an earlier run are never sent twice.
        mCalls = New List(Of OleDbParameter())
        For Each client As ComboObj In clbClients.CheckedItems
            ' Example: 3 checked clients and 2 checked types give 6 arrays. Every array carries
            ' the same ownership code and user.
            For Each matrixType As ComboObj In clbMatrixTypes.CheckedItems
                mCalls.Add({BuildParam.BuildParam(OleDbType.Integer, client.ID, "@ClientID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, matrixType.ID, "@MailingMatrixID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, ownership, "@Ownership", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserRefID", ParameterDirection.Input, 0)})
            Next
        Next
        ' Disabling the form blocks a second click while the worker is busy. The completion
        ' handler enables it again.
        Me.Enabled = False
        bw.RunWorkerAsync()
    End Sub

    ''' <summary>Stops at the first call that fails; the ones before it stay done.</summary>
    Private Sub bw_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        ' Cleared so a message left over from an earlier run is not reported for this one.
        mErMsg = ""
        For Each params In mCalls
            ' The same parameter arrays are passed straight to the call, and ExecuteSP puts its
            ' error text in mErMsg.
            If Not Globals.DT.ExecuteSP("[ResetMailMatrixToDefaults]", params, mErMsg) Then
                e.Result = False
                Exit Sub
            End If
        Next
        e.Result = True
    End Sub

    Private Sub bw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        Me.Enabled = True
        ' Error is tested before Result is read, because reading Result after the worker threw
        ' raises an exception.
        If e.Error IsNot Nothing Then
            MsgBox("Process failed: " & e.Error.Message, MsgBoxStyle.Information, gBrandName)
        ElseIf Not CBool(e.Result) Then
            MsgBox("Process failed: " & mErMsg, MsgBoxStyle.Information, gBrandName)
        Else
            MsgBox("This process has completed successfully.", MsgBoxStyle.Information, gBrandName)
        End If
    End Sub

    Private Sub frmMMResetTool_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The gradient is painted across the whole client area on every Paint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

End Class
