' Models one fee attached to a delinquency stage and process, which can be built from a DataRow or
' created blank, edited through change-tracking properties, and written to the database. Save asks
' LoadDBPararms for an ordered OleDb parameter array, runs the SaveDelinquencyStageFee stored
' procedure through Globals.DT.ExecuteSP, and then reads the generated ID back from the trailing
' output parameter. The shared mChanged flag is true for a blank fee, false after a row load,
' raised by most setters when a value differs, and cleared after a successful save. Copy builds a
' new unsaved fee that carries over the descriptive and pricing fields.
Imports System.Data.OleDb
Imports AlmeVo

<Serializable()> _
Public Class DelinquencyFee

#Region "    Private Vars "

    Private mFeeID As Integer = 0
    Private mStageID As Integer = 0
    Private mProcessID As Integer = 0
    Private mAmount As Decimal = 0
    Private mPercentage As Boolean = False
    Private mPercentageAmount As Decimal = 0
    Private mPostingCodeID As Integer = 0
    Private mDescription As String = ""
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    ''' <summary>
    ''' Dirty flag. Only the property setters and Save change it after construction.
    ''' </summary>
    Private mChanged As Boolean = False
    Private mIsDeleted As Boolean = False
    Private mOptionalItem As Boolean = False
    ''' <summary>
    ''' Only filled from a row that has the column. No setter exists, and it is not passed to the
    ''' database.
    ''' </summary>
    Private mOriginalAmount As Decimal = 0
    ''' <summary>
    ''' Stays True when the source row has no Included column.
    ''' </summary>
    Private mIncluded As Boolean = True

#End Region
    ''' <summary>
    ''' A blank fee starts as changed, so a caller that checks Changed will save it even if no
    ''' property was set.
    ''' </summary>
    Sub New()
        mChanged = True
    End Sub

    ''' <summary>
    ''' The first nine columns are read without checking, so a row missing any of them throws. The
    ''' last four are read only when present, and otherwise keep their field defaults.
    ''' </summary>
    Sub New(ByVal dr As DataRow)
        mFeeID = xNullFunctions.iNull(dr("FeeID"))
        mStageID = xNullFunctions.iNull(dr("StageID"))
        mProcessID = xNullFunctions.iNull(dr("ProcessID"))
        mAmount = xNullFunctions.decNull(dr("Amount"))
        mPercentage = xNullFunctions.bNull(dr("Percentage"))
        mPercentageAmount = xNullFunctions.decNull(dr("PercentageAmount"))
        mDescription = xNullFunctions.sNull(dr("Description"))
        mFeeTypeID = xNullFunctions.iNull(dr("FeeTypeID"))
        mFeeTypeName = xNullFunctions.sNull(dr("FeeTypeName"))
        If dr.Table.Columns.Contains("OptionalItem") Then
            mOptionalItem = xNullFunctions.bNull(dr("OptionalItem"))
        End If
        If dr.Table.Columns.Contains("PostingCodeID") Then
            mPostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"))
        End If
        If dr.Table.Columns.Contains("OriginalAmount") Then
            mOriginalAmount = xNullFunctions.decNull(dr("OriginalAmount"))
        End If
        If dr.Table.Columns.Contains("Included") Then
            mIncluded = xNullFunctions.bNull(dr("Included"))
        End If
        ' Cleared last because the property values now match the stored row.
        mChanged = False
    End Sub

#Region "    Properties  "

    Public Property FeeID() As Integer
        Get
            Return mFeeID
        End Get
        Set(ByVal value As Integer)
			' Unlike most setters, this one does not raise Changed. PostingCodeID and FeeTypeName
			' behave the same way.
			mFeeID = value
        End Set
    End Property

    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal value As Integer)
            ' The flag is raised only when the value actually differs, so assigning the same value
            ' leaves Changed as it was. No setter here ever clears it.
            If mStageID <> value Then mChanged = True
            mStageID = value
        End Set
    End Property

    Public Property ProcessID() As Integer
        Get
            Return mProcessID
        End Get
        Set(ByVal value As Integer)
            If mProcessID <> value Then mChanged = True
            mProcessID = value
        End Set
    End Property
	
	Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            If mIsDeleted <> value Then mChanged = True
            mIsDeleted = value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            If mAmount <> value Then mChanged = True
            mAmount = value
        End Set
    End Property

    Public ReadOnly Property OriginalAmount() As Decimal
        Get
            Return mOriginalAmount
        End Get
    End Property

    Public Property Percentage() As Boolean
        Get
            Return mPercentage
        End Get
        Set(ByVal value As Boolean)
			If mPercentage <> value Then mChanged = True
			mPercentage = value
        End Set
    End Property

    Public Property PercentageAmount() As Decimal
        Get
            Return mPercentageAmount
        End Get
        Set(ByVal value As Decimal)
            If mPercentageAmount <> value Then mChanged = True
            mPercentageAmount = value
        End Set
    End Property

    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal value As Integer)
            mPostingCodeID = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            If mDescription <> value Then mChanged = True
            mDescription = value
        End Set
    End Property

    Public Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(ByVal value As Integer)
            If mFeeTypeID <> value Then mChanged = True
            mFeeTypeID = value
        End Set
    End Property

    Public Property FeeTypeName() As String
        Get
            Return mFeeTypeName
        End Get
        Set(ByVal value As String)
            mFeeTypeName = value
        End Set
    End Property

    Public ReadOnly Property Included() As Boolean
        Get
            Return mIncluded
        End Get
    End Property

    Public Property OptionalItem() As Boolean
        Get
            Return mOptionalItem
        End Get
        Set(ByVal value As Boolean)
            If mOptionalItem <> value Then mChanged = True
            mOptionalItem = value
        End Set
    End Property

    Public Property Changed() As Boolean
        Get
            Return mChanged
        End Get
        Set(ByVal value As Boolean)
			' Lets callers clear the flag or force it on, independent of any value comparison.
			mChanged = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns False with erMsg filled either by ExecuteSP or from the exception message. In that
    ''' case FeeID and Changed are left as they were.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim prams() As OleDbParameter = LoadDBPararms()

            If Not Globals.DT.ExecuteSP("[SaveDelinquencyStageFee]", prams, erMsg) Then
                Return False
            End If

            ' The output value is taken from the last array slot, which depends on @NewID being
            ' added last in LoadDBPararms. Example: a new fee with FeeID 0 takes whatever ID the
            ' procedure writes to @NewID.
            mFeeID = xNullFunctions.iNull(prams(prams.Length - 1).Value)
            mChanged = False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Public Function LoadDBPararms() As OleDbParameter()

        Dim prams As New ArrayList

        prams.Add(BuildParam.BuildParam(OleDbType.Integer, mFeeID, "@FeeID"))
        prams.Add(BuildParam.BuildParam(OleDbType.Integer, mStageID, "@StageID"))
        prams.Add(BuildParam.BuildParam(OleDbType.Integer, mProcessID, "@ProcessID"))
        prams.Add(BuildParam.BuildParam(OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 255))
        prams.Add(BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount"))
        prams.Add(BuildParam.BuildParam(OleDbType.Boolean, mPercentage, "@Percentage"))
        prams.Add(BuildParam.BuildParam(OleDbType.Decimal, mPercentageAmount, "@PercentageAmount"))
        prams.Add(BuildParam.BuildParam(OleDbType.Integer, mFeeTypeID, "@FeeTypeID"))
        prams.Add(BuildParam.BuildParam(OleDbType.Boolean, mOptionalItem, "@OptionalItem"))
        prams.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        prams.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
        prams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return prams.ToArray(GetType(OleDbParameter))

    End Function

	''' <summary>
	''' Values are assigned through the setters on a blank fee, so the copy reports Changed. FeeID,
	''' StageID, ProcessID, OriginalAmount and Included keep their defaults (0 and True).
	''' </summary>
	Public Function Copy() As DelinquencyFee

		Dim DF As New DelinquencyFee
		DF.Amount = mAmount
		DF.Percentage = mPercentage
		DF.PercentageAmount = mPercentageAmount
		DF.PostingCodeID = mPostingCodeID
		DF.Description = mDescription
		DF.FeeTypeID = mFeeTypeID
		DF.FeeTypeName = mFeeTypeName
		DF.OptionalItem = mOptionalItem
		' Forced False, so copying a deleted fee gives a live one.
		DF.IsDeleted = False

		Return DF

	End Function

End Class
