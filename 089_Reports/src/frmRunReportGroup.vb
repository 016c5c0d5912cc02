' Lets the user pick clients and, unless in ad hoc mode, a report group before a report run, then
' exposes the picks through read-only properties once the dialog closes with OK. The constructor
' fills the client grid from the visible list and fills the group combo from the LoadReportGroups
' procedure; a checkbox can swap the grid to the full client list. Every grid row starts ticked;
' single cells toggle on click and the header toggles all rows, with bChecked tracking the header
' state. Run copies the ticked rows into a new list and reads the selected group, so the
' properties hold meaningful values only after Run succeeds.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Globals
Imports SharedObjects
Imports SharedObjects.Globals
Imports ThemeTools.Functions
Imports LoggingService
Public Class frmRunReportGroup
    Dim mARVisibleClients As ArrayList
    Dim mARAllClients As ArrayList
    ''' <summary>
    ''' Filled by Run with one ComboObj per ticked row; Nothing until then.
    ''' </summary>
    Dim mARClientIDS As ArrayList
    ''' <summary>
    ''' These three stay at their defaults in ad hoc mode, since Run skips the group lookup there.
    ''' </summary>
    Dim mReportGroupID As Integer = 0
    Dim mCoverSheetTemplateID As Integer = 0
    Dim mReportGroupName As String = ""
    Dim mAdHoc As Boolean = False
    ''' <summary>
    ''' True when the header is in its uncheck-all state, which matches rows freshly loaded ticked.
    ''' </summary>
    Dim bChecked As Boolean = True

    Sub New(ByVal arVisibleClients As ArrayList, ByVal arAllClients As ArrayList, ByVal bAdHoc As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = Favicon

        ' Add any initialization after the InitializeComponent() call.
        mAdHoc = bAdHoc
        Dim sSQL As String = ""
        ' The tick column's header shows a glyph from the Wingdings 2 font rather than text; the
        ' header click handler swaps it together with the tooltip.
        dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "£"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

        dgMain.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dgMain.AllowUserToResizeRows = False
        dgMain.AllowUserToOrderColumns = False
        dgMain.AllowUserToAddRows = False
        dgMain.AllowUserToDeleteRows = False
        ' Users can't edit cells directly; the tick column is flipped in code by the cell click
        ' handler.
        dgMain.EditMode = DataGridViewEditMode.EditProgrammatically
        mARAllClients = arAllClients
        mARVisibleClients = arVisibleClients
        Dim sError As String = ""

        ' A failed load shows the error but the form still opens, with whatever rows were added
        ' before the failure.
        If Not loadClientList(sError, mARVisibleClients) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
        End If

        ' The all-clients option appears only when some clients are hidden: 5 visible of 8 shows
        ' the checkbox, 8 of 8 hides it.
        If mARVisibleClients.Count < mARAllClients.Count Then
            cbLoadAllClients.Visible = True
        Else
            cbLoadAllClients.Visible = False
        End If

        sSQL = "EXEC LoadReportGroups"
        Dim ds As New DataSet
        If Not DT.SelectFill(sSQL, "RG", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
        Else
            For Each dRow As DataRow In ds.Tables("RG").Rows
                ' Each row becomes a ReportGroup in the combo, with null columns handled by the
                ' null helpers.
                Dim RG = New ReportGroup(0)
                RG.ReportGroupName = sNull(dRow.Item("ReportGroupName"), 0, True)
                RG.ReportGroupID = iNull(dRow.Item("ReportGroupID"), 0, True)
                RG.CoverSheetID = iNull(dRow.Item("CoverSheetID"), 0, True)
                cmbReportGroups.Items.Add(RG)
            Next
            ' Sorting orders items by their display text, so index 0 below is the first
            ' alphabetically, not the first row returned.
            cmbReportGroups.Sorted = True
            If cmbReportGroups.Items.Count > 0 Then
                cmbReportGroups.SelectedIndex = 0
            End If
        End If

        ' Ad hoc mode hides the group picker and the table-of-contents option, leaving just client
        ' selection.
        If bAdHoc Then
            cmbReportGroups.Visible = False
            lblMain.Text = "Select Clients"
            Me.Text = "Select Clients"
        End If
        chkShowTOC.Visible = (Not bAdHoc)

    End Sub

    ''' <summary>
    ''' In ad hoc mode the checkbox is hidden, so this returns its designer state.
    ''' </summary>
    Public ReadOnly Property ShowTOC() As Boolean

        Get
            Return chkShowTOC.Checked
        End Get

    End Property
    ''' <summary>
    ''' Rebuilds the grid from arClients, skipping inactive clients. Each row's tag holds a ComboObj
    ''' with the client ID and name, and that object's own tag holds the legal name, which Run reads
    ''' back. Errors while filling return False with the exception text in erMsg; rows already added
    ''' stay in the grid.
    ''' </summary>
    Private Function loadClientList(ByRef erMsg As String, ByVal arClients As ArrayList) As Boolean
        ' Like every handler here, entry, elapsed time and any fault are logged, and faults are
        ' rethrown.
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {erMsg, arClients}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim ao As Common_Objects.Client

            Try
                ' Reloading drops all ticks. Every row comes back ticked, so bChecked and the
                ' header are reset to match.
                dgMain.Rows.Clear()
                bChecked = True
                dgMain.Columns(0).ToolTipText = "Uncheck All"
                dgMain.Columns(0).HeaderText = "£"
                For Each ao In arClients
                    If ao.IsActive Then

                        Dim rw As New DataGridViewRow
                        ' CreateCells with values puts True in column 0 and the name in column 1,
                        ' so each client starts ticked.
                        rw.CreateCells(dgMain, True, ao.Name)
                        Dim cai As New ComboObj(ao.ClientID, ao.Name)
                        cai.Tag = ao.LegalName
                        rw.Tag = cai
                        dgMain.Rows.Add(rw)

                    End If
                Next
            Catch ex As System.Exception

                erMsg = ex.ToString
                Return False

            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function


    Private Sub btnRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRun.Click
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' The result stays unset until the end, so the early return for a missing group keeps
            ' the dialog open.
            Me.DialogResult = False
            ' A new list is made on each Run, so a repeat click doesn't duplicate clients.
            mARClientIDS = New ArrayList

            Dim dr As DataGridViewRow
            Dim ao As ComboObj
            For Each dr In dgMain.Rows
                If CBool(dr.Cells(0).Value) = True Then
                    ' The name comes from column 1 and the legal name from the stored tag,
                    ' carrying both through to the caller.
                    ao = New ComboObj(CType(dr.Tag, ComboObj).ID, CStr(dr.Cells(1).Value), CType(dr.Tag, ComboObj).Tag)
                    mARClientIDS.Add(ao)
                End If
            Next

            ' Only group mode needs a selection; with an empty group list, Run shows a message and
            ' stops here.
            If Not mAdHoc Then
                If cmbReportGroups.SelectedItem IsNot Nothing Then
                    mReportGroupID = iNull(DirectCast(cmbReportGroups.SelectedItem, ReportGroup).ReportGroupID, 0, True)
                    mCoverSheetTemplateID = iNull(DirectCast(cmbReportGroups.SelectedItem, ReportGroup).CoverSheetID, 0, True)
                    mReportGroupName = cmbReportGroups.SelectedItem.ToString
                Else
                    MsgBox("You have not selected a report group to run.", MsgBoxStyle.Information, gBrandName)
                    Return
                End If
            End If

            ' Setting OK closes the modal dialog; the caller then reads Clients and the group
            ' properties.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Cancel closes the dialog without touching the collected values.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub
    Private Sub dgMain_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.CellMouseClick
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Row index -1 is the header, which the header click handler deals with; only the tick
            ' column toggles here.
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = 0 Then
                    ' This is needed because EditProgrammatically stops the checkbox from toggling
                    ' on its own.
                    dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            If e.ColumnIndex = 0 Then
                For Each r As DataGridViewRow In dgMain.Rows
                    ' Every row takes the opposite of the current state: from the initial True,
                    ' the first click unticks all rows and flips the header to Check All.
                    r.Cells(e.ColumnIndex).Value = Not bChecked
                Next
                bChecked = Not bChecked
                dgMain.Columns(e.ColumnIndex).ToolTipText = IIf(bChecked, "Uncheck All", "Check All")
                dgMain.Columns(e.ColumnIndex).HeaderText = IIf(bChecked, "£", "R")
            End If
            ' This runs for a click on any header, clearing the highlight and giving the grid
            ' focus when it has rows.
            dgMain.ClearSelection()
            If dgMain.Rows.Count > 0 Then
                dgMain.Select()
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    Public ReadOnly Property Clients() As ArrayList
        Get
            ' Nothing before Run is clicked, or an empty list if Run found no ticked rows.
            Return mARClientIDS
        End Get
    End Property

    Public ReadOnly Property ReportGroupID() As Integer
        Get
            ReportGroupID = mReportGroupID
        End Get
    End Property
    Public ReadOnly Property CoverSheetTemplateID() As Integer
        Get
            CoverSheetTemplateID = mCoverSheetTemplateID
        End Get
    End Property
    Public ReadOnly Property ReportGroupName() As String
        Get
            ReportGroupName = mReportGroupName
        End Get
    End Property

    Private Sub frmRunReportGroup_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Draws the gradient background over the whole client area on every repaint.
            PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    Private Sub cbLoadAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles cbLoadAllClients.CheckedChanged
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim sError As String
            sError = ""
            ' Either branch reloads the grid and drops the current ticks, so every row comes back
            ' ticked.
            If cbLoadAllClients.Checked Then
                'get all clients
                If Not loadClientList(sError, mARAllClients) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            Else
                If Not loadClientList(sError, mARVisibleClients) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

End Class
