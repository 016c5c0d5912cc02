' Holds one bank's override value for a single NonStandardACHSettings.SettingType and saves it. An
' instance is built either empty for a bank or from a DataRow. Save has LoadDBParams turn the
' fields into an ordered OleDb parameter array and hands that array to DT.ExecuteSP under the name
' [SaveNonStandardACHSetting]. An error in either step comes back as False, with its text in
' erMsg, rather than as a message box.
Imports AlmeVo
Imports SharedObjects

Public Class NonStandardACHSetting

Private mID As Integer = 0
''' <summary>
''' A new setting starts with ID 0 and RecordType 1; RecordType is sent on save but has no public
''' property, so only the DataRow constructor changes it.
''' </summary>
Private mRecordType As Integer = 1
Private mBankID As Integer = 0
Private mIsDeleted As Boolean = False

Private mSettingType As NonStandardACHSettings.SettingType
Private mOverrideValue As String = ""


    ''' <summary>
    ''' Used for a new setting: only the bank is known, and SettingType stays at the enum's first
    ''' value, R1ImmedDest (0), until it is set.
    ''' </summary>
    Public Sub New(ByVal bankid As Integer)
        mBankID = bankid
    End Sub


    Public Sub New(ByVal dr As DataRow)
        mID = xNullFunctions.iNull(dr.Item("ID"), 0, True)
        mRecordType = xNullFunctions.iNull(dr.Item("RecordType"), 0, True)
        ' The integer SettingTypeID is assigned straight to the enum, so a number outside 0–5 is
        ' kept as an unnamed enum value.
        mSettingType = xNullFunctions.iNull(dr.Item("SettingTypeID"), 0, True)
        mBankID = xNullFunctions.iNull(dr.Item("BankID"), 0, True)
        mOverrideValue = xNullFunctions.sNull(dr.Item("OverrideValue"), 0, True)

    End Sub
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property



    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property



    Public Property SettingType() As NonStandardACHSettings.SettingType
        Get
            Return mSettingType
        End Get
        Set(ByVal value As NonStandardACHSettings.SettingType)
            mSettingType = value
        End Set
    End Property

    Public Property OverrideValue() As String
        Get
            Return mOverrideValue
        End Get
        Set(ByVal value As String)
            mOverrideValue = value
        End Set
    End Property
    ''' <summary>
    ''' The order is positional for OleDb and must match what the save call expects; OverrideValue
    ''' is sized at 255 as a VarChar. On any exception prms is left as it was passed in and the
    ''' message goes to ermsg.
    ''' </summary>
    Private Function LoadDBParams(ByRef prms As OleDb.OleDbParameter(), ByRef ermsg As String) As Boolean
        Try
            Dim sprms As New ArrayList

            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBankID, "@BankID", ParameterDirection.Input, 0))
            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRecordType, "@RecordType", ParameterDirection.Input, 0))
            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mSettingType, "@SettingTypeID", ParameterDirection.Input, 0))
            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mOverrideValue, "@OverrideValue", ParameterDirection.Input, 255))
            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
            sprms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

            prms = sprms.ToArray(GetType(OleDb.OleDbParameter))
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' A False from LoadDBParams stops Save before DT.ExecuteSP is reached.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim prms As OleDb.OleDbParameter() = Nothing
            If Not LoadDBParams(prms, erMsg) Then Return False
            If Not DT.ExecuteSP("[SaveNonStandardACHSetting]", prms, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
