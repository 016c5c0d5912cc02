' Maps three kinds of directory record (an opt-out entry, a division and a division's user)
' between database rows and objects. Each class can be built from a DataRow, whose columns are
' read through the xNullFunctions helpers. DirectoryOptOutXXX and Division save themselves by
' building an ordered OleDb parameter array and passing it to DT.ExecuteSP with a stored procedure
' name. The last parameter in each array is the @NewID output, which is read back after the call
' to give a new record its ID. Division.LoadUsers runs a query and turns each returned row into a
' DivisionUser in the Users list.
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports CaliberData

Public Class DirectoryOptOutXXX

#Region "Properties"

    Private mParams() As OleDb.OleDbParameter

    Private mOptOutID As Integer
    Property OptOutID() As Integer
        Get
            Return mOptOutID
        End Get
        Set(value As Integer)
            mOptOutID = value
        End Set
    End Property

    Private mRefType As AlmeVo.Enums.ObjectTypes
    Property RefType() As AlmeVo.Enums.ObjectTypes
        Get
            Return mRefType
        End Get
        Set(value As AlmeVo.Enums.ObjectTypes)
            mRefType = value
        End Set
    End Property

    Private mRefID As Integer
    Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(value As Integer)
            mRefID = value
        End Set
    End Property

    Private mContactGroupID As Integer
    Property ContactGroupID() As Integer
        Get
            Return mContactGroupID
        End Get
        Set(value As Integer)
            mContactGroupID = value
        End Set
    End Property

    Private mColumnName As String
    Property ColumnName() As String
        Get
            Return mColumnName
        End Get
        Set(value As String)
            mColumnName = value
        End Set
    End Property

    Private mOptOutEntirely As Boolean
    Property OptOutEntirely() As Boolean
        Get
            Return mOptOutEntirely
        End Get
        Set(value As Boolean)
            mOptOutEntirely = value
        End Set
    End Property

    Private mOptOutType As OptOutTypes
    Property OptOutType() As OptOutTypes
        Get
            Return mOptOutType
        End Get
        Set(value As OptOutTypes)
            mOptOutType = value
        End Set
    End Property


#End Region

#Region "Constructors"


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads an existing opt-out from a row. The row must have all seven named columns, because
    ''' each one is indexed directly with no Contains check.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mOptOutID = xNullFunctions.iNull(dr("OptOutID"), 0)
        mRefType = xNullFunctions.iNull(dr("RefType"))
        mRefID = xNullFunctions.iNull(dr("RefID"))
        mContactGroupID = xNullFunctions.iNull(dr("ContactGroupID"))
        mColumnName = xNullFunctions.sNull(dr("ColumnName"))
        mOptOutEntirely = xNullFunctions.bNull(dr("OptOutEntirely"))
        mOptOutType = xNullFunctions.iNull(dr("OptOutType"))
    End Sub

    Public Sub New(
        _RefType As AlmeVo.Enums.ObjectTypes,
        _RefID As Integer,
        _ContactGroupID As Integer,
        _ColumnName As String,
        _OptOutEntirely As Boolean,
        optOutType As OptOutTypes)

        ' An OptOutID of 0 marks the object as unsaved, so SaveOPtOuts will take the ID returned
        ' through @NewID.
        mOptOutID = 0
        mRefType = _RefType
        mRefID = _RefID
        mContactGroupID = _ContactGroupID
        mColumnName = _ColumnName
        mOptOutEntirely = _OptOutEntirely
        mOptOutType = optOutType
    End Sub

#End Region

#Region "Methods"


    Private Function LoadDBParams() As OleDb.OleDbParameter()
        'Add parameter data to an array 
        'The stored procedure must contain the same number of parameters in which the order and type must match
        Dim alParams As New ArrayList

        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mOptOutID, "@ID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mContactGroupID, "@ContactGroupID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mColumnName, "@ColumnName", ParameterDirection.Input, 50))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mOptOutType, "@OptOutType", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOptOutEntirely, "@OptOutEntirely", ParameterDirection.Input, 0))
        ' The output slot starts at 0; the procedure's value replaces it after execution.
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))


        Return alParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Private Function LoadDBParamsDelete() As OleDb.OleDbParameter()
        'Add parameter data to an array 
        'The stored procedure must contain the same number of parameters in which the order and type must match
        Dim alParams As New ArrayList

        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mOptOutID, "@ID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mContactGroupID, "@ContactGroupID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mColumnName, "@ColumnName", ParameterDirection.Input, 50))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOptOutEntirely, "@OptOutEntirely", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))


        Return alParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns False with eMsg set when the procedure call returns False or throws. Otherwise it
    ''' returns True and fills in a generated ID for a new record.
    ''' </summary>
    Function SaveOPtOuts(ByRef eMsg As String) As Boolean
        Try
            eMsg = ""
            mParams = LoadDBParams()
            If Not DT.ExecuteSP("SaveDirectoryOptOut", mParams, eMsg) Then
                Return False
            Else
                ' Only unsaved records (ID 0 or less) take the output value. An existing ID is
                ' left alone even though @NewID is still sent. For example, with ID 0 and @NewID
                ' coming back as 42, OptOutID becomes 42.
                If mOptOutID <= 0 Then
                    mOptOutID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value, 0)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one raised inside the parameter builders, is turned into a
            ' False result with the message text, so callers only need to check the return value.
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Nothing is returned, so the only result a caller can see is the text the call leaves in
    ''' eMsg. eMsg is cleared first, so empty text after the call means no message was reported.
    ''' </summary>
    Public Sub Delete(ByRef eMsg As String)
        eMsg = ""
        mParams = LoadDBParamsDelete()
        DT.ExecuteSP("DeleteDirectoryOptOut", mParams, eMsg)
    End Sub

#End Region

End Class


''' <summary>
''' A node in a division hierarchy, linked upward through ParentID. It loads from a row, saves
''' through SaveDivision, deletes through an EXEC DeleteObject statement and lists its users on
''' demand.
''' </summary>
Public Class Division

#Region "Properties"

    Private mDivisionID As Integer = 0
    Public Property DivisionID() As Integer
        Get
            Return mDivisionID
        End Get
        Set(ByVal Value As Integer)
            mDivisionID = Value
        End Set
    End Property

    Private mName As String = ""
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property


    Private mDivisionType As Integer = 0
    Public Property DivisionType() As Integer
        Get
            Return mDivisionType
        End Get
        Set(ByVal Value As Integer)
            mDivisionType = Value
        End Set
    End Property

    Private mDivisionTypeText As String = ""
    Public Property DivisionTypeText() As String
        Get
            Return mDivisionTypeText
        End Get
        Set(ByVal Value As String)
            mDivisionTypeText = Value
        End Set
    End Property


    Private mParentID As Integer = 0
    Public Property ParentID() As Integer
        Get
            Return mParentID
        End Get
        Set(ByVal Value As Integer)
            mParentID = Value
        End Set
    End Property


    ''' <summary>
    ''' Starts empty and is replaced wholesale by LoadUsers, so a reference taken before LoadUsers
    ''' runs will not see the loaded users.
    ''' </summary>
    Private mUsers As New ArrayList
    Public Property Users() As ArrayList
        Get
            Return mUsers
        End Get
        Set(Value As ArrayList)
            mUsers = Value
        End Set
    End Property

    Private mMainModule As AlmeVo.Enums.CaliberMainModules = 0
    Public Property MainModule() As AlmeVo.Enums.CaliberMainModules
        Get
            Return mMainModule
        End Get
        Set(ByVal Value As AlmeVo.Enums.CaliberMainModules)
            mMainModule = Value
        End Set
    End Property

    Private mDivisions As New ArrayList
    Public Property Divisions() As ArrayList
        Get
            Return mDivisions
        End Get
        Set(Value As ArrayList)
            mDivisions = Value
        End Set
    End Property

    Private mClients As New ArrayList
    Public Property Clients() As ArrayList
        Get
            Return mClients
        End Get
        Set(Value As ArrayList)
            mClients = Value
        End Set
    End Property

    Private mNodeKey As String
    Public Property NodeKey() As String
        Get
            Return mNodeKey
        End Get
        Set(ByVal Value As String)
            mNodeKey = Value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        Return mName
    End Function

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' DivisionID, Name and ParentID are required columns. The three optional ones are read only if
    ''' the result set has them, so narrower queries can still build a Division. Absent columns keep
    ''' their defaults of 0 or "".
    ''' </summary>
    Public Sub New(dr As DataRow)
        mDivisionID = xNullFunctions.iNull(dr("DivisionID"))
        mName = xNullFunctions.sNull(dr("Name"))
        mParentID = xNullFunctions.iNull(dr("ParentID"))
        If dr.Table.Columns.Contains("DivisionType") Then
            mDivisionType = xNullFunctions.iNull(dr("DivisionType"))
        End If
        If dr.Table.Columns.Contains("DivisionTypeText") Then
            mDivisionTypeText = xNullFunctions.sNull(dr("DivisionTypeText"))
        End If
        If dr.Table.Columns.Contains("MainModule") Then
            mMainModule = xNullFunctions.iNull(dr("MainModule"))
        End If
    End Sub

#End Region

#Region "Save/Delete Methods"

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        'Add parameter data to an array 
        'The stored procedure must contain the same number of parameters in which the order and type must match
        Dim alParams As New ArrayList
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDivisionID, "@DivisionID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mParentID, "@ParentID", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDivisionType, "@DivisionType", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mMainModule, "@MainModule", ParameterDirection.Input, 0))
        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return alParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Shows a message box on failure before returning False, so it is meant for interactive use.
    ''' It has no Try block, so exceptions from the parameter builders or the call reach the caller.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim params() As OleDb.OleDbParameter = LoadDBParams()

        If Not DT.ExecuteSP("SaveDivision", params, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' --=Set the objects ID after saving the object=--
            If mDivisionID <= 0 Then
                ' As with opt-outs, only an unsaved division (ID 0 or less) adopts the output
                ' value, for example going from 0 to the returned new key.
                mDivisionID = iNull(params(params.Length - 1).Value)
            End If

            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns False when ExecuteSQL fails, with its error text in erMsg.
    ''' </summary>
    Public Function Delete(ByRef erMsg As String) As Boolean
        Dim Emsg As String = ""
        Dim sSql As String = ""
        ' Builds the statement text by concatenation: the Division object type, this division's ID
        ' and the current user's RefID. The result goes to DT.ExecuteSQL, whose returned status
        ' decides the result and whose message is copied to erMsg.
        sSql = "EXEC DeleteObject " & ObjectTypes.Division & ", " & iNull(mDivisionID, 1) & ", " & iNull(gUsr.RefID, 1)
        If Not DT.ExecuteSQL(sSql, Emsg, Nothing) Then
            erMsg = Emsg
            Return False
        End If
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Reloads Users from the LoadDivisionUsers procedure for the current DivisionID, creating one
    ''' DivisionUser per returned row. A result with zero rows leaves an empty list.
    ''' </summary>
    Public Sub LoadUsers()
        Dim ds As New DataSet
        Dim emsg = ""
        ' The list is replaced before the query runs, so if the query fails, Users is left empty
        ' rather than holding the old entries.
        mUsers = New ArrayList
        Dim strSQL = "EXEC LoadDivisionUsers " & iNull(mDivisionID, 1)
        DT.SelectFill(strSQL, "Users", ds, emsg)
        ' A missing Users table is treated as a failure, and the message text from SelectFill is
        ' raised as an ApplicationException. Callers must catch it.
        If ds.Tables("Users") Is Nothing Then
            Throw New ApplicationException(emsg)
        End If
        For Each dr As DataRow In ds.Tables("Users").Rows
            Dim user As New DivisionUser(dr)
            mUsers.Add(user)
        Next
    End Sub


End Class
''' <summary>
''' One user row within a division. Reassignment to another division is recorded separately in
''' NewDivisionID, and the Changed flag records when that happens.
''' </summary>
Public Class DivisionUser

#Region "Properties"
    Private mUserID As Integer = 0
    Public Property UserID() As Integer
        Get
            Return mUserID
        End Get
        Set(ByVal Value As Integer)
            mUserID = Value
        End Set
    End Property

    Private mDivisionID As Integer = 0
    Public Property DivisionID() As Integer
        Get
            Return mDivisionID
        End Get
        Set(ByVal Value As Integer)
            mDivisionID = Value
        End Set
    End Property

    Private mLastName As String = ""
    Public Property LastName() As String
        Get
            Return mLastName
        End Get
        Set(ByVal Value As String)
            mLastName = Value
        End Set
    End Property


    Private mFirstName As String = ""
    Public Property FirstName() As String
        Get
            Return mFirstName
        End Get
        Set(ByVal Value As String)
            mFirstName = Value
        End Set
    End Property

    Private mEmail As String = ""
    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(ByVal Value As String)
            mEmail = Value
        End Set
    End Property

    Private mPhone As String = ""
    Public Property Phone() As String
        Get
            Return mPhone
        End Get
        Set(ByVal Value As String)
            mPhone = Value
        End Set
    End Property

    Private mNewDivisionID As Integer = 0
    Public Property NewDivisionID() As Integer
        Get
            Return mNewDivisionID
        End Get
        Set(ByVal Value As Integer)
            ' Marks a change even when the value stays 0, if the user currently belongs to a
            ' division. For example, with DivisionID 5 and NewDivisionID 0, setting 0 sets
            ' Changed. Setting 3 from 0 sets it through the next check.
            If mNewDivisionID = 0 And mDivisionID <> 0 And Value = 0 Then
                mChanged = True
            End If
            If mNewDivisionID <> Value Then
                mChanged = True
            End If
            mNewDivisionID = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the NewDivisionID setter sets this flag, and nothing in this file clears it, so it
    ''' stays True once set.
    ''' </summary>
    Private mChanged As Boolean = False
    Public ReadOnly Property Changed() As Boolean
        Get
            Return mChanged
        End Get
    End Property

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Gives "Last, First" when both names are present, for example "Smith, Ann". With only a last
    ''' name it gives that name. Otherwise it gives the first name, which is "" when both names are
    ''' empty.
    ''' </summary>
    Public Overrides Function ToString() As String
        If mLastName <> "" And mFirstName <> "" Then
            Return mLastName + ", " + mFirstName
        ElseIf mLastName <> "" Then
            Return mLastName
        Else
            Return mFirstName
        End If
    End Function

#End Region


#Region "Constructors"

    ''' <summary>
    ''' The user ID is taken from the EmployeeID column, and all six columns must be present.
    ''' NewDivisionID is left at 0 and Changed at False.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mUserID = xNullFunctions.iNull(dr("EmployeeID"))
        mLastName = xNullFunctions.sNull(dr("LastName"))
        mFirstName = xNullFunctions.sNull(dr("FirstName"))
        mEmail = xNullFunctions.sNull(dr("Email"))
        mPhone = xNullFunctions.sNull(dr("Phone"))
        mDivisionID = xNullFunctions.iNull(dr("DivisionID"))
    End Sub

#End Region

End Class
