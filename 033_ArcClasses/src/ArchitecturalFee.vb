' Holds one architectural stage fee and saves it through stored procedures. Setters for the saved
' fields raise Changed only when the value actually differs. A fee constructed in code starts as
' changed, while one read from a DataRow starts clean. Save picks the base or client-override
' procedure by whether OverrideID is nonzero. On the override path it first creates a deleted
' placeholder base fee when FeeID is 0, so the override is sent with the returned fee key; each
' path then reads its new key from the last output parameter and clears Changed.
#Region " Arch Fee "

Imports AlmeVo
Imports AlmeVo.xNullFunctions

Public Class ArchitecturalFee
    Private mOverrideID As Integer = 0
    Private mClientID As Integer = 0
    Private mFeeID As Integer = 0
    Private mStageID As Integer = 0
    Private mProcessID As Integer = 0
    Private mAmount As Decimal = 0
    Private mDescription As String = ""
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    ''' <summary>
    ''' Tracks unsaved edits. Only the StageID, ProcessID, IsDeleted, Amount, Description and
    ''' FeeTypeID setters raise it, and each successful Save path clears it.
    ''' </summary>
    Private mChanged As Boolean = False
    Private mIsDeleted As Boolean = False
    ''' <summary>
    ''' PostingCodeID is neither read from a row nor sent to either procedure.
    ''' </summary>
    Private mPostingCodeID As Integer = 0
    Private mExcluded As Boolean = False

    Public Sub New()
        ' A fee built in code has never been saved, so it counts as changed.
        mChanged = True
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ' Excluded is read only together with the override columns. The fields below have no
        ' column check, so the row must contain each of them or DataRow.Item throws.
        If dr.Table.Columns.Contains("OverrideID") Then
            mOverrideID = iNull(dr.Item("OverrideID"))
            mExcluded = bNull(dr.Item("Excluded"))
        End If
        mFeeID = iNull(dr.Item("FeeID"))
        mStageID = iNull(dr.Item("StageID"))
        mProcessID = iNull(dr.Item("ProcessID"))
        mAmount = decNull(dr.Item("Amount"))
        mDescription = sNull(dr.Item("Description"))
        mFeeTypeID = iNull(dr.Item("FeeTypeID"))
        mFeeTypeName = sNull(dr.Item("FeeTypeName"))
        mChanged = False
    End Sub

    Property ClientID() As Integer
        Get
            ClientID = mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Property FeeID() As Integer
        Get
            FeeID = mFeeID
        End Get
        Set(ByVal Value As Integer)
            mFeeID = Value
        End Set
    End Property

    Property StageID() As Integer
        Get
            StageID = mStageID
        End Get
        Set(ByVal Value As Integer)
            ' Comparing before assigning means that setting the same value does not mark the fee
            ' as changed.
            If mStageID <> Value Then mChanged = True
            mStageID = Value
        End Set
    End Property

    Property ProcessID() As Integer
        Get
            ProcessID = mProcessID
        End Get
        Set(ByVal Value As Integer)
            If mProcessID <> Value Then mChanged = True
            mProcessID = Value
        End Set
    End Property

    Property OverrideID() As Integer
        Get
            OverrideID = mOverrideID
        End Get
        Set(ByVal Value As Integer)
            mOverrideID = Value

        End Set
    End Property

    Property IsDeleted() As Boolean
        Get
            IsDeleted = mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If mIsDeleted <> Value Then mChanged = True
            mIsDeleted = Value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Amount = mAmount
        End Get
        Set(ByVal Value As Decimal)
            If mAmount <> Value Then mChanged = True
            mAmount = Value
        End Set
    End Property
    Property Excluded() As Boolean
        Get
            Excluded = mExcluded
        End Get
        Set(ByVal Value As Boolean)
            mExcluded = Value

        End Set
    End Property
    Public Property Description() As String
        Get
            Description = mDescription
        End Get
        Set(ByVal Value As String)
            If mDescription <> Value Then mChanged = True
            mDescription = Value
        End Set
    End Property

    Public Property FeeTypeID() As Integer
        Get
            FeeTypeID = mFeeTypeID
        End Get
        Set(ByVal Value As Integer)
            If mFeeTypeID <> Value Then mChanged = True
            mFeeTypeID = Value
        End Set
    End Property

    Public Property FeeTypeName() As String
        Get
            FeeTypeName = mFeeTypeName
        End Get
        Set(ByVal Value As String)
            mFeeTypeName = Value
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

    Public Property Changed() As Boolean
        Get
            Changed = mChanged
        End Get
        Set(ByVal Value As Boolean)
            mChanged = Value
        End Set
    End Property

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' The Integer converts to Boolean, so any nonzero OverrideID takes the override path
            ' and 0 takes the base path.
            If mOverrideID Then
                ' With no base fee yet, a placeholder marked deleted is saved first, and the FeeID
                ' it returns is sent with the override.
                If mFeeID = 0 Then
                    Dim sParams = CType((New ArrayList From {
                        BuildParam.BuildParam(OleDb.OleDbType.Boolean, True, "@IsDeleted"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@FeeID", ParameterDirection.Output)
                    }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                    If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArchitecturalStageFeePlaceHolder]", sParams, erMsg) Then _
                        Return False

                    ' @FeeID is the only output parameter and sits last in sParams.
                    mFeeID = iNull(sParams(sParams.Length - 1).Value)
                End If

                Dim oParams = LoadOverrideDBParams()

                If Not Common_Objects.Globals.DT.ExecuteSP("[SaveClientArchitecturalStageFee]", oParams, erMsg) Then _
                    Return False

                ' Only the override key is updated here; FeeID keeps the value that was sent.
                mOverrideID = iNull(oParams(oParams.Length - 1).Value)
                mChanged = False
            Else
                Dim oParams = LoadDBParams()

                If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArchitecturalStageFee]", oParams, erMsg) Then _
                    Return False

                ' The base path returns the fee key in @NewID, the last parameter.
                mFeeID = iNull(oParams(oParams.Length - 1).Value)
                mChanged = False
            End If

        Catch Ex As Exception
            erMsg = Ex.Message
            Return False
        End Try

        Return True
    End Function

    Function LoadDBParams() As OleDb.OleDbParameter()
        Return CType((New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeID, "@FeeID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID"),
            BuildParam.BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeTypeID, "@FeeTypeID"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    Function LoadOverrideDBParams() As OleDb.OleDbParameter()
        Return CType((New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mOverrideID, "@OverrideID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeID, "@FeeID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID"),
            BuildParam.BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeTypeID, "@FeeTypeID"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mExcluded, "@Excluded"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

End Class
#End Region
