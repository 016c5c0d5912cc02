' Supports a rental unit transaction account form with database lookups and document building. It
' checks whether a bank document exists for a receivable transaction. It finds or creates mirror
' posting codes that swap debit and credit GL accounts for refunds and credits, and renders the
' account's transactions as an HTML statement. It also reads client accounting settings and the
' account's primary contact. CreateAccountDocument reads mCurUnitAccount,
' mCurUnitTransactionAccount and ARTCollection, so all three must be loaded before it is called.
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmRentalUnitTransactionAccount
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Supplies the contact name, account number and unit address that head the HTML statement
	''' built in CreateDocBin.
	''' </summary>
	Private mCurUnitAccount As UnitAccount
	''' <summary>
	''' Its TAcctID is appended to the account number in the statement heading, for example
	''' "1234-7".
	''' </summary>
	Private mCurUnitTransactionAccount As TransactionAccount

	''' <summary>
	''' Runs HasBankDocument and reads its single result as a Boolean, and any exception returns
	''' False, so a failed lookup looks the same as a missing document.
	''' </summary>
	Private Function IsBankDocumentAvailable(ByVal ARTransactionID As Integer, ByVal DocType As Enums.LockboxDocumentTypes) As Boolean
		Dim sSQL As String = ""
		Dim TestData As Boolean = False

		Try

			Dim Message As String = ""
			sSQL = "EXEC HasBankDocument " & xNullFunctions.iNull(ARTransactionID, 1, True) & ", " &
				   xNullFunctions.iNull(DocType, 1, True)
			DT.SelectScalarObject(sSQL, TestData, "b", Message)
			Return TestData

		Catch ex As Exception

			Return False
		End Try
	End Function


	''' <summary>
	''' Returns the refund code already linked to a payment code, or creates and saves one. The new
	''' code has the GL accounts swapped, so debit 1000 and credit 4000 become debit 4000 and credit
	''' 1000. Returns False with erMsg set on failure.
	''' </summary>
	Private Function GetInversePostingCode(ByVal OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
		Try
			Dim ds As New DataSet
			Dim Sql As String = ""

			Sql = "EXEC [GetPostingCodeFromPaymentID] " & OrigPC.ID
			If DT.SelectFill(Sql, "ObversePostingCode", ds, erMsg) = False Then
				Return False
			End If
			' No linked refund code yet, so one is built and saved here.
			If ds.Tables("ObversePostingCode").Rows.Count = 0 Then
				newPC = New PostingCode
				newPC.AutoApplyPayment = True
				newPC.ClientID = OrigPC.ClientID
				newPC.CostCenterID = OrigPC.CostCenterID
				newPC.CostCenterName = OrigPC.CostCenterName
				newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
				newPC.CreditGLAcctName = OrigPC.DebitGLAcctName
				newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
				newPC.DebitGLAcctName = OrigPC.CreditGLAcctName
				' A DescriptionOfUse of "Rent" becomes "[REFUND] - Rent", and an empty one becomes
				' just "[REFUND]".
				newPC.DescriptionOfUse = "[REFUND]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
				newPC.IsACH = False
				newPC.LineItemDescription = OrigPC.LineItemDescription
				newPC.LockboxEligible = False
				newPC.RentsReceivedType = OrigPC.RentsReceivedType
				newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation
				newPC.PostingCode = "[REFUND] - " & OrigPC.PostingCode
				newPC.Type = Enums.PostingCodeTypes.Credit
				newPC.SystemHidden = True
				' Points the refund code back at the payment code, so the next call through
				' GetPostingCodeFromPaymentID finds it instead of creating a duplicate.
				newPC.PaymentPostingCodeID = OrigPC.ID
				If newPC.Save(DT, erMsg) = False Then Return False
			Else
				' If several rows come back, newPC ends up holding the last one.
				For Each dr As DataRow In ds.Tables("ObversePostingCode").Rows
					newPC = New PostingCode(dr)
				Next
			End If

		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Does the same for a charge, creating a hidden Charge-type code. Its link to the original
	''' goes in through a separate UPDATE of ChargePostingCodeID rather than a property.
	''' </summary>
	Private Function GetInversePostingCodeForCredit(ByVal OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
		Try
			Dim ds As New DataSet
			Dim Sql As String = ""

			Sql = "EXEC [GetPostingCodeFromChargeID] " & OrigPC.ID
			If DT.SelectFill(Sql, "ObversePostingCode", ds, erMsg) = False Then
				Return False
			End If
			If ds.Tables("ObversePostingCode").Rows.Count = 0 Then
				newPC = New PostingCode
				newPC.AutoApplyPayment = False
				newPC.ClientID = OrigPC.ClientID
				newPC.CostCenterID = OrigPC.CostCenterID
				newPC.CostCenterName = OrigPC.CostCenterName
				newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
				newPC.CreditGLAcctName = OrigPC.DebitGLAcctName
				newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
				newPC.DebitGLAcctName = OrigPC.CreditGLAcctName
				newPC.DescriptionOfUse = "[CREDIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
				newPC.IsACH = False
				newPC.LineItemDescription = OrigPC.LineItemDescription
				newPC.LockboxEligible = False
				newPC.RentsReceivedType = OrigPC.RentsReceivedType
				newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation
				newPC.PostingCode = "[CREDIT] - " & OrigPC.PostingCode
				newPC.Type = Enums.PostingCodeTypes.Charge
				newPC.SystemHidden = True
				If newPC.Save(DT, erMsg) = False Then Return False

				'NOW link this new debit credit charge to original credit charge
				Sql = "UPDATE PostingCodes SET ChargePostingCodeID = " & OrigPC.ID & " WHERE PostingCodeID = " & xNullFunctions.iNull(newPC.ID, 1, True)
				If DT.ExecuteSQL(Sql, erMsg, Nothing) = False Then Return False

			Else
				For Each dr As DataRow In ds.Tables("ObversePostingCode").Rows
					newPC = New PostingCode(dr)
					' When a linked code already exists, its description and code text are changed
					' only on the returned object and are not saved.
					newPC.DescriptionOfUse = "[CREDIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
					newPC.PostingCode = "[CREDIT] - " & OrigPC.PostingCode
				Next
			End If

		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Wraps the HTML statement from CreateDocBin in an active document record stamped with the
	''' current user and time.
	''' </summary>
	Private Function CreateAccountDocument(ByVal pc As PostingCode, ByVal desc As String, ByVal amt As Decimal) As Document
		Dim newDoc As New Document
		newDoc.AddedBy = gUsr.Username
		newDoc.CreatedBy = gUsr.RefID
		newDoc.DocTitle = "Owner Account Details"
		newDoc.Extension = "htm"
		newDoc.ItemType = Enums.ObjectTypes.Document
		newDoc.State = Enums.ObjectStates.Active
		newDoc.UploadDate = Now
		newDoc.Bin = CreateDocBin(pc, desc, amt)
		Return newDoc
	End Function

	Private Function CreateDocBin(ByVal pc As PostingCode, ByVal desc As String, ByVal amt As Decimal) As Byte()
		Dim mStream As New System.IO.MemoryStream()
		Dim writer As New System.IO.StreamWriter(mStream)
		Dim html As String = ""
		' Running balance, accumulated in ARTCollection order.
		Dim bal As Decimal = 0

		html &= "<html><body style=""font-family: Arial, Helvetica, sans-serif; font-size: large;"">"
		html &= System.Net.WebUtility.HtmlEncode(mCurUnitAccount.PrimaryContact.DisplayName) & " (" & mCurUnitAccount.AccountNumber & "-" & mCurUnitTransactionAccount.TAcctID & ") " & System.Net.WebUtility.HtmlEncode(mCurUnitAccount.Unit.Address1) &
			IIf(mCurUnitAccount.Unit.UnitNumber <> "", ", " & System.Net.WebUtility.HtmlEncode(mCurUnitAccount.Unit.UnitNumber), IIf(mCurUnitAccount.Unit.Address2 <> "", ", " & System.Net.WebUtility.HtmlEncode(mCurUnitAccount.Unit.Address2), ""))

		html &= "<table style=""width:100%; font-family: Arial, Helvetica, sans-serif; font-size: small; text-align: left;"" cellspacing=""0"">"
		html &= "<tr style=""background-color: #003399; color: #FFFFFF""><td>Posting Date</td><td>Posting Code</td><td>Description</td><td>Ref #</td><td style=""text-align: right"">Amount</td><td style=""text-align: right"">Balance</td></tr>"
		For Each tx As ARTransaction In ARTCollection
			' For amounts 100 and -40 the Balance column shows 100, then 60.
			bal += tx.Amount
			html &= "<tr><td>" & tx.PostingDate.ToShortDateString & "</td><td>" & System.Net.WebUtility.HtmlEncode(tx.PostingCode.PostingCode) & "</td><td>" & System.Net.WebUtility.HtmlEncode(tx.Description) & "</td><td>" & System.Net.WebUtility.HtmlEncode(tx.RefNumber) &
				"</td><td style=""text-align: right"">" & FormatCurrency(tx.Amount, -1, , , , "$") &
				"</td><td style=""text-align: right"">" & FormatCurrency(bal, -1, , , , "$") & "</td></tr>"
		Next
		' The pending entry is dated Today with an empty Ref #. Its balance is the running total
		' plus amt, so with a total of 60 and amt -60 it shows 0.
		html &= "<tr><td>" & Today & "</td><td>" & System.Net.WebUtility.HtmlEncode(pc.PostingCode) & "</td><td>" & System.Net.WebUtility.HtmlEncode(desc) & "</td><td>" &
				"</td><td style=""text-align: right"">" & FormatCurrency(amt, -1, , , , "$") &
				"</td><td style=""text-align: right"">" & FormatCurrency(bal + amt, -1, , , , "$") & "</td></tr>"
		html &= "</table></body></html>"
		' StreamWriter encodes as UTF-8, and Flush must come before ToArray or buffered text would
		' be missing from the bytes.
		writer.Write(html)
		writer.Flush()
		Dim bin() As Byte = mStream.ToArray()
		mStream.Close()
		mStream.Dispose()
		Return bin
	End Function

	''' <summary>
	''' Only the first row is used. If the query fails or returns no rows, APAcctID and APBas keep
	''' the values the caller passed in, and null columns become 0.
	''' </summary>
	Private Sub GetAccountingInfo(ByVal cID As Integer, ByRef APAcctID As Integer, ByRef APBas As Enums.AccountingBasis)
		Dim ds As New DataSet
		Dim erMsg As String = ""
		Dim sSQL As String = ""

		sSQL = "EXEC GetClientAccountingSettings " & xNullFunctions.iNull(cID, 1, True)
		DT.SelectFill(sSQL, "AS", ds, erMsg)
		For Each dr As DataRow In ds.Tables("AS").Rows
			APAcctID = xNullFunctions.iNull(dr("APGLAccountID"), 0, True)
			APBas = xNullFunctions.iNull(dr("APBasis"), 0, True)
			Exit For
		Next
	End Sub

	''' <summary>
	''' Reads the first contact returned by LoadPrimaryContact. With no rows, pID and pName keep the
	''' caller's values.
	''' </summary>
	Private Sub GetPayeeInfo(ByVal uaID As Integer, ByRef pID As Integer, ByRef pName As String)
		Dim ds As New DataSet
		Dim erMsg As String = ""
		Dim sSQL As String = ""

		sSQL = "EXEC LoadPrimaryContact " & xNullFunctions.iNull(uaID, 1, True)
		DT.SelectFill(sSQL, "PC", ds, erMsg)
		For Each dr As DataRow In ds.Tables("PC").Rows
			pID = xNullFunctions.iNull(dr("ContactID"), 0, True)
			pName = xNullFunctions.sNull(dr("DisplayName"), 0, True)
			Exit For
		Next
	End Sub

End Class
