' Holds one task type's settings: ID, name, description, flags, three display colors and three
' override colors. They are loaded from a DataRow and written back through the SaveTaskType stored
' procedure. The row constructor reads optional columns only when they exist, so rows from
' different queries can be used and absent values keep the field defaults. Colors travel as ARGB
' integers in both directions. Save builds its parameters with GatherParams, and for a new record
' (TypeID 0) it takes the generated ID from the last, output parameter.
Imports CaliberData
Imports AlmeVo
Imports SharedObjects

Public Class TaskType
    Private mTypeID As Integer = 0
    Private mTypeName As String = ""
    Private mTypeDesc As String = ""
    Private mSystemType As Boolean = False
    Private mIsDeleted As Boolean = False
    Private mDisplay As Boolean = True
    Private mNameColor As Color = Color.White
    Private mTextColor As Color = Color.White
    ''' <summary>
    ''' Used when the row has no BackgroundColor column or stores 0 there.
    ''' </summary>
    Private mBackgroundColor As Color = Color.FromArgb(57, 81, 133)
    ''' <summary>
    ''' The three override colors have no initializer, so they stay Color.Empty unless the row
    ''' supplies a nonzero value. GatherParams does not include them, so Save never writes them.
    ''' </summary>
    Private mOverrideNameColor As Color
    Private mOverrideTextColor As Color
    Private mOverrideBackgroundColor As Color
    Private mIsLocked As Boolean = False
    Private mIsDefault As Boolean = False

    Property TypeID As Integer
        Get
            Return mTypeID
        End Get
        Set(value As Integer)
            mTypeID = value
        End Set
    End Property

    Property TypeName As String
        Get
            Return mTypeName
        End Get
        Set(value As String)
            mTypeName = value
        End Set
    End Property

    Property TypeDesc As String
        Get
            Return mTypeDesc
        End Get
        Set(value As String)
            mTypeDesc = value
        End Set
    End Property

    Property SystemType As Boolean
        Get
            Return mSystemType
        End Get
        Set(value As Boolean)
            mSystemType = value
        End Set
    End Property

    Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    ''' <summary>
    ''' There is no setter: the value is True for a parameterless instance and comes only from
    ''' ShowInCaliber when built from a row.
    ''' </summary>
    ReadOnly Property Display As Boolean
        Get
            Return mDisplay
        End Get
    End Property

    Property NameColor As Color
        Get
            Return mNameColor
        End Get
        Set(value As Color)
            mNameColor = value
        End Set
    End Property

    Property TextColor As Color
        Get
            Return mTextColor
        End Get
        Set(value As Color)
            mTextColor = value
        End Set
    End Property

    Property BackgroundColor As Color
        Get
            Return mBackgroundColor
        End Get
        Set(value As Color)
            mBackgroundColor = value
        End Set
    End Property

    Property OverrideNameColor As Color
        Get
            Return mOverrideNameColor
        End Get
        Set(value As Color)
            mOverrideNameColor = value
        End Set
    End Property

    Property OverrideTextColor As Color
        Get
            Return mOverrideTextColor
        End Get
        Set(value As Color)
            mOverrideTextColor = value
        End Set
    End Property

    Property OverrideBackgroundColor As Color
        Get
            Return mOverrideBackgroundColor
        End Get
        Set(value As Color)
            mOverrideBackgroundColor = value
        End Set
    End Property

    ''' <summary>
    ''' Comes only from the optional IsLocked column and is not among the saved parameters.
    ''' </summary>
    ReadOnly Property IsLocked As Boolean
        Get
            Return mIsLocked
        End Get
    End Property

    Property IsDefault As Boolean
        Get
            Return mIsDefault
        End Get
        Set(value As Boolean)
            mIsDefault = value
        End Set
    End Property

    ''' <summary>
    ''' A default type is marked with a leading asterisk, so "Bug" with IsDefault becomes "*Bug". An
    ''' empty name falls back to "TaskType".
    ''' </summary>
    Public Overrides Function ToString() As String
        If mTypeName <> "" Then
            If mIsDefault Then
                Return "*" & mTypeName
            End If
            Return mTypeName
        Else
            Return "TaskType"
        End If
    End Function

    ''' <summary>
    ''' Keeps every field default. TypeID 0 is what makes Save copy back the generated ID.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' TypeID, TypeName, TypeDesc, SystemType and ShowInCaliber are read without a Columns.Contains
    ''' check, so a row lacking any of them makes the DataRow indexer throw.
    ''' </summary>
    Sub New(dr As DataRow)
        mTypeID = iNull(dr("TypeID"))
        mTypeName = sNull(dr("TypeName"))
        mTypeDesc = sNull(dr("TypeDesc"))
        mSystemType = bNull(dr("SystemType"))

        ' IsDeleted is checked before TypeIsDeleted. If neither column exists, the flag stays
        ' False.
        If dr.Table.Columns.Contains("IsDeleted") Then
            mIsDeleted = bNull(dr("IsDeleted"))
        ElseIf dr.Table.Columns.Contains("TypeIsDeleted") Then
            mIsDeleted = bNull(dr("TypeIsDeleted"))
        End If

        ' A stored 0 means no color and keeps the default. Because of this, fully transparent
        ' black, whose ARGB value is 0, can never be loaded here.
        If dr.Table.Columns.Contains("NameColor") AndAlso iNull(dr("NameColor")) <> 0 Then
            mNameColor = Color.FromArgb(iNull(dr("NameColor")))
        End If

        If dr.Table.Columns.Contains("TextColor") AndAlso iNull(dr("TextColor")) <> 0 Then
            mTextColor = Color.FromArgb(iNull(dr("TextColor")))
        End If

        If dr.Table.Columns.Contains("BackgroundColor") AndAlso iNull(dr("BackgroundColor")) <> 0 Then
            mBackgroundColor = Color.FromArgb(iNull(dr("BackgroundColor")))
        End If

        If dr.Table.Columns.Contains("OverrideNameColor") AndAlso iNull(dr("OverrideNameColor")) <> 0 Then
            mOverrideNameColor = Color.FromArgb(iNull(dr("OverrideNameColor")))
        End If

        If dr.Table.Columns.Contains("OverrideTextColor") AndAlso iNull(dr("OverrideTextColor")) <> 0 Then
            mOverrideTextColor = Color.FromArgb(iNull(dr("OverrideTextColor")))
        End If

        If dr.Table.Columns.Contains("OverrideBackgroundColor") AndAlso iNull(dr("OverrideBackgroundColor")) <> 0 Then
            mOverrideBackgroundColor = Color.FromArgb(iNull(dr("OverrideBackgroundColor")))
        End If

        If dr.Table.Columns.Contains("IsLocked") Then
            mIsLocked = bNull(dr("IsLocked"))
        End If

        If dr.Table.Columns.Contains("IsDefault") Then
            mIsDefault = bNull(dr("IsDefault"))
        End If
        ' This is read last and unconditionally, after all the optional columns.
        mDisplay = bNull(dr("ShowInCaliber"))
    End Sub

    Private Function GatherParams() As OleDb.OleDbParameter()
        Dim paramList As New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mTypeID, "@TypeID"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mTypeName, "@TypeName"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mTypeDesc, "@TypeDesc"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSystemType, "@SystemType"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mNameColor.ToArgb(), "@NameColor"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mTextColor.ToArgb(), "@TextColor"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mBackgroundColor.ToArgb(), "@BackgroundColor"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDefault, "@IsDefault"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }
        ' ArrayList.ToArray with a type argument produces an array of that element type. This
        ' gives ExecuteSP a typed parameter array.
        Return paramList.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns False when ExecuteSP reports failure (erMsg is whatever it set) or when anything
    ''' throws. Returns True otherwise.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim db As New CaliberData.Data
            Dim [paramArray] As OleDb.OleDbParameter() = GatherParams()
            If Not db.ExecuteSP("[SaveTaskType]", [paramArray], erMsg) Then
                Return False
            End If
            ' Existing records keep their ID. For a new one, an output of 42 sets TypeID to 42, so
            ' a later Save sends 42 instead of 0.
            If mTypeID = 0 Then
                mTypeID = iNull([paramArray]([paramArray].Length - 1).Value)
            End If
        Catch ex As Exception
            ' This stores the full exception text, including the stack trace, not just the
            ' message.
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
End Class
