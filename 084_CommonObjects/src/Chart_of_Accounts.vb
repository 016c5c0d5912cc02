' Models a late-fee exception for a unit account and a general-purpose list item. AccountException
' is filled from a DataRow plus the "Link" table of the same DataSet, which supplies the billing
' record IDs tied to the exception. GetDGParams turns the exception into display values. Save
' writes it through stored procedures: it clears old links when an ID exists, saves the record,
' reads the resulting ID from the last parameter, then writes one link per billing record ID.
' ListItem pairs display text with a value and two tags, and returns the text from ToString.
Imports System.Data.OleDb
Imports Newtonsoft.Json 'JsonFile  https://www.newtonsoft.com/json
Imports Caliber.Base

#Region " Structures "
#End Region

#Region " Classes "
''' <summary>
''' Exception record whose ID, end date, flags and billing record list are persisted by Save;
''' mLFEXID links the record row to its billing record rows.
''' </summary>
Public Class AccountException
    Private mExType As AlmeVo.Enums.ExceptionTypes = AlmeVo.Enums.ExceptionTypes.nothing
    Private mLFEXID As Int32 = 0
    Private mUnitAccountID As Int32 = 0
    Private mEndDate As Date
    Private mReason As String = ""
    Private mIsDeleted As Boolean = False
    Private mDelinquency As Boolean = False
    Private mInterest As Boolean = False
    ''' <summary>
    ''' Stays Nothing until the BillingRecordIDS getter first runs; Save checks this field directly,
    ''' so a list that was never touched writes no links.
    ''' </summary>
    Private mBillingRecordIDS As ArrayList
    Private mExceptionTypeString As String
    Private mInfo As String

    ''' <summary>
    ''' Only read or written through the State property and Clone; no method in this class changes
    ''' it.
    ''' </summary>
    Private _State As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.NoChange


#Region " Properties "
    Public Property ExceptionTypeString() As String
        Get
            Return mExceptionTypeString
        End Get
        Set(ByVal Value As String)
            mExceptionTypeString = Value
        End Set
    End Property

    Public Property Info() As String
        Get
            Return mInfo
        End Get
        Set(ByVal Value As String)
            mInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter creates an empty list on first read, so callers can Add without a null check. The
    ''' setter stores the caller's list itself, so later changes to that list show up here.
    ''' </summary>
    Public Property BillingRecordIDS() As ArrayList
        Get
            If mBillingRecordIDS Is Nothing Then mBillingRecordIDS = New ArrayList
            Return mBillingRecordIDS
        End Get
        Set(ByVal Value As ArrayList)
            mBillingRecordIDS = Value
        End Set
    End Property

    Public Property ExceptionType() As AlmeVo.Enums.ExceptionTypes
        Get
            Return mExType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ExceptionTypes)
            mExType = Value
        End Set
    End Property

    Public Property EndDate() As Date
        Get
            Return mEndDate
        End Get
        Set(ByVal Value As Date)
            mEndDate = Value
        End Set
    End Property

    Public Property Deleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Property ID() As Int32
        Get
            Return mLFEXID
        End Get
        Set(ByVal Value As Int32)
            mLFEXID = Value
        End Set
    End Property

    Public Property Reason() As String
        Get
            Return mReason
        End Get
        Set(ByVal Value As String)
            mReason = Value
        End Set
    End Property

    Public Property UnitAccountID() As Int32
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Int32)
            mUnitAccountID = Value
        End Set
    End Property

    Public Property Delinquency() As Boolean
        Get
            Return mDelinquency
        End Get
        Set(ByVal Value As Boolean)
            mDelinquency = Value
        End Set
    End Property

    Public Property Interest() As Boolean
        Get
            Return mInterest
        End Get
        Set(ByVal Value As Boolean)
            mInterest = Value
        End Set
    End Property

    Public Property State() As AlmeVo.Enums.ObjectStates
        Get
            Return _State
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectStates)
            _State = Value
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Expects the row to have ID, ExceptionType, UnitAccountID, EndDate, Reason, Delinquency and
    ''' Interest columns, and the DataSet to have a "Link" table with ExceptionID and
    ''' BillingRecordID columns.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal ds As DataSet)
        mLFEXID = AlmeVo.xNullFunctions.iNull(dr("ID"), 0, True)
        mExType = AlmeVo.xNullFunctions.iNull(dr("ExceptionType"), 0, True)
        mUnitAccountID = AlmeVo.xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
        mEndDate = AlmeVo.xNullFunctions.dNull(dr("EndDate"), 0, True)
        mReason = AlmeVo.xNullFunctions.sNull(dr("Reason"), 0, True)
        mDelinquency = CBool(AlmeVo.xNullFunctions.bNull(dr("Delinquency"), 0, True))
        mInterest = CBool(AlmeVo.xNullFunctions.bNull(dr("Interest"), 0, True))

        ' A NULL in either flag column sets that flag to True, overriding whatever bNull returned
        ' for it just above.
        If IsDBNull(dr("Delinquency")) Then mDelinquency = True
        If IsDBNull(dr("Interest")) Then mInterest = True

        ' These columns are optional; when the table lacks them the fields stay Nothing.
        If dr.Table.Columns.Contains("ExceptionTypeString") Then mExceptionTypeString = AlmeVo.xNullFunctions.sNull(dr("ExceptionTypeString"), 0, True)
        If dr.Table.Columns.Contains("Info") Then mInfo = AlmeVo.xNullFunctions.sNull(dr("Info"), 0, True)

        ' Builds a DataTable.Select filter from the exception ID, so an ID of 42 gives
        ' "ExceptionID = 42". Every matching link row adds its BillingRecordID to the list.
        For Each linkRow As DataRow In ds.Tables("Link").Select("ExceptionID = " & AlmeVo.xNullFunctions.iNull(mLFEXID, 1, True))
            Me.BillingRecordIDS.Add(AlmeVo.xNullFunctions.iNull(linkRow("BillingRecordID"), 0, True))
        Next
    End Sub
#End Region

#Region " Method "
    ''' <summary>
    ''' Returns the grid values in order: type label, short end date, reason, then a description.
    ''' Only the nothing and Billing types add a label, so any other type yields three entries and
    ''' the rest shift left by one.
    ''' </summary>
    Public Function GetDGParams() As Object()
        Dim param As New ArrayList
        Select Case Me.mExType
            Case AlmeVo.Enums.ExceptionTypes.nothing : param.Add("Delinquency/Interest")
            Case AlmeVo.Enums.ExceptionTypes.Billing : param.Add("Billing")
        End Select
        param.Add(Me.mEndDate.ToShortDateString)
        param.Add(mReason)
        Dim text As String = ""
        ' Traced cases: Delinquency only gives "Exception for Delinquency ". Both flags give
        ' "Exception for Delinquency  and Interest", with two spaces because both appended pieces
        ' carry a space. Neither flag gives "Exception for Billing".
        If Me.mDelinquency = True Or Me.mInterest = True Then
            text = "Exception for "
            If Me.mDelinquency = True Then text &= "Delinquency "
            If Me.mInterest = True Then
                If Me.mDelinquency = True Then text &= " and "
                text &= "Interest"
            End If
        Else
            text = "Exception for Billing"
        End If
        param.Add(text)
        Return (CType(param.ToArray(GetType(Object)), Object()))
    End Function

    Private Function LoadParams() As OleDbParameter()
        Dim paramList As New ArrayList

        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mLFEXID, "@ID", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mExType, "@ExceptionType", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.VarChar, mReason, "@Reason", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Boolean, mDelinquency, "@Delinquency", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Boolean, mInterest, "@Interest", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))

        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, DT.GetUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        paramList.Add(AlmeVo.BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return CType(paramList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    ''' <summary>
    ''' Returns True only after the record and all its links are written. On a False result from
    ''' ExecuteSP it stops and returns False. Any exception is caught and its message is placed in
    ''' erMsg.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' Moves the end date to 23:59:59 of the same day, so the whole last day is included.
            ' This changes the object's own field before any database call, even if a later step
            ' fails.
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
            Dim params As OleDbParameter()
            ' Runs only for an existing exception (ID not 0). It removes the current links so the
            ' loop below can re-add the present list without duplicates. A new exception has no
            ' links to clear.
            If mLFEXID <> 0 Then
                Dim cParams As OleDbParameter() = CType(New ArrayList() From {
                    AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mLFEXID, "@ExceptionID", ParameterDirection.Input, 0)
                }.ToArray(GetType(OleDbParameter)), OleDbParameter())
                If Not DT.ExecuteSP("[ClearExceptionBRLink]", cParams, erMsg) Then Return False
            End If

            params = LoadParams()
            If Not DT.ExecuteSP("SaveLateFeeException", params, erMsg) Then Return False
            ' Takes the ID from the @NewID output parameter. The link rows below use it, so a new
            ' exception links to its fresh ID rather than 0.
            mLFEXID = AlmeVo.xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)
            If mBillingRecordIDS IsNot Nothing Then
                For Each billingRecordID As Integer In mBillingRecordIDS
                    Dim lParams As New ArrayList
                    lParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mLFEXID, "@ExceptionID", ParameterDirection.Input, 0))
                    lParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, billingRecordID, "@BillingRecordID", ParameterDirection.Input, 0))
                    ' If one link fails, the method returns at once and the remaining IDs are not
                    ' written.
                    If Not DT.ExecuteSP("[SaveExceptionBRLink]", CType(lParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), erMsg) Then Return False
                Next
            End If

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies every property value. BillingRecordIDS is assigned by reference, so the clone and the
    ''' original share one ArrayList and changes to either list affect both. Reading the property
    ''' also creates an empty list on the original if it had none.
    ''' </summary>
    Function Clone() As AccountException
        Dim NewRateException As New AccountException()
        NewRateException.BillingRecordIDS = Me.BillingRecordIDS
        NewRateException.Deleted = Me.Deleted
        NewRateException.Delinquency = Me.Delinquency
        NewRateException.EndDate = Me.EndDate
        NewRateException.ExceptionType = Me.ExceptionType
        NewRateException.ExceptionTypeString = Me.ExceptionTypeString
        NewRateException.ID = Me.ID
        NewRateException.Info = Me.Info
        NewRateException.Interest = Me.Interest
        NewRateException.Reason = Me.Reason
        NewRateException.UnitAccountID = Me.UnitAccountID
        NewRateException.State = Me.State


        Return NewRateException
    End Function


#End Region
End Class

''' <summary>
''' Holds display text with an attached value and two tags, for use as an entry in a list. Marked
''' Serializable so instances can be serialized as a whole.
''' </summary>
<Serializable()> Public Class ListItem

#Region " Properties "
    Private mText As String
    ''' <summary>
    ''' Defaults to an empty string, while Text stays Nothing unless a constructor or the setter
    ''' fills it.
    ''' </summary>
    Private mShortText As String = ""
    Private mValue As Object
    Private mTag As Object
    Private mTag2 As Object = Nothing
    Private mIsInactive As Boolean
    Private mClientID As Integer = 0

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property
    Public Property ShortText() As String
        Get
            Return mShortText
        End Get
        Set(ByVal Value As String)
            mShortText = Value
        End Set
    End Property
    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal Value As Object)
            mValue = Value
        End Set
    End Property
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property
    Public Property Tag2() As Object
        Get
            Return mTag2
        End Get
        Set(ByVal Value As Object)
            mTag2 = Value
        End Set
    End Property
    Public Property IsInactive() As Boolean
        Get
            Return mIsInactive
        End Get
        Set(ByVal Value As Boolean)
            mIsInactive = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only text and value. Tag, Tag2, ShortText and ClientID keep their defaults.
    ''' </summary>
    Public Sub New(ByVal txt As String, ByVal value As Object)
        mText = txt
        mValue = value
    End Sub
    Public Sub New(ByVal txt As String, ByVal value As Object, ByVal tag As Object)
        mText = txt
        mValue = value
        mTag = tag
    End Sub

#End Region

#Region " Methods "
    ''' <summary>
    ''' Returns Text passed through sNull rather than Value, so a list that shows items by ToString
    ''' displays the text.
    ''' </summary>
    Overrides Function ToString() As String
        Return AlmeVo.xNullFunctions.sNull(Me.mText, 0, True)
    End Function


#End Region

End Class

#End Region
