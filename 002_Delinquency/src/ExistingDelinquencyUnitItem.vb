' Builds one selectable entry for the next delinquency step of a unit account that already has a
' delinquency. The row-based constructor reads the account, stage and amount from a data row. It
' then reads the AR transactions of the earlier run to choose a cost center, copies the matching
' stage's statement and letter settings, and prices that stage's fees (with client overrides) into
' a list of postable fees. Selection state lives in mProcessCBValue until CreateCheckbox builds
' the check box, after which the box holds it. CalculateSendLetter and StageMoveString then read
' the stored stage data.
Imports CaliberData
Imports Microsoft.VisualBasic.DateAndTime
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects

#Region " Existing Delinquency process classes and properties "

<Serializable()> _
Public Class ExistingDelinquencyUnitItem
	Inherits System.Object

	''' <summary>
	''' Advance is the default; the row constructor switches to Repeat when the row's next stage
	''' equals its last stage, and StageMoveString words its text from this.
	''' </summary>
	Public Enum AdvanceTypes
		Advance = 0
		Repeat
	End Enum

	Private mCDP As ClientDelinquencyProcess
	Private mStageID As Integer = 0
	Private mStageDisplayOrder As Integer = 0
	''' <summary>
	''' -1 marks "no process order"; OptionalCompareOrder falls back to mStageDisplayOrder while
	''' this stays negative.
	''' </summary>
	Private mProcessDisplayOrder As Integer = -1
	Private mProcessID As Integer = 0
	Private mUnitAccountID As Integer = 0
	Private mTAcctID As Integer = 0
	Private mStageCode As String = ""
	Private mStageName As String = ""
	Private mProcessName As String = ""
	Private mSendStatement As Boolean = False
	Private mSendStatementOptional As Boolean = False
	Private mStatementNote As String = ""
	Private mIncludeCoupon As Boolean = False
	Private mDelinquencyDate As Date
	Private mSendLetter As Boolean = False
	Private mSendToAllUnitAddressess1 As Boolean = False
	''' <summary>
	''' Marked optional so serialized data written without this field still deserializes; the field
	''' then keeps its default of False.
	''' </summary>
	<System.Runtime.Serialization.OptionalField>
	Private mCollateStatementsAndLetters1 As Boolean = False
	Private mOverrideMailMatrix As Boolean = False
	Private mSendLetterOptional As Boolean = False
	Private mTemplateID As Integer = 0
	Private mTemplateName As String = ""
	Private mDelinquentAmount As Decimal = 0D
	Private mExistingDelinquencyID As Integer
	Private mArPostableFees As ArrayList
	''' <summary>
	''' True only while CreateCheckbox sets the initial Checked value, so that setting it does not
	''' raise CheckBoxChanged.
	''' </summary>
	Private bLoading As Boolean = False
	Private mManualStageOnly As Boolean = False
	''' <summary>
	''' Default True; the row constructor overwrites it with the process's GroupTransactions
	''' setting.
	''' </summary>
	Private mFromGroupedProcess As Boolean = True
	Private mMailingType As Enums.DelinquencyMailingTypes = 0
	Private mAdvanceType As AdvanceTypes = AdvanceTypes.Advance
	Private WithEvents mProcessCB As PaintableCheckBox
	''' <summary>
	''' Holds the checked state until a check box exists, then CreateCheckbox copies it into the
	''' box.
	''' </summary>
	Private mProcessCBValue As Boolean = True


	Public Event CheckBoxChanged(sender As Object)
	Private mbIsRepeating As Boolean = False



	ReadOnly Property CheckboxCreated() As Boolean
		Get
			Return Not mProcessCB Is Nothing
		End Get
	End Property

	''' <summary>
	''' Builds a 16x16 check box at loc, owned by this item, starting from the stored value, and
	''' adds it to the caller's list; bLoading is set around the initial Checked assignment so no
	''' change event reaches listeners.
	''' </summary>
	Public Sub CreateCheckbox(ByVal loc As Point, ByVal bmpChecked As Bitmap, ByVal bmpUnchecked As Bitmap, ByRef arCheckBoxes As ArrayList)
		Try
			bLoading = True

			mProcessCB = New PaintableCheckBox(bmpChecked, bmpUnchecked, Me)
			mProcessCB.Location = loc
			mProcessCB.Size = New System.Drawing.Size(16, 16)

			mProcessCB.Checked = mProcessCBValue

			bLoading = False

			arCheckBoxes.Add(mProcessCB)
		Catch ex As Exception

		End Try
	End Sub
	Public Property ProcessCBObj() As PaintableCheckBox
		Get
			Return mProcessCB
		End Get
		Set(ByVal Value As PaintableCheckBox)
			mProcessCB = Value
		End Set
	End Property

	''' <summary>
	''' Reads and writes the stored field before the check box exists and the box itself afterwards,
	''' so a value set early still shows once the box is made.
	''' </summary>
	Public Property ProcessCBValue() As Boolean
		Get
			If mProcessCB Is Nothing Then
				Return mProcessCBValue
			Else
				Return mProcessCB.Checked
			End If
		End Get
		Set(ByVal Value As Boolean)
			If mProcessCB Is Nothing Then
				mProcessCBValue = Value
			Else
				mProcessCB.Checked = Value
			End If
		End Set
	End Property
	Public Property ProcessID() As Integer
		Get
			Return mProcessID
		End Get
		Set(ByVal Value As Integer)
			mProcessID = Value
		End Set
	End Property
	Public Property ManualStageOnly() As Boolean
		Get
			Return mManualStageOnly
		End Get
		Set(ByVal Value As Boolean)
			mManualStageOnly = Value
		End Set
	End Property

	Public Property FromGroupedProcess() As Boolean
		Get
			Return mFromGroupedProcess
		End Get
		Set(ByVal Value As Boolean)
			mFromGroupedProcess = Value
		End Set
	End Property
	''' <summary>
	''' Unlike ProcessCBValue, returns False when no check box has been made, ignoring any value
	''' stored in mProcessCBValue.
	''' </summary>
	ReadOnly Property ItemChecked() As Boolean
		Get
			If mProcessCB Is Nothing Then
				' this is an error...
				Return False
			Else
				Return (mProcessCB.Checked)
			End If
		End Get
	End Property

	Public Property IsRepeating() As Boolean
		Get
			Return mbIsRepeating
		End Get
		Set(ByVal value As Boolean)
			mbIsRepeating = value
		End Set
	End Property

	''' <summary>
	''' Leaves every other field at its default; the fee list stays Nothing.
	''' </summary>
	Public Sub New(ByVal brepeating As Boolean)
		MyBase.New()
		mbIsRepeating = brepeating
	End Sub

	''' <summary>
	''' Expects the row to hold DelinquencyID, NextStageID, LastStageID, UnitAccountID,
	''' DelinquentAmount and TAcctID; the stage used is NextStageID.
	''' </summary>
	Public Sub New(ByVal dr As ObjectDataRow, ByVal cdp As ClientDelinquencyProcess, ByVal PostDate As Date, ByVal dDelinquencyDate As Date, ByVal brepeating As Boolean)
		MyBase.New()

		mCDP = cdp
		mFromGroupedProcess = cdp.DelinquencyProcess.GroupTransactions
		mbIsRepeating = brepeating


		mProcessID = cdp.DelinquencyProcessID
		mExistingDelinquencyID = xNullFunctions.iNull(dr.Item("DelinquencyID"), , True)
		mStageID = xNullFunctions.iNull(dr.Item("NextStageID"), , True)
		mUnitAccountID = xNullFunctions.iNull(dr.Item("UnitAccountID"), , True)
		' A fallback name; it is replaced by the process name only if a stage matching mStageID is
		' found below.
		mProcessName = cdp.ToString
		mDelinquentAmount = xNullFunctions.decNull(dr.Item("DelinquentAmount"))
		mTAcctID = xNullFunctions.iNull(dr.Item("TAcctID"), , True)

		mDelinquencyDate = dDelinquencyDate

		' Load transactions posted as a result of the original delinquency run...
		Dim strSQL As String = ""
		strSQL = "EXEC LoadARTransactionsForExistingDelinquency " & xNullFunctions.iNull(mExistingDelinquencyID, 1, True)
		Dim ds As DataSet = New DataSet
		Dim iCostCenterID As Integer = 0
		Dim bMultipleCostCenters As Boolean = False
		' Tracks cost centers across consecutive rows: a change away from a positive center marks
		' several centers. For 5,5,7 the result is 7 with the flag set; for 0,5 it is 5 with the
		' flag clear, because the prior value 0 is not positive.
		If Globals.DT.SelectFill(strSQL, "ART", ds, "") Then
			For Each drT As DataRow In ds.Tables("ART").Rows
				If xNullFunctions.iNull(drT("CostCenterID"), , True) <> iCostCenterID Then
					If iCostCenterID > 0 Then
						bMultipleCostCenters = True

					End If
					iCostCenterID = xNullFunctions.iNull(drT("CostCenterID"), , True)

				End If

			Next

		End If

		' Replaces the transaction cost center with the process's specified one when the option is
		' InheritFromTransactions, or when several centers were seen and the specified value is
		' zero or more.
		If cdp.FeeCostCenterOption = Enums.DelinquencyFeeCostCenterOption.InheritFromTransactions Or (bMultipleCostCenters And cdp.FeeSpecifiedCostCenter >= 0) Then
			iCostCenterID = cdp.FeeSpecifiedCostCenter
		End If

		' Loads the client's stages when none are present, so the stage search below has something
		' to match.
		If cdp.DelinquencyProcess.Stages.Count = 0 Then
			cdp.DelinquencyProcess.LoadClientStages(cdp.ClientID, False)
		End If

		If xNullFunctions.iNull(dr.Item("NextStageID"), , True) = xNullFunctions.iNull(dr.Item("LastStageID"), , True) Then
			Me.mAdvanceType = AdvanceTypes.Repeat
		End If
		mArPostableFees = New ArrayList
		' Only the stage whose ID equals mStageID supplies settings and fees; if none matches, the
		' defaults stay and the fee list stays empty.
		For Each stage As DelinquencyStage In cdp.DelinquencyProcess.Stages
			If stage.StageID = mStageID Then

				mStageCode = stage.StageCode
				mStageName = stage.StageName
				mStageDisplayOrder = stage.DisplayOrder
				mProcessDisplayOrder = stage.ProcessDisplayOrder
				mProcessName = cdp.DelinquencyProcess.ProcessName
				mSendStatement = stage.SendStatement
				mSendStatementOptional = stage.SendStatementOptional
				mStatementNote = stage.StatementNote
				mIncludeCoupon = stage.IncludeCoupon
				mSendLetter = stage.SendLetter
				mSendToAllUnitAddressess1 = stage.SendToAllUnitAddressess
				mCollateStatementsAndLetters1 = stage.CollateStatementsAndLetters
				mMailingType = stage.MailingType

				mOverrideMailMatrix = stage.OverrideMailMatrix
				mSendLetterOptional = stage.SendLetterOptional
				mTemplateID = stage.TemplateID
				mTemplateName = stage.TemplateName
				mManualStageOnly = stage.ManualStage

				Dim decFeeAmount As Decimal = 0D
				If stage.AssessFine Then
					For Each fee As DelinquencyFee In stage.DelinquencyFees
						Dim bAssessFee As Boolean = True

						Dim decFeeAmt As Decimal = fee.Amount
						Dim bPercent As Boolean = fee.Percentage
						Dim bPercentAmount As Decimal = fee.PercentageAmount

						' Base amount: a percentage fee takes Amount percent of the delinquent
						' amount, otherwise Amount itself.
						If fee.Percentage Then
							decFeeAmount = mDelinquentAmount * (fee.Amount / 100)
						Else
							decFeeAmount = fee.Amount
						End If
						' A positive PercentageAmount replaces that with PercentageAmount percent
						' of the delinquent amount, capped at Amount. With 400 owed, Amount 25 and
						' 10 percent, 40 is capped to 25; with 200 owed the fee is 20.
						If fee.PercentageAmount > 0D Then
							Dim decPerc As Decimal = mDelinquentAmount * (fee.PercentageAmount / 100)
							If decPerc > fee.Amount Then
								decFeeAmount = fee.Amount
							Else
								decFeeAmount = decPerc
							End If
						End If

						' A client override for this stage and fee is priced by the same rules and
						' replaces the amount and the recorded definition; if several match, the
						' last one wins, and any match with Include off drops the fee.
						For Each override As DelinquencyFeeOverride In cdp.FeeOverrides
							If override.StageID = stage.StageID AndAlso override.FeeID = fee.FeeID Then
								decFeeAmt = override.Amount
								bPercent = override.Percentage
								bPercentAmount = override.PercentageAmount
								If override.Percentage Then
									decFeeAmount = mDelinquentAmount * (override.Amount / 100)
								Else
									decFeeAmount = override.Amount
								End If

								If override.PercentageAmount > 0D Then
									Dim bPerc As Decimal = mDelinquentAmount * (override.PercentageAmount / 100)
									If bPerc > override.Amount Then
										decFeeAmount = override.Amount
									Else
										decFeeAmount = bPerc
									End If
								End If

								If Not override.Include Then
									bAssessFee = False
								End If
							End If
						Next

						If bAssessFee Then
							' The posting code comes from the fee type; each fee carries the post
							' date, account, process, stage's process order and chosen cost
							' center, and SetFeeDefinition records the rule it was priced from.
							Dim iPostingCodeID As Integer = cdp.GetPostingCodeIDByFeeType(fee.FeeTypeID)

							Dim feeA As New PostableDelinquencyFee(iPostingCodeID, decFeeAmount, fee.Description, fee.FeeTypeID, fee.FeeTypeName, PostDate, mTAcctID, cdp.DelinquencyProcessID, stage.ProcessDisplayOrder, fee.OptionalItem, iCostCenterID)
							feeA.SetFeeDefinition(fee.FeeID, decFeeAmt, bPercent, bPercentAmount, mDelinquentAmount)
							mArPostableFees.Add(feeA)
						End If
					Next
				End If
			End If

		Next

	End Sub

	Public Property ClientDelinquencyProc() As ClientDelinquencyProcess
		Get
			Return mCDP
		End Get
		Set(ByVal Value As ClientDelinquencyProcess)
			mCDP = Value
		End Set
	End Property
	Public Property StageID1() As Integer
		Get
			Return mStageID
		End Get
		Set(ByVal Value As Integer)
			mStageID = Value
		End Set
	End Property
	Public Property StageDisplayOrder() As Integer
		Get
			Return mStageDisplayOrder
		End Get
		Set(ByVal Value As Integer)
			mStageDisplayOrder = Value
		End Set
	End Property
	Public Property ProcessDisplayOrder() As Integer
		Get
			Return mProcessDisplayOrder
		End Get
		Set(ByVal Value As Integer)
			mProcessDisplayOrder = Value
		End Set
	End Property
	''' <summary>
	''' Orders by process display order when one is set (zero or more), otherwise by the stage's own
	''' display order.
	''' </summary>
	Public Function OptionalCompareOrder() As Integer
		If mProcessDisplayOrder >= 0 Then
			Return mProcessDisplayOrder
		Else
			Return mStageDisplayOrder
		End If
	End Function
	Public Property StageCode() As String
		Get
			Return mStageCode
		End Get
		Set(ByVal Value As String)
			mStageCode = Value
		End Set
	End Property
	Public Property StageName() As String
		Get
			Return mStageName
		End Get
		Set(ByVal Value As String)
			mStageName = Value
		End Set
	End Property
	Public Property TAcctID() As Integer
		Get
			Return mTAcctID
		End Get
		Set(ByVal Value As Integer)
			mTAcctID = Value
		End Set
	End Property
	Public Property ProcessName() As String
		Get
			Return mProcessName
		End Get
		Set(ByVal Value As String)
			mProcessName = Value
		End Set
	End Property
	Public Property UnitAccountID() As Integer
		Get
			Return mUnitAccountID
		End Get
		Set(ByVal Value As Integer)
			mUnitAccountID = Value
		End Set
	End Property
	Public Property ExistingDelinquencyID() As Integer
		Get
			Return mExistingDelinquencyID
		End Get
		Set(ByVal Value As Integer)
			mExistingDelinquencyID = Value
		End Set
	End Property
	Public Property DelinquentAmount() As Decimal
		Get
			Return mDelinquentAmount
		End Get
		Set(ByVal Value As Decimal)
			mDelinquentAmount = Value
		End Set
	End Property
	Public Property DelinquencyDate() As Date
		Get
			Return mDelinquencyDate
		End Get
		Set(ByVal Value As Date)
			mDelinquencyDate = Value
		End Set
	End Property

	Public Property PostableDelinquencyFees() As ArrayList
		Get
			Return mArPostableFees
		End Get
		Set(ByVal Value As ArrayList)
			mArPostableFees = Value
		End Set
	End Property

	Public Property SendStatement() As Boolean
		Get
			Return mSendStatement
		End Get
		Set(ByVal Value As Boolean)
			mSendStatement = Value
		End Set
	End Property
	Public Property SendStatementOptional() As Boolean
		Get
			Return mSendStatementOptional
		End Get
		Set(ByVal Value As Boolean)
			mSendStatementOptional = Value
		End Set
	End Property
	Public Property StatementNote() As String
		Get
			Return mStatementNote
		End Get
		Set(ByVal Value As String)
			mStatementNote = Value
		End Set
	End Property
	Public Property IncludeCoupon() As Boolean
		Get
			Return mIncludeCoupon
		End Get
		Set(ByVal Value As Boolean)
			mIncludeCoupon = Value
		End Set
	End Property
	''' <summary>The same with no process maximum given (0), which falls back to the most advanced order.</summary>
	Public Function CalculateSendLetter(ByVal MostAdvancedDelStageDisplayOrder As Integer) As Boolean
		Return CalculateSendLetter(MostAdvancedDelStageDisplayOrder, 0)
	End Function
	''' <summary>
	''' A letter that is not optional is always sent. An optional one goes only when this item's
	''' order equals the process maximum and either passes the most advanced order or equals it
	''' while repeating. With most advanced 3 and no maximum, order 3 sends only if repeating; with
	''' maximum 4, order 4 sends.
	''' </summary>
	Public Function CalculateSendLetter(ByVal MostAdvancedDelStageDisplayOrder As Integer, ByVal MaxProcStageMaxDisplayOrder As Integer) As Boolean
		Dim bSendLetter As Boolean
		Dim iOrder As Integer
		' A zero maximum means none was given, so the most advanced order stands in for it.
		If MaxProcStageMaxDisplayOrder = 0 Then
			MaxProcStageMaxDisplayOrder = MostAdvancedDelStageDisplayOrder
		End If
		If SendLetterProperty And SendLetterOptional Then
			iOrder = OptionalCompareOrder()
			If iOrder = MaxProcStageMaxDisplayOrder And (iOrder > MostAdvancedDelStageDisplayOrder Or (iOrder = MostAdvancedDelStageDisplayOrder And IsRepeating)) Then
				bSendLetter = True
			Else
				bSendLetter = False
			End If
		ElseIf SendLetterProperty Then
			bSendLetter = True
		Else
			bSendLetter = False
		End If

		Return bSendLetter
	End Function
	Public Property SendLetterProperty() As Boolean
		Get
			Return mSendLetter
		End Get
		Set(ByVal Value As Boolean)
			mSendLetter = Value
		End Set
	End Property

	Public Property SendToAllUnitAddressess1() As Boolean
		Get
			Return mSendToAllUnitAddressess1
		End Get
		Set(value As Boolean)
			mSendToAllUnitAddressess1 = value
		End Set
	End Property

	Public Property CollateStatementsAndLetters1() As Boolean
		Get
			Return mCollateStatementsAndLetters1
		End Get
		Set(value As Boolean)
			mCollateStatementsAndLetters1 = value
		End Set
	End Property

	Public Property MailingType() As Enums.DelinquencyMailingTypes
		Get
			Return mMailingType
		End Get
		Set(ByVal Value As Enums.DelinquencyMailingTypes)
			mMailingType = Value
		End Set
	End Property

	Public Property OverrideMailMatrix() As Boolean
		Get
			Return mOverrideMailMatrix
		End Get
		Set(ByVal Value As Boolean)
			mOverrideMailMatrix = Value
		End Set
	End Property
	Public Property SendLetterOptional() As Boolean
		Get
			Return mSendLetterOptional
		End Get
		Set(ByVal Value As Boolean)
			mSendLetterOptional = Value
		End Set
	End Property
	Public Property TemplateID() As Integer
		Get
			Return mTemplateID
		End Get
		Set(ByVal Value As Integer)
			mTemplateID = Value
		End Set
	End Property
	Public Property TemplateName() As String
		Get
			Return mTemplateName
		End Get
		Set(ByVal Value As String)
			mTemplateName = Value
		End Set
	End Property

	''' <summary>
	''' Returns an empty string for any value outside the two advance types.
	''' </summary>
	Public Function StageMoveString() As String
		Select Case mAdvanceType
			Case AdvanceTypes.Advance
				Return "Advance '" & mProcessName & "' to Stage: " & mStageCode
			Case AdvanceTypes.Repeat
				Return "Repeat '" & mProcessName & "' Stage: " & mStageCode
			Case Else
				Return ""
		End Select
	End Function


	''' <summary>
	''' Forwards user changes with this item, not the check box, as sender; changes made during
	''' CreateCheckbox are skipped.
	''' </summary>
	Private Sub mProcessCB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mProcessCB.CheckedChanged
		If Not bLoading Then
			RaiseEvent CheckBoxChanged(Me)
		End If
	End Sub

End Class

#End Region
