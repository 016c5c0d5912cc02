' Fills the delinquency form's grids, combo boxes and fields, and starts a save when Save is
' clicked. Data comes either through DT or from collections on mCurDelinquency. DT is called with
' SelectFill and an EXEC string, or with ExecuteSPFill and OleDb parameters built by BuildParam.
' Each result becomes DJDataGridViewRow rows or ComboObj items. LoadVendors, LoadCharges and
' LoadDocuments read mCurDelinquency directly, so it must be set before they run; LoadActions and
' LoadManualReasons allow it to be Nothing. Every method logs entry, times itself with a
' Stopwatch, logs and rethrows faults, and logs the elapsed time in Finally, which also runs on an
' early Exit Sub.
Imports CommonObjects
Imports CaliberData
Imports AlmeVo.BuildParam
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraSpellChecker.Forms
Imports SharedObjects
Imports CalculationObjects
Imports Common_Objects
Imports AlmeVo
Imports Delinquency
Imports CommonClasses
Imports ControlsLib
Imports Caliber.Base
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports System.Reflection
Imports System.Security.Cryptography
Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"
#End Region

#Region "Load Methods"
    ''' <summary>
    ''' Keeps only the first row from the LoadPrimaryContact procedure as
    ''' mCurUnitAccountPrimaryContact. If the fill fails, the error is shown and the field keeps its
    ''' previous value, as it also does when no rows come back.
    ''' </summary>
    Private Sub LoadPrimaryContact(ByVal UnitAccountID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {UnitAccountID}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dsPrimaryInfo As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC LoadPrimaryContact " & iNull(UnitAccountID, 1)
            If Not DT.SelectFill(sSQL, "PC", dsPrimaryInfo, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            Else
                For Each drContact As DataRow In dsPrimaryInfo.Tables("PC").Rows
                    ' The Contact is built straight from the row with the form's connection
                    ' details and gUsr, so the procedure must return the columns Contact reads.
                    Dim objContact As New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), drContact, False)
                    Dim objPrimaryContact As New UnitAccountContact
                    With objPrimaryContact
                        .Contact = objContact
                        ' UnitAccountContactID is read only when the result has that column. The
                        ' four flags below are read without such a check, so those columns must be
                        ' present.
                        If drContact.Table.Columns.Contains("UnitAccountContactID") Then
                            .UnitAccountContactID = iNull(drContact.Item("UnitAccountContactID"))
                        End If
                        .IsOccupant = bNull(drContact.Item("IsOccupant"))
                        .IsOwner = bNull(drContact.Item("IsOwner"))
                        .IsPrimary = bNull(drContact.Item("IsPrimary"))
                        .IsPrimaryOccupant = bNull(drContact.Item("IsPrimaryOccupant"))
                    End With
                    mCurUnitAccountPrimaryContact = objPrimaryContact
                    ' Stops after the first row, so when several rows come back only the first
                    ' becomes the primary contact.
                    Exit For
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Sets bReadOnly from the "Manage Delinquencies" role. Without that role, the form's controls
    ''' are walked and made read-only.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            If gUsr.CheckRoleProperty("Manage Delinquencies", True) Then
                bReadOnly = False
            Else
                bReadOnly = True
            End If
            If bReadOnly Then
                ' Runs only in the read-only case; nothing here makes controls editable again when
                ' the role is present.
                Functions.RecurseReadonlyControlsDX(Me, btnCancel)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds three grids from mCurDelinquency.Actions. Every action goes to dgActions; letter
    ''' and account-statement actions also go to dgLetters, and monetary charges go to dgFines, with
    ''' their amounts summed into txtTotalFine. It then shows the fee total of the stage after the
    ''' selected next action. When mCurDelinquency is Nothing, the grids are only cleared.
    ''' </summary>
    Private Sub LoadActions()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            dgActions.ClearDG()
            dgLetters.ClearDG()
            dgFines.ClearDG()
            ' Nothing assigned to a Decimal is 0, so the fine total starts at zero. With no
            ' monetary charges, txtTotalFine shows $0.00.
            Dim decFineAmount As Decimal = Nothing
            If mCurDelinquency IsNot Nothing Then
                ' Actions load lazily: an empty collection triggers LoadActions, so a delinquency
                ' with no actions queries again on each call.
                If mCurDelinquency.Actions.Count = 0 Then mCurDelinquency.LoadActions()
                For Each objAction As DelinquencyAction In mCurDelinquency.Actions
                    Dim dgr As New DJDataGridViewRow
                    dgr.Tag = objAction
                    ' Each action always gets a dgActions row. The branches below reuse dgr for a
                    ' second row in another grid, with the same action as Tag.
                    dgr.CreateCells(dgActions, New Object() {objAction.ActionDateString, objAction.Action})
                    If objAction.ActionType = Enums.DelinquencyActions.LetterCreated Or objAction.ActionType = Enums.DelinquencyActions.LetterResent Then
                        dgr = New DJDataGridViewRow
                        dgr.Tag = objAction
                        ' Example: a LetterResent action whose Action text contains "from archive"
                        ' shows "<TemplateName> (resent from archive)"; a LetterCreated action
                        ' shows just the template name.
                        dgr.CreateCells(dgLetters, New Object() {objAction.ActionDateString, objAction.TemplateName & IIf(objAction.ActionType = Enums.DelinquencyActions.LetterResent, " (resent" & IIf(objAction.Action.Contains("from archive"), " from archive", "") & ")", "")})
                    ElseIf objAction.ActionType = Enums.DelinquencyActions.AccountStatement Or objAction.ActionType = Enums.DelinquencyActions.AccountStatementReprinted Or objAction.ActionType = Enums.DelinquencyActions.AccountStatementCreated Then
                        dgr = New DJDataGridViewRow
                        dgr.Tag = objAction
                        ' Example: AccountStatementReprinted gives "Account Statement (reprinted)"
                        ' or "Account Statement (reprinted from archive)". The other two statement
                        ' types give plain "Account Statement".
                        dgr.CreateCells(dgLetters, New Object() {objAction.ActionDateString, "Account Statement" & IIf(objAction.ActionType = Enums.DelinquencyActions.AccountStatementReprinted, " (reprinted" & IIf(objAction.Action.Contains("from archive"), " from archive", "") & ")", "")})
                    ElseIf objAction.ActionType = Enums.DelinquencyActions.MonetaryCharge Then
                        dgr = New DJDataGridViewRow
                        ' Example: charges of 25 and 15 make decFineAmount 40, shown in
                        ' txtTotalFine as $40.00.
                        decFineAmount = decFineAmount + objAction.FeeAmount
                        dgr.Tag = objAction
                        dgr.CreateCells(dgFines, New Object() {objAction.ActionDateString, FormatCurrency(objAction.FeeAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")})
                    End If
                Next
                dgActions.SetProperties()
                dgLetters.SetProperties()
                dgFines.SetProperties()
                dgActions.ClearSelection()
                dgLetters.ClearSelection()
                dgFines.ClearSelection()
                txtTotalFine.Text = FormatCurrency(decFineAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

                'cboNextActions

                Dim bFound As Boolean = False
                ' Looks for the item right after the selected next action. bFound is set only
                ' after the check, so the selected item itself is skipped and the loop stops at
                ' its successor. If nothing is selected, or the selection is the last item,
                ' txtNextFine is left unchanged.
                For Each obj As ComboObj In cboNextActions.Items
                    If bFound Then
                        Dim objDelinquencyStage As DelinquencyStage = obj.Tag
                        Dim decFineAmt As Decimal = Nothing
                        ' The sum stays zero when that stage is the current stage or does not
                        ' assess fines. Example: items A, B, C with B selected and C assessing
                        ' fees of 25 and 10 gives $35.00.
                        If objDelinquencyStage.StageID <> mCurDelinquency.CurrentStageID AndAlso objDelinquencyStage.AssessFine Then
                            For Each objFee As DelinquencyFee In objDelinquencyStage.DelinquencyFees
                                decFineAmt = decFineAmt + objFee.Amount
                            Next
                        End If
                        txtNextFine.Text = FormatCurrency(decFineAmt, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                        Exit For
                    End If
                    If obj Is cboNextActions.SelectedItem Then
                        bFound = True
                    End If
                Next
                ' Set only when mCurDelinquency exists and no exception was thrown above.
                bActionsLoaded = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds cmbVendor from LoadVendorsForClient for the delinquency's client, with a "NONE"
    ''' entry of ID 0 placed first.
    ''' </summary>
    Private Sub LoadVendors()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            ' The inner Try shows any error in a message box and does not rethrow, including one
            ' from a missing mCurDelinquency. Such errors therefore never reach the outer fault
            ' logging.
            Try
                ' The list is cleared before the query, so after a failed fill it stays empty,
                ' without even the NONE entry.
                cmbVendor.Items.Clear()
                Dim drVendor As DataRow
                Dim objVendor As ComboObj
                Dim DS As New DataSet
                Dim Params As System.Data.OleDb.OleDbParameter()
                With New ArrayList()
                    .Add(BuildParam(OleDb.OleDbType.Integer, mCurDelinquency.ClientID, "@ClientID", System.Data.ParameterDirection.Input, 0))
                    Params = .ToArray(GetType(OleDb.OleDbParameter))
                End With
                Dim sError As String = ""
                If Not DT.ExecuteSPFill("LoadVendorsForClient", Params, "Vendors", DS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    cmbVendor.Items.Add(New ComboObj(0, "NONE"))
                    For Each drVendor In DS.Tables("Vendors").Rows
                        objVendor = New ComboObj(iNull(drVendor.Item("VendorID")), sNull(drVendor.Item("VendorName")))
                        cmbVendor.Items.Add(objVendor)
                    Next
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbManualReasons from LoadManualReasons and selects the entry whose ID equals
    ''' mCurDelinquency.ManualProcessReason. As in LoadVendors, errors are shown to the user rather
    ''' than rethrown.
    ''' </summary>
    Private Sub LoadManualReasons()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim DS As New DataSet
                Dim sError As String = ""
                If Not DT.SelectFill("EXEC LoadManualReasons", "ManualReasons", DS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    Dim objManualReason As ComboObj
                    Dim objRMComboObj As ComboObj = Nothing
                    ' Cleared only after a successful fill, so a failed query leaves the earlier
                    ' items in place.
                    cmbManualReasons.Items.Clear()
                    For Each drManualReason As DataRow In DS.Tables("ManualReasons").Rows
                        objManualReason = New ComboObj(iNull(drManualReason.Item("ManualReasonID")), sNull(drManualReason.Item("ManualProcessReason")))
                        cmbManualReasons.Items.Add(objManualReason)
                        ' If several reasons share the ID, the last match is selected. With no
                        ' match or no delinquency, the current selection is left as it is.
                        If mCurDelinquency IsNot Nothing AndAlso mCurDelinquency.ManualProcessReason = objManualReason.ID Then objRMComboObj = objManualReason
                    Next
                    If objRMComboObj IsNot Nothing Then cmbManualReasons.SelectedItem = objRMComboObj
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one dgCharges row per item in mCurDelinquency.Charges, taking the cell values from each
    ''' item's BuildDGVRArray(False, False). Rows are added to whatever the grid already holds.
    ''' </summary>
    Private Sub LoadCharges()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Errors here are shown in a message box by the inner Catch. In that case
                ' bChargesLoaded stays False.
                dgCharges.ReadOnly = True
                For Each objCharge As DelinquencyChargeItem In mCurDelinquency.Charges
                    Dim dgr As New DJDataGridViewRow
                    dgr.CreateCells(dgCharges, objCharge.BuildDGVRArray(False, False))
                Next
                dgCharges.SetProperties()
                bChargesLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    Private Sub LoadDocuments()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Does nothing while bIsLoading is set. The Exit Sub still runs the outer Finally,
                ' so the call is still timed and logged.
                If bIsLoading Then Exit Sub
                dgDocuments.ClearDG()
                Dim DS As New DataSet
                Dim Params As System.Data.OleDb.OleDbParameter()
                With New ArrayList()
                    .Add(BuildParam(OleDb.OleDbType.Integer, mCurDelinquency.DelinquencyID, "@RefID", System.Data.ParameterDirection.Input, 0))
                    .Add(BuildParam(OleDb.OleDbType.Integer, Enums.ObjectTypes.Delinquency, "@RefType", System.Data.ParameterDirection.Input, 0))
                    Params = .ToArray(GetType(OleDb.OleDbParameter))
                End With
                Dim sError As String = ""
                If Not DT.ExecuteSPFill("LoadAllDocuments", Params, "Documents", DS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    ' On failure the grid stays cleared, the statements query is skipped and
                    ' bDocumentsLoaded is not set.
                    Exit Sub
                Else
                    For Each drDocument As DataRow In DS.Tables("Documents").Rows
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgDocuments, New Object() {CDate(xNullFunctions.dNull(drDocument.Item("DateCreated"))).ToShortDateString, xNullFunctions.sNull(drDocument.Item("Name"))})
                        ' The third ComboObj argument is 0 for document rows, keyed by PDocID, and
                        ' 1 for statement rows, keyed by StatementID. This tells the two kinds of
                        ' row apart.
                        dgr.Tag = New ComboObj(iNull(drDocument.Item("PDocID")), "", 0)
                    Next
                End If
                ' The same DataSet and parameter shape are reused for the second query; its rows
                ' land in a separate "Statements" table.
                With New ArrayList()
                    .Add(BuildParam(OleDb.OleDbType.Integer, mCurDelinquency.DelinquencyID, "@RefID", System.Data.ParameterDirection.Input, 0))
                    .Add(BuildParam(OleDb.OleDbType.Integer, Enums.ObjectTypes.Delinquency, "@RefType", System.Data.ParameterDirection.Input, 0))
                    Params = .ToArray(GetType(OleDb.OleDbParameter))
                End With
                If Not DT.ExecuteSPFill("LoadAllStatements", Params, "Statements", DS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                Else
                    For Each drStatement As DataRow In DS.Tables("Statements").Rows
                        Dim dgr As New DJDataGridViewRow
                        dgr.CreateCells(dgDocuments, New Object() {CDate(xNullFunctions.dNull(drStatement.Item("StatementDate"))).ToShortDateString, "Account Statement"})
                        dgr.Tag = iNull(drStatement.Item("StatementID"))
                        dgr.Tag = New ComboObj(iNull(drStatement.Item("StatementID")), "", 1)
                    Next
                End If
                dgDocuments.SetProperties()
                ' Reached only when both queries succeed and no exception was thrown.
                bDocumentsLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Hands the save to SaveDelinquency with True. Any exception from it is logged as a fault and
    ''' rethrown to the event's caller.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try
            SaveDelinquency(True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

End Class
