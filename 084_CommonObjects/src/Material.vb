' Represents one material record. It is built either empty or from a DataRow, is written through
' the SaveMaterial stored procedure, and is removed with an EXEC DeleteObject statement. Save
' builds its parameter array with LoadDBParameters and keeps it in mParams, so it can read the
' generated ID back from the output parameter after the call. State starts as NoChange, and only a
' successful Save or the State property changes it.
Imports AlmeVo
Imports AlmeVo.Enums

Public Class Material

    Private mMaterialID As Integer
    Private mPartNumber As String
    Private mDescription As String
    Private mType As TimeMaterialEntry.TimeMaterialTypes
    Private mUnitPrice As Decimal
    Private mNote As String
    Private mTaxable As Boolean

    Private mParams() As System.Data.OleDb.OleDbParameter
    Private mState As ObjectStates = ObjectStates.NoChange

    Public Property MaterialID As Integer
        Get
            Return mMaterialID
        End Get
        Set(ByVal value As Integer)
            mMaterialID = value
        End Set
    End Property

    Public Property PartNumber As String
        Get
            Return mPartNumber
        End Get
        Set(ByVal value As String)
            mPartNumber = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property Type As TimeMaterialEntry.TimeMaterialTypes
        Get
            Return mType
        End Get
        Set(ByVal Value As TimeMaterialEntry.TimeMaterialTypes)
            mType = Value
        End Set
    End Property

    Public Property UnitPrice As Decimal
        Get
            Return mUnitPrice
        End Get
        Set(ByVal value As Decimal)
            mUnitPrice = value
        End Set
    End Property

    Public Property Note As String
        Get
            Return mNote
        End Get
        Set(ByVal value As String)
            mNote = value
        End Set
    End Property

    Public Property Taxable As Boolean
        Get
            Return mTaxable
        End Get
        Set(ByVal value As Boolean)
            mTaxable = value
        End Set
    End Property

    Public Property State As ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal value As ObjectStates)
            mState = value
        End Set
    End Property

    Public Overrides Function ToString() As String

        ' The " - " separator appears only when both parts are non-empty; PartNumber "A12" with
        ' Description "Bolt" gives "A12 - Bolt", while only "Bolt" gives "Bolt".
        Return (mPartNumber & IIf((mPartNumber <> "" And mDescription <> ""), " - ", "") & mDescription).ToString.Trim

    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The row must contain all seven named columns. Each value goes through an xNullFunctions
    ''' helper, and the integer Type column is stored directly as the enum.
    ''' </summary>
    Public Sub New(dr As DataRow)

        mMaterialID = xNullFunctions.iNull(dr("MaterialID"))
        mPartNumber = xNullFunctions.sNull(dr("PartNumber"))
        mDescription = xNullFunctions.sNull(dr("Description"))
        mType = xNullFunctions.iNull(dr("Type"))
        mUnitPrice = xNullFunctions.decNull(dr("UnitPrice"))
        mNote = xNullFunctions.sNull(dr("Note"))
        mTaxable = xNullFunctions.bNull(dr("Taxable"))

    End Sub

    Private Function LoadDBParameters() As System.Data.OleDb.OleDbParameter()

        Dim lParams As New ArrayList
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mMaterialID, "@MaterialID"))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mPartNumber), "@PartNumber", ParameterDirection.Input, 50))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(mDescription), "@Description"))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mType), "@Type", ParameterDirection.Input, 100))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, xNullFunctions.decNull(mUnitPrice), "@UnitPrice"))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(mNote), "@Note"))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mTaxable), "@Taxable"))

        ' Every save is stamped with the RefID of the global current user.
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID"))
        lParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return lParams.ToArray(GetType(System.Data.OleDb.OleDbParameter))

    End Function

    Public Function Save(ByRef eMsg As String) As Boolean

        mParams = LoadDBParameters()
        ' On failure the user sees eMsg in a message box, and neither the ID nor State is changed.
        If Not DT.ExecuteSP("SaveMaterial", mParams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Only an unsaved record (ID 0 or less) takes the output value; for example, ID 0 with
        ' @NewID returned as 57 becomes 57, while an existing ID is kept.
        If mMaterialID <= 0 Then mMaterialID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value)
        mState = ObjectStates.NoChange
        Return True

    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean

        Dim mSQL As String = ""
        ' The object type, material ID and user RefID are joined into the SQL text as integers,
        ' each passed through iNull.
        mSQL = "EXEC DeleteObject " & xNullFunctions.iNull(ObjectTypes.Material, 1) & ", " & xNullFunctions.iNull(mMaterialID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
        eMsg = ""
        DT.ExecuteSQL(mSQL, eMsg, Nothing)

        ' Success is judged only by eMsg still being empty after the call; State and MaterialID
        ' are left unchanged.
        Return String.IsNullOrEmpty(eMsg)

    End Function

End Class
