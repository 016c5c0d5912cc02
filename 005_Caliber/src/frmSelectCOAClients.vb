' A dialog that lists the clients returned for a sorted set of account numbers and lets the user
' tick clients before closing with OK or Cancel. On load, LoadClients fills the grid from one
' stored procedure call and tags each grid row with its DataRow. Clients whose Exists value is
' true are struck through and locked. The header and cell click handlers tick only unlocked rows,
' and the rAll and rSelected options decide which handler reacts. A context menu on an existing
' client reports which of the account numbers that client already holds.
Imports ControlsLib
Imports AlmeVo
Imports ThemeTools
Public Class frmSelectCOAClients
    ''' <summary>
    ''' The constructor sorts this list in place, so the caller's list is reordered too. The
    ''' conflict lookup reads it again later.
    ''' </summary>
    Private mAccountNumbers As ArrayList
    ''' <summary>
    ''' The value the next header click writes to every unlocked check cell. It starts True, so the
    ''' first click ticks them all.
    ''' </summary>
    Private bSelect As Boolean = True
    ''' <summary>
    ''' LoadClients sets this when any client exists. Load reads it afterwards to decide whether to
    ''' show the strikeout legend.
    ''' </summary>
    Private mHasExisting As Boolean = False

    Public Sub New(ByVal AccountNumbers As ArrayList)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mAccountNumbers = AccountNumbers
        mAccountNumbers.Sort()
    End Sub

    Private Sub frmSelectCOAClients_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "R"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"

        LoadClients()

        ' This must come after LoadClients, because LoadClients is what sets mHasExisting.
        lblStrikeout.Visible = mHasExisting

    End Sub

#Region " Methods "
    Private Sub LoadClients()
        Dim dsDetails As New DataSet, sError As String = "", sWhere As String = ""
        Dim sQuery As String = ""

        For Each AccountNumber As String In mAccountNumbers
            If sWhere = "" Then
                ' Apostrophes are quadrupled because the clause is passed as a string literal that
                ' itself holds quoted values. For accounts A1 and B2, the procedure receives  AND
                ' (a.AccountNumber = 'A1' OR a.AccountNumber = 'B2').
                sWhere = "' AND (a.AccountNumber = ''" & Replace(AccountNumber, "'", "''''") & "''"
            Else
                sWhere &= " OR a.AccountNumber = ''" & Replace(AccountNumber, "'", "''''") & "''"
            End If
        Next
        ' With no account numbers, no query runs and the grid stays empty. A failed fill also
        ' leaves the grid empty, and sError is never shown.
        If sWhere <> "" Then
            sWhere &= ")'"
            sQuery = "EXEC LoadCOAPropagationClients " & sWhere
            If Globals.DT.SelectFill(sQuery, "Clients", dsDetails, sError) Then
                For Each row As DataRow In dsDetails.Tables("Clients").Rows
                    Dim dgRow As New DataGridViewRow
                    ' The click, menu and conflict handlers later read Exists and ClientID from
                    ' the DataRow kept in Tag.
                    dgRow.Tag = row
                    dgRow.CreateCells(dgMain, _
                                      Not xNullFunctions.bNull(row("Exists"), 0, True) And False, _
                                      xNullFunctions.sNull(row("ClientName"), 0, True) _
                                      )
                    dgMain.Rows.Add(dgRow)

                    ' Existing clients are struck through and their check cell is made read-only.
                    If xNullFunctions.bNull(row("Exists"), 0, True) Then
                        dgRow.Cells(1).Style.Font = New Font(dgMain.DefaultCellStyle.Font, FontStyle.Italic Or FontStyle.Strikeout)
                        dgRow.Cells(0).ReadOnly = True
                        mHasExisting = True
                    End If
                Next
            End If
        End If
    End Sub
#End Region

    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If Not rAll.Checked AndAlso e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' Any pending cell edit is committed first, so it cannot overwrite the bulk assignment
            ' below.
            dgMain.EndEdit()

            For Each dRow As DataGridViewRow In dgMain.Rows
                If Not xNullFunctions.bNull(CType(dRow.Tag, DataRow)("Exists"), 0, True) Then
                    dRow.Cells(0).Value = bSelect
                End If
            Next

            ' The flag flips after the write, so the header then offers the opposite action.
            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = "£"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
        End If
    End Sub

    Private Sub dgMain_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        ' And binds tighter than AndAlso, so the Tag lookup runs only after the RowIndex check
        ' passes; header clicks (RowIndex -1) never reach Rows. The value is toggled here because
        ' rSelected_CheckedChanged makes the check column read-only.
        If e.ColumnIndex = colCheck.Index And e.RowIndex >= 0 And rSelected.Checked AndAlso Not xNullFunctions.bNull(CType(dgMain.Rows(e.RowIndex).Tag, DataRow)("Exists"), 0, True) Then
            dgMain.Rows(e.RowIndex).Cells(0).Value = Not dgMain.Rows(e.RowIndex).Cells(0).Value
        End If
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As System.EventArgs) Handles btnSelect.Click
        ' Setting DialogResult closes a form shown modally and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub rSelected_CheckedChanged(sender As Object, e As System.EventArgs) Handles rSelected.CheckedChanged
        ' This runs on both check and uncheck. Per-row ReadOnly is reset only when rSelected
        ' becomes checked, and it locks the rows whose Exists is true.
        colCheck.ReadOnly = True
        If rSelected.Checked Then
            For Each dRow As DataGridViewRow In dgMain.Rows
                dRow.Cells(0).ReadOnly = xNullFunctions.bNull(CType(dRow.Tag, DataRow)("Exists"), 0, True)
            Next
        End If
        'repaint if it has vertical scroll bar
        Me.Width += 1 : Me.Width -= 1
    End Sub

    Private Sub frmSelectCOAClients_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub ViewConflictsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewConflictsToolStripMenuItem.Click
        Dim sMsg As String = ""
        ' The Opening handler lets this menu open only when a row is selected and its client
        ' exists, so SelectedRows(0) is present here.
        Dim iClientID As Integer = xNullFunctions.iNull(CType(dgMain.SelectedRows(0).Tag, DataRow)("ClientID"), 0, True)
        Dim AliasKey As String = ""
        Dim iCount As Integer = 0
        Dim sQuery As String = ""

        For Each acctNum As String In mAccountNumbers
            Dim iTmp As Integer = 0
            sQuery = "SELECT COUNT(*) FROM Accounts WHERE AccountNumber = " & xNullFunctions.sNull(acctNum, 1, True) & " AND IsDeleted = 0 AND " & _
                                                            "ClientID = " & xNullFunctions.iNull(iClientID, 1, True)
            ' A failed lookup is treated like a zero count and is not counted as a conflict.
            If Globals.DT.SelectScalarInteger(sQuery, iTmp, AliasKey) AndAlso iTmp > 0 Then
                iCount += 1
                ' At most ten conflicts are listed. Any more are counted and summarised after the
                ' lookups.
                If iCount <= 10 Then
                    If sMsg = "" Then
                        sMsg = "Account '" & acctNum & "' already exists."
                    Else
                        sMsg &= vbCrLf & "Account '" & acctNum & "' already exists."
                    End If
                End If
            End If
        Next
        ' With 13 conflicts, the message lists ten and ends with "3 more conflicts..."; with 11 it
        ' ends with "1 more conflict...".
        If iCount > 10 Then
            sMsg &= vbCrLf & (iCount - 10) & " more conflict" & IIf(iCount - 10 = 1, "", "s") & "..."
        End If

        If sMsg <> "" Then
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Account Conflicts")
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The menu opens only for a selected client that exists, so conflicts are reported only
        ' for existing clients.
        If dgMain.SelectedRows.Count <= 0 OrElse Not xNullFunctions.bNull(CType(dgMain.SelectedRows(0).Tag, DataRow)("Exists"), 0, True) Then
            e.Cancel = True
        End If
    End Sub

End Class
