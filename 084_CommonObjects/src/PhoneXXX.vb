' Represents one phone number attached to another record through RefType and RefID. It is loaded
' from a DataRow and written back through the SavePhone stored procedure or removed with a
' DeleteObject statement, both handed to DT. Each constructor fixes the user reference ID that
' Save and Delete send along, taking it either from gUsr or from the explicit argument of the
' constructor that also assigns DT. State is New for empty or cloned phones and NoChange after
' loading, but Save and Delete neither read nor change it. LoadDBParameters and Save depend on
' each other, because Save reads the generated ID from the last parameter position.
Option Explicit On

Imports CaliberData
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

Public Class PhoneXXX

    Private mPhoneID, mUserRefID As Integer
    Private mRefType As AlmeVo.Enums.ObjectTypes
    Private mRefID As Integer
    Private mPhoneType As Integer
    Private mPhoneTypeName As String
    Private mAreaCode As String
    Private mNumber As String
    Private mExtension As String
    Private mIsPrimary As Boolean
    Private mIsSecondary As Boolean
    Private mNameOption As AlmeVo.Enums.NameOptions
    Private mNameOptionName As String
    ''' <summary>
    ''' State is set to New by the parameterless constructor and by Clone, and to NoChange after
    ''' loading; no method here branches on it.
    ''' </summary>
    Private mState As AlmeVo.Enums.ObjectStates

    Public Property PhoneID() As Integer
        Set(value As Integer)
            mPhoneID = value
        End Set
        Get
            Return mPhoneID
        End Get
    End Property

    Public Property RefType() As AlmeVo.Enums.ObjectTypes
        Set(value As AlmeVo.Enums.ObjectTypes)
            mRefType = value
        End Set
        Get
            Return mRefType
        End Get
    End Property

    Public Property RefID() As Integer
        Set(value As Integer)
            mRefID = value
        End Set
        Get
            Return mRefID
        End Get
    End Property

    Public Property PhoneType() As Integer
        Set(value As Integer)
            mPhoneType = value
        End Set
        Get
            Return mPhoneType
        End Get
    End Property

    Public Property PhoneTypeName() As String
        Set(value As String)
            mPhoneTypeName = value
        End Set
        Get
            Return mPhoneTypeName
        End Get
    End Property

    Public Property AreaCode() As String
        Set(value As String)
            mAreaCode = value
        End Set
        Get
            Return mAreaCode
        End Get
    End Property

    Public Property Number() As String
        Set(value As String)
            mNumber = value
        End Set
        Get
            Return mNumber
        End Get
    End Property

    Public Property Extension() As String
        Set(value As String)
            mExtension = value
        End Set
        Get
            Return mExtension
        End Get
    End Property

    Public Property IsPrimary() As Boolean
        Set(value As Boolean)
            mIsPrimary = value
        End Set
        Get
            Return mIsPrimary
        End Get
    End Property

    Public Property IsSecondary() As Boolean
        Set(value As Boolean)
            mIsSecondary = value
        End Set
        Get
            Return mIsSecondary
        End Get
    End Property

    Public Property NameOption() As AlmeVo.Enums.NameOptions
        Set(value As AlmeVo.Enums.NameOptions)
            mNameOption = value
        End Set
        Get
            Return mNameOption
        End Get
    End Property

    Public Property NameOptionName() As String
        Set(value As String)
            mNameOptionName = value
        End Set
        Get
            Return mNameOptionName
        End Get
    End Property

    Public Property State() As AlmeVo.Enums.ObjectStates
        Set(value As AlmeVo.Enums.ObjectStates)
            mState = value
        End Set
        Get
            Return mState
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Example: area code "555", number "1234" and extension "12" give "(555) 1234, x12", while
        ' a phone with neither area code nor extension returns just "1234". A field still Nothing
        ' compares equal to "" in VB string comparison, so unset parts are dropped as well.
        Return IIf(mAreaCode <> "", "(" + mAreaCode + ") ", "") & mNumber & IIf(mExtension <> "", ", x" & mExtension, "")
    End Function

    Public Sub New()

        mUserRefID = 0
        ' When gUsr is Nothing, the ID stays 0 and is sent that way on save and delete.
        If gUsr IsNot Nothing Then mUserRefID = gUsr.RefID
        mIsPrimary = True

        mState = AlmeVo.Enums.ObjectStates.New

    End Sub

    Public Sub New(ByVal dr As DataRow)
        mUserRefID = 0
        If gUsr IsNot Nothing Then mUserRefID = gUsr.RefID
        mIsPrimary = True
        mState = AlmeVo.Enums.ObjectStates.NoChange

        LoadPhone(dr)

    End Sub

    ''' <summary>
    ''' Unlike the other constructors, this one ignores gUsr and takes both the user ID and a new DT
    ''' from its arguments.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal sconnstr As String, ByVal wsurl As String, ByVal cntyp As AlmeVo.Enums.ConnectionTypes, ByVal UserRefID As Integer)
        mUserRefID = 0
        mIsPrimary = True
        mState = AlmeVo.Enums.ObjectStates.NoChange
        DT = New CaliberData.Data(sconnstr, wsurl, cntyp)
        mUserRefID = UserRefID
        LoadPhone(dr)
    End Sub

    Private Sub LoadPhone(ByVal dr As DataRow)

        mPhoneID = AlmeVo.xNullFunctions.iNull(dr.Item("PhoneID"), 0)
        mRefType = CType(AlmeVo.xNullFunctions.iNull(dr.Item("RefType"), 0), AlmeVo.Enums.ObjectTypes)
        mRefID = AlmeVo.xNullFunctions.iNull(dr.Item("RefID"), 0)
        mPhoneType = AlmeVo.xNullFunctions.iNull(dr.Item("PhoneType"), 0)
        ' PhoneTypeName and NameOptionName are optional columns and are checked first; every other
        ' column must exist, since DataRow.Item throws for an unknown column name.
        If dr.Table.Columns.Contains("PhoneTypeName") = True Then mPhoneTypeName = AlmeVo.xNullFunctions.sNull(dr.Item("PhoneTypeName"), 0)
        mAreaCode = AlmeVo.xNullFunctions.sNull(dr.Item("AreaCode"), 0)
        mNumber = AlmeVo.xNullFunctions.sNull(dr.Item("Number"), 0)
        mExtension = AlmeVo.xNullFunctions.sNull(dr.Item("Extension"), 0)
        mIsPrimary = CBool(AlmeVo.xNullFunctions.bNull(dr.Item("IsPrimary"), 0))
        mIsSecondary = CBool(AlmeVo.xNullFunctions.bNull(dr.Item("IsSecondary"), 0))
        mNameOption = CType(AlmeVo.xNullFunctions.iNull(dr.Item("NameOption"), 0), AlmeVo.Enums.NameOptions)
        If dr.Table.Columns.Contains("NameOptionName") = True Then mNameOptionName = AlmeVo.xNullFunctions.sNull(dr.Item("NameOptionName"), 0)
        mState = AlmeVo.Enums.ObjectStates.NoChange

    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()

        Dim Params As New ArrayList

        Params.Add(BuildParam(OleDb.OleDbType.Integer, mPhoneID, "@PhoneID", ParameterDirection.Input, 0))
        ' Enum fields go in as their integer values; the VarChar parameters below are sized 50.
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mPhoneType, "@PhoneType", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mAreaCode, 0), "@AreaCode", ParameterDirection.Input, 50))
        Params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mNumber, 0), "@Number", ParameterDirection.Input, 50))
        Params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mExtension, 0), "@Extension", ParameterDirection.Input, 50))
        Params.Add(BuildParam(OleDb.OleDbType.Boolean, mIsPrimary, "@IsPrimary", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.Boolean, mIsSecondary, "@IsSecondary", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mNameOption, "@NameOption", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@EmployeeID", ParameterDirection.Input, 0))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return CType(Params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

    End Function


    Public Function Save(ByRef eMsg As String) As Boolean
        Dim er As Boolean

        Dim dbParams() As OleDb.OleDbParameter = LoadDBParameters()

        ' er is True on success. On failure, the message is shown in a MsgBox and is also left in
        ' eMsg for the caller.
        er = DT.ExecuteSP("SavePhone", dbParams, eMsg)
        If er = False Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only an unsaved phone (ID 0 or below) takes the output value. For example, PhoneID 0
            ' with @NewID 42 leaves PhoneID 42, while an existing ID of 17 is kept.
            If mPhoneID <= 0 Then
                mPhoneID = AlmeVo.xNullFunctions.iNull(dbParams(dbParams.Length - 1).Value, 0)
            End If
        End If

        Return True

    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean

        Dim Sql As String = ""

        ' The statement text joins three values: the Phone object type, this phone's ID and the
        ' user reference ID.
        Sql = "EXEC DeleteObject " & iNull(AlmeVo.Enums.ObjectTypes.Phone, 1) & ", " & iNull(mPhoneID, 1) & ", " & iNull(mUserRefID, 1)
        Return DT.ExecuteSQL(Sql, eMsg)

    End Function

    ''' <summary>
    ''' Copies the phone data onto a new owner given by typ and id, with PhoneID 0 and state New, so
    ''' a later Save reads back the generated ID. NameOptionName is not copied, and the user ID
    ''' comes from gUsr through the parameterless constructor rather than from this phone.
    ''' </summary>
    Public Function Clone(ByVal typ As AlmeVo.Enums.ObjectTypes, ByVal id As Integer) As PhoneXXX
        Return New PhoneXXX With {
            .RefID = id,
            .RefType = typ,
            .AreaCode = mAreaCode,
            .Extension = mExtension,
            .IsPrimary = mIsPrimary,
            .IsSecondary = mIsSecondary,
            .NameOption = mNameOption,
            .Number = mNumber,
            .PhoneID = 0,
            .PhoneType = mPhoneType,
            .PhoneTypeName = mPhoneTypeName,
            .State = AlmeVo.Enums.ObjectStates.New
        }
    End Function
End Class
