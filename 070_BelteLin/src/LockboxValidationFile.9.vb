' Builds a tab-separated lockbox validation file from the Clients table, writing lines for
' current, per-trans-account and prior account numbers for each client. It then prepends a header
' holding the date and line count, and uploads the result. The management company ID and the API
' settings are both read from Banks using the mBankID field before any client row is processed,
' and the upload receives those settings. The output stream must be closed before the header step,
' because that step reopens the same path to read and rewrite the whole file.
Imports AlmeVo
Imports System.IO

Partial Public Class LockboxValidationFile

#Region "Pacific Premier Bank Outputs"

	'  --------------------------------------------------------------------------------------------------------------------------
	'  OutputLockboxPacificPremierBankAutomated
	'  --------------------------------------------------------------------------------------------------------------------------
	Private Function OutputLockboxPacificPremierBankAutomated(ByVal filename As String, ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal bInclude10Digit As Boolean, ByVal bInclude9Digit As Boolean, ByVal cnString As String, ByVal wsURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef mgmtCoID As String, ByRef erMsg As String) As Boolean

		Dim ldt As CaliberData.Data = Nothing
		Dim drClient As DataRow
		Dim drTransAccount As DataRow
		Dim accountNumber As String
		Dim Division As String
		Dim Balance As Decimal
		Dim BalanceStr As String
		Dim outDate As String
		Dim lastLeft As String
		Dim lastLeftCheck As String
		Dim status As String
		Dim FirstName1 As String
		Dim FirstName2 As String
		Dim LastName1 As String
		Dim LastName2 As String
		Dim bListAgain As Boolean
		Dim fBatchContent As String
		Dim fileContent As String
		' Both start as Nothing so the Finally block can tell whether they were ever opened before
		' disposing them.
		Dim enc As StreamWriter = Nothing
		Dim fsOut As FileStream = Nothing
		Dim sSQL As String
		Dim PPBIAPISettings As Common_Objects.PPBIAPISetting
		Dim BankID As Integer

		' Built as month/day/year from two-digit parts plus the full year, matching the MM/dd/yyyy
		' header format; it is written into every line and the header.
		outDate = xNullFunctions.Ensure2Digits(Date.Today.Month) & "/" & xNullFunctions.Ensure2Digits(Date.Today.Day) & "/" & Date.Today.Year

		If bIncludeCurrent = True Then
			' When current accounts are requested with neither format chosen, the 10-digit
			' per-trans-account format is the default, so current accounts still produce lines.
			If bInclude10Digit = False And bInclude9Digit = False Then bInclude10Digit = True
		End If

		Try
			' get the output file ready
			ldt = New CaliberData.Data(cnString, wsURL, cnType)
			erMsg &= outputPath & vbNewLine
			' FileMode.Create truncates any existing file at this path, so each run starts the
			' file empty.
			fsOut = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
			enc = New StreamWriter(fsOut)
			sSQL = ""

			' mgmtCoID is ByRef, so the looked-up value also reaches the caller; it becomes the
			' first column of every data line.
			sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
			If Not ldt.SelectScalarString(sSQL, mgmtCoID, erMsg) Then
				Return False
			End If

			' get the QUAVENO API settings - we'll use these later on for the upload
			PPBIAPISettings = Nothing
			BankID = 0
			' If no Banks row matches, this still returns True and PPBIAPISettings stays Nothing,
			' which is then handed to the upload as is.
			If Not GetPPBIAPISetting(BankID, PPBIAPISettings, mBankID, ldt, erMsg) Then
				Return False
			End If

			' process the data
			Dim aryClientIds As New ArrayList
			' Counts every data line written across all branches and passes; the header reports
			' this total.
			Dim TACount As Integer = 0


			For Each drClient In dsValidations.Tables("Clients").Rows

				' client data
				Division = ""
				accountNumber = ""
				Balance = Decimal.Zero
				BalanceStr = ""
				fileContent = ""
				status = ""
				FirstName1 = ""
				LastName1 = ""
				FirstName2 = ""
				LastName2 = ""

				' A non-empty Entity is used as the only name, which leaves the second name pair
				' empty so the name loop below makes a single pass.
				If xNullFunctions.sNull(drClient("Entity"), 0, True) <> "" Then
					LastName1 = xNullFunctions.sNull(drClient("Entity"), 0, True)
				Else
					FirstName1 = xNullFunctions.sNull(drClient("FirstName1"), 0, True)
					If xNullFunctions.sNull(drClient("LastName1"), 0, True) = "" Then
						LastName1 = xNullFunctions.sNull(drClient("DisplayName"), 0, True)
					Else
						LastName1 = xNullFunctions.sNull(drClient("LastName1"), 0, True)
					End If
					FirstName2 = xNullFunctions.sNull(drClient("FirstName2"), 0, True)
					LastName2 = xNullFunctions.sNull(drClient("LastName2"), 0, True)
				End If

				lastLeft = FirstName1
				lastLeftCheck = LastName1
				' Each pass of the loop writes the full set of lines for one name pair. Trace with
				' pairs (Ann, Lee) and (Bob, Ray): pass one writes Ann/Lee, then switches to
				' Bob/Ray and writes again, then stops because the pair is unchanged.
				bListAgain = True


				' Name parsing to sort names correctly on the output
				Do While (bListAgain)

					' write the lines to the file
					' client-specific data
					If bIncludeCurrent Then

						fileContent = ""

						accountNumber = xNullFunctions.sNull(drClient("AccountNumber"), 0, True)
						Division = xNullFunctions.sNull(drClient("LockBoxID"), 0, True)
						If Division = "" AndAlso Not aryClientIds.Contains(xNullFunctions.iNull(drClient("ClientID"), 0, True)) Then
							aryClientIds.Add(xNullFunctions.iNull(drClient("ClientID"), 0, True))
						End If
						' LockBoxID is padded to width 6 with the PadLeft helper; the same width
						' is used in every branch.
						Division = PadLeft(Division, 6)
						Balance = xNullFunctions.decNull(drClient("Balance"))
						' Zero and negative balances are both written as "0", so a credit balance
						' looks the same as no balance.
						If Balance <= 0 Then
							BalanceStr = "0"
						Else
							BalanceStr = Balance.ToString()
						End If

						'Does not include the description field
						If bIncludeCurrent And bInclude9Digit Then
							accountNumber = xNullFunctions.sNull(drClient("AccountNumber"), 0, True)
							Division = xNullFunctions.sNull(drClient("LockBoxID"), 0, True)
							Division = PadLeft(Division, 6)
							accountNumber = PadLeft(accountNumber, 16)
							Balance = xNullFunctions.decNull(drClient("Balance"))
							If Balance <= 0 Then
								BalanceStr = "0"
							Else
								BalanceStr = Balance.ToString()
							End If
							' Column order for every line type: company ID, date, division,
							' account, last name, first name, display name, balance,
							' street/city/state/zip/country, mailing
							' street/city/state/zip/country, client name, status. Status is last
							' and gets no trailing tab.
							fileContent = DQAndTab(mgmtCoID)
							fileContent &= DQAndTab(outDate)
							fileContent &= DQAndTab(Division)
							fileContent &= DQAndTab(accountNumber)
							fileContent &= DQAndTab(lastLeftCheck)
							fileContent &= DQAndTab(lastLeft)
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("DisplayName"), 0, True))
							fileContent &= DQAndTab(BalanceStr)
							fileContent &= DQAndTab(GetAddress1(drClient))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("City"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("State"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("ZipCode"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("Country"), 0, True))
							fileContent &= DQAndTab(GetMailingAddress1(drClient))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingCity"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingState"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingZip"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingCountry"), 0, True))
							fileContent &= DQAndTab(xNullFunctions.sNull(drClient("ClientName"), 0, True))

							status = ""
							If xNullFunctions.bNull(drClient("Hold"), 0, True) Then
								status = "HOLD"
							Else
								status = ""
							End If

							fileContent &= xNullFunctions.dblQNull(status)


							' Cleaning runs on the assembled line, including the added quotes and
							' tabs, not on each field separately.
							enc.WriteLine(ClearStringOfSpecialChars(fileContent))
							TACount += 1
						End If

						'Does not include the description field
						If bIncludeCurrent And bInclude10Digit Then
							' write a line for each transaccount
							Dim drsTransAccount As DataRow() = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drClient("ClientID"), 1, True))
							' Writes one line per trans-account row of this client, so a client
							' with no TA rows gets no 10-digit line.
							For Each drTransAccount In drsTransAccount
								' With AccountNumbersRun set, SystemTAcctID is appended directly
								' to the account number. Otherwise a dash and a two-digit TAcctID
								' are added, e.g. account 1234 with TAcctID 7 gives 1234-07.
								If xNullFunctions.bNull(drClient("AccountNumbersRun"), 0, True) Then
									accountNumber = xNullFunctions.sNull(drClient("AccountNumber"), 0, True) & xNullFunctions.sNull(drTransAccount("SystemTAcctID"), 0, True)
								Else
									accountNumber = xNullFunctions.sNull(drClient("AccountNumber"), 0, True) & "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(drTransAccount("TAcctID"), 0, True))
								End If
								Division = xNullFunctions.sNull(drClient("LockBoxID"), 0, True)
								' get the lockboxcode from the PCGT table
								Dim drsPCGT As DataRow() = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drClient("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(drClient("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drTransAccount("TAcctID"), 0, True))
								Dim drPCGT As DataRow
								For Each drPCGT In drsPCGT
									Division = xNullFunctions.sNull(drPCGT("LockboxCode"), 0, True)
								Next drPCGT
								Division = PadLeft(Division, 6)
								accountNumber = PadLeft(accountNumber, 16)
								Balance = xNullFunctions.decNull(drClient("Balance"))
								If Balance <= 0 Then
									BalanceStr = "0"
								Else
									BalanceStr = Balance.ToString()
								End If
								fileContent = DQAndTab(mgmtCoID)
								fileContent &= DQAndTab(outDate)
								fileContent &= DQAndTab(Division)
								fileContent &= DQAndTab(accountNumber)
								fileContent &= DQAndTab(lastLeftCheck)
								fileContent &= DQAndTab(lastLeft)
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("DisplayName"), 0, True))
								fileContent &= DQAndTab(BalanceStr)
								fileContent &= DQAndTab(GetAddress1(drClient))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("City"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("State"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("ZipCode"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("Country"), 0, True))
								fileContent &= DQAndTab(GetMailingAddress1(drClient))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingCity"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingState"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingZip"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingCountry"), 0, True))
								fileContent &= DQAndTab(xNullFunctions.sNull(drClient("ClientName"), 0, True))
								If xNullFunctions.bNull(drClient("Hold"), 0, True) Then
									status = "HOLD"
								Else
									status = ""
								End If

								fileContent &= xNullFunctions.dblQNull(status)


								enc.WriteLine(ClearStringOfSpecialChars(fileContent))
								TACount += 1
							Next drTransAccount
						End If
					End If    ' bIncludeCurrent

					' Prior-account lines depend only on bIncludePrior and a non-empty
					' PriorAccountNumber, not on bIncludeCurrent, and are repeated for each name
					' pass.
					If xNullFunctions.sNull(drClient("PriorAccountNumber"), 0, True) <> "" And bIncludePrior Then
						Division = xNullFunctions.sNull(drClient("LockBoxID"), 0, True)
						accountNumber = xNullFunctions.sNull(drClient("PriorAccountNumber"), 0, True)
						Division = PadLeft(Division, 6)
						accountNumber = PadLeft(accountNumber, 16)
						Balance = xNullFunctions.decNull(drClient("Balance"))
						BalanceStr = ""
						If Balance <= 0 Then
							BalanceStr = "0"
						Else
							BalanceStr = Balance.ToString()
						End If

						fileContent = DQAndTab(mgmtCoID)
						fileContent &= DQAndTab(outDate)
						fileContent &= DQAndTab(Division)
						fileContent &= DQAndTab(accountNumber)
						fileContent &= DQAndTab(lastLeftCheck)
						fileContent &= DQAndTab(lastLeft)
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("DisplayName"), 0, True))
						fileContent &= DQAndTab(BalanceStr)
						fileContent &= DQAndTab(GetAddress1(drClient))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("City"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("State"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("ZipCode"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("Country"), 0, True))
						fileContent &= DQAndTab(GetMailingAddress1(drClient))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingCity"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingState"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingZip"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("MailingCountry"), 0, True))
						fileContent &= DQAndTab(xNullFunctions.sNull(drClient("ClientName"), 0, True))
						If xNullFunctions.bNull(drClient("Hold"), 0, True) Then
							status = "HOLD"
						Else
							status = ""
						End If

						fileContent &= xNullFunctions.dblQNull(status)


						enc.WriteLine(ClearStringOfSpecialChars(fileContent))
						TACount += 1
					End If

					' adjust fields for name sorting
					If lastLeft <> FirstName2 Or lastLeftCheck <> LastName2 Then
						lastLeft = FirstName2
						lastLeftCheck = LastName2
					Else
						bListAgain = False
					End If

					' An empty second pair ends the loop here, so clients with a single name are
					' written once, not twice.
					If lastLeft = "" And lastLeftCheck = "" Then
						bListAgain = False
					End If

				Loop

			Next drClient

			' The writer and stream are closed here, not only in Finally, because File.ReadAllText
			' and WriteAllText below reopen the same path; disposing them again in Finally is
			' harmless.
			enc.Flush()
			fsOut.Flush()
			enc.Close()
			fsOut.Close()
			enc.Dispose()
			fsOut.Dispose()

			' --------------------------------------------------------------------------------------------------
			' attach header
			' format:
			'  Header type ( H )
			'  File Creation Date (MM/dd/yyyy)
			'  Total count of Transactions
			' --------------------------------------------------------------------------------------------------
			fBatchContent = xNullFunctions.dblQNull("H") & vbTab & xNullFunctions.dblQNull(outDate) & vbTab & xNullFunctions.dblQNull(CStr(TACount)) & vbCrLf
			Dim bcIn As String = String.Empty
			' The whole file is read into memory and rewritten with the header first; there is no
			' in-place prepend.
			If File.Exists(outputPath) Then
				bcIn = File.ReadAllText(outputPath)
				' have to start by writing the header
				File.WriteAllText(outputPath, fBatchContent & bcIn)
			End If

			' Runs only once the file is complete with its header. A failure here returns False,
			' but the written file is kept.
			If UploadFileForTALBEROAutomation(filename, mgmtCoID, outputPath, ldt, PPBIAPISettings, erMsg) = False Then
				Return False
			End If

		Catch ex As Exception
			' Exception text is appended to erMsg, keeping the output path added earlier.
			erMsg &= ex.Message
			Return False
		Finally
			' Covers the early returns after the lookups, where the stream is still open; in that
			' case the file remains created, empty and without a header.
			If enc IsNot Nothing Then enc.Dispose()
			If fsOut IsNot Nothing Then fsOut.Dispose()

		End Try

		Return True

	End Function

#End Region

	' ' ' ' ' ' ' ' '
	' subs and functions
	' ' ' ' ' ' ' ' '

	' 
	' GetPPBIAPISetting
	' gets data from Banks table
	' 
	Private Function GetPPBIAPISetting(ByRef errCount As Integer, ByRef quavenoSet As Common_Objects.PPBIAPISetting, iBankID As Integer, ByRef ldt As CaliberData.Data, ByRef erMsg As String) As Boolean
		Try
			Dim dsTemp As New DataSet
			Dim sSQL As String = ""
			' Only banks flagged for advanced integration and not deleted yield settings.
			sSQL = "SELECT BankID, PPBIAPICode, PPBIPWD FROM Banks WHERE UseAdvancedIntegration = 1 AND IsDeleted = 0 AND BankID = " & xNullFunctions.iNull(iBankID, 1, True)

			' A successful query with no matching row leaves quavenoSet unchanged and still returns
			' True. With several rows, the last one is kept.
			If ldt.SelectFill(sSQL, "B", dsTemp, erMsg) Then
				For Each dr As DataRow In dsTemp.Tables("B").Rows

					quavenoSet = New Common_Objects.PPBIAPISetting(dr)
				Next
			Else
				Return False
			End If

		Catch ex As Exception
			' Replaces erMsg instead of appending, so earlier text passed in by the caller is lost
			' on an exception.
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Trims the value, quotes it through dblQNull and appends a tab separator; input must not be
	''' Nothing, since Trim is called on it directly.
	''' </summary>
	Private Function DQAndTab(ByVal input As String) As String
		Return xNullFunctions.dblQNull(input.Trim()) & vbTab
	End Function


End Class
