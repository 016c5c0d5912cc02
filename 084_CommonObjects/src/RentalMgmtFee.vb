' Models one rental management fee for a unit: its fee type, amount, minimum, system fee type and
' a display name. An instance is either created empty or loaded from a DataRow, then edited
' through its properties. Save writes it through the SaveRentalMgmtFee stored procedure and takes
' back the record ID. GetFriendlyAmountString turns the type, amount and minimum into a readable
' sentence.
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Public Class RentalMgmtFee
    ''' <summary>
    ''' Members take the values 0, 1 and 2 in declaration order. The constructor casts the stored
    ''' FeeType integer straight to this enum, and Save sends it back as an integer, so reordering
    ''' the members changes what the stored values mean.
    ''' </summary>
    Enum MgmtFeeTypes
        Fixed
        PercentRentsBilled
        PercentRentsCollected
    End Enum
    Private mRentalFeeID As Integer = 0
    Private mFeeType As MgmtFeeTypes = MgmtFeeTypes.Fixed
    Private mValue As Decimal = 0.0
    Private mUnitID As Integer = 0
    Private mMinimumAmount As Decimal = 0
    Private mIsDeleted As Boolean = False
    Private mSystemRentalFeeTypeID As Integer = 0
    Private mFriendlyFeeTypeName As String = ""

    Public Sub New()

    End Sub
    ''' <summary>
    ''' The amount is read from the Amount column and the display name from RentalFeeType. IsDeleted
    ''' is not read from the row and stays False.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mRentalFeeID = iNull(dr("RentalFeeID"))
        mFeeType = CType(iNull(dr("FeeType")), MgmtFeeTypes)
        mValue = decNull(dr("Amount"))
        mUnitID = iNull(dr("UnitID"))
        mMinimumAmount = decNull(dr("MinimumAmount"))
        mSystemRentalFeeTypeID = iNull(dr("SystemRentalFeeTypeID"))
        mFriendlyFeeTypeName = sNull(dr("RentalFeeType"))
    End Sub
    Public Property AmountValue As Decimal
        Get
            Return mValue
        End Get
        Set(ByVal value As Decimal)
            mValue = value
        End Set
    End Property
    Public Property FeeType As MgmtFeeTypes
        Get
            Return mFeeType
        End Get
        Set(ByVal value As MgmtFeeTypes)
            mFeeType = value
        End Set
    End Property
    Public Property FriendlyFeeTypeName As String
        Get
            Return mFriendlyFeeTypeName
        End Get
        Set(ByVal value As String)
            mFriendlyFeeTypeName = value
        End Set
    End Property
    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property
    Public Property MinimumAmount As Decimal
        Get
            Return mMinimumAmount
        End Get
        Set(ByVal value As Decimal)
            mMinimumAmount = value
        End Set
    End Property
    Public Property SystemRentalFeeTypeID As Integer
        Get
            Return mSystemRentalFeeTypeID
        End Get
        Set(ByVal value As Integer)
            mSystemRentalFeeTypeID = value
        End Set
    End Property
    Public Property UnitID As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal value As Integer)
            mUnitID = value
        End Set
    End Property
    ''' <summary>
    ''' The Fixed type ignores MinimumAmount. For the percent types, the minimum is mentioned only
    ''' when it is above zero. For example, PercentRentsBilled with an amount of 5 and a minimum of
    ''' 100 gives The larger of '5% of rents billed for the month' OR '$100.00'. in a US-English
    ''' culture. With a minimum of 0, only the quoted percent phrase and the period remain. A
    ''' FeeType outside the three members returns an empty string.
    ''' </summary>
    Public Function GetFriendlyAmountString() As String
        Dim ret As String = ""
        Select Case mFeeType
            Case MgmtFeeTypes.Fixed
                ret = "'Fixed fee of " & FormatCurrency(mValue) & "'."
            Case MgmtFeeTypes.PercentRentsBilled
                If mMinimumAmount > 0 Then
                    ret = "The larger of "
                End If
                ' The percent uses the default Decimal-to-string conversion rather than
                ' FormatCurrency or a number format, so 5.5 prints as 5.5 and 5.00 prints as 5.00.
                ret &= "'" & mValue & "% of rents billed for the month'"
                If mMinimumAmount > 0 Then
                    ret &= " OR '" & FormatCurrency(mMinimumAmount) & "'"
                End If
                ret &= "."
            Case MgmtFeeTypes.PercentRentsCollected
                If mMinimumAmount > 0 Then
                    ret = "The larger of "
                End If
                ret &= "'" & mValue & "% of rents collected for the month'"
                If mMinimumAmount > 0 Then
                    ret &= " OR '" & FormatCurrency(mMinimumAmount) & "'"
                End If
                ret &= "."
        End Select
        Return ret
    End Function
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim al As New ArrayList
            ' Parameters are positional in this list. @NewID must stay the last one added, because
            ' the ID is read back from the final array element.
            al.Add(BuildParam(OleDb.OleDbType.Integer, mRentalFeeID, "@RentalFeeID", ParameterDirection.Input))
            al.Add(BuildParam(OleDb.OleDbType.Integer, mFeeType, "@FeeType", ParameterDirection.Input))
            al.Add(BuildParam(OleDb.OleDbType.Decimal, mValue, "@Amount", ParameterDirection.Input))
            al.Add(BuildParam(OleDb.OleDbType.Decimal, mMinimumAmount, "@MinimumAmount", ParameterDirection.Input))
            al.Add(BuildParam(OleDb.OleDbType.Integer, mUnitID, "@UnitID", ParameterDirection.Input))
            al.Add(BuildParam(OleDb.OleDbType.Integer, mSystemRentalFeeTypeID, "@SystemRentalFeeTypeID", ParameterDirection.Input))
            al.Add(BuildParam(OleDb.OleDbType.Integer, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
            ' The saving user's ID comes from the shared gUsr object. If gUsr is Nothing, the
            ' resulting exception is caught below and Save returns False with its message.
            al.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))

            al.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            Dim params As OleDb.OleDbParameter() = al.ToArray(GetType(OleDb.OleDbParameter))
            ' erMsg is passed through to ExecuteSP, so when ExecuteSP returns False the message
            ' left in erMsg is whatever ExecuteSP set.
            If Not DT.ExecuteSP("[SaveRentalMgmtFee]", params, erMsg) Then
                Return False
            End If
            ' After a successful save, the returned ID replaces mRentalFeeID, so a later Save on
            ' the same object sends that ID instead of the earlier value.
            Me.mRentalFeeID = iNull(params(params.Length - 1).Value)
        Catch ex As Exception
            erMsg = ex.Message()
            Return False
        End Try
        Return True
    End Function
End Class
