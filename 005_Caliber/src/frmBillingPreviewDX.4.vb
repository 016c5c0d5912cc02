' Posts the billing preview grid's rows to accounts receivable in grouped batches, reporting each
' step through mFPrg. It builds one ARTransaction per billing or imported row, sorts them with
' ClientPCSorter, then walks the sorted list and opens a new TransactionProcess whenever client,
' posting code, posting date, cost center or add-to-deposit flag changes, posting the previous
' group with PostARQuick. After each group posts, its billing run is saved, its negative-amount
' IDs are kept for auto application, and deposit items may be written. Remaining billing runs are
' then saved in one call, and auto application runs when mRunAutoApplication is set.
Imports Caliber.BelteLin
Imports Caliber.Common_Objects
Imports Caliber.CommonClasses.MethodExtensionClasses
Imports Caliber.BaseClasses
Imports Caliber.Classes
Imports Caliber.Delinquency
Imports Caliber.Diagnostics
Imports Caliber.Notes
Imports Caliber.Forms

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports AlmeVo
Imports CaliberData
Imports SharedObjects
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmBillingPreviewDX
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Members"

#End Region


#Region "Methods - PostEntriesGrouped, PostEntryIndividually, AddTransactionsToPostingProcess"
	Private Sub PostEntriesGroupedThreaded()
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Preview.Post", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim tempTrans As New ArrayList
			Dim batchID As Integer = 0
			Dim processedRows As New ArrayList
			Dim ErrMsg As String = ""
			Dim SQL As String = ""
			Dim x As Integer = 0
			' y is the total step count shown in the progress messages: 5 normally, 6 when auto
			' application adds a final step.
			Dim y As Integer = 5
			If mRunAutoApplication Then y = 6
			Dim dgRowList As List(Of DataGridViewRow)

			Dim billRecIDList As New ArrayList
			Dim billPosted As New ArrayList
			Dim billRunList As New ArrayList
			Dim billRunRecordList As New ArrayList

			mFPrg.SetMessage(String.Format("Step 1 of {0}: getting batch for processing", y))
			mFPrg.SetProgress("Creating batch", 0)
			' Every transaction and billing-run record created below is stamped with batchID,
			' which starts at 0.
			BelteLin.Globals.GetNextBatchID(5, "Billing", Now, "", Globals.DT, batchID, ErrMsg)
			mFPrg.SetProgress("Batch creation finished", 100)

			mFPrg.SetMessage(String.Format("Step 2 of {0}: processing transactions", y))
			' Rows, tags and cell values are read through the _THREADSAFE helpers rather than by
			' touching dgMain directly.
			dgRowList = GetDGRows_THREADSAFE(dgMain)
			x = 0
			For Each dgRow As DataGridViewRow In dgRowList
				processedRows.Add(dgRow)
				' Only rows tagged with a billing or imported transaction record become
				' transactions; other rows are still counted for progress.
				If TypeOf (GetDGRTag_THREADSAFE(dgMain, dgRow)) Is BillingTransactionRecord Or
                 TypeOf (GetDGRTag_THREADSAFE(dgMain, dgRow)) Is ImportedTransactionRecord Then
					Dim billRecord As BillingTransactionRecord = GetDGRTag_THREADSAFE(dgMain, dgRow)
					' billPosted and billRunList are filled together, so the same index refers to
					' the same billing record in both lists; the first row seen for an ID supplies
					' the client and posting date.
					If Not billPosted.Contains(billRecord.BillingRecordID) Then
						billPosted.Add(billRecord.BillingRecordID)
						Dim currentBillRun As New BillRun()
						currentBillRun.BRID = billRecord.BillingRecordID
						currentBillRun.ClientId = billRecord.ClientID
						currentBillRun.PostingDate = billRecord.PostingDate
						billRunList.Add(currentBillRun)
					End If
					If Not billRecIDList.Contains(billRecord.BillingRecordID) Then
						billRecIDList.Add(billRecord.BillingRecordID)
					End If
					Dim aTrans As New ARTransaction()
					aTrans.AddToDepositSlip = CBool(xNullFunctions.bNull(GetDGCellValue_THREADSAFE(dgMain, dgRow, colAddToDeposit.Index), 0, True))

					aTrans.ARBasis = billRecord.ARBasis

					' Payable posting codes flip the sign, so an amount of 50 becomes -50; other
					' types keep 50, and a null amount becomes 0.
					aTrans.Amount = IIf(billRecord.PostingCode.Type = Enums.PostingCodeTypes.Payable, -xNullFunctions.decNull(billRecord.Amount, 0, True), xNullFunctions.decNull(billRecord.Amount, 0, True))
					aTrans.BatchID = batchID
					aTrans.ClientID = billRecord.ClientID
					aTrans.PostingCodeID = billRecord.PostingCode.ID
					aTrans.PostingCode = billRecord.PostingCode
					aTrans.PostingCode.CostCenterName = billRecord.CostCenter
					aTrans.CostCenterID = billRecord.CostCenterID
					aTrans.Description = billRecord.Description
					aTrans.PaymentType = billRecord.PaymentType
					' ToShortDateString drops the time of day, so rows that differ only in time
					' fall into the same group.
					aTrans.PostingDate = billRecord.PostingDate.ToShortDateString
					aTrans.RefNumber = billRecord.RefNumber
					aTrans.Source = billRecord.Source
					aTrans.SplitLinkID = 0
					aTrans.TAcctID = billRecord.TAcctID
					aTrans.UnitAccountID = billRecord.UnitAccountID
					aTrans.AppliedPayments.Clear()
					' The billing record ID travels with the transaction so that the matching
					' BillRun can be found after the group posts.
					aTrans.BoundTransactions.Add(billRecord.BillingRecordID)


					' The owner name shown in the grid later becomes the payer on any deposit
					' item.
					aTrans.PrimaryOwnerDisplayName = xNullFunctions.sNull(GetDGCellValue_THREADSAFE(dgMain, dgRow, colOwner.Index), 0, True)

					' Zero-amount entries are not posted, but their row still created a BillRun
					' above.
					If aTrans.Amount <> 0 Then
						tempTrans.Add(aTrans)
					End If
				End If
				x = x + 1
				' Percentage example: the 3rd of 12 rows gives 300 / 12 = 25.
				mFPrg.SetProgress(String.Format("Processing transaction {0} of {1}", x, dgRowList.Count), CInt((x * 100) / dgRowList.Count))
			Next

			mFPrg.SetMessage(String.Format("Step 3 of {0}: arranging transactions", y))
			mFPrg.SetProgress("Sorting", 0)
			' The loop below only merges neighbouring entries, so grouping depends on this sort
			' placing equal keys next to each other.
			tempTrans.Sort(New ClientPCSorter)
			mFPrg.SetProgress("Sorting", 100)

			mFPrg.SetMessage(String.Format("Step 4 of {0}: posting transactions", y))

			Dim trans As TransactionProcess = Nothing
			' These hold the key of the group currently being filled.
			Dim lastPCID As Integer = 0
			Dim lastClientID As Integer = 0
			Dim lastPostingDate As New Date(2000, 1, 1)
			Dim lastCCID As Integer = 0
			Dim lastATDS As Boolean = False

			Dim appliedPaymentIdList As New ArrayList
			x = 0
			For Each aTrans As ARTransaction In tempTrans
				x = x + 1
				' A change in any one of the five keys closes the current group and starts a new
				' one.
				If Not aTrans.ClientID = lastClientID Or
                 Not aTrans.PostingCode.ID = lastPCID Or
                 Not aTrans.PostingDate = lastPostingDate Or
                 Not aTrans.CostCenterID = lastCCID Or
                Not aTrans.AddToDepositSlip = lastATDS Then
					If Not trans Is Nothing Then
						Dim tList As New ArrayList
						' On failure the method shows the message and returns. Groups posted
						' earlier stay posted, while the later groups, the billing-run saves and
						' auto application are skipped. The Finally block still logs the timing.
						If Not trans.PostARQuick(Globals.DT, (0), tList, ErrMsg) Then
							MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If
						Dim billTList As New ArrayList
						Dim billTClientID As Integer = 0
						Dim currentBillRun As BillRun = Nothing
						' Collects the IDs of the group's negative (payable) transactions for auto
						' application and keeps the client of the last transaction.
						For Each bTrans As ARTransaction In trans.ARTransactions
							If bTrans.Amount < 0 Then
								billTList.Add(bTrans.ID)
							End If
							billTClientID = bTrans.ClientID
							If aTrans.BoundTransactions.Count > 0 And currentBillRun Is Nothing Then
								Dim regularTransBRID As Integer

								billPosted.Contains(aTrans.BoundTransactions(0))

								If currentBillRun Is Nothing Then
									regularTransBRID = aTrans.BoundTransactions(0)
									For Each tempBillRun As BillRun In billRunList
										If tempBillRun.BRID = regularTransBRID Then
											currentBillRun = tempBillRun
											' A matched run is removed from both lists only while
											' they have the same length, so step 5 does not save
											' it a second time.
											If billPosted.Count = billRunList.Count Then
												billPosted.RemoveAt(billRunList.IndexOf(tempBillRun))
												billRunList.Remove(tempBillRun)
											End If
											Exit For
										End If
									Next
								End If

							End If
						Next
						If Not currentBillRun Is Nothing Then
							' Arguments are billing record, client, batch, today's date, the
							' posting date at midnight and the current user's RefID.
							SQL = "EXEC SaveBillingRun " & xNullFunctions.iNull(currentBillRun.BRID, 1, True) & ", " & xNullFunctions.iNull(currentBillRun.ClientId, 1, True) & ", " & xNullFunctions.iNull(batchID, 1, True) & ", " & xNullFunctions.dNull(Date.Today, 1, True) & ", " & xNullFunctions.dNull(New DateTime(currentBillRun.PostingDate.Year, currentBillRun.PostingDate.Month, currentBillRun.PostingDate.Day, 0, 0, 0), 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
							Globals.DT.ExecuteSQL(SQL, ErrMsg, Nothing)
						End If
						currentBillRun = Nothing
						' Only groups with a positive client ID are queued for auto application.
						If billTClientID > 0 Then
							Dim appliedPaymentHolder As New AppliedPaymentsHolder
							appliedPaymentHolder.ClientID = billTClientID
							appliedPaymentHolder.PaymentIDs = billTList
							appliedPaymentIdList.Add(appliedPaymentHolder)
						End If
						If aTrans.BoundTransactions.Count > 0 Then
							billPosted.Contains(aTrans.BoundTransactions(0))
						End If
						' The sum of the posted transactions decides whether any deposit items are
						' written.
						Dim totalSliceAmt As Decimal = 0
						For Each pTrans As ARTransaction In trans.PostedTransactions
							totalSliceAmt += pTrans.Amount
						Next
						' Deposit items are written only when deposit slips are enabled, the code
						' is payable, the posted total is nonzero and the group was flagged for
						' the deposit slip.
						If Globals.gDepositSettings.UseDepositSlips And trans.PostingCode.Type = Enums.PostingCodeTypes.Payable And xNullFunctions.decNull(Math.Abs(totalSliceAmt), 0, True) > 0 And trans.AddToDepositSlip Then
							'total amt is 0 no transaction should be in the deposit slip
							Dim openDepositID As Integer = 0
							' The open deposit is looked up by client, debit GL account, user and
							' the allow-multiple setting. A result of 0 or less writes nothing.
							SQL = "EXEC GetOpenDepositAutomated " & xNullFunctions.iNull(billTClientID, 1, True) & ", " & xNullFunctions.iNull(trans.PostingCode.DebitGLAcctID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1, True)
							If Globals.DT.SelectScalarInteger(SQL, openDepositID, ErrMsg) AndAlso openDepositID > 0 Then
								For Each tr2 As ARTransaction In trans.ARTransactions
									If tr2.AddToDepositSlip Then
										Dim di As New DepositItem
										' The absolute value is used, so a payable of -50 is
										' deposited as 50.
										di.Amount = Math.Abs(tr2.Amount)
										di.CheckNumber = xNullFunctions.sNull(tr2.RefNumber, 0, True)
										di.DepositID = openDepositID
										' Each deposit item is linked to the posted group through
										' its TokenID.
										di.GLTransactionID = trans.TokenID
										di.Payer = tr2.PrimaryOwnerDisplayName
										di.Save(ErrMsg)
									End If
								Next
							End If
						End If
					End If
					' Starts the next group from this entry's values. Grouping includes cost
					' center, which is also passed to the constructor.
					trans = New TransactionProcess(aTrans.CostCenterID)
					AddHandler trans.PostArQuickStatusChanged, AddressOf OnPostArQuickStatusChanged
					trans.Description = aTrans.Description
					trans.PostingDate = aTrans.PostingDate
					trans.PostingCode = aTrans.PostingCode
					trans.AddToDepositSlip = aTrans.AddToDepositSlip
					trans.Source = CaliberData.GeneralLedgerEntry.GLSources.AP
					lastClientID = aTrans.ClientID
					lastPCID = aTrans.PostingCodeID
					lastPostingDate = aTrans.PostingDate
					lastCCID = aTrans.CostCenterID
					lastATDS = aTrans.AddToDepositSlip
				End If

				' Every entry joins whichever group is current, including the one that just opened
				' it.
				trans.ARTransactions.Add(aTrans)
				mFPrg.SetProgress(String.Format("Scaning transaction posting{0} of {1}", x, tempTrans.Count), CInt((x * 100) / tempTrans.Count))
			Next

			mFPrg.SetProgress("Finishing transaction posting", 0)

			' post the remaining items
			If Not trans Is Nothing Then
				Dim tList As New ArrayList
				If Not trans.PostARQuick(Globals.DT, (0), tList, ErrMsg) Then
					MsgBox(ErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					Exit Sub
				Else
					Dim billTList As New ArrayList
					Dim billTClientID As Integer = 0
					Dim currentBillRun As BillRun = Nothing
					For Each bTrans As ARTransaction In trans.ARTransactions
						If bTrans.Amount < 0 Then
							billTList.Add(bTrans.ID)
						End If
						billTClientID = bTrans.ClientID
						' mCurClientID is left holding the client of the final group's last
						' transaction.
						mCurClientID = bTrans.ClientID
						If bTrans.BoundTransactions.Count > 0 And currentBillRun Is Nothing Then
							Dim regularTransBRID As Integer
							billPosted.Contains(bTrans.BoundTransactions(0))
							If currentBillRun Is Nothing Then
								regularTransBRID = bTrans.BoundTransactions(0)
								For Each tempBillRun As BillRun In billRunList
									If tempBillRun.BRID = regularTransBRID Then
										currentBillRun = tempBillRun
										If billPosted.Count = billRunList.Count Then
											billPosted.Remove(billRunList.IndexOf(tempBillRun))
											billRunList.Remove(tempBillRun)
										End If
										Exit For
									End If
								Next
							End If
						End If
					Next
					If Not currentBillRun Is Nothing Then
						SQL = "EXEC SaveBillingRun " & xNullFunctions.iNull(currentBillRun.BRID, 1, True) & ", " & xNullFunctions.iNull(currentBillRun.ClientId, 1, True) & ", " & xNullFunctions.iNull(batchID, 1, True) & ", " & xNullFunctions.dNull(Date.Today, 1, True) & ", " & xNullFunctions.dNull(New DateTime(currentBillRun.PostingDate.Year, currentBillRun.PostingDate.Month, currentBillRun.PostingDate.Day, 0, 0, 0), 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
						Globals.DT.ExecuteSQL(SQL, ErrMsg, Nothing)
						currentBillRun = Nothing
					End If
					If billTClientID > 0 Then
						Dim appliedPaymentHolder As New AppliedPaymentsHolder
						appliedPaymentHolder.ClientID = billTClientID
						appliedPaymentHolder.PaymentIDs = billTList
						appliedPaymentIdList.Add(appliedPaymentHolder)
					End If
					Dim totalSliceAmt As Decimal = 0
					For Each pTrans As ARTransaction In trans.PostedTransactions
						totalSliceAmt += pTrans.Amount
					Next
					If Globals.gDepositSettings.UseDepositSlips And trans.PostingCode.Type = Enums.PostingCodeTypes.Payable And xNullFunctions.decNull(Math.Abs(totalSliceAmt), 0, True) > 0 And trans.AddToDepositSlip Then
						'total amt is 0 no transaction should be in the deposit slip
						Dim openDepositID As Integer = 0
						SQL = "EXEC GetOpenDepositID " & xNullFunctions.iNull(billTClientID, 1, True) & ", " & xNullFunctions.iNull(trans.PostingCode.DebitGLAcctID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1, True)
						If Globals.DT.SelectScalarInteger(SQL, openDepositID, ErrMsg) AndAlso openDepositID > 0 Then
							For Each tr2 As ARTransaction In trans.ARTransactions
								If tr2.AddToDepositSlip Then
									Dim di As New DepositItem
									di.Amount = Math.Abs(tr2.Amount)
									di.CheckNumber = xNullFunctions.sNull(tr2.RefNumber, 0, True)
									di.DepositID = openDepositID
									di.GLTransactionID = trans.TokenID
									di.Payer = tr2.PrimaryOwnerDisplayName
									di.Save(ErrMsg)
								End If
							Next
						End If
					End If
				End If
			End If
			mFPrg.SetProgress("Finishing transaction posting", 100)

			'update billing record data
			mFPrg.SetMessage(String.Format("Step 5 of {0}: generating billing records", y))

			Dim bList As New ArrayList

			x = 0
			' Queues a SaveBillingRun statement for each run still in billRunList.
			For Each billRun As BillRun In billRunList
				bList.Add("EXEC SaveBillingRun " & xNullFunctions.iNull(billRun.BRID, 1, True) & ", " & xNullFunctions.iNull(billRun.ClientId, 1, True) & ", " & xNullFunctions.iNull(batchID, 1, True) & ", " & xNullFunctions.dNull(Date.Today, 1, True) & ", " & xNullFunctions.dNull(New DateTime(billRun.PostingDate.Year, billRun.PostingDate.Month, billRun.PostingDate.Day, 0, 0, 0), 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True))
				x += 1
				mFPrg.SetProgress(String.Format("Generating billing record {0} of {1}", x, billRunList.Count), CInt((x * 100) / billRunList.Count))
			Next

			mFPrg.SetProgress("Saving billing records", 0)

			If bList.Count > 0 Then
				' All queued statements go out in one ExecuteMultiple call, and only when at least
				' one run remains.
				Globals.DT.ExecuteMultiple(bList, "")
			End If


			mFPrg.SetProgress("Saving billing records", 100)


			If mRunAutoApplication Then
				Dim totalAppliedCount As Integer = 0
				mFPrg.SetMessage(String.Format("Steps 6 of {0}: running auto application", y))

				x = 0
				' Each client holder with payment IDs runs auto application, bounded by that
				' client's last AR closing date and its run-through-today setting. Progress still
				' advances for holders that are skipped.
				For Each appliedPayments As AppliedPaymentsHolder In appliedPaymentIdList
					If appliedPayments.PaymentIDs.Count > 0 Then
						Dim auto As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
						Dim statusLabel As ToolStripProgressBar = Nothing
						auto.RunAutoApplicationOfPaymentsByPaymentID(appliedPayments.ClientID, appliedPayments.PaymentIDs, SharedObjects.Globals.CCSettings.GetLastClosingDate(appliedPayments.ClientID, Enums.ClosingTypes.AR), totalAppliedCount, statusLabel,
							Globals.DT, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(appliedPayments.ClientID), ErrMsg)
					End If
					x += 1
					mFPrg.SetProgress(String.Format("Running auto application {0} of {1}", x, appliedPaymentIdList.Count), CInt((x * 100) / appliedPaymentIdList.Count))
				Next

			End If


		Catch ex As Exception
			' The fault is logged and rethrown unchanged; the Finally block records the elapsed
			' time whether the method completes, returns early or throws.
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
			Throw

		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview.Post")
		End Try

	End Sub
#End Region
End Class
