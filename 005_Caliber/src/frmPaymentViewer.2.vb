' Lets the user pick a client and one of its payment accounts, open a detail dialog for a payment
' row in dgMain, and print the grid as a report. On Load the form creates a print document, fills
' the client combo from a stored procedure and then applies the today date option. Choosing a
' client clears the account combo and the grid and reloads that client's accounts, but the
' mIsLoading flag holds this back while LoadClients fills the combo. Every handler and LoadClients
' wrap their body in the same timing log calls: they log entry, log any exception and rethrow it,
' then log elapsed milliseconds.
Imports System.ComponentModel
Imports iNull = AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Partial Public Class frmPaymentViewer
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Client that LoadClients preselects. The parameterless constructor leaves it 0, so the first
	''' client is chosen unless a client row has ID 0.
	''' </summary>
	Private mClientID As Integer = 0
	Private printFont As New Font("Calibri", 10, FontStyle.Regular)
	Private titleFont As New Font("Calibri", 14, FontStyle.Underline)
	Private docName As String = ""
	Public dt_All As Boolean = True
	Public dt_Start As Date = CDate(iNull.dNull(Nothing, 0, True))
	Public dt_End As Date = CDate(iNull.dNull(Nothing, 0, True))

	''' <summary>
	''' While True, cboClients_SelectedIndexChanged returns at once, so adding items and resetting
	''' the selection in LoadClients does not trigger an account query for each step.
	''' </summary>
	Private mIsLoading As Boolean = False
	Private bIgnoreChange As Boolean = False
	Private WithEvents bwLoad As BackgroundWorker
	Private WithEvents bwViewCheck As BackgroundWorker
	Private WithEvents fStatus As Common_Objects.frmStatus
	Private WithEvents talbero As QUAVENO.Integration

	Private bNoItemFound As Boolean = False
	Private bDemoMode As Boolean = False
	Private mBControlOpen As Boolean = False

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Icon = Favicon
		mClientID = 0

	End Sub

	Public Sub New(ClientID As Integer)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Icon = Favicon
		mClientID = ClientID

	End Sub

	Private Sub frmPaymentViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' A new PrintDocument is made on each Load and pd_PrintPage is attached to draw its
			' pages.
			pd = New Drawing.Printing.PrintDocument
			AddHandler pd.PrintPage, AddressOf pd_PrintPage

			LoadClients()

			' Calls the shared radio handler as if rdToday had changed, so the starting date
			' option is in force before any user click.
			radioButton_CheckedChanged(rdToday, New System.EventArgs)
		Catch ex As Exception
			' Fault is logged here and Throw rethrows the same exception, so callers still see it
			' and the Finally block still logs the elapsed time.
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub LoadClients()
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim ds As New DataSet
			Dim sTable As String = ""
			Dim iClientIndex As Integer = -1
			Dim sSQL As String = ""

			mIsLoading = True

			cboClients.Items.Clear()

			' The stored procedure call is built as text, with the current user's RefID passed
			' through iNull.
			sSQL = "EXEC [LoadAllAssignedClients] " & iNull.iNull(gUsr.RefID, 1, True)
			DT.SelectFill(sSQL, "Clients", ds, sTable)

			For Each dr As DataRow In ds.Tables("Clients").Rows
				Dim client As New Common_Objects.Client(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
				Dim bAllow As Boolean = True

				' A row whose IsRentalClient value equals the corporate accounting module is
				' dropped unless the management company allows corporate accounting. All other
				' rows are kept.
				If iNull.iNull(dr.Item("IsRentalClient"), 0, True) = AlmeVo.Enums.CaliberMainModules.EMM_CORPACCT Then
					If Common_Objects.Globals.gMgmtCoAllowCorporateAccounting = False Then
						bAllow = False
					End If
				End If

				If bAllow Then
					client.ClientID = CInt(iNull.iNull(dr.Item("ClientID"), 0, True))
					client.Name = iNull.sNull(dr.Item("ClientName"), 0, True)

					cboClients.Items.Add(client)

					' Remembers where the wanted client landed in the combo. For example, with
					' kept IDs 5, 8 and 12 and mClientID 8, iClientIndex becomes 1. If an ID
					' occurs twice, the last match wins.
					If client.ClientID = mClientID Then
						iClientIndex = cboClients.Items.Count - 1
					End If
				End If
			Next

			If cboClients.Items.Count > 0 Then
				' Clears the selection while mIsLoading is still True, so nothing fires. After the
				' flag drops, the next assignment is always a real change from -1, so the accounts
				' load even when the target index is 0.
				cboClients.SelectedIndex = -1
				mIsLoading = False

				If iClientIndex >= 0 Then
					cboClients.SelectedIndex = iClientIndex
				Else
					' No matching client was found, so the first client is used.
					cboClients.SelectedIndex = 0
				End If
			End If

			' Also resets the flag when no clients came back and the block above was skipped.
			mIsLoading = False
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub cboClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedIndexChanged
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim ds As DataSet
			Dim sTable As String
			Dim sSQL As String

			If mIsLoading Then Return

			' Accounts and grid are cleared before the selection is checked, so rows from the
			' previous client never stay on screen, not even when the selection becomes empty.
			cboAccounts.Items.Clear()
			cboAccounts.Text = ""

			dgMain.Rows.Clear()

			If cboClients.SelectedItem Is Nothing Then Return

			ds = New DataSet
			sTable = ""
			sSQL = ""

			' The query takes the ClientID of the Client object stored in the combo item.
			sSQL = "EXEC LoadClientPaymentAccounts " & iNull.iNull(CType(cboClients.SelectedItem, Common_Objects.Client).ClientID, 1, True)
			DT.SelectFill(sSQL, "Accounts", ds, sTable)

			For Each dr As DataRow In ds.Tables("Accounts").Rows
				Dim accnt As New Common_Objects.Account(DT.ConnectionString, DT.URL, DT.ConnectionType)

				accnt.AccountID = CInt(iNull.iNull(dr.Item("AccountID"), 0, True))
				accnt.AccountNumber = iNull.sNull(dr.Item("AccountNumber"), 0, True)
				accnt.AccountName = iNull.sNull(dr.Item("AccountName"), 0, True)

				cboAccounts.Items.Add(accnt)
			Next

			' The first account is selected automatically. An empty list leaves the index at -1.
			If cboAccounts.Items.Count > 0 Then
				cboAccounts.SelectedIndex = 0
			Else
				cboAccounts.SelectedIndex = -1
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub cboAccounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAccounts.SelectedIndexChanged
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub rdSince_CheckedChanged(sender As Object, e As EventArgs) Handles rdSince.CheckedChanged
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' CheckedChanged fires both when the button is checked and when it is unchecked, so
			' the picker follows rdSince in both directions.
			dpSince.Enabled = rdSince.Checked
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub rdBetween_CheckedChanged(sender As Object, e As EventArgs) Handles rdBetween.CheckedChanged
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' Both range pickers are enabled together, and only while rdBetween is checked.
			dpBetween1.Enabled = rdBetween.Checked
			dpBetween2.Enabled = rdBetween.Checked
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' Only the first selected row is used. Its Tag must hold an APClasses.Payment; if it
			' does not, the CType cast throws, and the exception is logged and rethrown.
			If dgMain.SelectedRows.Count > 0 Then
				Dim vFrm As New frmPaymentViewerDetails

				' The details form gets the grid reference before LoadPayment runs. ShowDialog
				' blocks until that form closes.
				vFrm.Parentdg = dgMain
				vFrm.LoadPayment(CType(dgMain.SelectedRows.Item(0).Tag, APClasses.Payment).PaymentID)
				vFrm.ShowDialog()

				vFrm = Nothing
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' Setting DialogResult on a form shown modally closes it and returns Cancel to the
			' caller.
			DialogResult = System.Windows.Forms.DialogResult.Cancel
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' The double-click is routed through btnSelect so that the same rule applies: it needs
			' a selected row and uses only the first one.
			btnSelect.PerformClick()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub

	Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Payment Viewer", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim sTitle As String
			Dim iClientID As Integer

			Me.Cursor = Cursors.WaitCursor
			Cursor.Show()

			iClientID = 0
			sTitle = "Payments"

			' The title is chosen in priority order: all clients, then all accounts of the chosen
			' client, then one client and account. Only the last case passes a real client ID. For
			' example, chkAAll with client "Acme" gives "Payments - Acme (all accounts)" and a
			' client ID of 0.
			If chkCAll.Checked Then
				sTitle &= " - All Clients (all accounts)"
			ElseIf chkAAll.Checked And cboClients.SelectedItem IsNot Nothing Then
				sTitle &= " - " & cboClients.SelectedItem.ToString & " (all accounts)"
			ElseIf cboClients.SelectedItem IsNot Nothing And cboAccounts.SelectedItem IsNot Nothing Then
				sTitle &= " - " & cboClients.SelectedItem.ToString & " (" & cboAccounts.SelectedItem.ToString & ")"
				iClientID = CType(cboClients.SelectedItem, Common_Objects.Client).ClientID
			End If

			' The report is built from dgMain itself, so it prints exactly the rows and columns
			' the grid shows at that moment.
			Dim rpt As New Reports.DataGridReport(
			 New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr),
			 dgMain, sTitle, "", iClientID)
			Dim rptName As String = ""

			rpt.RunReport(rptName)

			' The wait cursor is restored before the viewer opens, so it is not shown while the
			' user reads the report.
			Me.Cursor = Cursors.Default
			Cursor.Show()

			ReportGenUtility.Functions.ShowReportViewer(rpt, False)
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer")
		End Try
	End Sub


End Class
