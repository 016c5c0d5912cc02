' Holds one matter record in memory, fills it from a DataRow and writes it back in two ways. Save
' turns every field into an ordered OleDb parameter array and passes it, with the name
' SaveiColligoMatter, to DT.ExecuteSP. When the object had no ID, Save then reads the last
' parameter, an output, back as the new ID. Delete leaves the fields alone and sends a
' parameterized UPDATE that flags the row with this ID as deleted and records who changed it and
' when. Status is kept as a number, and StatusText turns it into a label.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class Matter
    Private mID As Integer
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Private mMatterID As Integer
    Public Property MatterID() As Integer
        Get
            Return mMatterID
        End Get
        Set(ByVal value As Integer)
            mMatterID = value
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

    Private mClientID As Integer
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Private mFirmID As Integer
    Public Property FirmID() As Integer
        Get
            Return mFirmID
        End Get
        Set(ByVal value As Integer)
            mFirmID = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 1 for objects made with the empty constructor, which StatusText shows as Open; the
    ''' DataRow constructor overwrites it from the Status column.
    ''' </summary>
    Private mStatus As Integer = 1
    Public Property Status() As Integer
        Get
            Return mStatus
        End Get
        Set(ByVal value As Integer)
            mStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Only 2 and 3 have their own labels; every other number, including 0 and 1, falls through to
    ''' Open. Example: Status 2 gives Hold, and Status 7 gives Open.
    ''' </summary>
    Public ReadOnly Property StatusText() As String
        Get
            Select Case mStatus
                Case 2
                    Return "Hold"
                Case 3
                    Return "Closed"
                Case Else
                    Return "Open"
            End Select
        End Get
    End Property


    Private mLastAction As String = ""
    Public Property LastAction() As String
        Get
            Return mLastAction
        End Get
        Set(ByVal value As String)
            mLastAction = value
        End Set
    End Property

    Private mLastActionDate As Date
    Public Property LastActionDate() As Date
        Get
            Return mLastActionDate
        End Get
        Set(ByVal value As Date)
            mLastActionDate = value
        End Set
    End Property

    Private mNextAction As String = ""
    Public Property NextAction() As String
        Get
            Return mNextAction
        End Get
        Set(ByVal value As String)
            mNextAction = value
        End Set
    End Property

    Private mNextActionDate As Date
    Public Property NextActionDate() As Date
        Get
            Return mNextActionDate
        End Get
        Set(ByVal value As Date)
            mNextActionDate = value
        End Set
    End Property

    Private mMatterTypeID As Integer
    Public Property MatterTypeID() As Integer
        Get
            Return mMatterTypeID
        End Get
        Set(ByVal value As Integer)
            mMatterTypeID = value
        End Set
    End Property

    Private mMatterType As String
    Public Property MatterType() As String
        Get
            Return mMatterType
        End Get
        Set(ByVal value As String)
            mMatterType = value
        End Set
    End Property


    Private mTitle As String = ""
    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal value As String)
            mTitle = value
        End Set
    End Property

    Private mLongDescription As String = ""
    Public Property LongDescription() As String
        Get
            Return mLongDescription
        End Get
        Set(ByVal value As String)
            mLongDescription = value
        End Set
    End Property

    Private mStartDate As Date
    Public Property StartDate() As Date
        Get
            Return mStartDate
        End Get
        Set(ByVal value As Date)
            mStartDate = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the title, so anything that turns a Matter into text, such as a list control's
    ''' display, shows Title; this is an empty string for a new object.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mTitle
    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ' Each column is looked up by name, so a row missing any of these fifteen columns makes
        ' DataRow.Item throw and the object is not built; every value goes through the matching
        ' xNullFunctions helper with 0 and True as the further arguments.
        mID = xNullFunctions.iNull(dr.Item("ID"), 0, True)
        mMatterID = xNullFunctions.iNull(dr.Item("MatterID"), 0, True)
        mUnitAccountID = xNullFunctions.iNull(dr.Item("UnitAccountID"), 0, True)
        mClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
        mFirmID = xNullFunctions.iNull(dr.Item("FirmID"), 0, True)
        mStatus = xNullFunctions.iNull(dr.Item("Status"), 0, True)
        mLastAction = xNullFunctions.sNull(dr.Item("LastAction"), 0, True)
        mLastActionDate = xNullFunctions.dNull(dr.Item("LastActionDate"), 0, True)
        mNextAction = xNullFunctions.sNull(dr.Item("NextAction"), 0, True)
        mNextActionDate = xNullFunctions.dNull(dr.Item("NextActionDate"), 0, True)
        mMatterTypeID = xNullFunctions.iNull(dr.Item("MatterTypeID"), 0, True)
        mMatterType = xNullFunctions.sNull(dr.Item("MatterType"), 0, True)
        mTitle = xNullFunctions.sNull(dr.Item("Title"), 0, True)
        mLongDescription = xNullFunctions.sNull(dr.Item("LongDescription"), 0, True)
        mStartDate = xNullFunctions.dNull(dr.Item("StartDate"), 0, True)
    End Sub

    ''' <summary>
    ''' Builds the parameters in a fixed order; OleDb binds parameters by position rather than by
    ''' name, so this order must match the parameter list the call expects and the @ names are only
    ''' labels.
    ''' </summary>
    Private Function LoadDBParameters() As OleDbParameter()
        Dim prms As New ArrayList
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mMatterID, "@MatterID", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mFirmID, "@FirmID", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mStatus, "@Status", ParameterDirection.Input, 0))
        ' The two action texts pass through sNull again before they are sent; Title is the only
        ' text parameter given a size, 200.
        prms.Add(BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(mLastAction, 0, True), "@LastAction", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Date, mLastActionDate, "@LastActionDate", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(mNextAction, 0, True), "@NextAction", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Date, mNextActionDate, "@NextActionDate", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, mMatterTypeID, "@MatterTypeID", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.VarChar, mTitle, "@Title", ParameterDirection.Input, 200))
        prms.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mLongDescription, "@LongDescription", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
        ' The user value is read from gUsr.RefID at save time, not from any field of the matter.
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ' Output slot for the new key. It must stay last because Save reads it as prms(prms.Length
        ' - 1); with these 16 entries that is index 15.
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return prms.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' On failure, Save shows eMsg in a message box and also returns False, so the caller gets both
    ''' a warning on screen and the text.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim prms() As OleDbParameter
        prms = LoadDBParameters()
        If Not DT.ExecuteSP("SaveiColligoMatter", prms, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a new matter (ID 0) takes the output value, and an existing ID is never
            ' replaced. Example: if a new matter's save returns 42 in @NewID, ID becomes 42, and a
            ' second Save then sends @ID 42.
            If mID = 0 Then mID = CInt(prms(prms.Length - 1).Value)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Soft delete: the row stays and only its flags change. The object's own fields, including ID,
    ''' are left as they were, and unlike Save a failure returns False without a message box.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        Dim prms As New List(Of OleDbParameter)


        ' The ? placeholders are positional, so the ModifiedBy parameter must be added before the
        ' ID parameter below; GETDATE() takes the timestamp on the database server.
        sSQL = "UPDATE iColligoMatters " &
                "SET IsDeleted = 1, " &
                "LastModified = GETDATE(), " &
                "ModifiedBy = ? " &
                "WHERE ID = ?"
        ' Both values go through iNull with 1 as the second argument, unlike the 0 used everywhere
        ' else in this class.
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(gUsr.RefID, 1, True), "@ModifiedBy", ParameterDirection.Input, 0))
        prms.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(mID, 1, True), "@ID", ParameterDirection.Input, 0))

        If Not DT.ExecuteSQL(sSQL, eMsg, prms) Then
            Return False
        End If

        Return True
    End Function
End Class
