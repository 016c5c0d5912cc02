' Holds one ACH payment plan and moves it to and from the database through Globals.DT. A plan is
' built either empty or from a DataRow, and the DataRow constructor then fills the posting-code
' and TAcct ID lists by querying with the plan's ID. Save writes the plan row through a
' parameterized stored procedure, takes a new ID from its output parameter, then rewrites both
' link lists in that order. Delete removes the plan by ID, and the one-time status is fetched from
' the database on every read rather than kept.
Imports AlmeVo
Imports SharedObjects

Public Class ACHPaymentPlan
    Private mID As Integer
    Private mUnitAccountID As Integer
    Private mACHDefinitionID As Integer
    Private mName As String
    Private mIsManual As Boolean
    Private mIsActive As Boolean
    Private mStartDate As Date
    Private mEndDate As Date
    Private mManualAmount As Decimal
    Private mDistribution As Decimal
    Private mState As AlmeVo.Enums.ObjectStates
    ''' <summary>
    ''' Both ID lists are filled by the DataRow constructor and written back by Save; setting either
    ''' property replaces the list object, so Save writes whatever list was last assigned.
    ''' </summary>
    Private mPostingCodeIDs As New ArrayList
    Private mTAcctIDS As New ArrayList
    ''' <summary>
    ''' New plans default to Recurring; the DataRow constructor only overrides this when the row
    ''' carries a PaymentPlanType column.
    ''' </summary>
    Private mType As Types = Types.Recurring
    ''' <summary>
    ''' Receives the status during each OneTimeStatus lookup; its initial value is only what it
    ''' holds before the first lookup.
    ''' </summary>
    Private mOneTimeStatus As OneTimeStatuses = OneTimeStatuses.AwaitingACHProcessing
    Private mOneTimeStatusText As String

    Public Enum Types
        Recurring
        OneTime
    End Enum

''' <summary>
''' OneTimeStatus reads an integer into this enum, so the values map by declared order, 0 for
''' AwaitingACHProcessing through 3 for Unknown.
''' </summary>
Public Enum OneTimeStatuses
    AwaitingACHProcessing
    Processed
    Committed
    Unknown
End Enum

''' <summary>
''' Runs the status procedure on every read, so callers that need the value several times should
''' keep it in a local variable.
''' </summary>
Public ReadOnly Property OneTimeStatus As OneTimeStatuses
    Get
        Dim nStatus As OneTimeStatuses
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC GetOneTimeACHPaymentStatus " & xNullFunctions.iNull(mID, 1, True)
        ' When the call reports success, mOneTimeStatus as it stands after the call is returned;
        ' when it fails, Unknown is returned and eMsg is dropped.
        If Globals.DT.SelectScalarInteger(sSQL, mOneTimeStatus, eMsg) Then
            nStatus = mOneTimeStatus
        Else
            nStatus = OneTimeStatuses.Unknown
        End If
        Return nStatus
    End Get
End Property

''' <summary>
''' Each read goes through OneTimeStatus, so it costs one database round trip as well.
''' </summary>
Public ReadOnly Property OneTimeStatusText As String
    Get
        Dim sTxt As String
        Select Case Me.OneTimeStatus
            Case OneTimeStatuses.AwaitingACHProcessing
                sTxt = "This payment has not been processed."
            Case OneTimeStatuses.Processed
                sTxt = "This payment has been processed, but not posted."
            Case OneTimeStatuses.Committed
                sTxt = "This payment has been posted to the owner's account."
            Case OneTimeStatuses.Unknown
                sTxt = "Unable to determine the status of this payment."
            ' Not reached by the four named values; any other integer yields an empty string.
            Case Else
                sTxt = ""
        End Select
        Return sTxt
    End Get
End Property


    Public Property Type As Types
        Get
            Return mType
        End Get
        Set(value As Types)
            mType = value
        End Set
    End Property

    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property UnitAccountID As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(value As Integer)
            mUnitAccountID = value
        End Set
    End Property

    Public Property ACHDefinitionID As Integer
        Get
            Return mACHDefinitionID
        End Get
        Set(value As Integer)
            mACHDefinitionID = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Public Property IsManual As Boolean
        Get
            Return mIsManual
        End Get
        Set(value As Boolean)
            mIsManual = value
        End Set
    End Property

    Public Property IsActive As Boolean
        Get
            Return mIsActive
        End Get
        Set(value As Boolean)
            mIsActive = value
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(value As Date)
            ' Drops the time of day, so a value at 14:30 is stored as midnight of the same day;
            ' EndDate below does the same.
            mStartDate = New Date(value.Year, value.Month, value.Day, 0, 0, 0)
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return mEndDate
        End Get
        Set(value As Date)
            mEndDate = New Date(value.Year, value.Month, value.Day, 0, 0, 0)
        End Set
    End Property

    Public Property ManualAmount As Decimal
        Get
            Return mManualAmount
        End Get
        Set(value As Decimal)
            mManualAmount = value
        End Set
    End Property

    Public Property Distribution As Decimal
        Get
            Return mDistribution
        End Get
        Set(value As Decimal)
            mDistribution = value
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

    Public Property PostingCodeIDs As ArrayList
        Get
            Return mPostingCodeIDs
        End Get
        Set(value As ArrayList)
            mPostingCodeIDs = value
        End Set
    End Property

    Public Property TAcctIDS As ArrayList
        Get
            Return mTAcctIDS
        End Get
        Set(value As ArrayList)
            mTAcctIDS = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mName
    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The fields are read from the row before the two loads because both loads query by mID.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mID = xNullFunctions.iNull(dr("ACHPaymentPlanID"))
        mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
        mACHDefinitionID = xNullFunctions.iNull(dr("ACHDefinitionID"))
        mName = xNullFunctions.sNull(dr("Name"))
        mIsManual = xNullFunctions.bNull(dr("IsManual"))
        mIsActive = xNullFunctions.bNull(dr("IsActive"))
        ' Dates from the row are stored as read, without the midnight truncation that the
        ' StartDate and EndDate setters apply.
        mStartDate = xNullFunctions.dNull(dr("StartDate"))
        mEndDate = xNullFunctions.dNull(dr("EndDate"))
        mManualAmount = xNullFunctions.decNull(dr("ManualAmount"))
        mDistribution = xNullFunctions.decNull(dr("Distribution"))
        ' Rows from queries without this column keep the Recurring default instead of raising a
        ' missing-column error.
        If dr.Table.Columns.Contains("PaymentPlanType") Then
            mType = xNullFunctions.iNull(dr("PaymentPlanType"))
        End If
        LoadPostingCodeIDs()
        LoadTAccts()
    End Sub

    Private Sub LoadPostingCodeIDs()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadPostingCodesForPaymentPlan " & xNullFunctions.iNull(mID, 1, True)
        Globals.DT.SelectFill(sSQL, "PC", ds, eMsg)
        ' Clearing first means a repeat load replaces the list rather than appending to it.
        mPostingCodeIDs.Clear()
        For Each dr As DataRow In ds.Tables("PC").Rows
            mPostingCodeIDs.Add(xNullFunctions.iNull(dr("PostingCodeID")))
        Next
    End Sub

    Private Sub LoadTAccts()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC [LoadTAcctsForPaymentPlan] " & xNullFunctions.iNull(mID, 1, True)
        Globals.DT.SelectFill(sSQL, "TA", ds, eMsg)
        ' Cleared for the same reason as the posting-code list, so each load replaces earlier
        ' contents.
        mTAcctIDS.Clear()
        For Each dr As DataRow In ds.Tables("TA").Rows
            mTAcctIDS.Add(xNullFunctions.iNull(dr("TAcctID")))
        Next
    End Sub


    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Return (New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ACHPaymentPlanID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mACHDefinitionID, "@ACHDefinitionID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mName), "@Name", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsManual, "@IsManual", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsActive, "@IsActive", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mStartDate), "@StartDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mEndDate), "@EndDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Decimal, mManualAmount, "@ManualAmount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Single, mDistribution, "@Distribution", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mType, "@PaymentPlanType", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }).ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Saves the plan row, then for each link list deletes all existing links and inserts one per
    ''' entry; with two posting codes and three TAccts that is 1 + 1 + 2 + 1 + 3 = 8 database calls.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim Parms() As OleDb.OleDbParameter = LoadDBParams()
        Dim sSQL As String = ""
        If Not Globals.DT.ExecuteSP("SaveACHPaymentPlan", Parms, eMsg) Then
            ' Only this first step shows a message box; later failures just return False with the
            ' text left in eMsg.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' A plan with no positive ID is treated as new and takes the ID the procedure returns, so
        ' the link calls below use the stored plan's ID.
        If mID <= 0 Then
            Me.ID = xNullFunctions.iNull(Parms(Parms.Length - 1).Value)
        End If
        ' Deleting before inserting makes the stored links match the list exactly, so entries
        ' removed from the list also disappear from the database.
        sSQL = "EXEC DeletePCToPPLinks " & xNullFunctions.iNull(mID, 1, True)
        ' Each link step returns at the first failure, leaving the plan row and any links already
        ' written in place.
        If Not Globals.DT.ExecuteSQL(sSQL, eMsg) Then Return False
        For i As Integer = 0 To mPostingCodeIDs.Count - 1
            sSQL = "EXEC SavePCToPPLink " & xNullFunctions.iNull(mID, 1, True) & ", " & xNullFunctions.iNull(mPostingCodeIDs(i), 1, True)
            If Not Globals.DT.ExecuteSQL(sSQL, eMsg) Then Return False
        Next

        sSQL = "EXEC DeleteTAcctToPPLinks " & xNullFunctions.iNull(mID, 1, True)
        If Not Globals.DT.ExecuteSQL(sSQL, eMsg) Then Return False
        For i As Integer = 0 To mTAcctIDS.Count - 1
            sSQL = "EXEC SaveTAcctToPPLink " & xNullFunctions.iNull(mID, 1, True) & ", " & xNullFunctions.iNull(mTAcctIDS(i), 1, True)
            If Not Globals.DT.ExecuteSQL(sSQL, eMsg) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sends the plan ID and the current user's RefID to the delete procedure and returns its
    ''' success flag, with any error text in eMsg.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC DeleteACHPaymentPlan " & xNullFunctions.iNull(mID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
        Return Globals.DT.ExecuteSQL(sSQL, eMsg)
    End Function


End Class
