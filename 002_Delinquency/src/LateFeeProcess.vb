' Holds one late fee process: a fixed or percentage fee, day and lag counts, a minimum balance,
' and the IDs of the posting codes it applies to. The DataRow constructor fills the fields from
' the row, then runs a second query to load the linked posting code IDs. Save builds the stored
' procedure parameters through LoadParams, runs the procedure, and reads the record's ID back from
' the last parameter. It then rewrites every link row for that ID, using a delete followed by one
' insert per code, all sent together through ExecuteMultiple.
Imports CaliberData
Imports AlmeVo


Public Class LateFeeProcess
	Private gUserID As Integer

	Private mLateFeeProcessID As Integer = 0
	Private mFeeAmount As Decimal = 0
	''' <summary>
	''' New instances start at one day; the DataRow constructor overwrites this from the row.
	''' </summary>
	Private mDaysLate As Integer = 1
	''' <summary>
	''' Integer posting code IDs; Save rebuilds the link table rows for this process from this list.
	''' </summary>
	Private mArAppliedPostingCodeIDs As ArrayList
	Private mLateFeePostingCodeID As Integer = 0
	Private mClientID As Integer = 0
	Private mIsDeleted As Boolean = False
	Private mName As String = ""
	Private mDescription As String = ""
	Private mMinimumBalance As Decimal = 0
	''' <summary>
	''' Rebuilt by LoadParams on every Save; Save expects the output ID parameter as the last
	''' element.
	''' </summary>
	Private mSaveParams() As OleDb.OleDbParameter
	Private mLateFeePostingCode As PostingCode
	Private mLagCount As Integer = 0
	''' <summary>
	''' Plain new instances default to Fixed; the row constructor overwrites this.
	''' </summary>
	Private mFeeType As FeeTypes = LateFeeProcess.FeeTypes.Fixed
	Private mPercentage As Decimal = 0
	Private mOncePerMonth As Boolean = False

	Public Enum FeeTypes
		Fixed = 0
		Percentage = 1
	End Enum

	Public Sub New()
	End Sub
	Public Sub New(ByVal dr As DataRow)
		Dim bad As String = ""

		mClientID = xNullFunctions.iNull(dr("ClientID"), , True)
		mDaysLate = xNullFunctions.iNull(dr("LateDayCount"), , True)
		mLagCount = xNullFunctions.iNull(dr("LagDayCount"), , True)
		mDescription = xNullFunctions.sNull(dr("ProcessDescription"), , True)
		' The integer column is stored into the enum, so 0 gives Fixed and 1 gives Percentage.
		mFeeType = xNullFunctions.iNull(dr("FeeType"), , True)
		mFeeAmount = xNullFunctions.decNull(dr("LateFee"), , True)
		mPercentage = xNullFunctions.decNull(dr("Percentage"), , True)
		mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"), , True)
		mLateFeePostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"), , True)
		mLateFeeProcessID = xNullFunctions.iNull(dr("ProcessID"), , True)
		mName = xNullFunctions.sNull(dr("ProcessName"), , True)
		mMinimumBalance = xNullFunctions.decNull(dr("MinimumBalance"), , True)
		mOncePerMonth = xNullFunctions.bNull(dr("OncePerMonth"), , True)

		Dim ds As New DataSet
		Dim erMsg As String = ""
		' The process ID from the row decides which links are loaded; it is an integer, so only
		' its digits go into the command text.
		bad = "EXEC GetLinkedPostingCodesByLFP " & mLateFeeProcessID
		' A failed fill only shows a message. Construction still goes on, with an empty list of linked codes.
		If Not DT.SelectFill(bad, "PCS", ds, erMsg) Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
		' The list is created even after a failed fill, so it is never Nothing once this
		' constructor ends.
		mArAppliedPostingCodeIDs = New ArrayList
		' With no PCS table, the list stays empty.
		If ds.Tables.Contains("PCS") Then
			For Each drow As DataRow In ds.Tables("PCS").Rows()
				mArAppliedPostingCodeIDs.Add(xNullFunctions.iNull(drow("PostingCodeID"), , True))
			Next
		End If
	End Sub
	Public Property Name As String
		Set(value As String)
			mName = value
		End Set
		Get
			Return mName
		End Get
	End Property
	Public Property Description As String
		Set(value As String)
			mDescription = value
		End Set
		Get
			Return mDescription
		End Get
	End Property
	Public Property LateFeeProcessID As Integer
		Set(value As Integer)
			mLateFeeProcessID = value
		End Set
		Get
			Return mLateFeeProcessID
		End Get
	End Property
	Public Property FeeAmount As Decimal
		Set(value As Decimal)
			mFeeAmount = value
		End Set
		Get
			Return mFeeAmount
		End Get
	End Property
	Public Property Percentage As Decimal
		Set(value As Decimal)
			mPercentage = value
		End Set
		Get
			Return mPercentage
		End Get
	End Property
	Public Property OncePerMonth As Boolean
		Set(value As Boolean)
			mOncePerMonth = value
		End Set
		Get
			Return mOncePerMonth
		End Get
	End Property
	Public Property FeeType As FeeTypes
		Set(value As FeeTypes)
			mFeeType = value
		End Set
		Get
			Return mFeeType
		End Get
	End Property
	Public Property DaysLate As Integer
		Set(value As Integer)
			mDaysLate = value
		End Set
		Get
			Return mDaysLate
		End Get
	End Property
	Public Property LagDays As Integer
		Set(value As Integer)
			mLagCount = value
		End Set
		Get
			Return mLagCount
		End Get
	End Property
	Public Property AppliedPostingCodes As ArrayList
		Set(value As ArrayList)
			mArAppliedPostingCodeIDs = value
		End Set
		Get
			' The parameterless constructor leaves the list Nothing, so it is created here and
			' Save's loop then sees an empty list.
			If mArAppliedPostingCodeIDs Is Nothing Then mArAppliedPostingCodeIDs = New ArrayList
			Return mArAppliedPostingCodeIDs
		End Get
	End Property
	Public Property LateFeePostingCodeID As Integer
		Set(value As Integer)
			mLateFeePostingCodeID = value
		End Set
		Get
			Return mLateFeePostingCodeID
		End Get
	End Property
	Public Property ClientID As Integer
		Set(value As Integer)
			mClientID = value
		End Set
		Get
			Return mClientID
		End Get
	End Property
	Public Property IsDeleted As Boolean
		Set(value As Boolean)
			mIsDeleted = value
		End Set
		Get
			Return mIsDeleted
		End Get
	End Property
	Public Property MinimumBalance As Decimal
		Set(value As Decimal)
			mMinimumBalance = value
		End Set
		Get
			Return mMinimumBalance
		End Get
	End Property
	Public Function Save(ByRef erMsg As String) As Boolean

		Try
			' Read before LoadParams so the procedure records the current user.
			gUserID = SharedObjects.Globals.gUsr.RefID

			If Not LoadParams(erMsg) Then Return False
			If Not DT.ExecuteSP("SaveLateFeeProcess", mSaveParams, erMsg) Then Return False

			' @NewID is added last in LoadParams, so Length - 1 reaches it. For example, a new
			' process saved with ID 0 takes the ID the procedure writes back, say 42, and the link
			' rows below use 42.
			mLateFeeProcessID = mSaveParams(mSaveParams.Length - 1).Value
			Dim l_arSQL As New ArrayList
			' The delete runs first so that codes removed from the list lose their links. With an
			' empty list only the delete runs, leaving the process with no links.
			l_arSQL.Add("DELETE FROM LateFeeProcess_PostingCodes WHERE LateFeeProcessID = " & xNullFunctions.iNull(mLateFeeProcessID, 1, True))
			For Each iInt As Integer In AppliedPostingCodes
				l_arSQL.Add("INSERT INTO LateFeeProcess_PostingCodes (LateFeeProcessID,PostingCodeID) VALUES (" & xNullFunctions.iNull(mLateFeeProcessID, 1, True) & "," & xNullFunctions.iNull(iInt, 1, True) & ")")
			Next
			' The procedure has already written the main record, so a False here comes after that
			' record was saved.
			If Not DT.ExecuteMultiple(l_arSQL, erMsg) Then Return False
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function
	Private Function LoadParams(ByRef erMsg As String) As Boolean
		Try
			Dim prmArray As New ArrayList
			Dim prm As OleDb.OleDbParameter

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@ProcessID"
			prm.Value = LateFeeProcessID
			' Only this parameter sets Direction. The others rely on the OleDb default, which is
			' Input.
			prm.Direction = ParameterDirection.Input
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@ClientID"
			prm.Value = mClientID
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@ProcessName"
			prm.Value = mName
			prm.OleDbType = OleDb.OleDbType.VarChar
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@ProcessDescription"
			prm.Value = mDescription
			prm.OleDbType = OleDb.OleDbType.VarChar
			prmArray.Add(prm)


			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@PostingCodeID"
			prm.Value = mLateFeePostingCodeID
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@LateDayCount"
			prm.Value = mDaysLate
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@LagDayCount"
			prm.Value = mLagCount
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@LateFee"
			prm.Value = mFeeAmount
			prm.OleDbType = OleDb.OleDbType.Decimal
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@Percentage"
			prm.Value = mPercentage
			prm.OleDbType = OleDb.OleDbType.Decimal
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@FeeType"
			prm.Value = mFeeType
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@MinimumBalance"
			prm.Value = mMinimumBalance
			' The minimum balance is sent as Currency, while the fee and percentage use Decimal.
			prm.OleDbType = OleDb.OleDbType.Currency
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@OncePerMonth"
			prm.Value = mOncePerMonth
			prm.OleDbType = OleDb.OleDbType.Boolean
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@IsDeleted"
			prm.Value = mIsDeleted
			prm.OleDbType = OleDb.OleDbType.Boolean
			prmArray.Add(prm)

			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@UserID"
			prm.Value = gUserID
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)


			prm = New OleDb.OleDbParameter
			prm.ParameterName = "@NewID"
			' No value is set, because the procedure fills this output with the saved process ID.
			prm.Direction = ParameterDirection.Output
			prm.OleDbType = OleDb.OleDbType.Integer
			prmArray.Add(prm)

			' Passing the element type makes ToArray return an array of OleDbParameter rather than
			' of Object, which is what ExecuteSP receives.
			mSaveParams = prmArray.ToArray(GetType(OleDb.OleDbParameter))
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function
End Class
