' Sets up a letter-sending dialog over a list of recipients for one client, or for all clients
' when the client ID is 0. The constructor resets the form's state fields before
' InitializeComponent and stores the recipients, client ID and email data set. The loaders then
' read the batch-print settings, fill the template list and build grid rows for each recipient.
' LoadRecipients reports progress through bwLoadRecipients, so that worker must have progress
' reporting enabled. Each method logs its entry, elapsed time and any fault through
' MethodTimeLogger, then rethrows the fault.
Imports AllianceAPI.API_Manager
Imports Caliber.Caliber
Imports CaliberPrinting
Imports CommonObjects
Imports Common_Objects
Imports Common_Objects.Enums
Imports ControlsLib
Imports Delinquency
Imports DevExpress.XtraEditors.Protection
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraRichEdit.Fields
Imports DevExpress.XtraSpellChecker.Native
Imports Hydra
Imports AlmeVo
Imports AlmeVo.Enums
Imports Serilog

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    Public WithEvents fStatus As Common_Objects.frmStatus
    Private WithEvents bwPrep As System.ComponentModel.BackgroundWorker
    Private WithEvents bwMerge As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' LoadRecipients reports its per-recipient progress through this worker's ReportProgress.
    ''' </summary>
    Private WithEvents bwLoadRecipients As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLabels As System.ComponentModel.BackgroundWorker
    Private WithEvents cppe As CaliberPrinting.PrintEngine

    Public Sub New(ar As List(Of Common_Objects.SendLetterRecipient), cID As Integer, dsEmails As DataSet)
        curClientID = 0
        bSelect = False
        bHasContactRecipients = False
        mColSett = Nothing
        recipients = New List(Of Common_Objects.PrintRecipient)
        bPrintJobCancelled = False
        listResults = New List(Of Common_Objects.SendLetterResult)
        rows = New List(Of DataGridViewRow)
        bContacts = False
        bClientContacts = False
        bVendors = False
        arAddressesForLabels = New ArrayList
        bIsFirst = True
        frmPOHelp = Nothing
        bExportCanceled = False
        mDisplayBatchOption = True
        ' Default batch size; LoadBatchPrintSettings falls back to the same 30 when the stored
        ' maximum is zero or negative.
        mMaxPrintJobItemCount = 30
        mbUseSelectedRows = False
        mbLoadingSettings = False
        mbManualChecking = False

        InitializeComponent()

        ' Must follow InitializeComponent, because pbConfigure and ImageList1 only exist once it
        ' has run.
        Me.Icon = SharedObjects.Globals.Favicon
        mDSEmails = dsEmails
        arRecipients = ar
        curClientID = cID
        pbConfigure.Image = ImageList1.Images(4)
    End Sub

    ''' <summary>
    ''' Sets the column's Visible flag and can be called from any thread. On a worker thread it
    ''' re-enters itself through the form's Invoke with the same arguments. That blocks until the UI
    ''' thread has run the Else branch.
    ''' </summary>
    Private Sub SetDGColumnReadOnly_THREADSAFE(dg As DataGridView, col As DataGridViewColumn, bVisible As Boolean)
        ' Finds this overload by its parameter types through reflection so the timing log names
        ' the exact method.
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod("SetDGColumnReadOnly_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {GetType(DataGridView), GetType(DataGridViewColumn), GetType(Boolean)}, Nothing), "Data Hierarchy.Send Letter", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim del As DEL_SetDGColumnReadOnly
            If dg.InvokeRequired Then
                del = New DEL_SetDGColumnReadOnly(AddressOf SetDGColumnReadOnly_THREADSAFE)
                Invoke(del, New Object() {dg, col, bVisible})
            Else
                col.Visible = bVisible
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod("SetDGColumnReadOnly_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {GetType(DataGridView), GetType(DataGridViewColumn), GetType(Boolean)}, Nothing), ex)
            ' The fault is logged first; the bare Throw then passes the exception on to the caller
            ' with its original stack.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod("SetDGColumnReadOnly_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {GetType(DataGridView), GetType(DataGridViewColumn), GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False and fills erMsg if a setting read fails or an exception is caught. Otherwise
    ''' it returns True after setting the batch checkbox and mMaxPrintJobItemCount.
    ''' </summary>
    Private Function LoadBatchPrintSettings(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod("LoadBatchPrintSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {GetType(String).MakeByRefType()}, Nothing), "Data Hierarchy.Send Letter", False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim sOverrideMiscBulkPrint = ""
            Dim sMiscBulkPrintBatchMax = ""

            Try
                If Not Globals.DT.GetSettingValue("OverrideMiscBulkPrint", sOverrideMiscBulkPrint, erMsg) Then
                    Return False
                End If

                ' When the override setting is "1", batch printing is hidden and unchecked and the
                ' item limit becomes 0. The batch maximum setting is then never read.
                If AlmeVo.xNullFunctions.sNull(sOverrideMiscBulkPrint, 0, True) = "1" Then
                    chkPrintBatch.Checked = False
                    chkPrintBatch.Visible = False
                    pbBatchHelp.Visible = False
                    mMaxPrintJobItemCount = 0
                Else
                    If Not Globals.DT.GetSettingValue("MiscBulkPrintBatchMax", sMiscBulkPrintBatchMax, erMsg) Then
                        Return False
                    End If

                    ' An empty setting keeps the current value, which is 30 from the constructor.
                    ' For example, "50" gives 50, while "0" gives 0 and is then reset to 30 by the
                    ' check below.
                    If Not AlmeVo.xNullFunctions.sNull(sMiscBulkPrintBatchMax, 0, True) = "" Then
                        mMaxPrintJobItemCount = AlmeVo.xNullFunctions.iNull(sMiscBulkPrintBatchMax, 0, True)
                    End If

                    If mMaxPrintJobItemCount <= 0 Then
                        mMaxPrintJobItemCount = 30
                    End If
                End If

            Catch ex As Exception
                ' Read failures and exceptions become a False return with the text in erMsg, so
                ' this path never reaches the outer fault logger.
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod("LoadBatchPrintSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {GetType(String).MakeByRefType()}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod("LoadBatchPrintSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {GetType(String).MakeByRefType()}, Nothing), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Function

    Private Sub LoadMiscellaneousTemplates()
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod("LoadMiscellaneousTemplates", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {}, Nothing), "Data Hierarchy.Send Letter", False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim DS As DataSet = New DataSet
            Dim erMsg As String = ""
            Dim sSQL As String = ""

            cboTemplates.Items.Clear()

            ' A client ID of 0 loads every miscellaneous template. Any other ID calls the
            ' client-specific procedure with the template type and the client ID.
            If curClientID = 0 Then
                ' Only integers are joined into the statement, both converted with iNull.
                sSQL = "EXEC LoadTemplates " & xNullFunctions.iNull(Common_Objects.Template.TemplateTypes.MiscellaneousLetter, 1, True)
            Else
                sSQL = "EXEC LoadTemplatesForClient " & xNullFunctions.iNull(Common_Objects.Template.TemplateTypes.MiscellaneousLetter, 1, True) & ", " & xNullFunctions.iNull(curClientID, 1, True)
            End If

            ' If the fill fails, the combo is left empty and the error message is shown.
            If Globals.DT.SelectFill(sSQL, "Templates", DS, erMsg) = True Then
                For Each dr As DataRow In DS.Tables("Templates").Rows
                    ' Each combo item is a Template object built for the current user. Only its
                    ' ID, name and mailing-matrix flag are filled from the row.
                    Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr)
                    With t
                        .TemplateID = xNullFunctions.iNull(dr("TemplateID"), 0, True)
                        .Name = xNullFunctions.sNull(dr("Name"), 0, True)
                        .InMailingMatrix = xNullFunctions.bNull(dr("InMailMatrix"), 0, True)
                        cboTemplates.Items.Add(t)
                    End With
                Next
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, erMsg, "Load Templates", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' Leaves nothing selected, whether or not the fill worked, so the user has to pick a
            ' template.
            cboTemplates.SelectedIndex = -1
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod("LoadMiscellaneousTemplates", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod("LoadMiscellaneousTemplates", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {}, Nothing), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    Private Sub LoadRecipients()
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod("LoadRecipients", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {}, Nothing), "Data Hierarchy.Send Letter", False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' Clears the shared row list so that running the load again does not duplicate
            ' recipients.
            rows.Clear()

            For i As Integer = 0 To arRecipients.Count - 1
                Dim dr As New DataGridViewRow
                Dim recipient As SendLetterRecipient = arRecipients(i)

                ' The percentage counts the recipient being loaded. With 4 recipients, i = 0
                ' reports 25 and i = 3 reports 100. With 3 recipients, i = 0 reports CInt(33.3),
                ' which is 33.
                bwLoadRecipients.ReportProgress(CInt((i + 1) * 100 / arRecipients.Count), "Loading Recipients (" & i + 1 & " of " & arRecipients.Count & ")" & vbCrLf & vbCrLf & "Please wait...")
                dr.Tag = recipient
                ' Cells are created from dgMain's column layout and the recipient is kept in Tag.
                ' The row goes only into the rows list; the grid itself is not changed here.
                dr.CreateCells(dgMain, GetDGVRArray(recipient))

                ' Once any contact recipient is seen, the flag stays True; this method never
                ' clears it.
                If recipient.RefType = ObjectTypes.Contact Then bHasContactRecipients = True

                ' A recipient with either a mailing address or an email is added as a normal row.
                ' One with neither is still added, but its first cell is unchecked, made read-only
                ' and colored red so it cannot be selected.
                If Not recipient.MailingAddress.ToString = "" Or Not recipient.EmailString = "" Then
                    rows.Add(dr)
                Else
                    dr.Cells(0).Value = False
                    dr.Cells(0).ReadOnly = True
                    dr.DefaultCellStyle.BackColor = Color.Firebrick
                    dr.DefaultCellStyle.SelectionBackColor = Color.Red
                    rows.Add(dr)
                End If
            Next

            ' The client column is shown only when the main tree's selected tag is a
            ' CompanyHomeObject or the admin tree's selected tag is a Division. Otherwise it is
            ' hidden. The column is left alone when the main tree has no selection.
            If Not Globals.fMain.SelectedNode Is Nothing Then
                SetDGColumnReadOnly_THREADSAFE(dgMain, dgMain.Columns("colClient"), TypeOf Globals.fMain.GetSelectedNodeTag Is Common_Objects.CompanyHomeObject Or TypeOf Globals.fMain.uAdmin.fTV.GetSelectedNodeTag Is Common_Objects.Division)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod("LoadRecipients", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod("LoadRecipients", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
    New System.Type() {}, Nothing), sw.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

End Class
