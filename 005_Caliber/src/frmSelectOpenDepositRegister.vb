' Lets the user pick an open deposit register for a client and bank account, or create a new one,
' and hands the chosen ID back through DepositID when the dialog closes with OK. The constructor
' stores the client, bank account and current-slip IDs. Load then fills the grid from the
' database, leaving out the current slip, and the first Activated clears any preselected row.
' SelectionChanged keeps mDepositID and the Select button in step with the highlighted row, which
' btnSelect_Click relies on, while btnNew_Click overwrites mDepositID with the ID the database
' returns. Every handler is wrapped in the same timing and fault-logging pattern.
Imports AlmeVo

Public Class frmSelectOpenDepositRegister
#Region ""

    Private ClientID As Integer = 0
    Private BankAccountID As Integer = 0
    ''' <summary>
    ''' True until the first Activated event. Activated fires every time the form regains focus, so
    ''' this flag limits the selection reset to the first showing and keeps any later choice the
    ''' user makes intact.
    ''' </summary>
    Private bIsFirst As Boolean = True

    ''' <summary>
    ''' Holds the answer returned to the caller. It is set from the highlighted row's Deposit by
    ''' dgMain_SelectionChanged, or from the stored procedure's output in btnNew_Click, and is reset
    ''' to 0 when nothing is selected.
    ''' </summary>
    Private mDepositID As Integer = 0
    ''' <summary>
    ''' The deposit the caller is already working on. LoadOpenDeposits leaves it out of the list, so
    ''' it cannot be chosen again here.
    ''' </summary>
    Private mCurSlipID As Integer = 0

    ''' <summary>
    ''' Read by the caller after the dialog closes. Cancel does not clear it, so it only means
    ''' something when DialogResult is OK.
    ''' </summary>
    Public ReadOnly Property DepositID() As Integer
        Get
            Return mDepositID
        End Get
    End Property

    Public Sub New(ByVal cID As Integer, ByVal bID As Integer, ByVal iCurSlipID As Integer)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' These must be set here because Load, which runs afterwards, uses them both to query open
        ' deposits and to create a new register.
        ClientID = cID
        BankAccountID = bID
        mCurSlipID = iCurSlipID

    End Sub

#End Region

#Region ""

    Private Sub frmSelectOpenDepositRegister_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Every handler follows the same pattern: time the call, log entry, log and rethrow any
        ' exception unchanged, and log the elapsed milliseconds in Finally so the timing is
        ' recorded even when the call fails.
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try
            If bIsFirst Then
                bIsFirst = False

                ' Load has already filled the grid before the first activation. Clearing here
                ' leaves no row preselected, and the SelectionChanged this raises disables Select
                ' and sets mDepositID to 0 until the user picks a row.
                dgMain.ClearSelection()
                dgMain.AutoResizeColumns()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try

    End Sub

    Private Sub frmSelectOpenDepositRegister_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try
            LoadOpenDeposits()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try

    End Sub

    Private Sub LoadOpenDeposits()
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, False)
        Try

            Dim ds As New DataSet
            Dim sErrString As String = ""
            Dim sSQL As String = ""

            ' Clearing first means a repeated call replaces the rows instead of appending
            ' duplicates.
            dgMain.ClearDG()

            sSQL = "EXEC LoadOpenDepositsForMultiple " & xNullFunctions.iNull(ClientID, 1) & _
                ", " & xNullFunctions.iNull(BankAccountID, 1)

            ' If the query fails or returns no "OD" table, the grid stays empty because it was
            ' already cleared above. If the query fails, the error string is shown to the user.
            If Not DT.SelectFill(sSQL, "OD", ds, sErrString) Then
                Windows.Forms.MessageBox.Show(sErrString, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Else
                If ds.Tables("OD") Is Nothing Then
                Else
                    For Each DR As DataRow In ds.Tables("OD").Rows
                        Dim Dep As New Common_Objects.Deposit(DR)
                        Dim Row As New ControlsLib.DJDataGridViewRow
                        Dim bCanAdd As Boolean = True

                        ' Example: with mCurSlipID = 42, a returned row whose DepositID is 42 is
                        ' skipped and every other row is added.
                        If Dep.DepositID = mCurSlipID Then
                            bCanAdd = False
                        End If

                        If bCanAdd Then
                            ' The Deposit rides on the row so dgMain_SelectionChanged can read its
                            ' DepositID back without another query.
                            Row.Tag = Dep
                            ' Values must follow the grid's column order: client, account,
                            ' open/closed status, open date, deposit date, item count, amount and
                            ' contributor count. Deposit dates earlier than the literal cutoff
                            ' show as a blank cell. Item count, amount and contributor count come
                            ' straight from the result row rather than from the Deposit object,
                            ' and the counts default to 0.
                            Row.CreateCells(dgMain, Dep.ClientName, Dep.AccountName, IIf(Dep.IsOpen, "Open", "Closed"), Dep.OpenDate.ToShortDateString, IIf(Dep.DepositDate < #2/2/2000#, "", Dep.DepositDate.ToShortDateString), _
                                            xNullFunctions.iNull(DR("ItemCount"), 0), Functions.FormatCurrency(xNullFunctions.decNull(DR("Amount")), , , , , "$"), xNullFunctions.iNull(DR("ContributorCount"), 0))

                            dgMain.Rows.Add(Row)
                        End If
                    Next
                    ' This runs after all rows are added, so no row stays highlighted and the
                    ' column widths fit the new content.
                    dgMain.ClearSelection()
                    dgMain.AutoResizeColumns()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

#End Region

#Region ""
    ' Create a new deposit register in the database, set the deposit ID, and return
    ' everything back to the main form.
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

            Dim sErrString As String = ""
            ' The output parameter must stay last, because its value is read back by index after
            ' the call; with these five parameters that is index 4. mDepositID goes in only as the
            ' parameter's starting value, and only the returned value is used.
            Dim Params() As OleDb.OleDbParameter = {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input), _
                                                    BuildParam.BuildParam(OleDb.OleDbType.Integer, BankAccountID, "@BankAccountID", ParameterDirection.Input), _
                                                    BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input), _
                                                    BuildParam.BuildParam(OleDb.OleDbType.Boolean, Globals.gDepositSettings.AllowMultiple, "@AllowMultiple", ParameterDirection.Input), _
                                                    BuildParam.BuildParam(OleDb.OleDbType.Integer, mDepositID, "@DepositID", ParameterDirection.Output)}
            If DT.ExecuteSP("CreateNewDepositRegister", Params, sErrString) Then
                ' Only on success does mDepositID take the new register's ID and the dialog close.
                ' On failure the form stays open and mDepositID keeps its previous value.
                mDepositID = CInt(Params(Params.Length - 1).Value)
                ' Setting DialogResult on a form shown with ShowDialog closes it and returns this
                ' result to the caller.
                DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

    ' User has chosen a deposit slip, return that information to the main form.
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles dgMain.DoubleClick, btnSelect.Click
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

            ' Double-clicks on the grid also land here, and nothing happens without a selected
            ' row. mDepositID was already set by dgMain_SelectionChanged, so nothing needs to be
            ' read from the grid here.
            If dgMain.SelectedRows.Count > 0 Then
                DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

    ' User elected to cancel.  Return everything back to the main form.
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

            ' mDepositID is left as it is, so the caller must go by the Cancel result rather than
            ' by the ID.
            DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

#End Region

#Region ""

    Private Sub ViewItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewItemsToolStripMenuItem.Click
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try

    End Sub

    Private Sub ViewContributorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewContributorsToolStripMenuItem.Click
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

            ' When several rows are selected, the first entry in SelectedRows decides the ID.
            If dgMain.SelectedRows.Count > 0 Then
                btnSelect.Enabled = True
                ' The cast relies on every grid row having been added by LoadOpenDeposits with a
                ' Deposit in its Tag.
                mDepositID = CType(dgMain.SelectedRows(0).Tag, Common_Objects.Deposit).DepositID
            Else
                btnSelect.Enabled = False
                mDepositID = 0
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

#End Region

#Region ""
    Private Sub frmSelectOpenDepositRegister_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim MethodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, LoggingModules.AR_BillingEntry, sender, e)
        Try

            ' This runs on every repaint, filling the whole client area with the theme gradient
            ' behind the controls.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimer.ElapsedMilliseconds, LoggingModules.AR_BillingEntry)
        End Try
    End Sub

#End Region

End Class
