' Budgeting form setup: the constructor stores the caller's size, location, management company,
' core object and user, and creates the shared data object if one does not exist yet. LoadClients
' runs a stored procedure for the user's assigned clients and fills both the client combo box and
' arClients with Client objects, leaving out rental clients when corporate accounting is not
' allowed. ClearForm empties the grids, inputs and totals. Each method logs entry, time taken and
' any fault through MethodTimeLogger, then rethrows the fault.
Imports DevExpress.XtraGrid.Events
Imports Common_Objects
Imports SharedObjects
Imports ControlsLib
Imports AlmeVo.xNullFunctions
Imports System.Runtime.InteropServices
Imports LoggingService

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    Private mState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.eNone
    Private mARAccounts As New ArrayList
    Private arCC As New ArrayList
    Private bIsLoading As Boolean = False
    Private curRowIndex As Integer = -1
    Private bCancelled As Boolean = False
    Private WithEvents fGO As frmGeneratingOutput
    Private bValueChanged As Boolean = False
    Private mbLoadingBudget As Boolean = False

    Private iTot As Decimal = 0
    Private mCurdgCellRow As Integer = 0
    Private mCurDGCellCol As Integer = 0
    Private mcurVAl As Decimal = 0

    Public Sub New(wsURL As String, cnString As String, cnType As AlmeVo.Enums.ConnectionTypes, sz As Size, loc As Point, mgt As MgmtCo, cor As DataCore.Core, usr As SharedObjects.Usr)

        ' bIsLoading starts True here and is not reset in the constructor.
        bIsLoading = True

        Me.InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        gUsr = usr

        ' The data object is shared through Common_Objects.Globals, so it is built from these
        ' connection arguments only by the first form that finds it missing.
        If IsNothing(Common_Objects.Globals.DT) Then Common_Objects.Globals.DT = New CaliberData.Data(cnString, wsURL, cnType)

        Me.Size = sz
        Me.Location = loc
        Me.mgmtco = mgt
        Me.mcore = cor

    End Sub

    Private Sub SetProperties()
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", False)
        Dim watch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub LoadClients()
        ' Standard timing wrapper: Enter on start, Fault plus rethrow on error, and elapsed
        ' milliseconds logged in Finally even when the call fails.
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", False)
        Dim watch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim errString As String = ""
            arClients = New ArrayList
            Dim sSQL As String = ""

            ' The user's RefID is passed to iNull with 1 as the second argument.
            sSQL = "EXEC [LoadAllAssignedClients] " & iNull(gUsr.RefID, 1)

            DT.SelectFill(sSQL, "Clients", ds, errString)
            ' A non-empty error string from SelectFill becomes an exception, which the Catch logs
            ' and rethrows.
            If Not String.IsNullOrEmpty(errString) Then Throw New Exception(errString)

            ' The combo is cleared and arClients recreated, so calling this again replaces the
            ' clients rather than appending duplicates.
            Me.cboClients.Items.Clear()

            For Each dr As DataRow In ds.Tables("Clients").Rows

                Dim c As New Client(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                Dim Allowed As Boolean = True
                ' A row is skipped only when its IsRentalClient value equals the rental module
                ' value and gMgmtCoAllowCorporateAccounting is False. For example, with corporate
                ' accounting off, a rental client appears in neither the combo nor arClients.
                If iNull(dr("IsRentalClient")) = AlmeVo.Enums.CaliberMainModules.ecCalRental Then
                    If gMgmtCoAllowCorporateAccounting = False Then
                        Allowed = False
                    End If
                End If

                If Allowed = True Then

                    c.Name = sNull(dr("ClientName"))
                    c.ClientID = iNull(dr("ClientID"))

                    c.FYStartMonth = iNull(dr("FYStartMonth"))

                    c.ForceCostCenters = bNull(dr("CostCenters"))

                    ' The same Client instance goes to the combo and to arClients, so both hold
                    ' the same clients in the same order.
                    Me.cboClients.Items.Add(c)

                    arClients.Add(c)

                End If

            Next

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub


    Private Sub ClearForm()
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Budgeting", False)
        Dim watch = Stopwatch.StartNew()
        Try
            ' bIsLoading stays True while the controls are reset and returns to False once all
            ' resets are done.
            bIsLoading = True

            mDT = Nothing

            Me.dgBudget.DataSource = Nothing
            Me.dgTotals.DataSource = Nothing

            Me.cboClients.SelectedItem = Nothing
            Me.cboClients.Text = ""
            Me.txtYear.Text = ""
            Me.txtName.Text = ""
            Me.txtNote.Text = ""
            chkApproved.Checked = False
            chkLocked.Checked = False

            ' Both totals are zeroed, so the income, expense and difference labels all show zero
            ' as currency.
            iTot = 0 : eTot = 0
            lblIncome.Text = FormatCurrency(iTot)
            lblExpense.Text = FormatCurrency(eTot)
            lblDiff.Text = FormatCurrency(iTot - eTot)

            bIsLoading = False

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

End Class
