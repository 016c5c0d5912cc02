' Writes a lockbox validation file as quoted, comma-separated text. It starts with a header of the
' bank's MgmtCoID and today's date, then adds one line per client, or per client transaction
' account, with lockbox code, account numbers, names, balance, addresses and a hold flag. A
' group-level PCGT row, where one exists, replaces the client's lockbox code. A running list of
' lockbox-plus-account keys stops the same line from being written twice. MethodTimeLogger wraps
' the whole call to record timing and faults.
Imports AlmeVo.xNullFunctions
Imports CommonObjects
Imports CommonClasses
Imports EventFactory
Imports UtilityClasses
Imports CaliberData
Imports Reports
Imports Newtonsoft.Json
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Alerts
Imports LoggingService
Imports talbero.datavault.sdk


Partial Public Class LockboxValidationFile

	' Output Lockbox file
#Region "Output Lockbox file"

	''' <summary>
	''' Returns False with erMsg set if the MgmtCoID lookup fails or the inner block throws. Returns
	''' True only after every client row has been written and the file closed.
	''' </summary>
	Private Function OutputLockboxFileAllianceBankStyleText(outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, bRemoveTAcctExtension As Boolean,
															bIncludePrior As Boolean, bIncludeCurrent As Boolean, bIncludeAccount2 As Boolean,
															cnString As String, wsURLstr As String, cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLstr, cnType, erMsg}, False)
		Dim mt As Stopwatch = Stopwatch.StartNew()

		' The outer handler logs any escaping exception through MethodTimeLogger.Fault and
		' rethrows it, while its Finally records the elapsed milliseconds on every exit path.
		Try

			' These are declared outside the inner Try so its Finally can dispose whichever of
			' them was actually created.
			Dim lbOutputFile As FileStream = Nothing
			Dim output As StreamWriter = Nothing
			Try
				' Instantiate the Data object
				Dim myData As New CaliberData.Data(cnString, wsURLstr, cnType)
				' Setup the LockBox fie stream and writer
				lbOutputFile = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
				output = New StreamWriter(lbOutputFile)

				' get the mgmt coID
				Dim sql As String = ""
				Dim strMgmtCoID As String = ""
				' FileMode.Create has already created or truncated the output file, so an early
				' return here leaves an empty file behind after the Finally disposes it.
				sql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & iNull(mBankID, 1, True)
				If Not myData.SelectScalarString(sql, strMgmtCoID, erMsg) Then
					Return False
				End If

				' Keys are lockbox code concatenated with account ID; ArrayList.Contains scans the
				' whole list, so the lookup grows linearly with clients written.
				Dim strAccountsReported As New ArrayList

				' Pring file header for Alliance Bank
				output.WriteLine(dblQnull(strMgmtCoID) & "," & dblQNull(Date.Today.ToShortDateString))

				Dim row As DataRow
				Dim strLockboxID As String
				Dim strAcctID As String
				Dim strPriorAcctID As String
				Dim decAmount As Decimal
				Dim strAmount As String
				Dim strLine As String
				Dim strInsuff As String
				Dim strLastChange As String
				Dim strHold As String
				Dim TAinfo() As DataRow
				Dim tai As DataRow
				Dim PCGTinfo() As DataRow
				Dim pci As DataRow
				Dim strLastName As String
				Dim strFirstName As String
				Dim strAttentionString As String
				Dim strAcctCode As String
				Dim strAcctCodeToCheck As String

				For Each row In dsValidations.Tables("Clients").Rows

					' Initialize variables
					strLockboxID = ""
					strAcctID = ""
					strPriorAcctID = ""
					decAmount = 0
					strAmount = ""
					strLine = ""
					strLastChange = ""
					strHold = ""
					strLastName = ""
					strFirstName = ""
					strAttentionString = ""
					strAcctCode = ""
					strAcctCodeToCheck = ""

					' A non-empty Entity is written as the last name with an empty first name;
					' otherwise FirstName1 is used, and LastName1 falls back to DisplayName when
					' blank.
					If sNull(row("Entity"), 0, True) <> "" Then
						strLastName = sNull(row("Entity"), 0, True)
					Else
						strFirstName = sNull(row("FirstName1"), 0, True)
						If sNull(row("LastName1"), 0, True) = "" Then
							strLastName = sNull(row("DisplayName"), 0, True)
						Else
							strLastName = sNull(row("LastName1"), 0, True)
						End If

						' Add attention if there is a second first and last name
						sNull(row("FirstName2"), 0, True)
						sNull(row("LastName2"), 0, True)
					End If

					strFirstName = strFirstName
					strLastName = strLastName

					strAttentionString = ""


					strAcctID = sNull(row("AccountNumber"), 0, True)
					strPriorAcctID = sNull(row("PriorAccountNumber"), 0, True)
					strLockboxID = sNull(row("LockBoxID"), 0, True)
					decAmount = decNull(row("Balance"), 0, True, Nothing)

					' Zero and negative balances are both reported as "0": -12.50 becomes "0",
					' while 12.50 becomes "12.50".
					If decAmount <= 0 Then
						strAmount = "0"
					Else
						strAmount = decAmount.ToString
					End If

					' With extensions kept, a client gets one candidate line per TA row, so a
					' client with no TA rows produces no line at all.
					If Not bRemoveTAcctExtension Then

						' Get the related TAcct(s)
						TAinfo = dsTransAccounts.Tables("TA").Select("ClientID = " & iNull(row("ClientID"), 1, True))

						For Each tai In TAinfo

							' When AccountNumbersRun is true, SystemTAcctID is appended directly;
							' otherwise a hyphen and the Ensure2Digits form of TAcctID are
							' appended. The IIf always takes the hyphen branch here because this
							' block runs only when bRemoveTAcctExtension is False.
							If bNull(row("AccountNumbersRun"), 0, True) Then
								strAcctID = sNull(row("AccountNumber"), 0, True) & sNull(tai("SystemTAcctID"), 0, True)

							Else
								strAcctID = sNull(row("AccountNumber"), 0, True) & _
									IIf(bRemoveTAcctExtension, "", "-" & Ensure2Digits(CInt(iNull(tai("TAcctID"), 0, True))))

							End If

							' The lockbox code is reset for each TA row so a PCGT override found
							' for one transaction account does not carry over to the next.
							strLockboxID = sNull(row("LockBoxID"), 0, True)

							' Change the lockbox id to the generic one
							PCGTinfo = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & iNull(row("ClientID"), 0, True) & " AND GroupID = " & iNull(row("GroupID"), 0, True) & " AND TAcctID = " & iNull(tai("TAcctID"), 0, True))

							' If several PCGT rows match, the LockboxCode of the last one wins.
							For Each pci In PCGTinfo

								strLockboxID = sNull(pci("LockboxCode"), 0, True)

							Next

							decAmount = decNull(row("Balance"), 0, True, Nothing)

							If decAmount <= 0 Then
								strAmount = "0"
							Else
								strAmount = decAmount.ToString
							End If
							' For example, lockbox "LB1" and account "1001-03" give the key
							' "LB11001-03".
							strAcctCodeToCheck = strLockboxID & strAcctID

							' Only add each client balance one time			
							strLine = dblQnull(Truncate(strLockboxID, 6)) & ","
							strLine &= dblQNull(Truncate(strAcctID, 20)) & ","
							strLine &= dblQNull(Truncate(strPriorAcctID, 20)) & ","
							strLine &= dblQNull(Truncate(strLastName, 50)) & ","
							strLine &= dblQNull(Truncate(strFirstName, 50)) & ","
							strLine &= dblQNull(Truncate(sNull(row("DisplayName"), 0, True), 100)) & ","
							strLine &= dblQNull(strAmount) & ","
							strLine &= dblQNull(Truncate(GetAddress1(row), 100)) & ","
							strLine &= dblQNull(Truncate(sNull(row("City"), 0, True), 50)) & ","
							strLine &= dblQNull(Truncate(sNull(row("State"), 0, True), 20)) & ","
							strLine &= dblQNull(Truncate(sNull(row("ZipCode"), 0, True), 15)) & ","
							strLine &= dblQNull(Truncate(GetMailingAddress1(row), 100)) & ","
							strLine &= dblQNull(Truncate(sNull(row("MailingCity"), 0, True), 50)) & ","
							strLine &= dblQNull(Truncate(sNull(row("MailingState"), 0, True), 20)) & ","
							strLine &= dblQNull(Truncate(sNull(row("MailingZip"), 0, True), 25)) & ","

							strHold = ""
							If bNull(row("Hold"), 0, True) Then
								strHold = "HOLD"
							Else
								strHold = ""
							End If

							' Only the first line for a key is written; the hold field is appended
							' and special characters are stripped from the whole line just before
							' writing.
							If Not strAccountsReported.Contains(strAcctCodeToCheck) Then
								strLine &= dblQNull(strHold)
								output.WriteLine(ClearStringOfSpecialChars(strLine))

								strAccountsReported.Add(strAcctCodeToCheck)
							End If

						Next

					Else

						' With extensions removed, each client yields at most one line using the
						' plain AccountNumber, and the PCGT lookup matches on client and group
						' without a TAcctID.
						strAcctID = sNull(row("AccountNumber"), 0, True)
						strLockboxID = sNull(row("LockBoxID"), 0, True)
						' Change the lockbox id to the generic one
						PCGTinfo = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & iNull(row("ClientID"), 0, True) & " AND GroupID = " & iNull(row("GroupID"), 0, True))

						For Each pci In PCGTinfo

							strLockboxID = sNull(pci("LockboxCode"), 0, True)

						Next

						decAmount = decNull(row("Balance"), 0, True, Nothing)

						If decAmount <= 0 Then
							strAmount = "0"
						Else
							strAmount = decAmount.ToString
						End If
						strAcctCode = strLockboxID & strAcctID

						' Only add each client balance one time
						strLine = dblQnull(Truncate(strLockboxID, 6)) & ","
						strLine &= dblQNull(Truncate(strAcctID, 20)) & ","
						strLine &= dblQNull(Truncate(strPriorAcctID, 20)) & ","
						strLine &= dblQNull(Truncate(strLastName, 50)) & ","
						strLine &= dblQNull(Truncate(strFirstName, 50)) & ","
						strLine &= dblQNull(Truncate(sNull(row("DisplayName"), 0, True), 100)) & ","
						strLine &= dblQNull(strAmount) & ","
						strLine &= dblQNull(Truncate(GetAddress1(row), 100)) & ","
						strLine &= dblQNull(Truncate(sNull(row("City"), 0, True), 50)) & ","
						strLine &= dblQNull(Truncate(sNull(row("State"), 0, True), 20)) & ","
						strLine &= dblQNull(Truncate(sNull(row("ZipCode"), 0, True), 15)) & ","
						strLine &= dblQNull(Truncate(GetMailingAddress1(row), 100)) & ","
						strLine &= dblQNull(Truncate(sNull(row("MailingCity"), 0, True), 50)) & ","
						strLine &= dblQNull(Truncate(sNull(row("MailingState"), 0, True), 20)) & ","
						strLine &= dblQNull(Truncate(sNull(row("MailingZip"), 0, True), 25)) & ","

						strHold = ""
						If bNull(row("Hold"), 0, True) Then
							strHold = "HOLD"
						Else
							strHold = ""
						End If

						' The duplicate check uses the same lockbox-plus-account key as the other
						' branch, so repeated client rows with identical codes are written once.
						If Not strAccountsReported.Contains(strAcctCode) Then
							strLine &= dblQNull(strHold)
							output.WriteLine(ClearStringOfSpecialChars(strLine))

							strAccountsReported.Add(strAcctCode)
						End If

					End If
				Next

				' The writer is flushed before its underlying FileStream so buffered text reaches
				' the stream before it closes.
				output.Flush()
				lbOutputFile.Flush()
				output.Close()
				lbOutputFile.Close()
				output.Dispose()
				lbOutputFile.Dispose()

			Catch ex As Exception
				' Any failure inside the write loop becomes a False return with the exception
				' message instead of propagating to the outer handler.
				erMsg = ex.Message
				Return False
			Finally
				If output IsNot Nothing Then output.Dispose()
				If lbOutputFile IsNot Nothing Then lbOutputFile.Dispose()

			End Try

			' Reached only after the inner block completes without returning False.
			Return True

		Catch exLog As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exLog)
			Throw
		Finally
			' Runs on success, on a False return and on a rethrown exception, so every call logs
			' its duration.
			mt.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), mt.ElapsedMilliseconds, "AR.Create Validation File")
		End Try
	End Function
#End Region


	' End Validation Processes
End Class
