' Lets the user pick, for each bank account of one client, whether it goes into bank statements
' and/or reconciliation reports, and whether attachments are included. The constructor turns
' comma-separated preselected account IDs into integer arrays. On Load, LoadBankAccounts fetches
' the accounts, builds a DataTable with those boxes pre-ticked and binds it to the grid. After the
' dialog closes, the caller reads the choices through the properties, which re-scan the grid rows
' on every call.
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo

Public Class frmBankAccountOptions
    Dim mClientID As Integer = 0
    ''' <summary>
    ''' Stays Nothing unless BankStatements is true and a non-empty ID string was passed;
    ''' LoadBankAccounts then leaves every Statement box unticked.
    ''' </summary>
    Dim mStatementAccounts() As Integer
    Dim mReconAccounts() As Integer
    Dim mBankStatements As Boolean
    Dim mReconReports As Boolean

    Dim dTable As DataTable

    ''' <summary>
    ''' Joins the IDs of ticked Statement rows in grid row order, so ticks on IDs 12 and 40 give
    ''' "12,40". Returns "" when nothing is ticked or the grid never loaded.
    ''' </summary>
    Public ReadOnly Property StatementAccounts() As String
        Get
            Dim statements As String = ""

            For i As Integer = 0 To gvmain.RowCount - 1
                If xNullFunctions.bNull(gvmain.GetRowCellValue(i, "colStatement"), 0, True) Then
                    Dim accountID As Integer = xNullFunctions.iNull(gvmain.GetRowCellValue(i, "colAccountID"), 0, True)
                    ' The first ID is written without a leading comma, so the result never starts
                    ' or ends with one.
                    statements = IIf(statements = "", accountID.ToString, (statements & "," & accountID.ToString))
                End If
            Next

            Return statements
        End Get
    End Property

    ''' <summary>
    ''' Same rows and order as StatementAccounts, returned as a list instead of joined text.
    ''' </summary>
    Public ReadOnly Property listStatementAccounts() As List(Of Integer)
        Get
            Dim statements As New List(Of Integer)

            For i As Integer = 0 To gvmain.RowCount - 1
                If xNullFunctions.bNull(gvmain.GetRowCellValue(i, "colStatement"), 0, True) Then
                    Dim accountID As Integer = xNullFunctions.iNull(gvmain.GetRowCellValue(i, "colAccountID"), 0, True)
                    statements.Add(accountID)
                End If
            Next

            Return statements
        End Get
    End Property

    ''' <summary>
    ''' Same scan as StatementAccounts but over the Reconciliation Report column.
    ''' </summary>
    Public ReadOnly Property ReconAccounts() As String
        Get
            Dim recon As String = ""

            For i As Integer = 0 To gvmain.RowCount - 1
                If xNullFunctions.bNull(gvmain.GetRowCellValue(i, "colReconReport"), 0, True) Then
                    Dim accountID As Integer = xNullFunctions.iNull(gvmain.GetRowCellValue(i, "colAccountID"), 0, True)
                    recon = IIf(recon = "", accountID.ToString, (recon & "," & accountID.ToString))
                End If
            Next

            Return recon
        End Get
    End Property

    Public ReadOnly Property listReconAccounts() As List(Of Integer)
        Get
            Dim recon As New List(Of Integer)

            For i As Integer = 0 To gvmain.RowCount - 1
                If xNullFunctions.bNull(gvmain.GetRowCellValue(i, "colReconReport"), 0, True) Then
                    Dim accountID As Integer = xNullFunctions.iNull(gvmain.GetRowCellValue(i, "colAccountID"), 0, True)
                    recon.Add(accountID)
                End If
            Next

            Return recon
        End Get
    End Property

    Public ReadOnly Property IncludeAttachments() As Boolean
        Get
            Return chkIncludeAttachments.Checked
        End Get
    End Property

    ''' <summary>
    ''' A preselection is kept only when its report type is enabled, so IDs passed for a disabled
    ''' type are dropped.
    ''' </summary>
    Public Sub New(ClientID As Integer, BankStatements As Boolean, ReconReports As Boolean, Optional statementAccounts As String = "", Optional reconAccounts As String = "", Optional bShowIncludeAttachments As Boolean = False, Optional bIncludeAttachmentsValue As Boolean = False)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        Me.mClientID = ClientID
        Me.mBankStatements = BankStatements
        Me.mReconReports = ReconReports

        If Me.mBankStatements = True And statementAccounts <> "" Then
            Dim statements() As String = statementAccounts.Split(",")
            ' Sized to the number of comma pieces, so "5,9" yields a two-element array {5, 9}.
            ReDim Me.mStatementAccounts(statements.Length - 1)
            For i As Integer = 0 To statements.Length - 1
                Me.mStatementAccounts(i) = xNullFunctions.iNull(statements(i), 0, True)
            Next
        End If

        If Me.mReconReports = True And reconAccounts <> "" Then
            Dim recons() As String = reconAccounts.Split(",")
            ReDim Me.mReconAccounts(recons.Length - 1)
            For i As Integer = 0 To recons.Length - 1
                Me.mReconAccounts(i) = xNullFunctions.iNull(recons(i), 0, True)
            Next
        End If

        'now we can hide include attachments option from this form
        chkIncludeAttachments.Visible = bShowIncludeAttachments
        ' Visibility and value are set independently, so a hidden box still reports
        ' bIncludeAttachmentsValue through IncludeAttachments.
        chkIncludeAttachments.Checked = bIncludeAttachmentsValue
    End Sub

    Private Sub LoadBankAccounts()
        Dim xSet As New DataSet
        Dim sErrorMsg As String = ""
        Dim sSQL As String = ""

        ' The client ID is placed into the EXEC text as an integer.
        sSQL = "EXEC LoadBankAccountsForClientID " & xNullFunctions.iNull(Me.mClientID, 1, True)
        ' When SelectFill returns False, nothing is built or bound and sErrorMsg is not shown, so
        ' the grid stays empty and every property returns an empty result.
        If Globals.DT.SelectFill(sSQL, "Accounts", xSet, sErrorMsg) = True Then
            Me.dTable = New DataTable
            Me.dTable.Columns.Add("colStatement", GetType(Boolean))
            Me.dTable.Columns.Add("colReconReport", GetType(Boolean))
            Me.dTable.Columns.Add("colAccount", GetType(String))
            Me.dTable.Columns.Add("colAccountID", GetType(Integer))

            Me.dTable.AcceptChanges()

            For Each oRow As DataRow In xSet.Tables("Accounts").Rows
                Dim nRow As DataRow = Me.dTable.NewRow
                If mStatementAccounts IsNot Nothing Then
                    ' A row starts ticked when its AccountID appears in the preselected array
                    ' parsed by the constructor.
                    nRow("colStatement") = mStatementAccounts.Contains(xNullFunctions.iNull(oRow("AccountID"), 0, True))
                Else
                    nRow("colStatement") = False
                End If
                If mReconAccounts IsNot Nothing Then
                    nRow("colReconReport") = mReconAccounts.Contains(xNullFunctions.iNull(oRow("AccountID"), 0, True))
                Else
                    nRow("colReconReport") = False
                End If
                ' Gives "123 - Main" when both number and name are present; when one is empty,
                ' only the other appears, with no separator.
                nRow("colAccount") = xNullFunctions.sNull(oRow("AccountNumber"), 0, True) & IIf(xNullFunctions.sNull(oRow("AccountNumber"), 0, True) <> "" AndAlso xNullFunctions.sNull(oRow("AccountName"), 0, True) <> "", " - ", "") & xNullFunctions.sNull(oRow("AccountName"), 0, True)
                nRow("colAccountID") = xNullFunctions.iNull(oRow("AccountID"), 0, True)
                Me.dTable.Rows.Add(nRow)
            Next
            ' Marks the filled rows as unchanged, so the user's ticks are the only pending edits.
            Me.dTable.AcceptChanges()

            Me.dgMain.DataSource = Me.dTable
            Me.dgMain.SetProperties()
            Me.gvmain.Columns("colStatement").Caption = "Statement"
            Me.gvmain.Columns("colReconReport").Caption = "Reconciliation Report"
            Me.gvmain.Columns("colAccount").Caption = "Account"
            ' Each checkbox column is shown only for a report type the caller enabled.
            Me.gvmain.Columns("colStatement").Visible = mBankStatements
            Me.gvmain.Columns("colReconReport").Visible = mReconReports
            Me.gvmain.Columns("colAccountID").Visible = False

            ' Sorting, column moving and hiding are switched off so the checkbox columns stay in
            ' place and visible while the user edits.
            Me.dgMain.DisableSorting()
            Me.gvmain.OptionsCustomization.AllowColumnMoving = False
            Me.gvmain.OptionsCustomization.AllowQuickHideColumns = False
            Me.gvmain.OptionsMenu.EnableColumnMenu = False
            Me.gvmain.OptionsMenu.EnableFooterMenu = False
            Me.gvmain.OptionsMenu.EnableGroupPanelMenu = False
            Me.gvmain.OptionsView.ShowGroupPanel = False

            For Each view As GridColumn In Me.gvmain.Columns
                view.OptionsColumn.AllowShowHide = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loading runs here rather than in the constructor, so the preselected arrays are already
    ''' filled when rows are ticked.
    ''' </summary>
    Private Sub frmBankAccountOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadBankAccounts()

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes the modal dialog; the caller then reads the properties,
        ' whose values come from the still-loaded grid.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmBankAccountOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repainted on each Paint event, so the gradient fills the current client area after a
        ' resize.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
