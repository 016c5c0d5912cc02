' Lets the user pick open delinquency charges for one unit account, filtered by transaction
' account. The constructor fills one shared DataSet with the open charges (table "OpenCharges")
' and then the client's transaction accounts (table "TA"), in that order. Selecting a combo item
' raises SelectedIndexChanged, which rebuilds the grid from the charges of that account and tags
' each row with its charge item. Save closes with OK only when at least one row is checked, after
' which the caller reads SelectedCharges and the selected account's ID and name.
Imports AlmeVo

Public Class frmDelinquencyChargeSelector
    Private mUnitAccountID As Integer = 0
    Private mUnitAccountNumber As String = ""
    Private mClientID As Integer = 0
    Private mDS As DataSet
    Private mARCharges As ArrayList
    ''' <summary>
    ''' Account to preselect in the combo; 0 means no preference, so the first listed account is
    ''' chosen.
    ''' </summary>
    Private mTacctID As Integer = 0
    Sub New(
            ByVal UnitAccountNumber As String,
            ByVal UnitAccountID As Integer,
            ByVal iClientID As Integer,
            Optional ByVal iTAcctID As Integer = 0
            )
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mUnitAccountID = UnitAccountID
        mUnitAccountNumber = UnitAccountNumber
        mClientID = iClientID
        mTacctID = iTAcctID

        lblUnitAccount.Text = "Unit Account: " & mUnitAccountNumber

        ' Charges must load first, because selecting an account in LoadTAccts triggers the change
        ' handler, which reads the "OpenCharges" table from mDS.
        LoadCharges()
        LoadTAccts()
    End Sub
    Private Sub LoadCharges()
        Try
            Dim sError As String = ""
            Dim Params() As System.Data.OleDb.OleDbParameter
            Dim alParms As New ArrayList
            mDS = New DataSet

            alParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
            alParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            ' The query window runs from a fixed early start date through today, so every open
            ' charge up to the current date is requested.
            alParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, New Date(2000, 1, 1), "@PostingDate", ParameterDirection.Input, 0))
            alParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, Date.Today, "@EndDate", ParameterDirection.Input, 0))
            Params = alParms.ToArray(GetType(System.Data.OleDb.OleDbParameter))
            ' On failure the error text is shown and the form stays open, and the change handler
            ' checks that the table exists before filtering it.
            If Not (Globals.DT.ExecuteSPFill("[LoadOpenDelinquencyChargesByUnitAccount]", Params, "OpenCharges", mDS, sError)) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Private Sub LoadTAccts()
        Try
            Dim sError As String = ""
            If mDS Is Nothing Then mDS = New DataSet
            ' The client ID is concatenated into the EXEC text rather than passed as a parameter.
            If Not Globals.DT.SelectFill("EXEC LoadClientTransactionAccounts " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True), "TA", mDS, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim ComboObj As SharedObjects.ComboObj = Nothing
            For Each dr As DataRow In mDS.Tables("TA").Rows
                ' Only rows whose LinkID converts to a positive number are offered as accounts.
                If AlmeVo.xNullFunctions.iNull(dr("LinkID"), 0, True) > 0 Then
                    Dim ob As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(dr("TAcctID"), 0, True), AlmeVo.xNullFunctions.sNull(dr("TAcctName"), 0, True))
                    cmbTransactionAccounts.Items.Add(ob)
                    ' Example: with mTacctID = 7 and listed accounts 3 and 7, account 7 is
                    ' preselected; with no match, or mTacctID = 0, index 0 is selected instead.
                    If mTacctID > 0 AndAlso ob.ID = mTacctID Then
                        ComboObj = ob
                    End If
                End If
            Next
            If cmbTransactionAccounts.Items.Count > 0 Then
                If ComboObj IsNot Nothing Then
                    cmbTransactionAccounts.SelectedItem = ComboObj
                Else
                    cmbTransactionAccounts.SelectedIndex = 0
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Private Sub cmbTransactionAccounts_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cmbTransactionAccounts.SelectedIndexChanged
        ' Clearing first makes each account switch replace the rows rather than append to them.
        dgCharges.ClearDG()
        If cmbTransactionAccounts.SelectedItem IsNot Nothing Then
            Dim iTAcctID As Integer = CType(cmbTransactionAccounts.SelectedItem, SharedObjects.ComboObj).ID
            If mDS.Tables.Contains("OpenCharges") Then
                ' The filter text has the form "TAcctID = n", e.g. "TAcctID = 7" for account 7.
                Dim drArray() As DataRow = mDS.Tables("OpenCharges").Select("TAcctID = " & xNullFunctions.iNull(iTAcctID, 1, True))
                For Each dr As DataRow In drArray
                    Dim oARCharge As Delinquency.DelinquencyChargeItem = New Delinquency.DelinquencyChargeItem(dr)
                    ' The row's Tag carries the charge item so that SelectedCharges can return the
                    ' items themselves rather than cell values.
                    Dim cdgr As ControlsLib.DJDataGridViewRow = New ControlsLib.DJDataGridViewRow With {
                        .Tag = oARCharge
                    }
                    cdgr.CreateCells(dgCharges, CType(oARCharge.BuildDGVRArray(True, False), Object()))
                Next
            End If
        End If
        dgCharges.SetProperties()
    End Sub
    Public ReadOnly Property SelectedCharges As ArrayList
        Get
            ' Rebuilt on each read, so it reflects the check boxes at that moment.
            mARCharges = New ArrayList
            For Each VARIABLE As DataGridViewRow In dgCharges.AllRows
                If CBool(dgCharges.GetCellValue(VARIABLE, Me.colSelected.Index)) Then
                    mARCharges.Add(VARIABLE.Tag)
                End If
            Next
            Return mARCharges
        End Get
    End Property
    ''' <summary>
    ''' Assumes an account is selected; with no selected item the cast yields Nothing and reading ID
    ''' throws.
    ''' </summary>
    Public ReadOnly Property SelectedTAcctID As Integer
        Get
            Return CType(cmbTransactionAccounts.SelectedItem, SharedObjects.ComboObj).ID
        End Get
    End Property
    Public ReadOnly Property SelectedTAcctName As String
        Get
            Return CType(cmbTransactionAccounts.SelectedItem, SharedObjects.ComboObj).Text
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim bOneChecked As Boolean = False
        ' The loop stops at the first checked row, since one is enough to allow saving.
        For Each VARIABLE As DataGridViewRow In dgCharges.AllRows
            If CBool(dgCharges.GetCellValue(VARIABLE, Me.colSelected.Index)) Then
                bOneChecked = True
                Exit For
            End If
        Next
        If bOneChecked = False Then
            MsgBox("You must select at least one charge to initiate the delinquency process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmDelinquencyChargeSelector_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Automatic)
    End Sub

    Private Sub SetAllChecked(ByVal bchecked As Boolean)
        For Each VARIABLE As DataGridViewRow In dgCharges.AllRows
            dgCharges.SetCellValue(VARIABLE, colSelected.Index, bchecked)
            dgCharges.ClearSelection()
        Next
    End Sub
    ''' <summary>
    ''' Bound to Click rather than CheckedChanged; forcing Checked back to True makes the box act as
    ''' a "check all" button.
    ''' </summary>
    Private Sub cbCheck_CheckedChanged(sender As Object, e As EventArgs) Handles cbCheck.Click
        cbCheck.Checked = True
        SetAllChecked(True)
    End Sub

    Private Sub cbUncheck_Click(sender As Object, e As EventArgs) Handles cbUncheck.Click
        ' Kept unchecked so the box acts as an "uncheck all" button on every click.
        cbUncheck.Checked = False
        SetAllChecked(False)
    End Sub
End Class
