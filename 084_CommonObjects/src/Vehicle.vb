' Holds one vehicle record and its primary user, loads it from a DataRow and writes it back
' through stored procedures. Save sends every field as OleDb parameters to SaveVehicle. For a new
' record, it takes the generated ID from the output parameter that LoadDBParameters places last.
' Delete runs DeleteObject with the vehicle ID. Both methods report failure through the ByRef eMsg
' and a False result.
Imports AlmeVo
Imports SharedObjects

Public Class Vehicle

#Region "attributes and properties"
    Private mVehicleID As Integer
    Public Property VehicleID() As Integer
        Get
            Return mVehicleID
        End Get
        Set(ByVal value As Integer)
            mVehicleID = value
        End Set
    End Property

    Private mUnitAccountID As Integer
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal value As Integer)
            mUnitAccountID = value
        End Set
    End Property

    Private mMake As String
    Public Property Make() As String
        Get
            Return mMake
        End Get
        Set(ByVal value As String)
            mMake = value
        End Set
    End Property

    Private mModel As String
    Public Property Model() As String
        Get
            Return mModel
        End Get
        Set(ByVal value As String)
            mModel = value
        End Set
    End Property

    Private mYear As Integer
    Public Property Year() As Integer
        Get
            Return mYear
        End Get
        Set(ByVal value As Integer)
            mYear = value
        End Set
    End Property

    Private mColor As String
    Public Property Color() As String
        Get
            Return mColor
        End Get
        Set(ByVal value As String)
            mColor = value
        End Set
    End Property

    Private mLicense As String
    Public Property License() As String
        Get
            Return mLicense
        End Get
        Set(ByVal value As String)
            mLicense = value
        End Set
    End Property

    Private mState As String
    Public Property State() As String
        Get
            Return mState
        End Get
        Set(ByVal value As String)
            mState = value
        End Set
    End Property

    Private mParkingSpace As String
    Public Property ParkingSpace() As String
        Get
            Return mParkingSpace
        End Get
        Set(ByVal value As String)
            mParkingSpace = value
        End Set
    End Property


    Private mSticker As String
    Public Property Sticker() As String
        Get
            Return mSticker
        End Get
        Set(ByVal value As String)
            mSticker = value
        End Set
    End Property

    ''' <summary>
    ''' Created eagerly so the DataRow constructor can fill it inside With and LoadDBParameters can
    ''' read its members. It must not be set to Nothing before either of those runs, or those reads
    ''' throw.
    ''' </summary>
    Private mPrimaryUser As New VehiclePrimaryUser
    Public Property PrimaryUser() As VehiclePrimaryUser
        Get
            Return mPrimaryUser
        End Get
        Set(ByVal value As VehiclePrimaryUser)
            mPrimaryUser = value
        End Set
    End Property


#End Region


#Region "constructor"

    ''' <summary>
    ''' Leaves VehicleID at 0, which Save treats as a new record.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Every listed column must exist in the row, including the primary user columns ContactID,
    ''' NameOption, PrimaryUserName and FamilyMemberID, because the DataRow indexer throws on an
    ''' unknown column name. Each value passes through iNull or sNull before assignment.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mVehicleID = xNullFunctions.iNull(dr("VehicleID"), , True)
        mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"), , True)
        mMake = xNullFunctions.sNull(dr("Make"), , True)
        mModel = xNullFunctions.sNull(dr("Model"), , True)
        mYear = xNullFunctions.iNull(dr("Year"), , True)
        mColor = xNullFunctions.sNull(dr("Color"), , True)
        mLicense = xNullFunctions.sNull(dr("License"), , True)
        mState = xNullFunctions.sNull(dr("State"), , True)
        mParkingSpace = xNullFunctions.sNull(dr("ParkingSpace"), , True)
        mSticker = xNullFunctions.sNull(dr("Sticker"), , True)
        ' The primary user's fields come from the same row as the vehicle, so the query behind it
        ' must join them in.
        With mPrimaryUser
            .ContactID = xNullFunctions.iNull(dr("ContactID"), , True)
            .NameOption = xNullFunctions.iNull(dr("NameOption"), , True)
            .Name = xNullFunctions.sNull(dr("PrimaryUserName"), , True)
            .FamilyMemberID = xNullFunctions.iNull(dr("FamilyMemberID"), , True)
        End With
    End Sub

#End Region

#Region "Parameters"
    ''' <summary>
    ''' BuildParam's last argument is 0 for integer parameters and a length for text ones, such as
    ''' 200 for the primary user name and 50 for the sticker.
    ''' </summary>
    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim DBParameters As ArrayList = New ArrayList
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mVehicleID, "@VehicleID", , 0))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", , 0))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPrimaryUser.ContactID, "@ContactID", , 0))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPrimaryUser.NameOption, "@NameOption", , 0))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPrimaryUser.FamilyMemberID, "@FamilyMemberID", , 0))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPrimaryUser.Name, "@PrimaryUserName", , 200))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mMake, "@Make", , 100))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mModel, "@Model", , 100))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mYear, "@Year", , 0))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mColor, "@Color", , 50))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mLicense, "@License", , 50))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mState, "@State", , 50))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mParkingSpace, "@ParkingSpace", , 50))
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSticker, "@Sticker", , 50))
        ' @UserID comes from gUsr.RefID rather than from the vehicle itself.
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", , 0))
        ' This output parameter must stay last, because Save reads DBParameters(Length - 1) after
        ' the call.
        DBParameters.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", Data.ParameterDirection.Output, 0))
        ' Passing the element type makes ToArray return an OleDbParameter array rather than an
        ' Object array.
        Return DBParameters.ToArray(GetType(OleDb.OleDbParameter))
    End Function
#End Region

#Region "save/delete"
    ''' <summary>
    ''' On failure it shows eMsg in a message box and returns False, so callers get both a dialog
    ''' and the result.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim DBParameters() As OleDb.OleDbParameter = LoadDBParameters()
        If Not DT.ExecuteSP("SaveVehicle", DBParameters, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a new record (ID 0) takes the output value, so saving an existing vehicle keeps
            ' its ID unchanged.
            If mVehicleID = 0 Then
                mVehicleID = DBParameters(DBParameters.Length - 1).Value
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' Unlike Save, it reports failure only through eMsg and the result, without a message box.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sqlstmt As String = ""
        ' The vehicle ID and gUsr.RefID are passed through iNull and concatenated into one EXEC
        ' statement after the fixed first argument 55.
        sqlstmt = "EXEC DeleteObject 55, " & xNullFunctions.iNull(mVehicleID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
        If Not DT.ExecuteSQL(sqlstmt, eMsg, Nothing) Then
            Return False
        Else
            Return True
        End If
    End Function
#End Region
End Class
