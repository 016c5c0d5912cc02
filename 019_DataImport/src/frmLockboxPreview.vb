' Shows an imported lockbox DataTable in a read-only grid so the user can review it before
' posting, and can optionally let them untick rows to leave out. The constructor stores the table
' and, in selection mode, loads bank API settings. The Load event then adds display columns to the
' table, binds it, orders and hides columns, and adds a checkbox column. Ticks start on, except
' for rows whose ClientID is in the CalPay list and rows with no Posting Code ID. Continue or
' Cancel set the dialog result, after which the caller reads listUncheckedRows. The report button
' prints the ticked rows, and the context menu shows a row's attribute data or opens its check
' through QUAVENO.Integration.
Imports CommonClasses
Imports AlmeVo.xNullFunctions

Public Class frmLockboxPreview

    ''' <summary>
    ''' The caller's table, changed in place by LoadValues: three columns are added, null
    ''' DisplayName values are filled in, and CreditAmount is overwritten with formatted text.
    ''' </summary>
    Private mDTInput As DataTable
    Private mCurBankName As String = ""
    ''' <summary>
    ''' Cache of the LoadTransactionAccounts result; being Nothing is what makes LoadValues query it
    ''' and format the rows, so that work happens once per form.
    ''' </summary>
    Private mDTTransactionAccounts As DataTable = Nothing
    ''' <summary>
    ''' Lets the Activated handler run its resize only on the first activation.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' When True, grid column 0 is the inserted checkbox column; every Cells(0) and Columns(0) use
    ''' in this class depends on that.
    ''' </summary>
    Private AllowSelection As Boolean = False
    ''' <summary>
    ''' The tick value the next header click applies to all rows; it is True for the first fill and
    ''' set to False right after, which matches the initial "Uncheck All" tooltip.
    ''' </summary>
    Private bSelect As Boolean = True
    ''' <summary>
    ''' Filled only by ValidatePPBIAPISettings; View Check uses its first entry.
    ''' </summary>
    Private listQUAVENOVault As New List(Of Common_Objects.PPBIAPISetting)
    Private CalPayClientIDs As List(Of Integer)

    Public ReadOnly Property listUncheckedRows As List(Of Integer)
        Get
            ' Without selection there is no checkbox column, so the list stays empty.
            Dim retList As New List(Of Integer)
            If AllowSelection Then
                For Each r As DataGridViewRow In dgSource.Rows
                    ' Collects Unique_ID for each row whose column-0 tick fails the bNull test, so
                    ' the caller gets the rows the user left out.
                    If Not bNull(r.Cells(0).Value) Then retList.Add(iNull(r.Cells("Unique_ID").Value))
                Next
            End If
            Return retList
        End Get
    End Property

    Public Sub New(ByVal dtInput As DataTable, ByVal curBankName As String, ByVal listCalPayClientIDs As List(Of Integer), Optional ByVal bAllowSelection As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mDTInput = dtInput
        mCurBankName = curBankName
        AllowSelection = bAllowSelection

        ' Both flags are inferred only from which columns the input table carries.
        Dim bIsCTS As Boolean = (mDTInput.Columns.Contains("Client") And mDTInput.Columns.Contains("ClientID"))
        Dim bIsLockbox As Boolean = (mDTInput.Columns.Contains("PostingCode") And mDTInput.Columns.Contains("Posting Code ID"))

        ' With an empty bank name the designer's title is kept.
        If curBankName <> "" Then Me.Text = " Lockbox Import Preview" & " - " & curBankName

        If AllowSelection Then
            Dim errCount As Integer = 0
            ' Only the side effect of filling listQUAVENOVault is used here; the returned flag and
            ' errCount are not read.
            ValidatePPBIAPISettings(errCount)
        End If

        CalPayClientIDs = listCalPayClientIDs

        ' Any CalPay client IDs turn selection on even when bAllowSelection was False. In that
        ' case the bank settings were never loaded, so listQUAVENOVault stays empty and View Check
        ' does nothing. listCalPayClientIDs must not be Nothing.
        If CalPayClientIDs.Count > 0 Then AllowSelection = True

    End Sub

    ''' <summary>
    ''' All grid setup is deferred to LoadValues, which runs once from here.
    ''' </summary>
    Private Sub frmShowTestData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            LoadValues()
        End Using
    End Sub

    Private Sub LoadValues()
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            ' Clearing columns removes any previously inserted checkbox column, so index 0 is
            ' rebuilt cleanly below.
            dgSource.Columns.Clear()
            dgSource.Rows.Clear()

            'append 3 display columns to the datatable in order to meet
            'the required format of the source data
            mDTInput.Columns.Add(New DataColumn("colSpacer", GetType(String)))
            mDTInput.Columns.Add(New DataColumn("Trans Account", GetType(String)))
            mDTInput.Columns.Add(New DataColumn("colBlank", GetType(String)))

            Dim dra As DataRow()
            ' Requires a DisplayName column in the input; Select throws if it is missing.
            dra = mDTInput.Select("DisplayName IS NULL")

            For i As Integer = 0 To dra.Length - 1
                dra(i)("DisplayName") = "NO MATCHING ACCOUNT FOUND"
            Next

            Dim strSQL As String = ""
            If mDTTransactionAccounts Is Nothing Then
                mDTTransactionAccounts = New DataTable
                strSQL = "EXEC LoadTransactionAccounts"
                DT.SelectFillTable(strSQL, mDTTransactionAccounts, "", "")
                For Each dr As DataRow In mDTInput.Rows
                    'set the transaction account column to the account number and name
                    Dim draTAcctID As DataRow() = mDTTransactionAccounts.Select("TAcctID = " & iNull(dr("TAcctID"), 1))
                    For Each dra2 As DataRow In draTAcctID
                        ' Builds Ensure2Digits of the id followed by " - " and the account name,
                        ' or just the id part when the name is blank. With several matches the
                        ' last one wins; with none, Trans Account stays null.
                        dr("Trans Account") = Ensure2Digits(sNull(dr("TAcctID"))) & IIf(sNull(dra2("TAcctName")) = "", "", " - " & sNull(dra2("TAcctName")))
                    Next
                    ' HTML non-breaking spaces; the column is hidden in the grid and shown only
                    ' while the report is built.
                    dr("colSpacer") = "&nbsp;&nbsp;"
                    ' After this, CreditAmount holds display text, so any later numeric use of the
                    ' column must parse it back.
                    dr("CreditAmount") = FormatCurrency(dr("CreditAmount"))

                Next
            End If
            dgSource.DataSource = mDTInput
            Application.DoEvents()

            'format columns
            For Each col As DataGridViewColumn In dgSource.Columns
                Select Case col.HeaderText
                    ' A lockbox file's Posting Code ID and a CTS file's Lockbox ID both land first
                    ' under the same header.
                    Case "Lockbox ID", "Posting Code ID"
                        col.DisplayIndex = 0
                        col.HeaderText = "Lockbox ID"
                    Case "Client"
                        ' Math.Min keeps DisplayIndex below the column count, which DataGridView
                        ' requires. With 6 columns, for example, Trans Account's 13 becomes 5.
                        ' Each assignment shifts other columns, so the final order also depends on
                        ' loop order; PostingDate and DisplayName both ask for 3.
                        col.DisplayIndex = Math.Min(1, dgSource.Columns.Count - 1)
                    Case "Unit Account Number"
                        col.DisplayIndex = Math.Min(2, dgSource.Columns.Count - 1)
                        col.HeaderText = "Unit Account #"
                    Case "PostingDate"
                        col.DisplayIndex = Math.Min(3, dgSource.Columns.Count - 1)
                        col.HeaderText = "Posting Date"
                    Case "DisplayName"
                        col.DisplayIndex = Math.Min(3, dgSource.Columns.Count - 1)
                        col.HeaderText = "Display Name"
                    Case "CreditAmount"
                        col.DisplayIndex = Math.Min(4, dgSource.Columns.Count - 1)
                        col.HeaderText = "Amount"
                        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case "AccountNumber"
                        col.DisplayIndex = Math.Min(5, dgSource.Columns.Count - 1)
                        col.Visible = False
                    Case "TAcctID"
                        col.HeaderText = "Transaction Account"
                        col.Width = 50
                        col.DisplayIndex = Math.Min(11, dgSource.Columns.Count - 1)
                        col.Visible = False
                    Case "colSpacer"
                        col.DisplayIndex = Math.Min(12, dgSource.Columns.Count - 1)
                        col.HeaderText = ""
                        col.Visible = False
                    Case "Trans Account"
                        col.DisplayIndex = Math.Min(13, dgSource.Columns.Count - 1)
                        col.HeaderText = "Transaction Account"
                    Case "colBlank"
                        col.HeaderText = ""
                        col.Width = 200
                        col.DisplayIndex = Math.Min(14, dgSource.Columns.Count - 1)
                        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    Case "Description"
                        col.Visible = False
                    Case "RefNumber"
                        col.Visible = False
                    Case "GroupID"
                        col.Visible = False
                    Case "AttributeData"
                        col.Visible = False
                    Case "LockboxCheckID"
                        col.Visible = False
                    Case "Grouped"
                        col.Visible = False
                    Case "Unique_ID"
                        col.Visible = False
                    Case "ClientID"
                        col.Visible = False
                    Case "PostingCode"
                        col.Visible = False
                End Select
                ' Every bound column is read-only; only the checkbox column added afterwards is
                ' editable.
                col.ReadOnly = True
            Next
            dgSource.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            dgSource.AutoResizeColumns()
            dgSource.ClearSelection()

            Dim MsgOption As Boolean = False

            If AllowSelection Then
                ' Unbound column inserted at index 0, so every bound column's index moves up by
                ' one.
                Dim ColTick As New DataGridViewCheckBoxColumn(False)
                ColTick.Name = "colCheck"
                ColTick.Width = 30
                ColTick.Resizable = DataGridViewTriState.[False]
                dgSource.Columns.Insert(0, ColTick)
                ' The header glyphs depend on this symbol font; the header toggle handler swaps
                ' them.
                ColTick.HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
                ColTick.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                ColTick.HeaderText = ChrW(163)
                ColTick.HeaderCell.ToolTipText = "Uncheck All"
                ColTick.ReadOnly = False

                dgSource.ClearSelection()
                dgSource.EndEdit()

                For Each r As DataGridViewRow In dgSource.Rows
                    ' Needs a ClientID column in the bound row. CalPay rows are forced off
                    ' whatever bSelect is, and they raise the warning once.
                    If CalPayClientIDs.Contains(iNull(CType(r.DataBoundItem, DataRowView).Row("ClientID"))) Then
                        r.Cells(0).Value = False
                        MsgOption = True
                    Else
                        r.Cells(0).Value = bSelect
                    End If
                    ' Looked up by column Name, which is still "Posting Code ID" after its header
                    ' became "Lockbox ID". This test runs after the CalPay test, so a missing code
                    ' always leaves the row off and red. A grid without that column would throw
                    ' here.
                    If sNull(r.Cells("Posting Code ID").Value) = "" Then
                        r.Cells(0).Value = False
                        r.DefaultCellStyle.BackColor = Color.Red
                        r.DefaultCellStyle.ForeColor = Color.White
                    End If
                Next
                bSelect = False

            End If

            ' Shows the populated form before the warning box so the box appears over the grid.
            Me.Show()

            If MsgOption Then MsgBox("This lockbox file contains records that have already been processed by CalPay.  They are shown in this preview, but they are UNCHECKED and will not be processed.  You may override this by checking each unchecked item, but you should be aware that you could be duplicating these transactions (double-posting).  You should not check these unchecked items unless you're certain you won't be double-posting those transactions." & vbNewLine & vbNewLine & "If you are unsure about checking any unchecked transactions, run the CalPay Report and confirm those transaction haven't been posted, or contact Product Support for assistance.", MsgBoxStyle.Critical, "WARNING: CalPay Transaction Present!!!")

        End Using

    End Sub

    Private Sub dgSource_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgSource.ColumnHeaderMouseClick
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            ' Column 0 is the tick column only in selection mode, hence the AllowSelection guard.
            If e.ColumnIndex = 0 AndAlso AllowSelection Then
                dgSource.ClearSelection()
                ' Commits any pending cell edit so it doesn't overwrite the bulk change.
                dgSource.EndEdit()
                For Each r As DataGridViewRow In dgSource.Rows
                    ' Every row takes the same value, including CalPay and no-Posting-Code rows.
                    ' After load bSelect is False, so the first click unticks all and sets the
                    ' header to "R"/"Check All"; the second ticks all.
                    r.Cells(0).Value = bSelect
                Next
                bSelect = Not bSelect

                If bSelect Then
                    dgSource.Columns(0).HeaderText = "R"
                    dgSource.Columns(0).HeaderCell.ToolTipText = "Check All"
                Else
                    dgSource.Columns(0).HeaderText = ChrW(163)
                    dgSource.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
                End If


            End If
        End Using

    End Sub

    Private Sub frmLockboxPreview_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            ' After the form is visible, columns are resized once more. That resize also widens
            ' the tick column, so its width is reset to 30.
            If bIsFirst Then
                bIsFirst = False
                dgSource.AutoResizeColumns()
                dgSource.ClearSelection()

                If AllowSelection Then
                    dgSource.Columns(0).Width = 30
                End If
            End If
        End Using
    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            ' Setting DialogResult closes a form shown with ShowDialog; the caller then reads the
            ' result and listUncheckedRows.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Using
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Using
    End Sub

    Private Sub btnViewReport_Click(sender As Object, e As EventArgs) Handles btnViewReport.Click
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")

            ' The spacer is found by Name and made visible so its padding appears in the printed
            ' grid, then hidden again at the end.
            Dim iColSpacer As DataGridViewColumn = Nothing
            For Each col As DataGridViewColumn In dgSource.Columns
                If col.Name = "colSpacer" Then
                    iColSpacer = col
                    col.Visible = True
                End If
            Next

            Dim dgTemp As DataGridView

            If AllowSelection Then
                ' In selection mode a copy grid holds only the ticked rows, so unticked rows are
                ' left out of the report.
                dgTemp = New DataGridView

                For Each c As DataGridViewColumn In dgSource.Columns
                    ' Each column copy keeps the cell template, header, visibility and display
                    ' position of the original, but not its binding.
                    Dim newCol As New DataGridViewColumn(c.CellTemplate)
                    newCol.HeaderText = c.HeaderText
                    newCol.Visible = c.Visible
                    newCol.DisplayIndex = c.DisplayIndex
                    dgTemp.Columns.Add(newCol)
                Next

                dgTemp.RowTemplate = dgSource.RowTemplate

                For Each r As DataGridViewRow In dgSource.Rows
                    If bNull(r.Cells(0).Value) Then
                        ' The clone takes the row's structure, and values are copied cell by cell
                        ' by index, which matches because the column sets are copied one for one.
                        Dim dgr As DataGridViewRow = r.Clone
                        For c As Integer = 0 To dgSource.Columns.Count - 1
                            dgr.Cells(c).Value = r.Cells(c).Value
                        Next
                        dgTemp.Rows.Add(dgr)
                    End If
                Next

                ' Drops the tick column so the report shows only data columns.
                dgTemp.Columns.Remove(dgTemp.Columns(0))
            Else
                ' Without selection the live grid itself is reported.
                dgTemp = dgSource
            End If

            Dim sMsg As String = ""
            Dim rpt As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgTemp, mCurBankName, "Lockbox Preview", 0)
            rpt.RunReport(sMsg)
            ReportGenUtility.Functions.ShowReportViewer(rpt, False)

            ' Runs after the report viewer call returns.
            If Not iColSpacer Is Nothing Then iColSpacer.Visible = False
        End Using
    End Sub

    Private Sub frmLockboxPreview_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub dgSource_Scroll(sender As Object, e As ScrollEventArgs) Handles dgSource.Scroll
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            ' Hides and reshows the grid on every scroll, which repaints it, then gives it focus
            ' back.
            dgSource.Hide()
            dgSource.Show()
            dgSource.Focus()
        End Using
    End Sub
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            ' The menu opens only in selection mode with a selected row; otherwise opening is
            ' cancelled.
            If dgSource.SelectedRows.Count > 0 And AllowSelection Then
                Dim r As DataGridViewRow = dgSource.SelectedRows(0)
                ' View Attribute Data is enabled only when the row's Grouped value passes bNull.
                ViewAttributeDataToolStripMenuItem.Enabled = bNull(r.Cells("Grouped").Value)
            Else
                e.Cancel = True
            End If
        End Using
    End Sub

    Private Sub ViewAttributeDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAttributeDataToolStripMenuItem.Click
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            If dgSource.SelectedRows.Count > 0 Then
                Dim AttrData = sNull(dgSource.SelectedRows(0).Cells("AttributeData").Value)
                ' Empty or null attribute data gives the warning box instead.
                If AttrData <> "" Then
                    MsgBox(AttrData, vbInformation, "Attribute Data")
                Else
                    MsgBox("There is no attribute data attached to this record.", vbExclamation, "No Attribute Data")
                End If
            End If
        End Using
    End Sub

    Private Sub ViewCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewCheckToolStripMenuItem.Click
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            If dgSource.SelectedRows.Count > 0 Then
                Dim LockboxCheckID As Integer = iNull(dgSource.SelectedRows(0).Cells("LockboxCheckID").Value)
                ' Needs a positive check ID and at least one loaded bank setting. When the
                ' constructor skipped the settings load, the list is empty and the click does
                ' nothing.
                If LockboxCheckID > 0 And listQUAVENOVault.Count > 0 Then
                    ' Always the first complete bank in the list, whichever bank the row came
                    ' from.
                    Dim lbox = listQUAVENOVault(0)

                    Dim rpt As New QUAVENO.Integration("", lbox.PPBIAPICode, lbox.QUAVENOPassword)
                    rpt.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.AR, LockboxCheckID, False, Nothing)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' This rebuilds listQUAVENOVault from banks that use advanced integration. errCount counts banks
    ''' that lack an API code or a password. It returns False when the query fails or no bank is
    ''' complete.
    ''' </summary>
    Private Function ValidatePPBIAPISettings(ByRef errCount As Integer) As Boolean
        Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Import Lockbox File")
            Dim ds2 As New DataSet
            Dim sErr As String = ""
            ' Resets the count and the list before querying, so a failed query leaves an empty
            ' list and the next View Check does nothing.
            errCount = 0
            listQUAVENOVault = New List(Of Common_Objects.PPBIAPISetting)
            Dim sSQL As String = ""
            sSQL = "SELECT BankID, PPBIAPICode, PPBIPWD FROM Banks WHERE UseAdvancedIntegration = 1"
            If DT.SelectFill(sSQL, "B", ds2, sErr) Then
                For Each r As DataRow In ds2.Tables("B").Rows
                    Dim tmpBank As New Common_Objects.PPBIAPISetting(r)
                    ' A bank counts only with both an API code and a password. For example, with 3
                    ' banks and one missing a password, the list gets 2, errCount is 1, and the
                    ' result is True.
                    If tmpBank.PPBIAPICode <> "" And tmpBank.QUAVENOPassword <> "" Then
                        listQUAVENOVault.Add(tmpBank)
                    Else
                        errCount += 1
                    End If
                Next
            Else
                Return False
            End If
            Return listQUAVENOVault.Count > 0
        End Using
    End Function

End Class
