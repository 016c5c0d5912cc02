' Lets the user choose which clients and which notification stages a delinquency run covers, then
' hands those choices back to the caller through read-only properties. The caller runs LoadForm
' before showing the form; it fills the client grid dgMain and the process/stage tree tvStages
' from stored procedures, and it strikes through and locks clients that are not configured.
' Pressing Process copies the checked client IDs and checked stage IDs into two ArrayList fields
' and sets DialogResult to OK, and Close sets Cancel. A nested serializable settings object stores
' whether the interest-processing warning is still shown. Each event handler uses the same timing
' and fault-logging wrapper and rethrows any exception after logging it.
Imports System.Windows.Forms
Imports System.Reflection
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Linq
Imports CommonObjects
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports ControlsLib
Imports Caliber.Base
Imports Delinquency

Public Class frmDelinquencyClientSelect
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Per-form settings, loaded in the constructor and saved from btnProcess_Click through the
    ''' FormSettings methods. The Serializable attribute lets the instance be persisted, and
    ''' btnProcess_Click ignores a failed save when Ctrl is held.
    ''' </summary>
    <Serializable()>
    Private Class DelinquencyRunSettings
        Inherits FormSettings
        ''' <summary>
        ''' Starts as True, so the interest warning appears until the user answers the message
        ''' dialog with Abort. Holding Ctrl while clicking Process sets it back to True.
        ''' </summary>
        Private mShowThreadingMessageBox As Boolean = True

        Public Property ShowThreadingMessageBox() As Boolean
            Set(ByVal value As Boolean)
                mShowThreadingMessageBox = value
            End Set
            Get
                Return mShowThreadingMessageBox
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Prepares the logo button image, loads saved settings and sets interest-checkbox visibility
    ''' before the form is shown.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Icon adds the icon to the upper left of the form
        Me.Icon = Favicon

        ' The logo is scaled to 22x22 first and then drawn into a new blank bitmap at y = -3. Rows
        ' 3..21 of the scaled image land on rows 0..18, so the top three rows are clipped and rows
        ' 19..21 of nbm stay blank.
        Dim bm As Bitmap = New Bitmap(My.Resources.tc_logo_light, New Size(22, 22))
        Dim nbm As Bitmap = New Bitmap(22, 22)

        Using g As Graphics = Graphics.FromImage(nbm)
            g.DrawImage(bm, 0, -3, 22, 22)
        End Using
        ' Only the scaled source is disposed. nbm is not disposed because the button goes on using
        ' it as its image.
        bm.Dispose()

        btnTechCollect.Image = nbm
        ' This runs before any Process click reads ShowThreadingMessageBox. The mFormSettings
        ' field initializer has already run by this point, so the object is never Nothing here.
        mFormSettings.LoadFormSettings(mFormSettings)

        ' When interest is disabled the box is unchecked as well as hidden, so RunInterestProcess
        ' returns False and the warning in btnProcess_Click cannot appear.
        If gMgmtCO.EnableDelinquencyInterest Then
            chkRunInterestProcess.Visible = True
        Else
            chkRunInterestProcess.Checked = False
            chkRunInterestProcess.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Holds the Tag values (ClientIDs) of checked grid rows. It is rebuilt on each Process click
    ''' and stays Nothing until the first one, which SelectedClients turns into an empty list.
    ''' </summary>
    Private mARSelectedClients As ArrayList
    ''' <summary>
    ''' Holds the Tag values (StageIDs) of checked child nodes in tvStages. It is rebuilt on each
    ''' Process click.
    ''' </summary>
    Private mARSelectedStages As ArrayList
    ''' <summary>
    ''' Guards against re-entry in tvStages_AfterCheckNode. It is True while that handler changes a
    ''' parent's check state, so a nested call for the parent is ignored and does not cascade back
    ''' down to the children.
    ''' </summary>
    Private bAutoChecking As Boolean = False


    Dim mFormSettings As New DelinquencyRunSettings()
    ''' <summary>
    ''' Call this before ShowDialog. It returns False and fills erMsg when any of the three queries
    ''' fails or loading throws, because LoadDelinquencyClients turns those exceptions into a False
    ''' result.
    ''' </summary>
    Public Function LoadForm(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return LoadDelinquencyClients(erMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

    ''' <summary>
    ''' Creates the list on first access, so a caller that reads it after Cancel, or before any
    ''' Process click, gets an empty list instead of Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedClients As ArrayList
        Get
            If mARSelectedClients Is Nothing Then
                mARSelectedClients = New ArrayList
            End If
            Return mARSelectedClients
        End Get
    End Property

    ''' <summary>
    ''' Same lazy creation as SelectedClients. The values are StageIDs taken from tree node Tags.
    ''' </summary>
    Public ReadOnly Property SelectedStageList As ArrayList
        Get
            If mARSelectedStages Is Nothing Then
                mARSelectedStages = New ArrayList()
            End If
            Return mARSelectedStages
        End Get
    End Property

    ''' <summary>
    ''' These two properties read the checkboxes at the moment they are called, not a snapshot taken
    ''' on Process.
    ''' </summary>
    Public ReadOnly Property RunApplicationOfPayments As Boolean
        Get
            Return chkRunAutoApplication.Checked
        End Get
    End Property

    Public ReadOnly Property RunInterestProcess As Boolean
        Get
            Return chkRunInterestProcess.Checked
        End Get
    End Property

    ''' <summary>
    ''' Fills one DataSet with the tables Clients, DS (stages) and DP (processes). The grid is built
    ''' before the stage queries run, so a later failure returns False with the grid already filled.
    ''' </summary>
    Private Function LoadDelinquencyClients(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                Dim strSQL As String = ""
                Dim ds As New DataSet

                ' The user's RefID, with 1 as the fallback argument to iNull, is concatenated into
                ' the EXEC text as the only parameter.
                strSQL = "EXEC [LoadDelinquencyClients] " & xNullFunctions.iNull(gUsr.RefID, 1)
                ' If this returns False, the method returns False with erMsg as set before any
                ' grid row is created.
                If Not DT.SelectFill(strSQL, "Clients", ds, erMsg) Then Return False

                dgMain.CustomDraw = True
                For Each r As DataRow In ds.Tables("Clients").Rows
                    Dim dcr As New DJDataGridViewRow
                    ' A client counts as configured only when both DPCount and DFTCount are
                    ' positive. For example, DPCount 2 with DFTCount 0 gives False, so that client
                    ' is struck through.
                    Dim blnConfigured As Boolean = IIf(xNullFunctions.iNull(r("DPCount"), 0) > 0 And xNullFunctions.iNull(r("DFTCount"), 0) > 0, True, False)
                    Dim ar As New ArrayList
                    ' The check column starts equal to the configured flag, so configured clients
                    ' start checked and unconfigured ones start unchecked.
                    If Not blnConfigured Then
                        ar.Add(False)
                    Else
                        ar.Add(True)
                    End If
                    ar.Add(xNullFunctions.sNull(r("ClientName"), 0))
                    ar.Add(blnConfigured)
                    ' Cell order is column 0 = check, column 1 = client name, column 2 =
                    ' configured flag. ChangeAll and dgMain_CellValueChanged rely on column 2
                    ' holding the flag.
                    dcr.CreateCells(dgMain, ar.ToArray(GetType(Object)))
                    ' The row Tag holds ClientID, and btnProcess_Click collects it for checked
                    ' rows.
                    dcr.Tag = xNullFunctions.iNull(r("ClientID"))
                    ' Unconfigured rows are drawn struck through and made read-only, so the user
                    ' cannot check them directly.
                    If Not blnConfigured Then
                        dgMain.DrawAsStrikeThrough(dcr, True)
                        dgMain.SetCellReadonly(dcr, True)
                    End If
                Next
                dgMain.SetProperties()
                dgMain.DisableSortingForColumn(0)


                'FillAllStages
                strSQL = "EXEC LoadAllDelinquencyStages"
                ' Both stage queries write into the same DataSet as the clients. The Select below
                ' expects a ProcessID column in table DS.
                If Not DT.SelectFill(strSQL, "DS", ds, erMsg) Then Return False

                strSQL = "EXEC LoadNotificationProcesses 1"
                If Not DT.SelectFill(strSQL, "DP", ds, erMsg) Then Return False

                ' This one-column table is bound as the tree's data source, which gives the
                ' appended nodes a column 0 for SetValue.
                Dim dtStages As New DataTable
                dtStages.Columns.Add("Process Name", GetType(String))
                dtStages.AcceptChanges()

                tvStages.DataSource = dtStages

                ' Iterate through tables
                For Each PR As DataRow In ds.Tables("DP").Rows
                    Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    ' Parent id -1 appends the process as a root node. Its Tag keeps the
                    ' ProcessID, but btnProcess_Click does not collect it.
                    ParentNode = tvStages.AppendNode(xNullFunctions.sNull(PR("ProcessName")), -1)
                    ParentNode.SetValue(0, xNullFunctions.sNull(PR("ProcessName")))

                    ParentNode.Tag = xNullFunctions.iNull(PR("ProcessID"))
                    ' Processes and their stages all start checked, so by default every loaded
                    ' stage is selected.
                    ParentNode.Checked = True

                    ' The filter is built from the integer ProcessID; for example, ProcessID 4
                    ' gives "ProcessID = 4". A process with no matching stages becomes a parent
                    ' without children and adds nothing to the selection.
                    Dim dstatusRows() As DataRow = ds.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(PR("ProcessID")))
                    For Each SR As DataRow In dstatusRows
                        Dim ChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                        ' The label is "code - name" when StageCode is non-empty, for example "S1
                        ' - First Notice", and just the stage name when the code is blank. The
                        ' same text is written to column 0 on the next line.
                        ChildNode = tvStages.AppendNode(IIf(xNullFunctions.sNull(SR("StageCode")) = "", "", xNullFunctions.sNull(SR("StageCode")) & " - ") & xNullFunctions.sNull(SR("StageName")), ParentNode.Id)
                        ChildNode.SetValue(0, IIf(xNullFunctions.sNull(SR("StageCode")) = "", "", xNullFunctions.sNull(SR("StageCode")) & " - ") & xNullFunctions.sNull(SR("StageName")))
                        ' The child Tag holds StageID, which is the value btnProcess_Click
                        ' collects.
                        ChildNode.Tag = xNullFunctions.iNull(SR("StageID"))
                        ChildNode.Checked = True
                    Next
                Next
                tvStages.ExpandAll()

            Catch ex As Exception
                ' Any loading exception becomes a False result with the message in erMsg, so the
                ' LoadForm caller sees a return value rather than an exception.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

    Private Sub btnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ChangeAll(True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub btnUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ChangeAll(False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Sets column 0 only on rows whose column 2 (configured flag) is true, so unconfigured clients
    ''' stay unchecked even when every row is checked.
    ''' </summary>
    Private Sub ChangeAll(ByVal Checked As Boolean)
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {Checked}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each DR As DataGridViewRow In dgMain.AllRows
                If xNullFunctions.bNull(dgMain.GetCellValue(DR, 2), 0) Then
                    dgMain.SetCellValue(DR, 0, Checked)
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Snapshots the current selections into the two lists and closes the dialog with OK. The
    ''' optional interest warning is shown first.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Matches only when Ctrl is the sole modifier, so Ctrl+Shift does not match. This
            ' turns the warning back on and saves that choice.
            If Windows.Forms.Control.ModifierKeys = Keys.Control Then
                Try
                    mFormSettings.ShowThreadingMessageBox = True
                    mFormSettings.SaveFormSettings(mFormSettings)
                Catch ex As Exception
                    'Don't log an error if the form settings are not able to be serialized
                    'Also do not show message box in UI
                End Try
            End If

            ' The warning appears only when interest processing is checked and the user has not
            ' turned it off. AndAlso skips the settings check when the box is unchecked.
            If chkRunInterestProcess.Checked AndAlso
               mFormSettings.ShowThreadingMessageBox Then
                Dim messageBoxMsg = "Including interest processing with this delinquency process " +
                "will assess interest fees only on unit accounts that are included in the delinquency run " +
                "and are being assessed a charge.  Interest fees may not be assessed on all applicable charges " +
                "for all unit accounts."

                Dim tmr As FrmThreadedReportsMessage = New FrmThreadedReportsMessage(messageBoxMsg)
                Dim result As DialogResult = tmr.ShowDialog()
                ' Only Abort turns the warning off and saves that. Any other result continues the
                ' run. This save is not wrapped, so if it throws, the exception is logged and
                ' rethrown before the lists are built.
                If result = Windows.Forms.DialogResult.Abort Then
                    mFormSettings.ShowThreadingMessageBox = False
                    mFormSettings.SaveFormSettings(mFormSettings)
                End If
            End If

            ' New lists replace the old ones rather than clearing them, so a list a caller
            ' obtained earlier from SelectedClients keeps its old contents.
            mARSelectedClients = New ArrayList

            For Each dr As DataGridViewRow In dgMain.AllRows
                If xNullFunctions.bNull(dgMain.GetCellValue(dr, 0), 0) Then
                    mARSelectedClients.Add(dr.Tag)
                End If
            Next

            mARSelectedStages = New ArrayList
            ' Loop through current stages
            For Each PN As DevExpress.XtraTreeList.Nodes.TreeListNode In tvStages.Nodes
                ' Only child stage nodes contribute. For example, a checked process whose stages
                ' are all unchecked adds nothing, and only two tree levels are visited.
                If PN.Nodes.Count > 0 Then
                    For Each SN As DevExpress.XtraTreeList.Nodes.TreeListNode In PN.Nodes
                        If SN.Checked Then
                            mARSelectedStages.Add(SN.Tag)
                        End If
                    Next
                End If
            Next

            ' Setting DialogResult closes the modal form. The caller should read SelectedClients
            ' and SelectedStageList after ShowDialog returns OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The selection lists are left as they were, so after Cancel they still hold the
            ' previous Process snapshot or are empty.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'Uncheck Stages
            For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In tvStages.Nodes
                ' Only root nodes are set here; child nodes are not visited in this loop.
                tn.Checked = False
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub frmDelinquencyClientSelect_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Repaints the vertical gradient over the whole client area on each Paint event.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, (ThemeTools.Functions.GradientTypes.Vertical))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub


    ''' <summary>
    ''' Reverts a check in column 0 when that row's column 2 flag is False. For example, checking
    ''' row 3 of an unconfigured client sets it back to False. The event that follows sees column 0
    ''' as False, so the condition fails and it stops there.
    ''' </summary>
    Private Sub dgMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'Only allow check to be checked if Configured is checked
            If (e.RowIndex > -1 And e.RowIndex < dgMain.Rows.Count) AndAlso
                    e.ColumnIndex = 0 AndAlso
                    dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), 0) = True AndAlso
                    dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), 2) = False Then
                dgMain.SetCellValue(dgMain.AllRows(e.RowIndex), 0, False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub dgMain_CellValueChanging(sender As Object, e As DataGridViewCellEventArgs, newvalue As Object) Handles dgMain.CellValueChanging
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e, newvalue}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the box back to Checked whenever its state changes, so it works like a button. The real
    ''' action is in chkAllClient_Click.
    ''' </summary>
    Private Sub chkAllClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllClient.CheckedChanged
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkAllClient.Checked = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Checks only configured clients, through ChangeAll.
    ''' </summary>
    Private Sub chkAllClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllClient.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ChangeAll(True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the box back to unchecked on any change, so it works like a button. The action is in
    ''' chkUncheckAllClient_Click.
    ''' </summary>
    Private Sub chkUncheckAllClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllClient.CheckedChanged
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkUncheckAllClient.Checked = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks only configured rows, because ChangeAll skips rows whose column 2 is false.
    ''' </summary>
    Private Sub chkUncheckAllClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllClient.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ChangeAll(False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the box checked, like chkAllClient. The stage selection itself happens in
    ''' chkAllProcesses_Click.
    ''' </summary>
    Private Sub chkAllProcesses_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllProcesses.CheckedChanged
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkAllProcesses.Checked = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the box unchecked. The stage clearing itself happens in chkUncheckAllProcesses_Click.
    ''' </summary>
    Private Sub chkUncheckAllProcesses_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllProcesses.CheckedChanged
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkUncheckAllProcesses.Checked = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Checks every process and every stage. Children are set explicitly rather than through the
    ''' cascade in tvStages_AfterCheckNode.
    ''' </summary>
    Private Sub chkAllProcesses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllProcesses.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In tvStages.Nodes
                tn.Checked = True
                For Each cn As DevExpress.XtraTreeList.Nodes.TreeListNode In tn.Nodes
                    cn.Checked = True
                Next
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every process and stage explicitly, so the next Process click collects no stages.
    ''' </summary>
    Private Sub chkUncheckAllProcesses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllProcesses.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In tvStages.Nodes
                tn.Checked = False
                For Each cn As DevExpress.XtraTreeList.Nodes.TreeListNode In tn.Nodes
                    cn.Checked = False
                Next
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps parent and child check states consistent. Checking or unchecking a process sets all
    ''' its stages to match. Checking a stage checks its process, and unchecking the last checked
    ''' stage unchecks the process. For example, with stages A and B checked, unchecking A leaves
    ''' the process checked, and then unchecking B clears it.
    ''' </summary>
    Private Sub tvStages_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles tvStages.AfterCheckNode
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not Me.bAutoChecking Then
                ' Iterate Through Child Nodes
                If e.Node.Nodes.Count > 0 Then
                    For Each childnode As DevExpress.XtraTreeList.Nodes.TreeListNode In e.Node.Nodes
                        childnode.Checked = e.Node.Checked
                    Next
                Else
                    If e.Node.ParentNode IsNot Nothing Then
                        ' Set before the parent is changed, so that if changing the parent raises
                        ' this event again, the nested call skips the parent branch and does not
                        ' overwrite the siblings.
                        Me.bAutoChecking = True
                        If e.Node.Checked Then
                            If Not e.Node.ParentNode.Checked Then
                                e.Node.ParentNode.Checked = True
                            End If
                        Else
                            Dim allUnchecked As Boolean = True
                            ' The sibling loop also visits e.Node, which is already unchecked at
                            ' this point, so it does not stop the parent from being cleared.
                            For Each sibling As DevExpress.XtraTreeList.Nodes.TreeListNode In e.Node.ParentNode.Nodes
                                If sibling.Checked Then
                                    allUnchecked = False
                                    Exit For
                                End If
                            Next
                            If allUnchecked Then
                                e.Node.ParentNode.Checked = False
                            End If
                        End If
                    End If
                End If
                ' The flag is cleared on both the parent and leaf paths, ready for the next user
                ' action.
                Me.bAutoChecking = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Lists past postings and lets the user pick one. It then downloads that posting's BLOB by
    ''' PostID, deserializes it into a list of DelinquencyUnitItems and shows it in
    ''' frmDelinquencyList. Failures are reported in a message box and not rethrown.
    ''' </summary>
    Private Sub btnLoadPastPost_Click(sender As Object, e As EventArgs) Handles btnLoadPastPost.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim erMsg As String = ""
                Dim ds As New DataSet
                If Not DT.ExecuteSPFill("[LoadDelinquencyPastPostings]", "Posts", ds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Information, gBrandName)
                    ' Exit Try jumps past the inner Try block, so nothing more runs and no
                    ' selection dialog opens.
                    Exit Try
                End If

                Dim ar As New ArrayList
                For Each dr As DataRow In ds.Tables("Posts").Rows
                    Dim id As Integer = xNullFunctions.iNull(dr("PostID"))
                    Dim dtCreated As Date = xNullFunctions.dNull(dr("DateCreated"))
                    ' The display text is the creation date in the current culture's format, a
                    ' hyphen, then the user name. The ComboObj id is PostID, which SelectedID
                    ' returns.
                    Dim co As New ComboObj(id, dtCreated.ToString & "-" & xNullFunctions.sNull(dr("UsersName")))
                    ar.Add(co)
                Next

                Dim f As New frmSelectFromList(ar)
                If f.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Dim pid As Integer = f.SelectedID
                    Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    Dim ab() As Byte
                    ' The byte array is filled through the ByRef argument. On failure the message
                    ' is shown and the handler stops before deserializing.
                    If Not DT.DownloadObject(ab, "DelinquencyPosts", "PostID", "BLOB", pid, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Information, gBrandName)
                        Exit Try
                    End If
                    Dim memstr As New System.IO.MemoryStream(ab)
                    ' Deserialize returns Object, and it is converted to the list type when
                    ' assigned. If the data holds a different type, the conversion throws, and the
                    ' exception is caught below and shown to the user.
                    Dim duCount As List(Of DelinquencyUnitItems) = bf.Deserialize(memstr)

                    Dim df As New frmDelinquencyList(duCount)
                    df.ShowDialog()

                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub btnTechCollect_Click(sender As Object, e As EventArgs) Handles btnTechCollect.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Opens the fixed web address with the system's default handler.
                System.Diagnostics.Process.Start("https://partners.techcollect.ai/p/partner/info/free-trial?params=YOUR_PARTNER_PARAMS")
            Catch ex As Exception
                ' Failures are shown to the user in an error box and not rethrown, so the outer
                ' fault logging is not reached.
                DevExpress.XtraEditors.XtraMessageBox.Show("An error occurred while opening Tech Collect. " + ex.Message,
                                                           "Error",
                                                           MessageBoxButtons.OK,
                                                           MessageBoxIcon.Error)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub pbChkClntsHelp_Click(sender As Object, e As EventArgs) Handles pbChkClntsHelp.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Passes the clicked help picture to GetNaviToolTip. The stage help handler below does
            ' the same for its own picture.
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub pbChkStgsHelp_Click(sender As Object, e As EventArgs) Handles pbChkStgsHelp.Click
        LoggingService.MethodTimeLogger.[Enter](MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

End Class
