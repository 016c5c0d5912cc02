' Drives a deposit entry form that switches between an AR search panel (uSO) and a GL search panel
' (uSGL), and keeps a batch of entries in a DataTable bound to the gcBatch grid. Load builds the
' batch table and sets defaults. The first Activated event then opens whichever panel the saved
' settings name, and closing the form stores the current choice back. The AR panel downloads its
' data once through a BackgroundWorker while a modal status dialog blocks the form; the completion
' handler closes that dialog and fills the grid. The batch table can be rebuilt later, keeping its
' rows and reapplying column order and visibility from the settings.
Imports Common_Objects
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs uSO.LoadData off the UI thread; a new instance is created each time LoadAR actually
    ''' starts a download.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Modal progress dialog shown during the AR download; bwLoad_RunWorkerCompleted closes it.
    ''' </summary>
    Private WithEvents fStatus As frmStatus

    Private WithEvents bwPostBatch As System.ComponentModel.BackgroundWorker

#Region "Form Event Handlers"

    Private Sub frmDepositEntry_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' bIsFirst limits the panel choice to the first activation, so returning from another
        ' window does not reset the toolbar or reload data.
        If bIsFirst Then
            bIsFirst = False
            ' Falls back to default settings if Load has not created them yet.
            If mDESettings Is Nothing Then mDESettings = New DepositEntrySettings
            If mDESettings.ShowARFirst Then
                Me.tsbARDeposits.Down = True
                Me.tsbGLDeposits.Down = False
                LoadAR()
                ' The client box is focused only when the AR panel shows it.
                If uSO.cboClients.Visible Then uSO.cboClients.Focus()
            Else
                Me.tsbGLDeposits.Down = True
                Me.tsbARDeposits.Down = False
                LoadGL()
                uSGL.cboClients.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the AR panel and hides the GL panel; the download runs only on the first call, or
    ''' again after a failed one.
    ''' </summary>
    Private Sub LoadAR()
        Me.uSO.Visible = True
        Me.uSGL.Visible = False
        If Not LoadedAR Then
            ' Configure the search area
            uSO.ConfigureSearchArea()
            ' Load stuff in the background
            bwLoad = New System.ComponentModel.BackgroundWorker
            ' Set before the worker starts, so the owner data is downloaded once per form
            ' instance. bwLoad_RunWorkerCompleted clears it again if the download fails.
            LoadedAR = True
            ' The worker starts before the dialog exists, but its completed event is raised
            ' through the UI thread, which ShowDialog keeps pumping, so fStatus is already set
            ' when the handler closes it.
            bwLoad.RunWorkerAsync()
            fStatus = New frmStatus("Downloading contact data.", True, False, False)
            fStatus.ShowDialog()
        End If
        ' Runs only after the status dialog has closed, so on a first load focus is set once the
        ' download and grid fill are done.
        uSO.FocusControl()
    End Sub

    ''' <summary>
    ''' GL counterpart of LoadAR: no background download, only a one-time search area setup.
    ''' </summary>
    Private Sub LoadGL()
        Me.uSGL.Visible = True
        Me.uSO.Visible = False
        If Not LoadedGL Then
            uSGL.ConfigureSearchArea()
            LoadedGL = True
        End If
        uSGL.FocusControl()
    End Sub

    Private Sub frmDepositEntry_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Remembers which panel was active so the next opening starts on it.
        Me.mDESettings.ShowARFirst = Me.tsbARDeposits.Down
        Me.mDESettings.Save()
    End Sub

    Private Sub frmDepositEntry_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = SharedObjects.Globals.Favicon

        With uSO
            .ColumnHeaderHeight = 18 'ColumnHeaderHeight from the original form
            .RowHeight = 18 ' = RowHeight from the original form
        End With

        mDESettings = New DepositEntrySettings

        ConfigureDataEntryArea()
        ConstructDepositEntryTable() ' This must be called BEFORE configuration of the data grid

        ' Cleared only after the batch table is built, so toolbar clicks before this point change
        ' the buttons without loading a panel.
        bIsLoading = False

        Me.BatchTotal()

        Me.dpPostingDate.Value = Today

        LoadViewSettings()
    End Sub

#End Region

#Region "Helper Functions"

    ''' <summary>
    ''' Rebuilds deTable with a fixed schema, carries over the current rows, orders and shows
    ''' columns per mDESettings.BatchList, then rebinds gcBatch.
    ''' </summary>
    Private Sub ConstructDepositEntryTable()
        Dim bt As DataTable = Nothing
        If Not Me.deTable Is Nothing Then
            ' Copy takes schema and data, so the old rows survive after deTable is replaced below.
            bt = Me.deTable.Copy
        End If

        ' Unbinds the grid before the table it shows is replaced.
        Me.gcBatch.DataSource = Nothing
        Me.deTable = New DataTable
        ' Columns must be added for each field that will be used in the batch
        Me.deTable.Columns.Add("Post", GetType(Boolean))
        Me.deTable.Columns.Add("TransactionAccount", GetType(String))
        Me.deTable.Columns.Add("PostingCode", GetType(String))
        Me.deTable.Columns.Add("CostCenter", GetType(String))
        Me.deTable.Columns.Add("PostingDate", GetType(String))
        Me.deTable.Columns.Add("RefNumber", GetType(String))
        Me.deTable.Columns.Add("Amount", GetType(String))
        Me.deTable.Columns.Add("Description", GetType(String))
        Me.deTable.Columns.Add("DepositSlip", GetType(Boolean))
        Me.deTable.Columns.Add("Client", GetType(String))
        Me.deTable.Columns.Add("Owner", GetType(String))
        Me.deTable.Columns.Add("Address", GetType(String))
        Me.deTable.Columns.Add("AccountNumber", GetType(String))
        Me.deTable.Columns.Add("DebitGLAccount", GetType(String))
        Me.deTable.Columns.Add("CreditGLAccount", GetType(String))
        Me.deTable.Columns.Add("ClientID", GetType(Integer))
        Me.deTable.Columns.Add("ContactID", GetType(Integer))
        Me.deTable.Columns.Add("DepositType", GetType(Integer))
        Me.deTable.Columns.Add("TAcctID", GetType(Integer))
        Me.deTable.Columns.Add("PostingCodeID", GetType(Integer))
        Me.deTable.Columns.Add("CostCenterID", GetType(Integer))
        Me.deTable.Columns.Add("DebitGLAccountID", GetType(Integer))
        Me.deTable.Columns.Add("CreditGLAccountID", GetType(Integer))
        Me.deTable.Columns.Add("UnitAccountID", GetType(Integer))
        Me.deTable.Columns.Add("GUID", GetType(Guid))

        Me.deTable.AcceptChanges()
        Me.gcBatch.Text = "Loading data.  Please wait..."
        ' Lets the placeholder text paint before the row copy runs on the UI thread.
        Application.DoEvents()
        If Not bt Is Nothing Then
            For Each drX As DataRow In bt.Rows
                ' Deleted rows are skipped; reading their current values would throw.
                If drX.RowState = DataRowState.Deleted Then Continue For
                Dim drN As DataRow = Me.deTable.NewRow
                ' Each column is copied only if the old table has it; any column it lacks stays
                ' DBNull in the new row.
                If drX.Table.Columns.Contains("Post") Then drN("Post") = drX("Post")
                If drX.Table.Columns.Contains("TransactionAccount") Then drN("TransactionAccount") = drX("TransactionAccount")
                If drX.Table.Columns.Contains("PostingCode") Then drN("PostingCode") = drX("PostingCode")
                If drX.Table.Columns.Contains("CostCenter") Then drN("CostCenter") = drX("CostCenter")
                If drX.Table.Columns.Contains("PostingDate") Then drN("PostingDate") = drX("PostingDate")
                If drX.Table.Columns.Contains("RefNumber") Then drN("RefNumber") = drX("RefNumber")
                If drX.Table.Columns.Contains("Amount") Then drN("Amount") = drX("Amount")
                If drX.Table.Columns.Contains("Description") Then drN("Description") = drX("Description")
                If drX.Table.Columns.Contains("DepositSlip") Then drN("DepositSlip") = drX("DepositSlip")
                If drX.Table.Columns.Contains("Client") Then drN("Client") = drX("Client")
                If drX.Table.Columns.Contains("Owner") Then drN("Owner") = drX("Owner")
                If drX.Table.Columns.Contains("Address") Then drN("Address") = drX("Address")
                If drX.Table.Columns.Contains("AccountNumber") Then drN("AccountNumber") = drX("AccountNumber")
                If drX.Table.Columns.Contains("DebitGLAccount") Then drN("DebitGLAccount") = drX("DebitGLAccount")
                If drX.Table.Columns.Contains("CreditGLAccount") Then drN("CreditGLAccount") = drX("CreditGLAccount")
                If drX.Table.Columns.Contains("ClientID") Then drN("ClientID") = drX("ClientID")
                If drX.Table.Columns.Contains("ContactID") Then drN("ContactID") = drX("ContactID")
                If drX.Table.Columns.Contains("DepositType") Then drN("DepositType") = drX("DepositType")
                If drX.Table.Columns.Contains("TAcctID") Then drN("TAcctID") = drX("TAcctID")
                If drX.Table.Columns.Contains("PostingCodeID") Then drN("PostingCodeID") = drX("PostingCodeID")
                If drX.Table.Columns.Contains("CostCenterID") Then drN("CostCenterID") = drX("CostCenterID")
                If drX.Table.Columns.Contains("DebitGLAccountID") Then drN("DebitGLAccountID") = drX("DebitGLAccountID")
                If drX.Table.Columns.Contains("CreditGLAccountID") Then drN("CreditGLAccountID") = drX("CreditGLAccountID")
                If drX.Table.Columns.Contains("UnitAccountID") Then drN("UnitAccountID") = drX("UnitAccountID")
                If drX.Table.Columns.Contains("GUID") Then drN("GUID") = drX("GUID")
                Me.deTable.Rows.Add(drN)
                ' Accepting after each add leaves the copied rows Unchanged rather than Added.
                Me.deTable.AcceptChanges()
            Next
        End If

        ' Post goes first, then each BatchList name takes index i+1. With BatchList
        ' {"Amount","Client"} the order is Post, Amount, Client, then the remaining columns in
        ' their existing order. A name not in the table returns Nothing and is skipped, while the
        ' next name still goes to its own i+1.
        Me.deTable.Columns("Post").SetOrdinal(0)
        For i As Integer = 0 To mDESettings.BatchList.Count - 1
            Dim c As DataColumn = Me.deTable.Columns(mDESettings.BatchList(i))
            If Not c Is Nothing Then c.SetOrdinal(i + 1)
        Next
        Me.deTable.AcceptChanges()
        Me.gcBatch.DataSource = Me.deTable
        For Each c As GridColumn In Me.gvBatch.Columns
            ' A column is visible when it is Post or listed in BatchList, except DepositSlip,
            ' which stays hidden while deposit slips are off in gDepositSettings.
            c.Visible = (mDESettings.BatchList.Contains(c.FieldName) Or c.FieldName = "Post") And Not (c.FieldName = "DepositSlip" And Not gDepositSettings.UseDepositSlips)
            ' Only the Post check box can be edited in the grid.
            c.OptionsColumn.ReadOnly = Not (c.FieldName = "Post")
        Next
        ' The loading text is cleared when rows exist, otherwise replaced by an empty-grid
        ' message.
        If Me.gvBatch.RowCount > 0 Then
            Me.gcBatch.Text = ""
        Else
            Me.gcBatch.Text = "No data to display"
        End If

        Me.gvBatch.BestFitColumns()
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub tsbARDeposits_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbARDeposits.ItemClick
        ' Acts only when the button becomes pressed: it releases the GL button so both modes are
        ' not down together, and skips loading while bIsLoading is still set during startup.
        If Me.tsbARDeposits.Down Then
            Me.tsbGLDeposits.Down = False
            Me.prevClientID = 0
            If Not bIsLoading Then LoadAR()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the AR handler for the GL panel.
    ''' </summary>
    Private Sub tsbGLDeposits_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbGLDeposits.ItemClick
        If Me.tsbGLDeposits.Down Then
            Me.tsbARDeposits.Down = False
            Me.prevClientID = 0
            If Not bIsLoading Then LoadGL()
        End If
    End Sub

#End Region

#Region "Background Workers"

    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        ' Runs on a worker thread; an exception thrown here reaches RunWorkerCompleted as e.Error.
        uSO.LoadData()
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        If Not fStatus Is Nothing Then fStatus.Close()
        ' On failure LoadedAR is cleared so the next switch to AR retries the download, and the
        ' grid is left unfilled.
        If e.Error IsNot Nothing Then
            LoadedAR = False
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, "The contact data could not be downloaded." & vbCrLf & e.Error.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' Fills the AR grid on the UI thread with the data loaded in DoWork.
        uSO.LoadDataGrid()
    End Sub

#End Region

End Class
