' Holds one delinquency record and moves it between the database and the caller. A record is built
' from a query row or from an account ID and batch ID. Its charge items are fetched lazily through
' Globals.DT, while its actions and notes are fetched on explicit calls. Save writes the record
' with the SaveDelinquency procedure using the array built by LoadDBParams, takes the new ID from
' the last parameter, then saves each loaded action. The letter, statement, coupon, mail-matrix
' and template flags all read the first entry of mActions, so they report False until LoadActions
' or the Actions setter has filled the list. Status and Closed share mClosed: setting Status
' updates mClosed, but setting Closed changes only mClosed and leaves mStatus as it was.
Imports System.Data.OleDb
Imports System.Reflection
Imports AlmeVo
Imports SharedObjects
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports LoggingService

Public Class Delinquency

    Private mDelinquencyID As Integer = 0
    Private mFeeAMount As Decimal = 0
    Private mClientID As Integer = 0
    Private mGroupID As Integer = 0
    Private mUnitID As Integer = 0
    Private mUnitAccountID As Integer = 0
    Private mProcessID As Integer = 0
    Private mProcessName As String = ""
    Private mDelinquencyDate As DateTime
    Private mDescription As String = ""
    Private mClosed As Boolean = False
    Private mIsDeleted As Boolean = False
    Private mNextActionDate As Date
    Private mCurrentStageID As Integer = 0
    ''' <summary>
    ''' Derived from mClosed when built from a row, and kept in step with mClosed by the Status
    ''' setter.
    ''' </summary>
    Private mStatus As Enums.DelinquencyStatuses = Enums.DelinquencyStatuses.Open
    ''' <summary>
    ''' Nothing until Actions or LoadActions first runs; the action-derived flags check it for
    ''' Nothing instead of creating it.
    ''' </summary>
    Private mActions As ArrayList
    Private mNotes As ArrayList
    Private mManualProcessOnly As Boolean = False
    ''' <summary>
    ''' Sent to the database only while mManualProcessOnly is True; otherwise 0 is sent (see
    ''' LoadDBParams).
    ''' </summary>
    Private mManualProcessReason As Integer = 0
    Dim mManualProcessReasonString As String = ""
    Private mVendorID As Integer = 0
    Private mAsOfDate As Date
    Private mTAcctID As Integer = 0
    Private mAccountNumber As String = ""
    Private mHomeowner As String = ""

    ''' <summary>
    ''' Nothing until Charges is first read, which then fills it from the database once.
    ''' </summary>
    Private mCharges As ArrayList

    ''' <summary>
    ''' Set only by the account/batch constructor; a record built from a DataRow keeps 0 here when
    ''' saved.
    ''' </summary>
    Private mBatchID As Integer = 0


    ''' <summary>
    ''' Leaves every other field at its default, so IDs go out as 0 and dates as the DateTime
    ''' default unless properties are set before Save.
    ''' </summary>
    Public Sub New(tAcctID As Integer, ibatchID As Integer)
        mTAcctID = tAcctID
        mBatchID = ibatchID
    End Sub


    ''' <summary>
    ''' Accepts rows from differently shaped queries. The ID, Closed, IsDeleted, ManualReasonID and
    ''' VendorID columns are read unconditionally, so the row must contain them or the DataRow
    ''' indexer throws. The remaining fields are read only if one of their column names is present.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mDelinquencyID = xNullFunctions.iNull(dr("DelinquencyID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mGroupID = xNullFunctions.iNull(dr("GroupID"))
        mUnitID = xNullFunctions.iNull(dr("UnitID"))
        mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
        mProcessID = xNullFunctions.iNull(dr("ProcessID"))
        ' Both spellings are checked in turn, so when a row has both, the later one wins. For
        ' example, "DelinquencyDate" overrides "Delinquency Date", "Delinquency Process" overrides
        ' "ProcessName" and "Next Action Date" overrides "NextActionDate".
        If dr.Table.Columns.Contains("Delinquency Date") = True Then
            mDelinquencyDate = xNullFunctions.dNull(dr("Delinquency Date"))
        End If
        If dr.Table.Columns.Contains("DelinquencyDate") = True Then
            mDelinquencyDate = xNullFunctions.dNull(dr("DelinquencyDate"))
        End If
        mClosed = xNullFunctions.bNull(dr("Closed"))
        mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"))
        ' Here ElseIf is used instead, so the compact name takes precedence and the spaced display
        ' name is read only when the compact one is absent.
        If dr.Table.Columns.Contains("ManualProcessOnly") = True Then
            mManualProcessOnly = xNullFunctions.bNull(dr("ManualProcessOnly"))
        ElseIf dr.Table.Columns.Contains("Manual Process") = True Then
            mManualProcessOnly = xNullFunctions.bNull(dr("Manual Process"))
        End If
        mManualProcessReason = xNullFunctions.iNull(dr("ManualReasonID"))
        If dr.Table.Columns.Contains("ManualProcessReason") = True Then
            mManualProcessReasonString = xNullFunctions.sNull(dr("ManualProcessReason"))
        ElseIf dr.Table.Columns.Contains("Manual Reason") = True Then
            mManualProcessReasonString = xNullFunctions.sNull(dr("Manual Reason"))
        End If
        mVendorID = xNullFunctions.iNull(dr("VendorID"))
        If dr.Table.Columns.Contains("TAcctID") = True Then
            mTAcctID = xNullFunctions.iNull(dr("TAcctID"))
        End If
        If dr.Table.Columns.Contains("AsOfDate") = True Then
            mAsOfDate = xNullFunctions.dNull(dr("AsOfDate"))
        End If
        If dr.Table.Columns.Contains("ProcessName") = True Then
            mProcessName = xNullFunctions.sNull(dr("ProcessName"))
        End If
        If dr.Table.Columns.Contains("Delinquency Process") = True Then
            mProcessName = xNullFunctions.sNull(dr("Delinquency Process"))
        End If
        If dr.Table.Columns.Contains("NextActionDate") = True Then
            mNextActionDate = xNullFunctions.dNull(dr("NextActionDate"))
        End If
        If dr.Table.Columns.Contains("Next Action Date") = True Then
            mNextActionDate = xNullFunctions.dNull(dr("Next Action Date"))
        End If
        If dr.Table.Columns.Contains("StageID") = True Then
            mCurrentStageID = xNullFunctions.iNull(dr("StageID"))
        End If
        ' Status is rebuilt from the Closed column alone, so a record comes back either Closed or
        ' Open and never in any other enum value.
        If mClosed = True Then
            mStatus = Enums.DelinquencyStatuses.Closed
        Else
            mStatus = Enums.DelinquencyStatuses.Open
        End If

    End Sub

    Public Property TacctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates an empty list on first read but does not query the database; LoadActions does the
    ''' fetching. A list assigned here is what Save writes and what the first-action flags read.
    ''' </summary>
    Public Property Actions() As ArrayList
        Get
            If mActions Is Nothing Then
                mActions = New ArrayList
            End If
            Return mActions
        End Get
        Set(ByVal Value As ArrayList)
            mActions = Value
        End Set
    End Property

    Public Property DelinquencyID() As Integer
        Get
            Return mDelinquencyID
        End Get
        Set(ByVal Value As Integer)
            mDelinquencyID = Value
        End Set
    End Property
    ''' <summary>
    ''' On first read runs GetDelinquencyItemCharges for this delinquency and wraps each row in a
    ''' DelinquencyChargeItem. On failure it shows a message box and keeps the empty list. Because
    ''' mCharges is then no longer Nothing, later reads return that empty list without retrying.
    ''' </summary>
    Public Property Charges() As ArrayList
        Get
            If mCharges Is Nothing Then
                mCharges = New ArrayList
                Dim ds As New DataSet
                Dim er As String = ""
                If Globals.DT.SelectFill("EXEC [GetDelinquencyItemCharges] " & xNullFunctions.iNull(mDelinquencyID, 1, True), "Charges", ds, er) = False Then
                    MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    For Each dr As DataRow In ds.Tables("Charges").Rows
                        Dim dela As New DelinquencyChargeItem(dr)
                        mCharges.Add(dela)
                    Next
                End If
            End If
            Return mCharges
        End Get
        Set(ByVal Value As ArrayList)
            mCharges = Value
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
    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property
    Public Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
    End Property
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
    End Property

    Public Property Status() As Enums.DelinquencyStatuses
        Get
            Return mStatus
        End Get
        Set(ByVal Value As Enums.DelinquencyStatuses)
            mStatus = Value
            If mStatus = Enums.DelinquencyStatuses.Closed Then
                mClosed = True
            Else
                mClosed = False
            End If
        End Set
    End Property
    Public Property CurrentStageID() As Integer
        Get
            Return mCurrentStageID
        End Get
        Set(ByVal Value As Integer)
            mCurrentStageID = Value
        End Set
    End Property
    Public Property FeeAmount() As Decimal
        Get
            Return mFeeAMount
        End Get
        Set(ByVal Value As Decimal)
            mFeeAMount = Value
        End Set
    End Property
    Public Property AsOfDate() As Date
        Get
            Return mAsOfDate
        End Get
        Set(ByVal Value As Date)
            mAsOfDate = Value
        End Set
    End Property
    Public Property ProcessID() As Integer
        Get
            Return mProcessID
        End Get
        Set(ByVal Value As Integer)
            mProcessID = Value
        End Set
    End Property

    Public Property ProcessName() As String
        Get
            Return mProcessName
        End Get
        Set(ByVal Value As String)
            mProcessName = Value
        End Set
    End Property

    Public Property DelinquencyDate() As DateTime
        Get
            Return mDelinquencyDate
        End Get
        Set(ByVal Value As DateTime)
            mDelinquencyDate = Value
        End Set
    End Property
    Public Property NextActionDate() As Date
        Get
            Return mNextActionDate
        End Get
        Set(ByVal Value As Date)
            mNextActionDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Reading this may trigger the charge query through Charges. It sums ChargeAmount over all
    ''' items; for example, items of 50.00 and 25.50 give 75.50, and no items give 0.
    ''' </summary>
    Public ReadOnly Property CalculatedCharges() As Decimal
        Get
            Dim TotalCharges As Decimal = 0
            For Each dca As DelinquencyChargeItem In Charges
                TotalCharges += dca.ChargeAmount
            Next
            Return TotalCharges
        End Get
    End Property
    ''' <summary>
    ''' Same lazy fetch as CalculatedCharges, but sums each item's Balance instead, giving the
    ''' amount still outstanding across the charges.
    ''' </summary>
    Public ReadOnly Property OpenAmounts() As Decimal
        Get
            Dim t As Decimal = 0
            For Each dca As DelinquencyChargeItem In Charges
                t += dca.Balance
            Next
            Return t
        End Get
    End Property
    Public Property IsManualProcessOnly() As Boolean
        Get
            Return mManualProcessOnly
        End Get
        Set(ByVal Value As Boolean)
            mManualProcessOnly = Value
        End Set
    End Property
    Public Property ManualProcessReason() As Integer
        Get
            Return mManualProcessReason
        End Get
        Set(ByVal Value As Integer)
            mManualProcessReason = Value
        End Set
    End Property

    Public Property ManualReasonString() As String
        Get
            Return mManualProcessReasonString
        End Get
        Set(ByVal Value As String)
            mManualProcessReasonString = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property Homeowner() As String
        Get
            Return mHomeowner
        End Get
        Set(ByVal Value As String)
            mHomeowner = Value
        End Set
    End Property
    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Changes mClosed only; Status keeps returning its previous value until the Status setter is
    ''' used.
    ''' </summary>
    Public Property Closed() As Boolean
        Get
            Return mClosed
        End Get
        Set(ByVal Value As Boolean)
            mClosed = Value
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Function LoadDBParams() As System.Data.OleDb.OleDbParameter()
        Dim sDescriptiveName As String = Nothing

        sDescriptiveName = "Delinquency.Delinquency Records"

        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), sDescriptiveName, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim al As New ArrayList
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mDelinquencyID, "@DelinquencyID"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 255))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mUnitID, "@UnitID"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID"))
            ' ARTransactionID is always sent as 0 from this class.
            al.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@ARTransactionID"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mProcessID, "@ProcessID"))
            al.Add(BuildParam.BuildParam(OleDbType.Date, mDelinquencyDate, "@DelinquencyDate"))
            al.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mDescription, "@Description"))
            al.Add(BuildParam.BuildParam(OleDbType.Decimal, mFeeAMount, "@FeeAmount"))
            al.Add(BuildParam.BuildParam(OleDbType.Boolean, mManualProcessOnly, "@ManualProcessOnly"))
            ' The reason only travels with a manual-only record; for example, manual-only False
            ' with reason 4 sends 0.
            al.Add(BuildParam.BuildParam(OleDbType.Integer, IIf(mManualProcessOnly = True, mManualProcessReason, 0), "@ManualProcessReason"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mVendorID, "@VendorID"))
            ' The Boolean fields Closed and IsDeleted are passed with an integer parameter type.
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mClosed, "@Closed"))
            al.Add(BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(mAsOfDate), "@AsOfDate"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(mBatchID), "@BatchID"))
            al.Add(BuildParam.BuildParam(OleDbType.Integer, mIsDeleted, "@IsDeleted"))
            ' Stamps the save with the reference ID of the globally logged-in user.
            al.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
            ' Must stay last: Save reads the returned ID from mySqlParams(Length - 1), so adding a
            ' parameter after this one would make Save read the wrong value.
            al.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            Return al.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), _sw.ElapsedMilliseconds, sDescriptiveName)
        End Try

    End Function
    ''' <summary>
    ''' Returns False with erMsg set on the first failure, whether from the procedure, an action
    ''' save or an exception caught by the inner Try. The record and any actions saved before the
    ''' failure have already been written by then. The outer handler only logs and rethrows.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Dim sDescriptiveName As String = Nothing

        sDescriptiveName = "Delinquency.Delinquency Records"

        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), sDescriptiveName, New Object() {erMsg}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim mySqlParams = LoadDBParams()
                If Globals.DT.ExecuteSP("SaveDelinquency", mySqlParams, erMsg) = False Then Return False
                ' The output parameter overwrites mDelinquencyID even for an existing record, so
                ' the ID used from here on, including by the actions, is whatever the procedure
                ' returns.
                mDelinquencyID = CType(xNullFunctions.iNull(mySqlParams(mySqlParams.Length - 1).Value), Integer)
                ' Goes through the Actions property, so if actions were never loaded or assigned,
                ' an empty list is created and no action is saved.
                For Each action As DelinquencyAction In Actions
                    If action.Save(erMsg, Globals.DT) = False Then Return False
                Next
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), _sw.ElapsedMilliseconds, sDescriptiveName)
        End Try

    End Function

    ''' <summary>
    ''' Fetches only when the list is Nothing or empty, so a populated list, including one assigned
    ''' through Actions, is kept as is. If the query fails, a message box is shown and mActions
    ''' stays an empty list, so the next call tries again.
    ''' </summary>
    Public Sub LoadActions()
        Dim sDescriptiveName As String = Nothing

        sDescriptiveName = "Delinquency.Delinquency Records"

        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), sDescriptiveName, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bLoad As Boolean = False
            If mActions Is Nothing Then
                bLoad = True
            ElseIf mActions.Count = 0 Then
                bLoad = True
            End If
            Dim er As String = ""
            If bLoad = True Then
                mActions = New ArrayList
                Dim erm As String = ""
                Dim ds As New DataSet
                ' er is reused here to hold the command text, while erm receives any error message
                ' from SelectFill.
                er = "EXEC LoadDelinquencyActions " & xNullFunctions.iNull(mDelinquencyID, 1, True)
                If Globals.DT.SelectFill(er, "DA", ds, erm) = False Then
                    MsgBox(erm, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                For Each dr As DataRow In ds.Tables("DA").Rows
                    Dim da As New DelinquencyAction(dr)
                    mActions.Add(da)
                Next
                ' SendLetter, SendStatement, IncludeCoupon, OverrideMailMatrix and TemplateID all
                ' read mActions(0). The order left here decides which action they report on. This
                ' line runs only when the list was just fetched.
                mActions.Reverse()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), _sw.ElapsedMilliseconds, sDescriptiveName)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike LoadActions, this always refetches and replaces mNotes. The query passes the
    ''' delinquency object type, this delinquency's ID and the delinquency note type. If it fails, a
    ''' message box is shown and Notes is left as an empty list.
    ''' </summary>
    Public Sub LoadNotes()
        Dim sDescriptiveName As String = Nothing

        sDescriptiveName = "Delinquency.Delinquency Records"

        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), sDescriptiveName, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim er As String = ""
            Dim ds As New DataSet
            mNotes = New ArrayList
            Dim erm As String = ""
            mNotes.Clear()
            erm = "EXEC LoadNotes " & xNullFunctions.iNull(Enums.ObjectTypes.Delinquency, 1, True) & _
                  ", " & xNullFunctions.iNull(mDelinquencyID, 1, True) & _
                  ", " & xNullFunctions.iNull(Enums.NoteTypes.DelinquencyNote, 1, True)
            If Globals.DT.SelectFill(erm, "N", ds, er) = False Then
                MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each iRow As System.Data.DataRow In ds.Tables("N").Rows
                ' Each Note receives its own connection parameters, built from the global data
                ' access object and the current user.
                Dim mnts As New CommonClasses.Note(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), iRow)
                mNotes.Add(mnts)
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), _sw.ElapsedMilliseconds, sDescriptiveName)
        End Try

    End Sub
    ''' <summary>
    ''' Only creates an empty list when needed; notes appear here after LoadNotes has run or a list
    ''' has been assigned.
    ''' </summary>
    Public Property Notes() As ArrayList
        Get
            If mNotes Is Nothing Then mNotes = New ArrayList
            Return mNotes
        End Get
        Set(ByVal Value As ArrayList)
            mNotes = Value
        End Set
    End Property
    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the first action's flag and never triggers a load, so it returns False until actions
    ''' are loaded or assigned. Which action is first depends on the reversal in LoadActions.
    ''' </summary>
    Public ReadOnly Property SendLetter As Boolean
        Get
            If mActions IsNot Nothing AndAlso mActions.Count > 0 Then
                Dim da As DelinquencyAction = CType(mActions(0), DelinquencyAction)

                Return da.SendLetter

            Else
                Return False

            End If
        End Get
    End Property
    ''' <summary>
    ''' Same first-action rule as SendLetter, returning False when the list is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property OverrideMailMatrix As Boolean
        Get
            If mActions IsNot Nothing AndAlso mActions.Count > 0 Then
                Dim da As DelinquencyAction = CType(mActions(0), DelinquencyAction)

                Return da.OverrideMailMatrix
            End If
            Return False
        End Get

    End Property
    ''' <summary>
    ''' Same first-action rule as SendLetter, applied to the statement flag.
    ''' </summary>
    Public ReadOnly Property SendStatement As Boolean
        Get
            If mActions IsNot Nothing AndAlso mActions.Count > 0 Then
                Dim da As DelinquencyAction = CType(mActions(0), DelinquencyAction)

                Return da.SendStatement

            Else
                Return False

            End If
        End Get
    End Property
    ''' <summary>
    ''' Same first-action rule as SendLetter, applied to the coupon flag.
    ''' </summary>
    Public ReadOnly Property IncludeCoupon As Boolean
        Get
            If mActions IsNot Nothing AndAlso mActions.Count > 0 Then
                Dim da As DelinquencyAction = CType(mActions(0), DelinquencyAction)

                Return da.IncludeCoupon

            Else
                Return False

            End If
        End Get
    End Property
    ''' <summary>
    ''' Despite the name, this returns a Boolean telling whether the first action has a template.
    ''' For example, a TemplateID of 0 gives False and 12 gives True.
    ''' </summary>
    Public ReadOnly Property TemplateID As Boolean
        Get
            If mActions IsNot Nothing AndAlso mActions.Count > 0 Then
                Dim da As DelinquencyAction = CType(mActions(0), DelinquencyAction)

                Return da.TemplateID <> 0

            Else
                Return False

            End If

        End Get
    End Property


End Class
