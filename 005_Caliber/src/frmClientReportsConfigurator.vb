' Lets the user choose which reports are shown and in what order, either for one client or for the
' default configuration when the client ID is 0. The constructor loads the report list and layers
' on stored settings: defaults first, then the client's own rows. It fills a grid whose rows each
' carry their ReportObj in Tag. The Up/Down buttons and a header click that toggles every checkbox
' edit only the grid. Save writes each row's position and checkbox back through its ReportObj and,
' for the default configuration, can delete per-client, per-user settings picked in a follow-up
' dialog.
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports Reports
Imports CaliberData
Public Class frmClientReportsConfigurator

#Region "Members"
    ''' <summary>
    ''' Zero means the default configuration. It changes what is loaded, whether disabled reports
    ''' are hidden, and how Save behaves.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Reports currently offered in the grid. FindReportObject searches it, and rows are removed
    ''' from it when an admin has disabled them.
    ''' </summary>
    Private mARAllReports As ArrayList
    ''' <summary>
    ''' Holds two tables: "ClientReports" (the user's saved settings) and "MasterClientReports" (the
    ''' default settings).
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Value the next header click writes into every checkbox. It starts False, so the first click
    ''' unchecks all rows.
    ''' </summary>
    Private bSelect As Boolean = False

#End Region


#Region "Constructors"
    Public Sub New(ByVal clntID As Integer, ByVal bcorp As Boolean)
        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        Me.Label1.Text = "Available Reports: (Unchecked reports will not appear in the available reports list.)"
        ' Set before LoadAllReports because that method reads mClientID directly, not only its
        ' parameter.
        mClientID = clntID
        LoadAllReports(clntID, bcorp)
    End Sub

#End Region



    Private Sub dgMain_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellClick
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim i As Integer = 0
        Dim err As String = ""
        Dim strSQL As String = ""

        ' For the default configuration, all stored settings are cleared first and every row is
        ' then saved again. If the clear fails, the dialog stays open and nothing else is written.
        If mClientID = 0 Then

            strSQL = "EXEC ClearReportSettings"
            If Not Globals.DT.ExecuteSQL(strSQL, err, Nothing) Then
                MsgBox(err, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

        End If

        ' Becomes True if any row's order or enabled state differs from what was loaded. Only then
        ' are other clients asked about the change.
        Dim bPropogate As Boolean = False

        For Each row As DataGridViewRow In dgMain.Rows
            Dim rptObj As ReportObj = CType(row.Tag, ReportObj)
            ' Grid position becomes the display order. For example, a report loaded with order 5
            ' that now sits in the third row is saved with 2 and marks a change.
            If rptObj.DisplayOrder <> i Then
                bPropogate = True
            End If

            rptObj.DisplayOrder = i
            ' Parses as Not (Disabled = Not checked), so this is True exactly when the checkbox no
            ' longer matches the stored Disabled flag.
            If Not rptObj.Disabled = Not bNull(row.Cells(0).Value, 0, True) Then
                bPropogate = True
            End If
            If bNull(row.Cells(0).Value, 0, True) = True Then
                rptObj.Disabled = False
            Else
                rptObj.Disabled = True
            End If


            ' After ClearReportSettings, IDs are zeroed so each default row is saved with ID 0.
            If mClientID = 0 Then
                rptObj.ID = 0
            End If

            rptObj.ClientID = mClientID

            ' The loop stops at the first failed Save and the dialog stays open. Rows after it are
            ' not saved.
            If Not rptObj.Save(err) Then
                MsgBox(err, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            i += 1
        Next

        ' Any exception during propagation is reported, and the dialog stays open.
        Try

            ' Uses the non-short-circuit And, so both operands are always evaluated.
            If mClientID = 0 And bPropogate Then
                Dim ds As New DataSet
                Dim rtnError As String = ""
                Globals.DT.ExecuteSPFill("[ClientReportAffectedItems]", "Items", ds, rtnError)
                ' The affected-items dialog opens only when the procedure returns exactly two
                ' tables and both have rows.
                If ds.Tables.Count = 2 AndAlso (ds.Tables(0).Rows.Count > 0 And ds.Tables(1).Rows.Count > 0) Then
                    Using frmAffect As New Common_Objects.frmReportChangesAffected(ds)
                    Dim res = frmAffect.ShowDialog()
                    If res = Windows.Forms.DialogResult.OK Then
                        Dim affectedSQL = New ArrayList
                        Dim clientIds As List(Of Integer) = frmAffect.ClientIDs
                        Dim userIds As List(Of Integer) = frmAffect.UserIDs

                        ' Builds the cross product of the chosen clients and users. Two clients
                        ' and three users give six DELETE statements.
                        For Each cid As Integer In clientIds
                            For Each uid As Integer In userIds
                                affectedSQL.Add($"DELETE FROM Client_Reports WHERE ClientID = {cid} AND UserID = {uid}")
                            Next
                        Next
                        If affectedSQL.Count > 0 Then
                            If Not Globals.DT.ExecuteMultiple(affectedSQL, err) Then
                                MsgBox("Failed to Propogate: " & err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                        End If
                    End If
                    End Using
                End If
            End If
        Catch ex As Exception
            MsgBox("Failed to Propogate: " & ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try


        ' Setting DialogResult closes the modal form and reports success to the caller.
        DialogResult = DialogResult.OK
    End Sub



    Private Sub LoadAllReports(ByVal iClientID As Integer, bcorp As Boolean)
        Dim sSQL As String
        Dim strError As String = ""
        Dim bg As System.ComponentModel.BackgroundWorker = Nothing

        mARAllReports = New ArrayList
        ' A separate Data object built from the global connection settings. It serves the report
        ' list and both dataset loads.
        Dim dt As New CaliberData.Data(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
        Reports.Globals.LoadReportListShallow(bg, mARAllReports, Globals.gMgmtCO.UseCaliberWeb2, Globals.CustomerID, iClientID, dt, False, bcorp)


        For Each rpt As ReportObj In mARAllReports
            ' Every loaded ReportID is negated. FindReportObject and the MasterClientReports
            ' filter therefore compare against the negated values.
            rpt.ReportID = rpt.ReportID * -1
        Next

        sSQL = ""
        mDS = New DataSet
        ' Passes -1 for the default configuration, otherwise the current user's RefID.
        sSQL = "EXEC LoadUserReports " & iNull(IIf(mClientID = 0, -1, SharedObjects.Globals.gUsr.RefID), 1, True)
        If Not dt.SelectFillDataset(sSQL, "ClientReports", mDS, strError) Then
            MsgBox(strError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        sSQL = "EXEC LoadClientReports " & iNull(0, 1, True)
        If Not dt.SelectFillDataset(sSQL, "MasterClientReports", mDS, strError) Then
            MsgBox(strError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        '
        'Remove reports that have been disabled by an admin
        '
        Dim CMRemoved As New ArrayList
        ' Default settings are applied only when the user has no saved rows of their own. Saved
        ' rows would override them further down anyway.
        If mDS.Tables("ClientReports").Rows.Count = 0 Then
            If mDS.Tables("MasterClientReports").Rows.Count = 0 Then
                'First time loading page default all client reporting tools to top of available tools.
                mARAllReports.Sort()
                Dim index As Integer = 0
                For Each report As ReportObj In mARAllReports
                    report.DisplayOrder = index
                    index += 1
                Next
            Else
                CMRemoved = New ArrayList
                For Each cmRow As DataRow In mDS.Tables("MasterClientReports").Rows
                    Dim rpt As ReportObj = FindReportObject(CInt(iNull(cmRow("ReportID"), 0, True)))
                    If Not rpt Is Nothing Then
                        rpt.DisplayOrder = CInt(iNull(cmRow("DisplayOrder"), 0, True))
                        rpt.Disabled = CBool(bNull(cmRow("Disabled"), 0, True))
                        ' Disabled defaults are hidden only when configuring a client. In the
                        ' default configuration they stay visible so they can be re-enabled.
                        If rpt.Disabled And Not mClientID = 0 Then
                            CMRemoved.Add(rpt)
                        End If
                    End If
                Next

                For Each report As ReportObj In CMRemoved
                    ' Removal is done after the loop because the ArrayList cannot change while For
                    ' Each enumerates it.
                    mARAllReports.Remove(report)
                Next
            End If
        End If
        '
        'Remove Reports that have been disabled by an External Admin
        '
        Dim CRemoved As New ArrayList
        ' Runs whether or not the user has saved rows. A client can never see a report that the
        ' default configuration disables.
        If mClientID <> 0 Then
            For Each rpt As ReportObj In mARAllReports
                ' A report can match several default rows, and any one marked Disabled queues it
                ' for removal. That can add the same report more than once, which Remove
                ' tolerates.
                Dim rptsDisabled() As DataRow = mDS.Tables("MasterClientReports").Select("ReportID = " & iNull(rpt.ReportID, 1, True))
                For i As Integer = 0 To rptsDisabled.Length() - 1
                    If CBool(bNull(rptsDisabled(i)("Disabled"), 0, True)) Then
                        CRemoved.Add(rpt)
                    End If
                Next
            Next
        End If
        For Each rpt As ReportObj In CRemoved
            mARAllReports.Remove(rpt)
        Next

        '
        'Default all reports to what client-user customized
        '
        For Each dr As DataRow In mDS.Tables("ClientReports").Rows
            ' User rows win over defaults. Rows for reports already removed find no object and are
            ' ignored.
            Dim rpt As ReportObj = FindReportObject(CInt(iNull(dr("ReportID"), 0, True)))
            If Not rpt Is Nothing Then
                rpt.DisplayOrder = CInt(iNull(dr("DisplayOrder"), 0, True))
                rpt.Disabled = CBool(bNull(dr("Disabled"), 0, True))
                rpt.ClientReportSettingID = CInt(iNull(dr("ID"), 0, True))
            End If
        Next

        ' Sorted again after DisplayOrder values change. Grid rows follow list order, and btnSave
        ' later numbers them by position.
        mARAllReports.Sort()
        For Each report As ReportObj In mARAllReports
            Dim dgvr As New DataGridViewRow
            ' Column 0 holds the checkbox. Checked means enabled, as btnSave reads it.
            dgvr.CreateCells(dgMain, report.CreateDGVRArray)
            ' The Tag link lets btnSave recover and update the same ReportObj for each row.
            dgvr.Tag = report
            dgMain.Rows.Add(dgvr)
        Next


    End Sub

    ''' <summary>
    ''' Linear search of the current list. Returns Nothing when the ID is absent, for example
    ''' because the report was removed as disabled.
    ''' </summary>
    Private Function FindReportObject(ByVal reportID As Integer) As ReportObj
        For Each rpt As ReportObj In mARAllReports
            If rpt.ReportID = reportID Then Return rpt
        Next
        Return Nothing
    End Function

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If dgMain.SelectedRows.Count = 0 Then Exit Sub

        Dim r As DataGridViewRow = dgMain.SelectedRows(0)
        Dim RowIndex As Integer = dgMain.Rows.IndexOf(dgMain.SelectedRows(0))
        ' The first row cannot move up. Moving removes the row and reinserts it one place earlier,
        ' so row 3 becomes row 2.
        If RowIndex > 0 Then
            dgMain.Rows.RemoveAt(RowIndex)
            dgMain.Rows.Insert(RowIndex - 1, r)
            dgMain.ClearSelection()
            ' Resets the current cell to the moved row, so the selection follows it.
            dgMain.CurrentCell = r.Cells(0)
        End If


    End Sub


    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If dgMain.SelectedRows.Count = 0 Then Exit Sub

        Dim r As DataGridViewRow = dgMain.SelectedRows(0)
        Dim RowIndex As Integer = dgMain.Rows.IndexOf(dgMain.SelectedRows(0))

        ' The last row cannot move down.
        If RowIndex < dgMain.Rows.Count - 1 Then
            dgMain.Rows.RemoveAt(RowIndex)
            dgMain.Rows.Insert(RowIndex + 1, r)
            dgMain.ClearSelection()
            dgMain.CurrentCell = r.Cells(0)
        End If

    End Sub

    Private Sub dgMain_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellContentClick

    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged

        ' Both arrows are disabled when nothing is selected, and each is re-enabled only if a move
        ' in that direction is possible.
        btnUp.Enabled = False
        btnDown.Enabled = False
        If dgMain.SelectedRows.Count > 0 Then
            Dim RowIndex As Integer = dgMain.Rows.IndexOf(dgMain.SelectedRows(0))
            If RowIndex > 0 Then
                btnUp.Enabled = True
            End If
            If RowIndex < dgMain.Rows.Count - 1 Then
                btnDown.Enabled = True
            End If
        End If

    End Sub

    Private Sub frmClientReportsConfigurator_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Column 0's header shows a symbol glyph in this font instead of text. The glyph and
        ' tooltip switch on each header click.
        Me.dgMain.Columns(0).HeaderCell.Style.Font = New System.Drawing.Font("Wingdings 2", 10, FontStyle.Regular)
        Me.dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.dgMain.Columns(0).HeaderText = "£"
        Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' EndEdit commits any checkbox still being edited so the loop's values are not
            ' overwritten by it afterwards.
            dgMain.EndEdit()

            For Each rw As DataGridViewRow In dgMain.Rows
                rw.Cells(0).Value = bSelect
            Next

            ' After toggling, the header shows the action the next click will take: "Check All"
            ' when the next click writes True.
            bSelect = Not bSelect

            If bSelect Then
                Me.dgMain.Columns(0).HeaderText = "R"
                Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                Me.dgMain.Columns(0).HeaderText = "£"
                Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
        End If
    End Sub

    Private Sub frmClientReportsConfigurator_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' The form's background is drawn as a gradient over its whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes the dialog without saving. Grid edits are discarded, and the ReportObj instances
        ' are left unchanged by Save.
        DialogResult = DialogResult.Cancel
    End Sub
End Class
