' Holds one asset record in private fields, fills them from a DataRow that also carries joined
' display columns, and writes them back through the SaveAsset stored procedure. The DataRow
' constructor copies each column through xNullFunctions helpers chosen by target type. It then
' builds a unit label from the unit, lot and address columns. The public properties read and write
' the same fields. Save asks LoadDBParams for an ordered OleDb parameter array, runs the procedure
' through DT.ExecuteSP, and copies the output value of the last parameter into mID. Display-only
' fields are filled on load and are never sent by Save.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class Asset
#Region "Properties"

    Private mID As Integer = 0
    Private mClientID As Integer = 0
    Private mAssetType As Integer = 0
    ''' <summary>
    ''' This enum field and the two like it (mAssetFieldType, mReserveAllocationType) are assigned
    ''' straight from integer columns in the DataRow constructor, and are sent as integers by
    ''' LoadDBParams.
    ''' </summary>
    Private mPrimaryAssetType As Enums.AssetPrimaryTypes
    Private mAssetFieldType As Enums.AssetFieldTypes
    Private mAssetName As String = ""
    ''' <summary>
    ''' A Date field that is never set holds Date.MinValue, and LoadDBParams passes that value to
    ''' the procedure as-is.
    ''' </summary>
    Private mBankingBeginDate As Date
    Private mBankingMatureDate As Date
    Private mBankingGLAccountLinkID As Integer = 0
    Private mBankingInterestRate As Decimal
    Private mNotes As String = ""
    Private mDescription As String = ""
    Private mReserveReplacementCost As Decimal
    Private mReserveLifespan As String = ""
    Private mReserveRemainingTime As String = ""
    Private mReserveExpiration As Date
    Private mReserveAllocation As Decimal
    Private mReserveAllocationType As Enums.ReserveAllocationTypes
    Private mBillableAmountToBill As Decimal
    Private mBillableLinkToUnit As Integer
    Private mIsDeleted As Boolean = False
    Private mMaterialQuantity As Integer = 0

    ''' <summary>
    ''' These display fields come from joined columns of the loading row (AssetTypeName, DisplayName
    ''' and the unit, lot and address columns); LoadDBParams sends none of them, so setting them
    ''' changes nothing in the database.
    ''' </summary>
    Private mGLAccountDisplayName As String = ""
    Private mAssetTypeDisplayName As String = ""
    Private mBillableLinkToUnitDisplay As String = ""

#End Region

#Region "Procedures"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Every column named here, including the joined display ones, must exist in the row's table,
    ''' or the DataRow name indexer throws ArgumentException; the row must come from a query that
    ''' returns all of them.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = xNullFunctions.iNull(dr("ID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mAssetType = xNullFunctions.iNull(dr("AssetType"))
        mPrimaryAssetType = xNullFunctions.iNull(dr("PrimaryAssetType"))
        mAssetFieldType = xNullFunctions.iNull(dr("AssetFieldType"))
        mAssetName = xNullFunctions.sNull(dr("AssetName"))
        mBankingBeginDate = xNullFunctions.dNull(dr("BankingBeginDate"))
        mBankingMatureDate = xNullFunctions.dNull(dr("BankingMatureDate"))
        mBankingGLAccountLinkID = xNullFunctions.iNull(dr("BankingGLAccountLinkID"))
        mBankingInterestRate = xNullFunctions.decNull(dr("BankingInterestRate"))
        mNotes = xNullFunctions.sNull(dr("Notes"))
        mDescription = xNullFunctions.sNull(dr("Description"))
        mReserveReplacementCost = xNullFunctions.decNull(dr("ReserveReplacementCost"))
        mReserveLifespan = xNullFunctions.sNull(dr("ReserveLifespan"))
        mReserveRemainingTime = xNullFunctions.sNull(dr("ReserveRemainingTime"))
        mReserveExpiration = xNullFunctions.dNull(dr("ReserveExpiration"))
        mReserveAllocation = xNullFunctions.decNull(dr("ReserveAllocation"))
        mReserveAllocationType = xNullFunctions.iNull(dr("ReserveAllocationType"))
        mBillableAmountToBill = xNullFunctions.decNull(dr("BillableAmountToBill"))
        mBillableLinkToUnit = xNullFunctions.iNull(dr("BillableLinkToUnit"))
        mMaterialQuantity = xNullFunctions.iNull(dr("MaterialQuantity"))
        mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"))

        mAssetTypeDisplayName = xNullFunctions.sNull(dr("AssetTypeName"))
        mGLAccountDisplayName = xNullFunctions.sNull(dr("DisplayName"))

        mBillableLinkToUnitDisplay = GetUnitDisplay(dr)
    End Sub

    ''' <summary>
    ''' Builds the unit label: UnitNumber when sNull gives a non-empty string, otherwise LotNumber,
    ''' then Address1, with " - " between them only when both halves are non-empty. For example
    ''' UnitNumber "12" and Address1 "5 Oak St" give "12 - 5 Oak St"; an empty UnitNumber with
    ''' LotNumber "7" and an empty Address1 gives "7"; empty number and lot with Address1 "5 Oak St"
    ''' give just "5 Oak St".
    ''' </summary>
    Private Function GetUnitDisplay(ByVal dr As DataRow) As String
        Dim str As String = ""
        If xNullFunctions.sNull(dr("UnitNumber")) = "" Then
            str = xNullFunctions.sNull(dr("LotNumber"))
        Else
            str = xNullFunctions.sNull(dr("UnitNumber"))
        End If

        ' And (not AndAlso) evaluates both sides, so Address1 is read even when str is empty; the
        ' separator is added only when both parts are non-empty, so the label never starts or ends
        ' with a dash.
        If str <> "" And xNullFunctions.sNull(dr("Address1")) <> "" Then
            str &= " - "
        End If

        str &= xNullFunctions.sNull(dr("Address1"))

        Return str
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim ps() As OleDbParameter = LoadDBParams()

            ' erMsg is passed by reference to ExecuteSP, and on a False result this method returns
            ' without changing it further.
            If Not DT.ExecuteSP("SaveAsset", ps, erMsg) Then Return False

            ' Reads the last array element because LoadDBParams adds @NewID last; a parameter
            ' added after it would make this read the wrong value.
            mID = xNullFunctions.iNull(ps(ps.Length - 1).Value)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function LoadDBParams() As OleDbParameter()

        Dim p As New ArrayList

        p.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@ID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mAssetType, "@AssetType"))
        ' The enum fields pass through iNull with a second argument of 1 before being sent as
        ' integers; ReserveAllocationType below follows the same pattern.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(mPrimaryAssetType, 1), "@PrimaryAssetType"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(mAssetFieldType, 1), "@AssetFieldType"))
        ' Each text parameter carries its own size argument: 255 here, 4000 for Notes and
        ' Description, and 50 for the two reserve time strings.
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mAssetName, "@AssetName", ParameterDirection.Input, 255))
        p.Add(BuildParam.BuildParam(OleDbType.Date, mBankingBeginDate, "@BankingBeginDate"))
        p.Add(BuildParam.BuildParam(OleDbType.Date, mBankingMatureDate, "@BankingMatureDate"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mBankingGLAccountLinkID, "@BankingGLAccountLinkID"))
        p.Add(BuildParam.BuildParam(OleDbType.Decimal, mBankingInterestRate, "@BankingInterestRate"))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mNotes, "@Notes", ParameterDirection.Input, 4000))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 4000))
        p.Add(BuildParam.BuildParam(OleDbType.Decimal, mReserveReplacementCost, "@ReserveReplacementCost"))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mReserveLifespan, "@ReserveLifespan", ParameterDirection.Input, 50))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mReserveRemainingTime, "@ReserveRemainingTime", ParameterDirection.Input, 50))
        p.Add(BuildParam.BuildParam(OleDbType.Date, mReserveExpiration, "@ReserveExpiration"))
        p.Add(BuildParam.BuildParam(OleDbType.Decimal, mReserveAllocation, "@ReserveAllocation"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(mReserveAllocationType, 1), "@ReserveAllocationType"))
        p.Add(BuildParam.BuildParam(OleDbType.Decimal, mBillableAmountToBill, "@BillableAmountToBill"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mBillableLinkToUnit, "@BillableLinkToUnit"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mMaterialQuantity, "@MaterialQuantity"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))

        ' The acting user comes from gUsr.RefID, not from any field of this object.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        ' Output parameter seeded with 0; after the call, Save copies its value into mID.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        ' ArrayList.ToArray(Type) returns an array of that element type, so the result can be
        ' returned as OleDbParameter().
        Return p.ToArray(GetType(System.Data.OleDb.OleDbParameter))
    End Function
#End Region

#Region "Public Properties"
    Public Property [ID]() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property [ClientID]() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property [AssetType]() As Integer
        Get
            Return mAssetType
        End Get
        Set(ByVal value As Integer)
            mAssetType = value
        End Set
    End Property

    Public Property PrimaryAssetType() As Enums.AssetPrimaryTypes
        Get
            Return mPrimaryAssetType
        End Get
        Set(ByVal value As Enums.AssetPrimaryTypes)
            mPrimaryAssetType = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer although the backing field is an enum, so callers pass and receive the
    ''' raw number through implicit conversions.
    ''' </summary>
    Public Property AssetFieldType() As Integer
        Get
            Return mAssetFieldType
        End Get
        Set(ByVal value As Integer)
            mAssetFieldType = value
        End Set
    End Property

    Public Property [AssetName]() As String
        Get
            Return mAssetName
        End Get
        Set(ByVal value As String)
            mAssetName = value
        End Set
    End Property
    Public Property [BankingBeginDate]() As Date
        Get
            Return mBankingBeginDate
        End Get
        Set(ByVal value As Date)
            mBankingBeginDate = value
        End Set
    End Property
    Public Property [BankingMatureDate]() As Date
        Get
            Return mBankingMatureDate
        End Get
        Set(ByVal value As Date)
            mBankingMatureDate = value
        End Set
    End Property
    Public Property [BankingGLAccountLinkID]() As Integer
        Get
            Return mBankingGLAccountLinkID
        End Get
        Set(ByVal value As Integer)
            mBankingGLAccountLinkID = value
        End Set
    End Property
    Public Property [BankingInterestRate]() As Decimal
        Get
            Return mBankingInterestRate
        End Get
        Set(ByVal value As Decimal)
            mBankingInterestRate = value
        End Set
    End Property

    ''' <summary>
    ''' Appends a percent sign to the stored rate without scaling, so 5.25 shows as "5.25%"; the
    ''' rate is therefore held as a percentage, not a fraction.
    ''' </summary>
    Public ReadOnly Property BankingInterestRateDisplay As String
        Get
            Return mBankingInterestRate & "%"
        End Get
    End Property

    Public Property [Notes]() As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

    Public Property [Description]() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property [ReserveReplacementCost]() As Decimal
        Get
            Return mReserveReplacementCost
        End Get
        Set(ByVal value As Decimal)
            mReserveReplacementCost = value
        End Set
    End Property
    Public Property [ReserveLifespan]() As String
        Get
            Return mReserveLifespan
        End Get
        Set(ByVal value As String)
            mReserveLifespan = value
        End Set
    End Property
    Public Property [ReserveRemainingTime]() As String
        Get
            Return mReserveRemainingTime
        End Get
        Set(ByVal value As String)
            mReserveRemainingTime = value
        End Set
    End Property
    Public Property [ReserveExpiration]() As Date
        Get
            Return mReserveExpiration
        End Get
        Set(ByVal value As Date)
            mReserveExpiration = value
        End Set
    End Property
    Public Property [ReserveAllocation]() As Decimal
        Get
            Return mReserveAllocation
        End Get
        Set(ByVal value As Decimal)
            mReserveAllocation = value
        End Set
    End Property
    Public Property [ReserveAllocationType]() As Enums.ReserveAllocationTypes
        Get
            Return mReserveAllocationType
        End Get
        Set(ByVal value As Enums.ReserveAllocationTypes)
            mReserveAllocationType = value
        End Set
    End Property

    ''' <summary>
    ''' Empty when the allocation is zero or negative. Otherwise the amount is formatted by
    ''' FormatCurrency with two decimals and a "$" argument, and " Monthly", " Quarterly" or "
    ''' Annually" is appended to match the allocation type. Any other type leaves just the amount,
    ''' so 250 with Quarterly gives the formatted 250 followed by " Quarterly".
    ''' </summary>
    Public ReadOnly Property ReserveAllocationString() As String
        Get
            Dim str As String = ""
            If mReserveAllocation > 0 Then
                str = FormatCurrency(mReserveAllocation, 2, , , , "$")
                Select Case mReserveAllocationType
                    Case Enums.ReserveAllocationTypes.Monthly
                        str &= " Monthly"
                    Case Enums.ReserveAllocationTypes.Quarterly
                        str &= " Quarterly"
                    Case Enums.ReserveAllocationTypes.Annually
                        str &= " Annually"
                End Select
            End If
            Return str
        End Get
    End Property

    Public Property [BillableAmountToBill]() As Decimal
        Get
            Return mBillableAmountToBill
        End Get
        Set(ByVal value As Decimal)
            mBillableAmountToBill = value
        End Set
    End Property
    Public Property [BillableLinkToUnit]() As Integer
        Get
            Return mBillableLinkToUnit
        End Get
        Set(ByVal value As Integer)
            mBillableLinkToUnit = value
        End Set
    End Property

    Public Property [IsDeleted]() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

#Region "display properties"

    Public Property [GLAccountDisplayName]() As String
        Get
            Return mGLAccountDisplayName
        End Get
        Set(ByVal value As String)
            mGLAccountDisplayName = value
        End Set
    End Property

    Public Property [AssetTypeDisplayName]() As String
        Get
            Return mAssetTypeDisplayName
        End Get
        Set(ByVal value As String)
            mAssetTypeDisplayName = value
        End Set
    End Property

    ''' <summary>
    ''' Computed by GetUnitDisplay on load; setting it neither changes BillableLinkToUnit nor gets
    ''' saved.
    ''' </summary>
    Public Property [BillableLinkToUnitDisplay]() As String
        Get
            Return mBillableLinkToUnitDisplay
        End Get
        Set(ByVal value As String)
            mBillableLinkToUnitDisplay = value
        End Set
    End Property

#End Region

    Public Property [MaterialQuantity]() As Integer
        Get
            Return mMaterialQuantity
        End Get
        Set(ByVal value As Integer)
            mMaterialQuantity = value
        End Set
    End Property

#End Region

End Class
