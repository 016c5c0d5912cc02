' Lets a user configure alerts. The form has two grids: one with a fixed set of built-in alert
' types that can be switched on and off, and one with user-defined alerts that can be added,
' edited and deleted. On load, the constructor-stored credentials are already in the global user
' object. The Load handler then fills the shared DataSet mDS with static alert states, clients,
' alert types and alert parameters, and builds both grids from it. Every later change either
' writes straight to the database or opens a dialog that receives mDS, then reloads the
' user-defined grid.
Option Explicit On

Imports Serilog
Imports ControlsLib
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class frmConfigureAlerts
    ''' <summary>
    ''' Shared DataSet holding the tables StaticAlertTypes, Clients, AlertTypes and AlertParams. The
    ''' same instance is handed to frmCreateAlert and frmSelectAPParameters, so those dialogs see
    ''' whatever tables the last load put here.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Reused by each load step for the statement text; DeleteType declares its own local SQL
    ''' instead of using this field.
    ''' </summary>
    Dim SQL As String = ""
    ''' <summary>
    ''' The built-in alert types, rebuilt by LoadStaticAlertTypes; each entry later becomes the Tag
    ''' of one static-alert row.
    ''' </summary>
    Dim mARStaticAlertTypes As ArrayList

#Region "Form Loading"
    ''' <summary>
    ''' Stores the caller's ID, name and password in the global gUsr object before anything else
    ''' runs. Other code reading SharedObjects.Globals.gUsr sees these values from this point on.
    ''' </summary>
    Public Sub New(gUserID As Integer, gUserName As String, ByVal gPass As String)
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        SharedObjects.Globals.gUsr.RefID = gUserID
        SharedObjects.Globals.gUsr.Username = gUserName
        SharedObjects.Globals.gUsr.Password = gPass
    End Sub

    ''' <summary>
    ''' Load order matters here. The static type list must exist before the StaticAlertTypes table
    ''' is matched against it, and mDS must be created before any SelectFill call. Any failing step
    ''' shows its message and leaves the form half-filled. Such an early exit also skips the final
    ''' btnTest colouring, which runs only after a full load.
    ''' </summary>
    Private Sub frmConfigureAlerts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the blocking database calls start.
        Application.DoEvents()

        Try
            Dim erMsg As String = ""

            mDS = New DataSet

            Call LoadStaticAlertTypes()

            SQL = "EXEC [LoadStaticAlertTypes]"

            If Not DT.SelectFill(SQL, "StaticAlertTypes", mDS, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            Else
                For Each selectedStaticAlert As StaticAlertType In mARStaticAlertTypes
                    Dim row As New DJDataGridViewRow
                    ' Finds the stored row for this built-in type by matching its AlertTypeID
                    ' column to the type's number. If no row matches, Enabled and AlertID keep
                    ' whatever StaticAlertType starts with. If several match, the loop leaves the
                    ' last row's values; for example, two rows with Enabled 1 then 0 leave Enabled
                    ' False.
                    For Each dr As DataRow In mDS.Tables("StaticAlertTypes").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(selectedStaticAlert.AlertType, 1, True))
                        selectedStaticAlert.Enabled = AlmeVo.xNullFunctions.bNull(dr("Enabled"))
                        selectedStaticAlert.AlertID = AlmeVo.xNullFunctions.iNull(dr("ID"))
                    Next
                    ' Cell order is the Enabled checkbox first, then the type's text.
                    ' dgStaticAlerts_CellValueChanged relies on the checkbox being column 0.
                    row.CreateCells(dgStaticAlerts,
                        New Object() {selectedStaticAlert.Enabled, selectedStaticAlert.ToString}
                        )
                    ' The Tag carries the StaticAlertType object itself, so a later checkbox
                    ' change can update it and call its Update without looking it up again.
                    row.Tag = selectedStaticAlert
                Next
            End If

            ' Loads the client list only into mDS; nothing on this form reads it directly, but the
            ' dialogs opened later receive mDS.
            SQL = "EXEC [LoadAllClients]"

            If Not DT.SelectFill(SQL, "Clients", mDS, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            ' Fills dgAlerts. It runs after the Clients load, so a client failure stops before any
            ' user-defined alert is shown.
            If Not LoadUDAlerts(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            dgStaticAlerts.SetProperties()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Application.DoEvents()

            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            Exit Sub
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Application.DoEvents()
        End Try

        btnTest.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' DebuggerStepThrough keeps the debugger from stepping into this handler on every repaint.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub frmConfigureAlerts_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paints a gradient across the whole client area behind the controls on each Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
#End Region

#Region "Menu Handlers"
    ''' <summary>
    ''' The context-menu item and the toolbar button share this path. A failure is only reported,
    ''' because AddType has already turned exceptions into its message.
    ''' </summary>
    Private Sub shared_Add(sender As Object, e As EventArgs) Handles cmConfigAdd.Click, tsbAdd.ItemClick
        Dim erMsg As String = ""

        If Not AddType(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End If
    End Sub

    ''' <summary>
    ''' The grid double-click also routes here, so double-clicking with nothing selected gives the
    ''' selection message from EditType.
    ''' </summary>
    Private Sub shared_Edit(sender As Object, e As EventArgs) Handles cmConfigEdit.Click, tsbEdit.ItemClick, dgAlerts.CellDoubleClick
        Dim erMsg As String = ""

        If Not EditType(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End If
    End Sub

    Private Sub shared_Delete(sender As Object, e As EventArgs) Handles cmConfigDelete.Click, tsbDelete.ItemClick
        Dim erMsg As String = ""

        If Not DeleteType(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End If
    End Sub

    ''' <summary>
    ''' Recomputed each time the menu opens, so Edit and Delete are greyed out whenever no dgAlerts
    ''' row is selected; Add stays enabled.
    ''' </summary>
    Private Sub cmConfig_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmConfig.Opening
        cmConfigEdit.Enabled = (dgAlerts.SelectedRows.Count > 0)
        cmConfigDelete.Enabled = (dgAlerts.SelectedRows.Count > 0)
    End Sub
#End Region

#Region "Form Button Handlers"
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it. Static-alert
        ' changes are saved as they happen, so closing needs no save step.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        ' Passes the live mDS, so the dialog gets every table this form has loaded so far.
        Dim frmSAPP As New frmSelectAPParameters(mDS)
        frmSAPP.ShowDialog()
    End Sub
#End Region

#Region "Static Alert Handlers"
    ''' <summary>
    ''' Saves a static alert as soon as its checkbox changes. RowIndex &gt;= 0 skips header-cell
    ''' events, and ColumnIndex 0 limits it to the Enabled checkbox column.
    ''' </summary>
    Private Sub dgStaticAlerts_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStaticAlerts.CellValueChanged
        Dim erMsg As String = ""

        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            Dim row As System.Windows.Forms.DataGridViewRow = dgStaticAlerts.AllRows(e.RowIndex)
            Dim AT As StaticAlertType = row.Tag
            ' Reads the value back through the grid rather than the event args, and converts it
            ' with bNull so an empty cell becomes a Boolean.
            AT.Enabled = AlmeVo.xNullFunctions.bNull(dgStaticAlerts.GetCellValue(row, e.ColumnIndex))


            ' If Update fails, only a message is shown; the checkbox and AT.Enabled keep the new
            ' value.
            If Not AT.Update(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            End If
        End If
    End Sub
#End Region

#Region "User Defined Alerts"
    ''' <summary>
    ''' Opens the alert editor in create mode. The grid is reloaded only when the dialog returns OK;
    ''' a cancelled dialog leaves the grid as it was and still returns True. Exceptions are turned
    ''' into erMsg and a False result, so callers only need to show the message.
    ''' </summary>
    Public Function AddType(ByRef erMsg As String) As Boolean
        Try
            Dim frmCA As New frmCreateAlert(mDS)

            If frmCA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not LoadUDAlerts(erMsg) Then Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Edits the first selected alert. Because the row's Tag is the AlertEvent built by
    ''' LoadUDAlerts, the dialog receives the already-parsed alert and its parameters. After OK the
    ''' whole grid is rebuilt, not just the edited row.
    ''' </summary>
    Public Function EditType(ByRef erMsg As String) As Boolean
        If dgAlerts.SelectedRows.Count = 0 Then
            erMsg = "You must first select a configurable alert."
            Return False
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Only SelectedRows(0) is used, even when several rows are selected.
            Dim ae As AlertEvent = CType(dgAlerts.SelectedRows(0).Tag, AlertEvent)
            Dim frmCA As New frmCreateAlert(mDS, ae)

            If frmCA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not LoadUDAlerts(erMsg) Then Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Deletes the first selected user-defined alert after a Yes/No prompt; answering No returns
    ''' True with no change. The alert type row is only flagged IsDeleted, while its parameter rows
    ''' are removed outright.
    ''' </summary>
    Public Function DeleteType(ByRef erMsg As String) As Boolean
        If dgAlerts.SelectedRows.Count = 0 Then
            erMsg = "You must first select a configurable alert."
            Return False
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Dim result As DialogResult = MessageBox.Show("Are you sure you wish to delete these parameters?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Yes Then
                Dim selectedType As AlertEvent = CType(dgAlerts.SelectedRows(0).Tag, AlertEvent)
                ' Matches on both ID and AlertTypeID. An alert with ID 7 and AlertTypeID 3 is
                ' therefore flagged only where both columns hold those values.
                Dim SQL As String = "UPDATE [AlertTypes] SET [IsDeleted] = 1 " _
                & "WHERE [ID] = " & xNullFunctions.iNull(selectedType.AlertID, 1, True) _
                & " AND [AlertTypeID] = " & xNullFunctions.iNull(selectedType.AlertTypeID, 1, True)

                If Not DT.ExecuteSQL(SQL, erMsg) Then Return False

                ' AlertParameters rows link to an alert through their AlertTypeID column holding
                ' the alert's ID, the same link LoadUDAlerts uses. For the alert above, rows with
                ' AlertTypeID 7 are deleted. If this statement fails, the alert is already flagged
                ' deleted, but its row stays in the grid until the next reload.
                SQL = "DELETE FROM [AlertParameters] WHERE [AlertTypeID] = " & xNullFunctions.iNull(selectedType.AlertID, 1, True)
                If Not DT.ExecuteSQL(SQL, erMsg) Then
                    Return False
                End If

                ' The grid row is removed only after both statements succeed. The grid is not
                ' reloaded, so mDS still holds the deleted alert's rows until the next
                ' LoadUDAlerts.
                Dim selectedRow As System.Windows.Forms.DataGridViewRow = dgAlerts.SelectedRows(0)
                dgAlerts.ClearSelection()
                dgAlerts.RemoveRow(selectedRow)
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds dgAlerts from scratch: it re-queries the alert types and their parameters into mDS,
    ''' then makes one row per alert type. It is called on load and after each successful add or
    ''' edit.
    ''' </summary>
    Private Function LoadUDAlerts(ByRef erMsg As String) As Boolean
        Try

            'Remove previously used data tables, if they exist.
            If mDS.Tables.Contains("AlertTypes") Then mDS.Tables.Remove("AlertTypes")
            If mDS.Tables.Contains("AlertParams") Then mDS.Tables.Remove("AlertParams")

            ' Clears the grid before the queries run, so a failed query leaves the grid empty
            ' rather than showing stale rows.
            dgAlerts.ClearDG()

            SQL = "EXEC [LoadAllAlertTypes]"
            If Not DT.SelectFill(SQL, "AlertTypes", mDS, erMsg) Then Return False

            SQL = "EXEC [LoadAllAlertParams]"
            If Not DT.SelectFill(SQL, "AlertParams", mDS, erMsg) Then Return False

            'Loop through all alert types and add them.
            For Each dr As DataRow In mDS.Tables("AlertTypes").Rows
                ' Each AlertEvent is built fresh from one AlertTypes row, with null-safe
                ' conversions for every column.
                Dim mAlertEvent As New AlertEvent

                mAlertEvent.AlertID = AlmeVo.xNullFunctions.iNull(dr("ID"))
                mAlertEvent.AlertTypeID = AlmeVo.xNullFunctions.iNull(dr("AlertTypeID"))
                mAlertEvent.AlertTypeText = AlmeVo.xNullFunctions.sNull(dr("AlertTypeText"))
                mAlertEvent.DisplayName = AlmeVo.xNullFunctions.sNull(dr("DisplayName"))

                ' Joins parameters to this alert by the parameter row's AlertTypeID column
                ' equalling the alert's ID. An alert with ID 12 collects every AlertParams row
                ' whose AlertTypeID is 12, in the order Select returns them.
                For Each parameterValues As DataRow In mDS.Tables("AlertParams").Select("AlertTypeID = " & AlmeVo.xNullFunctions.iNull(mAlertEvent.AlertID, 1, True))
                    Dim alertParameterName As String = AlmeVo.xNullFunctions.sNull(parameterValues("AlertParameterName"))
                    ' The value is kept as the raw column object and passed on unconverted, so it
                    ' may be DBNull. The name, type and display flag, by contrast, go through the
                    ' null helpers.
                    Dim alertParameterValue As Object = parameterValues("AlertParameterValue")
                    ' The stored integer is converted straight into the AlertParameterTypes enum.
                    Dim alertParameterType As AlertParameterTypes = AlmeVo.xNullFunctions.iNull(parameterValues("AlertParameterType"))
                    Dim alertDisplayFlag As Boolean = AlmeVo.xNullFunctions.bNull(parameterValues("Display"))
                    Dim aCP As New AlertConfigParameter(alertParameterName, alertParameterValue, alertParameterType, alertDisplayFlag)
                    mAlertEvent.AlertParameters.Add(aCP)
                Next

                Dim tag As AlertEvent = mAlertEvent
                Dim row As New DJDataGridViewRow

                ' The Tag holds the whole AlertEvent; EditType and DeleteType read their data back
                ' from here instead of from mDS.
                row.Tag = tag

                row.CreateCells(dgAlerts, GetParams(mAlertEvent))
            Next
            ' Applied once, after all rows are created.
            dgAlerts.SetProperties()
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds the three cell values for a dgAlerts row. The order is type name, display name, then
    ''' the alert's parameter summary, and it must match the grid's column order.
    ''' </summary>
    Private Function GetParams(ae As AlertEvent) As Object()
        Dim list As New ArrayList
        list.Add(GetNameBasedOnType(ae.AlertTypeID))
        list.Add(ae.DisplayName)
        list.Add(ae.GetAlertParameterString)
        Return list.ToArray
    End Function

    ''' <summary>
    ''' Replaces the list of built-in alert types with a new one, one StaticAlertType per type
    ''' handled on this form. Each entry gets its Name from GetNameBasedOnType; Enabled and AlertID
    ''' are filled later in the Load handler from the StaticAlertTypes table. The order of the Add
    ''' calls here sets the row order in dgStaticAlerts. Supporting another built-in type means
    ''' adding one more block that sets AlertType and Name and then adds the object.
    ''' </summary>
    Private Sub LoadStaticAlertTypes()
        mARStaticAlertTypes = New ArrayList

        Dim accountRejectedCCLowBalance As New StaticAlertType
        accountRejectedCCLowBalance.AlertType = AlertEventTypes.AccountRejectedCCLowBalance
        accountRejectedCCLowBalance.Name = GetNameBasedOnType(accountRejectedCCLowBalance.AlertType)
        mARStaticAlertTypes.Add(accountRejectedCCLowBalance)

        Dim accountRejectedDebitLowBalance As New StaticAlertType
        accountRejectedDebitLowBalance.AlertType = AlertEventTypes.AccountRejectedDebitLowBalance
        accountRejectedDebitLowBalance.Name = GetNameBasedOnType(accountRejectedDebitLowBalance.AlertType)
        mARStaticAlertTypes.Add(accountRejectedDebitLowBalance)

        Dim accountRejectedMissedACH As New StaticAlertType
        accountRejectedMissedACH.AlertType = AlertEventTypes.AccountRejectedMissedACH
        accountRejectedMissedACH.Name = GetNameBasedOnType(accountRejectedMissedACH.AlertType)
        mARStaticAlertTypes.Add(accountRejectedMissedACH)

        Dim accountRejectedNG As New StaticAlertType
        accountRejectedNG.AlertType = AlertEventTypes.AccountRejectedNG
        accountRejectedNG.Name = GetNameBasedOnType(accountRejectedNG.AlertType)
        mARStaticAlertTypes.Add(accountRejectedNG)

        Dim accountRejectedPastDue As New StaticAlertType
        accountRejectedPastDue.AlertType = AlertEventTypes.AccountRejectedPastDue
        accountRejectedPastDue.Name = GetNameBasedOnType(accountRejectedPastDue.AlertType)
        mARStaticAlertTypes.Add(accountRejectedPastDue)

        Dim accountRejectedUR As New StaticAlertType
        accountRejectedUR.AlertType = AlertEventTypes.AccountRejectedUR
        accountRejectedUR.Name = GetNameBasedOnType(accountRejectedUR.AlertType)
        mARStaticAlertTypes.Add(accountRejectedUR)

        Dim accountVoidCheckMissing As New StaticAlertType
        accountVoidCheckMissing.AlertType = AlertEventTypes.AccountVoidCheckMissing
        accountVoidCheckMissing.Name = GetNameBasedOnType(accountVoidCheckMissing.AlertType)
        mARStaticAlertTypes.Add(accountVoidCheckMissing)

        Dim accountWarningCCPastDue As New StaticAlertType
        accountWarningCCPastDue.AlertType = AlertEventTypes.AccountWarningCCPastDue
        accountWarningCCPastDue.Name = GetNameBasedOnType(accountWarningCCPastDue.AlertType)
        mARStaticAlertTypes.Add(accountWarningCCPastDue)

        Dim accountWarningCreditScore As New StaticAlertType
        accountWarningCreditScore.AlertType = AlertEventTypes.AccountWarningCreditScore
        accountWarningCreditScore.Name = GetNameBasedOnType(accountWarningCreditScore.AlertType)
        mARStaticAlertTypes.Add(accountWarningCreditScore)

        Dim accountWarningDSL As New StaticAlertType
        accountWarningDSL.AlertType = AlertEventTypes.AccountWarningDSL
        accountWarningDSL.Name = GetNameBasedOnType(accountWarningDSL.AlertType)
        mARStaticAlertTypes.Add(accountWarningDSL)

        Dim accountWarningDrawDate As New StaticAlertType
        accountWarningDrawDate.AlertType = AlertEventTypes.AccountWarningDrawDate
        accountWarningDrawDate.Name = GetNameBasedOnType(accountWarningDrawDate.AlertType)
        mARStaticAlertTypes.Add(accountWarningDrawDate)

        Dim accountWarningLowBalance As New StaticAlertType
        accountWarningLowBalance.AlertType = AlertEventTypes.AccountWarningLowBalance
        accountWarningLowBalance.Name = GetNameBasedOnType(accountWarningLowBalance.AlertType)
        mARStaticAlertTypes.Add(accountWarningLowBalance)

        Dim accountWarningPastDebit As New StaticAlertType
        accountWarningPastDebit.AlertType = AlertEventTypes.AccountWarningPastDebit
        accountWarningPastDebit.Name = GetNameBasedOnType(accountWarningPastDebit.AlertType)
        mARStaticAlertTypes.Add(accountWarningPastDebit)

        Dim accountWarningRecentTradeline As New StaticAlertType
        accountWarningRecentTradeline.AlertType = AlertEventTypes.AccountWarningRecentTradeline
        accountWarningRecentTradeline.Name = GetNameBasedOnType(accountWarningRecentTradeline.AlertType)
        mARStaticAlertTypes.Add(accountWarningRecentTradeline)

        Dim doNotCollectAccount As New StaticAlertType
        doNotCollectAccount.AlertType = AlertEventTypes.DoNotCollectAccount
        doNotCollectAccount.Name = GetNameBasedOnType(doNotCollectAccount.AlertType)
        mARStaticAlertTypes.Add(doNotCollectAccount)

        Dim financeInDispute As New StaticAlertType
        financeInDispute.AlertType = AlertEventTypes.FinanceInDispute
        financeInDispute.Name = GetNameBasedOnType(financeInDispute.AlertType)
        mARStaticAlertTypes.Add(financeInDispute)

        Dim standAlone As New StaticAlertType
        standAlone.AlertType = AlertEventTypes.StandAlone
        standAlone.Name = GetNameBasedOnType(standAlone.AlertType)
        mARStaticAlertTypes.Add(standAlone)

        Dim gpsRestored As New StaticAlertType
        gpsRestored.AlertType = AlertEventTypes.GPSRestored
        gpsRestored.Name = GetNameBasedOnType(gpsRestored.AlertType)
        mARStaticAlertTypes.Add(gpsRestored)

        Dim registrationRemind As New StaticAlertType
        registrationRemind.AlertType = AlertEventTypes.RegistrationRemind
        registrationRemind.Name = GetNameBasedOnType(registrationRemind.AlertType)
        mARStaticAlertTypes.Add(registrationRemind)

        Dim fieldInspectionRequest As New StaticAlertType
        fieldInspectionRequest.AlertType = AlertEventTypes.FieldInspectionRequest
        fieldInspectionRequest.Name = GetNameBasedOnType(fieldInspectionRequest.AlertType)
        mARStaticAlertTypes.Add(fieldInspectionRequest)

        Dim nsfNotification As New StaticAlertType
        nsfNotification.AlertType = AlertEventTypes.NSFNotification
        nsfNotification.Name = GetNameBasedOnType(nsfNotification.AlertType)
        mARStaticAlertTypes.Add(nsfNotification)

        Dim officerServicingDue As New StaticAlertType
        officerServicingDue.AlertType = AlertEventTypes.OfficerServicingDue
        officerServicingDue.Name = GetNameBasedOnType(officerServicingDue.AlertType)
        mARStaticAlertTypes.Add(officerServicingDue)

        Dim residenceBusinessStable As New StaticAlertType
        residenceBusinessStable.AlertType = AlertEventTypes.ResidenceBusinessStable
        residenceBusinessStable.Name = GetNameBasedOnType(residenceBusinessStable.AlertType)
        mARStaticAlertTypes.Add(residenceBusinessStable)

        Dim paychangeFound As New StaticAlertType
        paychangeFound.AlertType = AlertEventTypes.ChangeOfPayFound
        paychangeFound.Name = GetNameBasedOnType(paychangeFound.AlertType)
        mARStaticAlertTypes.Add(paychangeFound)

        Dim bankNotSupported As New StaticAlertType
        bankNotSupported.AlertType = AlertEventTypes.BankNotSupported
        bankNotSupported.Name = GetNameBasedOnType(bankNotSupported.AlertType)
        mARStaticAlertTypes.Add(bankNotSupported)


        Dim KYCDocumentauthentication As New StaticAlertType
        KYCDocumentauthentication.AlertType = AlertEventTypes.KYCDocumentAuthentication
        KYCDocumentauthentication.Name = GetNameBasedOnType(KYCDocumentauthentication.AlertType)
        mARStaticAlertTypes.Add(KYCDocumentauthentication)

        Dim paymentGatewayTransactionPosted As New StaticAlertType
        paymentGatewayTransactionPosted.AlertType = AlertEventTypes.PaymentGateway_TransactionPosted
        paymentGatewayTransactionPosted.Name = GetNameBasedOnType(paymentGatewayTransactionPosted.AlertType)
        mARStaticAlertTypes.Add(paymentGatewayTransactionPosted)

        Dim paymentGatewayTransactionSettled As New StaticAlertType
        paymentGatewayTransactionSettled.AlertType = AlertEventTypes.PaymentGateway_TransactionSettled
        paymentGatewayTransactionSettled.Name = GetNameBasedOnType(paymentGatewayTransactionSettled.AlertType)
        mARStaticAlertTypes.Add(paymentGatewayTransactionSettled)

        Dim paymentGatewayTransactionRejected As New StaticAlertType
        paymentGatewayTransactionRejected.AlertType = AlertEventTypes.PaymentGateway_TransactionRejected
        paymentGatewayTransactionRejected.Name = GetNameBasedOnType(paymentGatewayTransactionRejected.AlertType)
        mARStaticAlertTypes.Add(paymentGatewayTransactionRejected)

        Dim paymentGatewayAddPropertySuccessful As New StaticAlertType
        paymentGatewayAddPropertySuccessful.AlertType = AlertEventTypes.PaymentGateway_AddPropertySuccessful
        paymentGatewayAddPropertySuccessful.Name = GetNameBasedOnType(paymentGatewayAddPropertySuccessful.AlertType)
        mARStaticAlertTypes.Add(paymentGatewayAddPropertySuccessful)

        Dim paymentGatewayAddPropertyFailed As New StaticAlertType
        paymentGatewayAddPropertyFailed.AlertType = AlertEventTypes.PaymentGateway_AddPropertyFailed
        paymentGatewayAddPropertyFailed.Name = GetNameBasedOnType(paymentGatewayAddPropertyFailed.AlertType)
        mARStaticAlertTypes.Add(paymentGatewayAddPropertyFailed)

        Dim paymentGatewayRemoveProperty As New StaticAlertType
        paymentGatewayRemoveProperty.AlertType = AlertEventTypes.PaymentGateway_RemoveProperty
        paymentGatewayRemoveProperty.Name = GetNameBasedOnType(paymentGatewayRemoveProperty.AlertType)
        mARStaticAlertTypes.Add(paymentGatewayRemoveProperty)

        Dim escrowDocsRequested As New StaticAlertType
        escrowDocsRequested.AlertType = AlertEventTypes.EscrowDocsRequested
        escrowDocsRequested.Name = GetNameBasedOnType(escrowDocsRequested.AlertType)
        mARStaticAlertTypes.Add(escrowDocsRequested)

        Dim managementCompanyArchitectural As New StaticAlertType
        managementCompanyArchitectural.AlertType = AlertEventTypes.ManagementCompanyArchitectural
        managementCompanyArchitectural.Name = GetNameBasedOnType(managementCompanyArchitectural.AlertType)
        mARStaticAlertTypes.Add(managementCompanyArchitectural)

        ' These later entries use object initializers but produce the same objects as the longer
        ' blocks above. Name is computed from the enum value directly, not from the property.
        Dim chargebackPosted As New StaticAlertType With {.AlertType = AlertEventTypes.ChargebackPosted, .Name = GetNameBasedOnType(AlertEventTypes.ChargebackPosted)}
        mARStaticAlertTypes.Add(chargebackPosted)

        Dim veltalixBatchSubmissionSuccess As New StaticAlertType With {.AlertType = AlertEventTypes.VeltalixBatchSubmissionSuccess, .Name = GetNameBasedOnType(AlertEventTypes.VeltalixBatchSubmissionSuccess)}
        mARStaticAlertTypes.Add(veltalixBatchSubmissionSuccess)

        Dim veltalixBatchSubmissionFailure As New StaticAlertType With {.AlertType = AlertEventTypes.VeltalixBatchSubmissionFailure, .Name = GetNameBasedOnType(AlertEventTypes.VeltalixBatchSubmissionFailure)}
        mARStaticAlertTypes.Add(veltalixBatchSubmissionFailure)

        Dim avidBatchSubmissionSuccess As New StaticAlertType With {.AlertType = AlertEventTypes.AvidBatchSubmissionSuccess, .Name = GetNameBasedOnType(AlertEventTypes.AvidBatchSubmissionSuccess)}
        mARStaticAlertTypes.Add(avidBatchSubmissionSuccess)

        Dim avidBatchSubmissionFailure As New StaticAlertType With {.AlertType = AlertEventTypes.AvidBatchSubmissionFailure, .Name = GetNameBasedOnType(AlertEventTypes.AvidBatchSubmissionFailure)}
        mARStaticAlertTypes.Add(avidBatchSubmissionFailure)

        ' The last type added here, so its row is shown at the bottom of dgStaticAlerts.
        Dim invoicePostedClosedPeriod As New StaticAlertType With {.AlertType = AlertEventTypes.InvoicePostedClosedPeriod, .Name = GetNameBasedOnType(AlertEventTypes.InvoicePostedClosedPeriod)}
        mARStaticAlertTypes.Add(invoicePostedClosedPeriod)

    End Sub
#End Region
End Class
