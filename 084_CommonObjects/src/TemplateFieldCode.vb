''' <summary>
''' Describes one field code placed on a template: the code text, an optional prefix and suffix with
''' CR flags around each, size limits, an item count and order, text for an empty value, and an
''' image flag. An instance comes either empty from the default constructor, in state NoChange, or
''' from a DataRow, in state Modified. Save sends the fields to SaveTemplateFieldCode through DT,
''' takes the new ID from the trailing output parameter for unsaved records, and sets state to
''' Modified. Delete marks the database row IsDeleted instead of removing it.
''' </summary>
Public Class TemplateFieldCode

    Public Enum FieldCodeTypes
        Fixed
        Custom
    End Enum

    Public Enum ItemOrders
        Oldest
        Newest
    ' Names the 005 (Caliber) files use.
    Ascending = Oldest
    Descending = Newest
    End Enum

    Private mParams() As OleDb.OleDbParameter
    Private mID As Integer
    Private mTemplateID As Integer
    Private mFieldCodeID As Integer

    Private mFieldCode As FieldCode
    Private mFieldCodeType As FieldCodeTypes
    Private mCode As String

    ''' <summary>
    ''' The four CR flags and the prefix and suffix text are saved as Boolean and LongVarChar
    ''' parameters respectively.
    ''' </summary>
    Private mCRBeforePrefix As Boolean
    Private mPrefix As String
    Private mCRAfterPrefix As Boolean

    Private mCRBeforeSuffix As Boolean
    Private mFormatType As AlmeVo.Enums.FieldCodeFormatTypes
    Private mIsCustomField As Boolean = False
    Private mCFDataType As AlmeVo.Enums.CustomFieldTypes
    Private mSuffix As String
    Private mCRAfterSuffix As Boolean
    Private mMaxHeight As Integer

    Private mMaxWidth As Integer
    Private mItemCount As Integer
    Private mItemOrder As ItemOrders
    Private mBlankText As String
    ''' <summary>
    ''' Starts as NoChange; the DataRow constructor and a successful Save set it to Modified, and
    ''' the State property lets callers set any other value.
    ''' </summary>
    Private mState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.NoChange
    Private mIsImage As Boolean

    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property

    Public Property FieldCodeID As Integer
        Get
            Return mFieldCodeID
        End Get
        Set(value As Integer)
            mFieldCodeID = value
        End Set
    End Property

    Public Property FieldCode As FieldCode
        Get
            Return mFieldCode
        End Get
        Set(value As FieldCode)
            mFieldCode = value
        End Set
    End Property

    Public Property FieldCodeType As FieldCodeTypes
        Get
            Return mFieldCodeType
        End Get
        Set(value As FieldCodeTypes)
            mFieldCodeType = value
        End Set
    End Property

    Public Property Code As String
        Get
            Return mCode
        End Get
        Set(value As String)
            mCode = value
        End Set
    End Property

    Public Property CRBeforePrefix As Boolean
        Get
            Return mCRBeforePrefix
        End Get
        Set(value As Boolean)
            mCRBeforePrefix = value
        End Set
    End Property

    Public Property Prefix As String
        Get
            Return mPrefix
        End Get
        Set(value As String)
            mPrefix = value
        End Set
    End Property

    Public Property CRAfterPrefix As Boolean
        Get
            Return mCRAfterPrefix
        End Get
        Set(value As Boolean)
            mCRAfterPrefix = value
        End Set
    End Property

    Public Property CRBeforeSuffix As Boolean
        Get
            Return mCRBeforeSuffix
        End Get
        Set(value As Boolean)
            mCRBeforeSuffix = value
        End Set
    End Property

    Public Property FieldCodeFormatType As AlmeVo.Enums.FieldCodeFormatTypes
        Get
            Return mFormatType
        End Get
        Set(value As AlmeVo.Enums.FieldCodeFormatTypes)
            mFormatType = value
        End Set
    End Property

    Public Property IsCustomField As Boolean
        Get
            Return mIsCustomField
        End Get
        Set(value As Boolean)
            mIsCustomField = value
        End Set
    End Property

    Public Property CFDataType As AlmeVo.Enums.CustomFieldTypes
        Get
            Return mCFDataType
        End Get
        Set(value As AlmeVo.Enums.CustomFieldTypes)
            mCFDataType = value
        End Set
    End Property

    Public Property Suffix As String
        Get
            Return mSuffix
        End Get
        Set(value As String)
            mSuffix = value
        End Set
    End Property

    Public Property CRAfterSuffix As Boolean
        Get
            Return mCRAfterSuffix
        End Get
        Set(value As Boolean)
            mCRAfterSuffix = value
        End Set
    End Property

    Public Property MaxHeight As Integer
        Get
            Return mMaxHeight
        End Get
        Set(value As Integer)
            mMaxHeight = value
        End Set
    End Property

    Public Property MaxWidth As Integer
        Get
            Return mMaxWidth
        End Get
        Set(value As Integer)
            mMaxWidth = value
        End Set
    End Property

    Public Property ItemCount As Integer
        Get
            Return mItemCount
        End Get
        Set(value As Integer)
            mItemCount = value
        End Set
    End Property

    Public Property ItemOrder As ItemOrders
        Get
            Return mItemOrder
        End Get
        Set(value As ItemOrders)
            mItemOrder = value
        End Set
    End Property

    Public Property BlankText As String
        Get
            Return mBlankText
        End Get
        Set(value As String)
            mBlankText = value
        End Set
    End Property

    Public Property State As AlmeVo.Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(value As AlmeVo.Enums.ObjectStates)
            mState = value
        End Set
    End Property

    Public Property IsImage As Boolean
        Get
            Return mIsImage
        End Get
        Set(value As Boolean)
            mIsImage = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the code text, so list controls bound to these objects show Code; a
    ''' default-constructed instance returns Nothing until Code is set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mCode
    End Function

    ''' <summary>
    ''' Sets NoChange again, matching the field initializer, so a new empty instance reads as
    ''' unchanged.
    ''' </summary>
    Public Sub New()
        mState = AlmeVo.Enums.ObjectStates.NoChange
    End Sub

    ''' <summary>
    ''' All listed columns must exist, since DataRow.Item throws for an unknown name; FieldCodeType
    ''' and ItemOrder are assigned from integers, so a number with no matching member is still
    ''' stored as is.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        'all fields
        mID = AlmeVo.xNullFunctions.iNull(dr.Item("ID"))
        mTemplateID = AlmeVo.xNullFunctions.iNull(dr.Item("TemplateID"))
        mFieldCodeID = AlmeVo.xNullFunctions.iNull(dr.Item("FieldCodeID"))
        mFieldCodeType = AlmeVo.xNullFunctions.iNull(dr.Item("FieldCodeType"))
        mCode = AlmeVo.xNullFunctions.sNull(dr.Item("Code"))
        mCRBeforePrefix = AlmeVo.xNullFunctions.bNull(dr.Item("CRBeforePrefix"))
        mPrefix = AlmeVo.xNullFunctions.sNull(dr.Item("Prefix"))
        mCRAfterPrefix = AlmeVo.xNullFunctions.bNull(dr.Item("CRAfterPrefix"))
        mCRBeforeSuffix = AlmeVo.xNullFunctions.bNull(dr.Item("CRBeforeSuffix"))
        mSuffix = AlmeVo.xNullFunctions.sNull(dr.Item("Suffix"))
        mCRAfterSuffix = AlmeVo.xNullFunctions.bNull(dr.Item("CRAfterSuffix"))
        mMaxHeight = AlmeVo.xNullFunctions.iNull(dr.Item("MaxHeight"))
        mMaxWidth = AlmeVo.xNullFunctions.iNull(dr.Item("MaxWidth"))
        mItemCount = AlmeVo.xNullFunctions.iNull(dr.Item("ItemCount"))
        mItemOrder = AlmeVo.xNullFunctions.iNull(dr.Item("ItemOrder"))
        mBlankText = AlmeVo.xNullFunctions.sNull(dr.Item("BlankText"))
        mIsImage = AlmeVo.xNullFunctions.bNull(dr.Item("IsImage"))
        ' FormatType is optional: rows from a table without that column still load and leave
        ' FieldCodeFormatType at its default of 0.
        If dr.Table.Columns.Contains("FormatType") Then
            FieldCodeFormatType = AlmeVo.xNullFunctions.iNull(dr.Item("FormatType"))
        End If
        ' A row read from the database is marked Modified, the same state a successful Save
        ' leaves.
        mState = AlmeVo.Enums.ObjectStates.Modified

    End Sub

    Private Function LoadDBParameters() As OleDb.OleDbParameter()

        Return New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mFieldCodeID, "@FieldCodeID"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mFieldCodeType, "@FieldCodeType"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCRBeforePrefix, "@CRBeforePrefix"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, AlmeVo.xNullFunctions.sNull(mPrefix), "@Prefix"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCRAfterPrefix, "@CRAfterPrefix"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCRBeforeSuffix, "@CRBeforeSuffix"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, AlmeVo.xNullFunctions.sNull(mSuffix), "@Suffix"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCRAfterSuffix, "@CRAfterSuffix"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mMaxHeight, "@MaxHeight"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mMaxWidth, "@MaxWidth"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemCount, "@ItemCount"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemOrder, "@ItemOrder"),
                                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, AlmeVo.xNullFunctions.sNull(mBlankText), "@BlankText"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID"),
                                     AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}.ToArray(GetType(OleDb.OleDbParameter))

    End Function

    ''' <summary>
    ''' A False result from ExecuteSP shows a message box and returns False with eMsg from the call;
    ''' an exception returns False with its message in eMsg and shows no box.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean

        Try
            ' Parameters are rebuilt here so Save sends the current field values, not those from
            ' an earlier call.
            mParams = LoadDBParameters()
            If DT.ExecuteSP("SaveTemplateFieldCode", mParams, eMsg) = False Then

                MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Error")
                Return False
            End If

            ' Only an unsaved record adopts the output ID: mID 0 with @NewID coming back as 42
            ' gives mID 42, while a saved ID of 9 stays 9.
            If mID <= 0 Then
                mID = AlmeVo.xNullFunctions.iNull(mParams(mParams.Length - 1).Value)
            End If
            mState = AlmeVo.Enums.ObjectStates.Modified

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Soft-deletes by setting IsDeleted, LastModified from the server clock and ModifiedBy to the
    ''' current user's RefID; the integers are concatenated into the SQL text, and mState is left
    ''' unchanged.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean

        Dim SQL As String = ""

        SQL = "UPDATE TemplateFieldCodes SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE ID = " & AlmeVo.xNullFunctions.iNull(mID)
        Return DT.Update(SQL, eMsg)

    End Function

End Class
