' Holds one contact type's default delivery choice for a correspondence type as an integer mask,
' where 1 means mail and 2 means email. The DataRow constructor and Populate both load a row and
' split the mask into two Boolean flags with ReadBitMask. Callers then change the flags, and Save
' rebuilds the mask from them with SetBitMask before sending every field, plus gUsr.RefID, to the
' UpdateDefaultMailMatrixByType procedure.
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports SharedObjects.Globals.gFunc

Public Class MailMatrixDefaultByType
    ''' <summary>
    ''' Reads four columns. The DataRow indexer throws if any of them is missing from the row's
    ''' table.
    ''' </summary>
    Public Sub New(dr As DataRow)

        mID = iNull(dr("ID"), 0, True)
        mMailingMatrixType = iNull(dr("ContactType"), 0, True)
        mDefaultBitMask = iNull(dr("DefaultBitMask"), 0, True)
        mCorrespondenceTypeID = iNull(dr("CorrespondenceTypeID"), 0, True)
        ' Runs after the mask is read because it sets the flags and also cuts mDefaultBitMask down
        ' to 0 or 1 for masks 0 to 7.
        ReadBitMask()
    End Sub

    ''' <summary>
    ''' Builds a blank setting for a type that has no saved row. ID and the mask stay 0, and both
    ''' flags stay False because ReadBitMask is not called.
    ''' </summary>
    Public Sub New(typ As AlmeVo.Enums.MMContactDefaultTypes, correspondenceType As Integer)
        mMailingMatrixType = typ
        mCorrespondenceTypeID = correspondenceType
    End Sub

    ''' <summary>
    ''' The flags are rebuilt from the row's mask. Changed is
    ''' left as it was.
    ''' </summary>
    Public Sub Populate(dr As DataRow)
        mID = iNull(dr("ID"), 0, True)
        mMailingMatrixType = iNull(dr("ContactType"), 0, True)
        mDefaultBitMask = iNull(dr("DefaultBitMask"), 0, True)
        mCorrespondenceTypeID = iNull(dr("CorrespondenceTypeID"), 0, True)
        ReadBitMask()
    End Sub

#Region "Private Variables"

    Private mID As Integer = 0
    Private mMailingMatrixType As AlmeVo.Enums.MMContactDefaultTypes = 1 'enum
    Private mCorrespondenceTypeID As Integer = 0

    Private mDefaultBitMask As Integer = 0
    ''' <summary>
    ''' Starts True, so a freshly built or loaded object reports Changed. MailingMatrixDefault.Save
    ''' uses this flag to choose which settings it writes.
    ''' </summary>
    Private bChanged As Boolean = True
    Private mEmailDefault As Boolean = False
    Private mMailDefault As Boolean = False

#End Region

#Region "Public Properties"
    Public Property MailingMatrixContactType() As AlmeVo.Enums.MMContactDefaultTypes
        Get
            Return mMailingMatrixType
        End Get
        Set(ByVal Value As AlmeVo.Enums.MMContactDefaultTypes)
            mMailingMatrixType = Value
        End Set
    End Property

    Public ReadOnly Property Changed() As Boolean
        Get
            Return bChanged
        End Get
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            bChanged = True
            mID = Value
        End Set
    End Property
    Public Property CorrespondenceTypeID() As Integer
        Get
            Return mCorrespondenceTypeID
        End Get
        Set(ByVal Value As Integer)
            mCorrespondenceTypeID = Value
        End Set
    End Property


    Public Property DefaultBitMask() As Integer
        Get
            Return mDefaultBitMask
        End Get
        Set(ByVal Value As Integer)
            bChanged = True
            mDefaultBitMask = Value
            ' Decodes the value immediately, so reading the property back gives the remainder.
            ' Setting 3 turns both flags on and then returns 1. Setting 0 turns both
            ' flags off.
            ReadBitMask()
        End Set
    End Property
    Public Property MailDefault() As Boolean
        Get
            Return mMailDefault
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change raises Changed, so assigning the same value again does not mark
            ' the object for saving.
            If mMailDefault <> Value Then
                bChanged = True
            End If
            mMailDefault = Value
        End Set
    End Property

    Public Property EmailDefault() As Boolean
        Get
            Return mEmailDefault
        End Get
        Set(ByVal Value As Boolean)
            If mEmailDefault <> Value Then
                bChanged = True
            End If
            mEmailDefault = Value
        End Set
    End Property

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Clears both flags, then strips the mask from the top. A 4 is dropped without setting a flag,
    ''' a 2 turns email on, and a remainder of exactly 1 turns mail on. For example, 7 becomes 3
    ''' with email on, then 1 with mail on. A mask of 4 becomes 0 with both flags off.
    ''' </summary>
    Private Sub ReadBitMask()


        mEmailDefault = False
        mMailDefault = False
        If mDefaultBitMask >= 4 Then
            mDefaultBitMask -= 4
        End If
        If mDefaultBitMask >= 2 Then
            mEmailDefault = True
            mDefaultBitMask -= 2
        End If
        If mDefaultBitMask = 1 Then mMailDefault = True
    End Sub

    ''' <summary>
    ''' The mask is rebuilt only from the two flags, so a 4 read from the row is not written back.
    ''' Mail on with email off gives 1.
    ''' </summary>
    Private Sub SetBitMask()
        mDefaultBitMask = 0
        If mMailDefault Then mDefaultBitMask += 1
        If mEmailDefault Then mDefaultBitMask += 2


    End Sub

    ''' <summary>
    ''' OleDb binds parameters by position, so this order must match the procedure's parameter list.
    ''' The enum is sent as its integer value.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()

        Dim parms As New ArrayList
        parms.Add(BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, mCorrespondenceTypeID, "@CorrespondenceType", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, mMailingMatrixType, "@ContactType", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, mDefaultBitMask, "@DefaultBitMask", ParameterDirection.Input, 0))
        parms.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

        Return parms.ToArray(GetType(OleDb.OleDbParameter))

    End Function

    Public Function Save(ByRef eMsg As String) As Boolean

        Try
            ' The mask must be rebuilt before the parameters are built; otherwise a change made
            ' through MailDefault or EmailDefault would not reach the database.
            SetBitMask()
            If Not DT.ExecuteSP("[UpdateDefaultMailMatrixByType]", LoadDBParams, eMsg) Then
                ' A failed procedure call is shown in a message box. An exception only fills eMsg
                ' and shows nothing.
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If


        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region

End Class
