' Holds one client's coupon settings, codes and two message lines, filled either from a DataRow or
' through the properties, and saves them with the SaveClientCouponSetting stored procedure. Save
' builds the parameter list with LoadDBParams and runs it through Globals.DT.ExecuteSP. It then
' takes the record key from the @NewID output parameter into mID, which is sent back as @ID on the
' next save. IsDeleted is never read from the row; only callers set it, and it is sent with the
' other values.
Imports System.Data.OleDb
Imports AlmeVo
Public Class ClientCouponSetting
    Private mID As Integer
    Private mClientID As Integer
    Private mClientCouponType As Enums.CouponTypes
    Private mClientCouponCode As String = ""
    Private mClientVendorCode As String = ""
    Private mClientCouponMailCode As Enums.CouponMailSettings
    Private mIsDeleted As Boolean = False
    Private mBACClientCode As String = ""
    Private mBACClientSuffix As String = ""
    ''' <summary>
    ''' Defaults to True for objects built with the parameterless constructor.
    ''' </summary>
    Private mBACIncludeTransACcount As Boolean = True
    Private mMessage1 As String = ""
    Private mMessage2 As String = ""

    Public Sub New()

    End Sub


    ''' <summary>
    ''' Each column is read through the xNullFunctions helpers with 0 as the fallback. Message1 and
    ''' Message2 are optional: when the table lacks those columns they keep their empty defaults, so
    ''' the row can come from a query that omits them. Every other column must exist, or the DataRow
    ''' indexer throws.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = xNullFunctions.iNull(dr("ID"), 0, True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        ' The integer coupon type id is stored in the enum field as it is, without checking it
        ' against the defined values.
        mClientCouponType = xNullFunctions.iNull(dr("ClientCouponTypeID"), 0, True)
        mClientCouponCode = xNullFunctions.sNull(dr("ClientCouponCode"), 0, True)
        mClientVendorCode = xNullFunctions.sNull(dr("ClientVendorCode"), 0, True)
        mClientCouponMailCode = xNullFunctions.iNull(dr("ClientCouponMailCode"), 0, True)
        mBACClientCode = xNullFunctions.sNull(dr("BACClientCode"), 0, True)
        mBACClientSuffix = xNullFunctions.sNull(dr("BACClientSuffix"), 0, True)
        mBACIncludeTransACcount = xNullFunctions.bNull(dr("BACIncludeTransAccount"), 0, True)
        If dr.Table.Columns.Contains("Message1") Then mMessage1 = xNullFunctions.sNull(dr("Message1"), 0, True)
        If dr.Table.Columns.Contains("Message2") Then mMessage2 = xNullFunctions.sNull(dr("Message2"), 0, True)
    End Sub
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property ClientCouponType() As Enums.CouponTypes
        Get
            Return mClientCouponType
        End Get
        Set(ByVal value As Enums.CouponTypes)
            mClientCouponType = value
        End Set
    End Property

    Public Property ClientVendorCode() As String
        Get
            Return mClientVendorCode
        End Get
        Set(ByVal value As String)
            mClientVendorCode = value
        End Set
    End Property

    Public Property ClientCouponCode() As String
        Get
            Return mClientCouponCode
        End Get
        Set(ByVal value As String)
            mClientCouponCode = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer although the field is an Enums.CouponMailSettings. Values convert both
    ''' ways with no range check.
    ''' </summary>
    Public Property ClientCouponMailCode() As Integer
        Get
            Return mClientCouponMailCode
        End Get
        Set(ByVal value As Integer)
            mClientCouponMailCode = value
        End Set
    End Property

    Public Property BACClientCode() As String
        Get
            Return mBACClientCode
        End Get
        Set(ByVal value As String)
            mBACClientCode = value
        End Set
    End Property

    Public Property Message1() As String
        Get
            Return mMessage1
        End Get
        Set(ByVal value As String)
            mMessage1 = value
        End Set
    End Property

    Public Property Message2() As String
        Get
            Return mMessage2
        End Get
        Set(ByVal value As String)
            mMessage2 = value
        End Set
    End Property

    Public Property BACClientSuffix() As String
        Get
            Return mBACClientSuffix
        End Get
        Set(ByVal value As String)
            mBACClientSuffix = value
        End Set
    End Property

    Public Property BACIncludeTransactionAccountExtension() As Boolean
        Get
            Return mBACIncludeTransACcount
        End Get
        Set(ByVal value As Boolean)
            mBACIncludeTransACcount = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when ExecuteSP reports failure, leaving erMsg as that call filled it, or when
    ''' an exception occurs. mID changes only after a successful call.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params As OleDbParameter() = LoadDBParams()

            If Not Globals.DT.ExecuteSP("[SaveClientCouponSetting]", params, erMsg) Then Return False
            ' @NewID is the last entry built in LoadDBParams, so this index depends on it staying
            ' last.
            mID = xNullFunctions.iNull(params(params.Length - 1).Value, 0)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Function LoadDBParams() As OleDbParameter()
        Return New ArrayList() From {
                BuildParam.BuildParam(OleDbType.Integer, mID, "@ID"),
                BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"),
            BuildParam.BuildParam(OleDbType.Integer, mClientCouponType, "@ClientCouponType"),
            BuildParam.BuildParam(OleDbType.VarChar, mClientCouponCode, "@ClientCouponCode", ParameterDirection.Input, 10),
                BuildParam.BuildParam(OleDbType.VarChar, mClientVendorCode, "@ClientVendorCode", ParameterDirection.Input, 10),
                BuildParam.BuildParam(OleDbType.Integer, mClientCouponMailCode, "@ClientCouponMailCode"),
            BuildParam.BuildParam(OleDbType.VarChar, mBACClientCode, "@BACClientCode", ParameterDirection.Input, 10),
            BuildParam.BuildParam(OleDbType.VarChar, mBACClientSuffix, "@BACClientSuffix", ParameterDirection.Input, 10),
            BuildParam.BuildParam(OleDbType.Boolean, mBACIncludeTransACcount, "@BACIncludeTransAccount"),
                BuildParam.BuildParam(OleDbType.VarChar, mMessage1, "@Message1", ParameterDirection.Input, 40),
                BuildParam.BuildParam(OleDbType.VarChar, mMessage2, "@Message2", ParameterDirection.Input, 40),
                BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
                BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}.ToArray(GetType(OleDbParameter))
    End Function
End Class
