' Builds the billing-entry form, where payments are keyed into a grid of client, account and
' posting rows. The constructor loads the auto-fill settings and sets the window's position. The
' Load handler calls BuildSource. BuildSource creates the "Master" table and adds it to a new
' DataSet, loads clients into that DataSet, binds the grid to it, and attaches lookup and date
' editors. Each method wraps its work in MethodTimeLogger: Enter first, Fault and rethrow on
' error, and Log with the elapsed milliseconds whether or not the work succeeded.
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.XtraBars

Partial Public Class frmBilling
    Inherits DevExpress.XtraEditors.XtraForm

    Private mPostPaymentsForDoNotAcceptAccounts As Boolean = False
    Private mPostPaymentsForAccountingHoldAccounts As Boolean = False
    Private mSortType As SortType = SortType.AccountNumber
    ''' <summary>
    ''' Read once, when the form instance is created, so a later change to the global deposit
    ''' setting does not affect an open form; BuildSource uses it to decide whether the deposit-slip
    ''' column exists.
    ''' </summary>
    Private mUseDepositSlipsGlobal As Boolean = Globals.gDepositSettings.UseDepositSlips
    Private mRunAutoApplication As Boolean = False
    Private mbAutoFilling As Boolean = False

    Public Sub New(ByVal bMaximized As Boolean, ByVal iht As Integer, ByVal iwd As Integer, ByVal itop As Integer, ByVal ileft As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon


        ' Any exception from creating or loading the settings is caught and ignored, so the form
        ' still opens when settings cannot be read.
        Try
            afs = New AutoFillSettings
            afs.LoadFormSettings(afs)
        Catch ex As Exception
        End Try

        ' A maximized window ignores the geometry arguments; otherwise left and top give the
        ' location, and width and height give the size, in that order.
        If bMaximized Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.Location = New System.Drawing.Point(ileft, itop)
            Me.Size = New System.Drawing.Size(iwd, iht)
        End If

    End Sub

    Private Sub frmBilling_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            BuildSource()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            ' Throw without an argument rethrows the original exception with its stack trace,
            ' after Fault has recorded it.
            Throw
        Finally
            ' The Finally block logs elapsed time on both the success path and the failure path.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub
    Private Sub BuildSource()
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Other code finds this table by the name "Master", so the name must stay the same.
            Dim dtable As New DataTable("Master")

            dtable.Columns.Add("Client Name", GetType(String))
            dtable.Columns.Add("Client Code", GetType(String))
            dtable.Columns.Add("Group Name", GetType(String))
            dtable.Columns.Add("Group Code", GetType(String))
            dtable.Columns.Add("Account #", GetType(String))
            dtable.Columns.Add("Owner Name", GetType(String))
            dtable.Columns.Add("Address", GetType(String))
            dtable.Columns.Add("Unit Number", GetType(String))
            dtable.Columns.Add("Prior Account #", GetType(String))
            dtable.Columns.Add("Transaction Account", GetType(String))
            dtable.Columns.Add("Posting Code", GetType(String))
            dtable.Columns.Add("Cost Center", GetType(String))
            dtable.Columns.Add("Posting Date", GetType(Date))
            dtable.Columns.Add("Description", GetType(String))
            dtable.Columns.Add("Ref #", GetType(String))
            dtable.Columns.Add("Amount", GetType(Decimal))
            ' The table gets 16 columns, plus a 17th Boolean column only when deposit slips are in
            ' use.
            If mUseDepositSlipsGlobal Then
                dtable.Columns.Add("Add to Deposit Slip", GetType(Boolean))
            End If

            ' A new DataSet replaces any earlier one on each call, so the table it held is
            ' dropped.
            mDSClients = New DataSet
            mDSClients.Tables.Add(dtable)

            LoadClients()

            Dim nameCol As DataColumn = mDSClients.Tables("Master").Columns("Client Name")
            ' LoadClients must leave a "Clients" table with a ClientName column in mDSClients,
            ' because this line and the lookups below read it and would throw if it were absent.
            Dim SourceCol As DataColumn = mDSClients.Tables("Clients").Columns("ClientName")

            dgMain.DataSource = mDSClients.Tables("Master")
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvmain.Columns
                ' Sorting is turned off on every column, so rows stay in the order they were
                ' entered.
                col.OptionsColumn.AllowSort = DefaultBoolean.False
                ' This loop matches grid columns by their Name property, while the lines below
                ' index columns by field name.
                If col.Name = "colPostingDate" Then
                    col.DisplayFormat.FormatType = FormatType.DateTime
                    col.DisplayFormat.FormatString = "d"
                    col.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                ElseIf col.Name = "colAmount" Then
                    col.DisplayFormat.FormatType = FormatType.Numeric
                    ' "c2" is currency with two decimals; for example, 1234.5 shows as $1,234.50
                    ' under a US culture.
                    col.DisplayFormat.FormatString = "c2"
                    col.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
                ElseIf col.Name = "colPosted" Then
                    col.Visible = False
                    ' The posted flag is hidden and also removed from the customization form, so
                    ' users cannot show it again.
                    col.OptionsColumn.ShowInCustomizationForm = False
                End If
            Next

            Dim rilu As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
            ' Both lookups store ClientID as the cell value; one shows the client's name and the
            ' other shows the client's code.
            gvmain.Columns("Client Name").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Clients"), "ClientName", "ClientID", "Client Name")
            gvmain.Columns("Client Code").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Clients"), "ClientCode", "ClientID", "Client Code")

            Dim ril As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
            ' This mask moves the caret to the next date part as soon as the current part is
            ' complete.
            ril.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret

            gvmain.Columns("Posting Date").ColumnEdit = ril


            gvmain.BestFitColumns()
            dgMain.SetProperties()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Sub


    ''' <summary>
    ''' Creates a grid lookup over dts that stores valuemember and shows displaymember. Typing
    ''' filters the rows by prefix. The popup grid hides every column except the display member.
    ''' </summary>
    Private Function BuildRepositoryLookupItem(ByVal dts As DataTable, ByVal displaymember As String, ByVal valuemember As String, ByVal colname As String) As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Entry", New Object() {dts, displaymember, valuemember, colname}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim ril As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit


            ril.DataSource = dts
            ril.DisplayMember = displaymember
            ril.ValueMember = valuemember
            ' For example, colname "Client Name" gives the name "rilClient Name".
            ril.Name = "ril" & colname
            ' A cell with no value shows as blank rather than as placeholder text.
            ril.NullText = ""

            AddHandler ril.CloseUp, AddressOf EditorClosed

            ' Only lookups whose value is ClientID get the changing handler; both client lookups
            ' built above qualify.
            If ril.ValueMember = "ClientID" Then
                AddHandler ril.EditValueChanging, AddressOf EditValueChanging
            End If

            ril.ImmediatePopup = True
            ril.AutoComplete = True
            ril.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
            ril.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
            ' PopulateViewColumns creates one popup column per table field, which the loop below
            ' then trims to the display member.
            ril.PopulateViewColumns()
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In ril.View.Columns
                If col.FieldName <> displaymember Then
                    col.Visible = False
                Else
                    col.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
                End If
            Next
            Return ril
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Function

    ''' <summary>
    ''' The handler returns without setting e.Cancel, so each edit is accepted; the call is still
    ''' timed and logged.
    ''' </summary>
    Private Sub EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

End Class
