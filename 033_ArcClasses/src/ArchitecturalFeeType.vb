' Holds a fee type's ID, name and deleted flag, filled from a DataRow or set through properties,
' and writes it with the SaveArchitecturalFeeType stored procedure. Save builds its parameters
' with LoadDBParams, runs the procedure, then copies the output ID back into the object.
Imports AlmeVo
Imports AlmeVo.xNullFunctions

''' <summary>
''' A named fee type. It has no change tracking, so Save always sends the current values.
''' </summary>
Public Class ArchitecturalFeeType
    Private mFeeTypeID As Integer = 0
    Private mFeeName As String = ""
    Private mIsDeleted As Boolean = False

    Public Sub New(ByVal dr As DataRow)
        mFeeName = sNull(dr.Item("FeeTypeName"))
        mFeeTypeID = sNull(dr.Item("FeeTypeID"))
    End Sub

    ''' <summary>
    ''' Leaves the ID at 0 and the name empty until they are set.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(value As Integer)
            mFeeTypeID = value
        End Set
    End Property

    Public Property FeeTypeName() As String
        Get
            Return mFeeName
        End Get
        Set(value As String)
            mFeeName = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mFeeName
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim oParams = LoadDBParams()
            ' If the procedure reports failure, the stored ID stays unchanged.
            If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArchitecturalFeeType]", oParams, erMsg) Then _
                Return False

            ' Reads @NewID by position, so it must stay the last parameter built in LoadDBParams.
            mFeeTypeID = iNull(oParams(oParams.Length - 1).Value)
        Catch Ex As Exception
            ' Exceptions are returned through erMsg and False rather than raised.
            erMsg = Ex.Message
            Return False
        End Try

        Return True
    End Function

    Public Function LoadDBParams() As OleDb.OleDbParameter()
        Return CType((New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeTypeID, "@FeeTypeID"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFeeName, "@FeeTypeName", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function
End Class
