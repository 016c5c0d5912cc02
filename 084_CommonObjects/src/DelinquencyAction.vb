' Holds one delinquency action (stage, fee, template, letter and statement options, dates, mailing
' type) and writes it to the database. Read-back actions come from a DataRow; actions still to be
' saved are built from one delinquency ID or a list of them, plus a print batch ID. LoadDBParams
' turns the fields into the parameter array for SaveDelinquencyAction, whose final output
' parameter carries the action ID back. Save then writes one SaveDelinquencyActionLink row per
' listed delinquency ID. It tracks how many links were written, so that after a failed link a
' later Save on the same object resumes rather than starting over.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports AlmeVo
Imports CaliberData
Public Class DelinquencyAction

    Private mDelinquencyActionID As Integer = 0
    Private mDelinquencyID As Integer = 0
    Private mStageID As Integer = 0
    Private mAction As String = ""
    Private mFeeAmount As Decimal = 0
    Private mTemplateID As Integer = 0
    Private mTemplateName As String = ""
    Private mSendLetter As Boolean = False
    Private mOverrideMailMatrix As Boolean = False
    Private mSendStatement As Boolean = False
    Private mIncludeCoupon As Boolean = False
    Private mStatementRunDate As Date
    Private mStatementBeginDate As Date
    Private mUseLastZeroBalanceDate As Boolean
    Private mStatementDueDate As Date
    Private mActionDate As Date
    Private mIsDeleted As Boolean = False
    Private mActionType As Enums.DelinquencyActions
    Private mStatementNote As String = ""
    Private mSendToAllUnitAddressess1 As Boolean = False
    Private mCollateStatementsAndLetters1 As Boolean = False
    Private mPDocID As Integer = 0

    ''' <summary>
    ''' Delinquency IDs that Save links to the action. It stays Nothing for actions built from a
    ''' DataRow, where DelinquencyID falls back to mDelinquencyID.
    ''' </summary>
    Private mARDelinquencyIDs As ArrayList
    Private mBatchID As Integer = 0
    ''' <summary>
    ''' Link-writing progress: mLinksPending is True between the first insert and the point where
    ''' every listed ID is linked, and mLinkedCount is how many leading list entries are already
    ''' written.
    ''' </summary>
    Private mLinksPending As Boolean = False
    Private mLinkedCount As Integer = 0
    ''' <summary>
    ''' When the MailingType column is absent, the enum value 0 is kept.
    ''' </summary>
    Private mMailingType As AlmeVo.Enums.DelinquencyMailingTypes = CType(0, AlmeVo.Enums.DelinquencyMailingTypes)
    ''' <summary>
    ''' A single ID is wrapped in a new list, so Save treats one and many delinquencies alike.
    ''' mDelinquencyActionID stays 0 here, which makes the first Save an insert.
    ''' </summary>
    Public Sub New(iDelinquencyID As Integer, iBatchID As Integer)
        mARDelinquencyIDs = New ArrayList()
        mARDelinquencyIDs.Add(iDelinquencyID)

        mBatchID = iBatchID
    End Sub
    Public Sub New(arDelinquencyIDs As ArrayList, iBatchID As Integer)
        ' The caller's list is kept by reference, so later changes to it change which links Save
        ' writes; each entry must convert with CInt.
        mARDelinquencyIDs = arDelinquencyIDs
        mBatchID = iBatchID
    End Sub
    ''' <summary>
    ''' The same, outside any print batch (batch ID 0), as the delinquency forms record an action.
    ''' </summary>
    Public Sub New(iDelinquencyID As Integer)
        ' Chains to the batch constructor with batch ID 0.
        Me.New(iDelinquencyID, 0)
    End Sub
    Public Sub New(arDelinquencyIDs As ArrayList)
        Me.New(arDelinquencyIDs, 0)
    End Sub
    ''' <summary>
    ''' Required columns are read directly, and a missing one makes the DataRow indexer throw
    ''' ArgumentException. The optional columns OverrideMailMatrix, StatementNote,
    ''' SendToAllAddressess, CollateStatementsAndLetters and MailingType are checked with
    ''' Columns.Contains first and keep their field defaults when absent.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mDelinquencyActionID = CInt(xNullFunctions.iNull(dr("DelinquencyActionID"), 0, True))
        mDelinquencyID = CInt(xNullFunctions.iNull(dr("DelinquencyID"), 0, True))
        mStageID = CInt(xNullFunctions.iNull(dr("StageID"), 0, True))
        mAction = xNullFunctions.sNull(dr("Action"), 0, True)
        mFeeAmount = CDec(xNullFunctions.decNull(dr("FeeAmount"), 0, True, Nothing))
        mTemplateID = CInt(xNullFunctions.iNull(dr("TemplateID"), 0, True))
        mTemplateName = xNullFunctions.sNull(dr("TemplateName"), 0, True)
        mSendLetter = CBool(xNullFunctions.bNull(dr("SendLetter"), 0, True))
        If (dr.Table.Columns.Contains("OverrideMailMatrix")) Then
            mOverrideMailMatrix = CBool(xNullFunctions.bNull(dr("OverrideMailMatrix"), 0, True))
        End If

        mSendStatement = CBool(xNullFunctions.bNull(dr("SendStatement"), 0, True))
        mIncludeCoupon = CBool(xNullFunctions.bNull(dr("IncludeCoupon"), 0, True))
        mStatementRunDate = CDate(xNullFunctions.dNull(dr("StatementRunDate"), 0, True))
        mStatementBeginDate = CDate(xNullFunctions.dNull(dr("StatementBeginDate"), 0, True))
        mStatementDueDate = CDate(xNullFunctions.dNull(dr("StatementDueDate"), 0, True))
        ' Any due date earlier than the cutoff in this comparison is replaced with Date.Today, so
        ' a loaded action never carries such a due date.
        If mStatementDueDate < New Date(2001, 1, 1) Then mStatementDueDate = Date.Today
        mActionDate = CDate(xNullFunctions.dNull(dr("ActionDate"), 0, True))
        mIsDeleted = CBool(xNullFunctions.bNull(dr("IsDeleted"), 0, True))
        ' CType does not check the integer against the enum, so an unknown ActionType number is
        ' kept as is.
        mActionType = CType(CInt(xNullFunctions.iNull(dr("ActionType"), 0, True)), Enums.DelinquencyActions)
        If dr.Table.Columns.Contains("StatementNote") Then
            mStatementNote = xNullFunctions.sNull(dr("StatementNote"), 0, True)
        End If
        If dr.Table.Columns.Contains("SendToAllAddressess") Then
            mSendToAllUnitAddressess1 = CBool(xNullFunctions.bNull(dr("SendToAllAddressess"), 0, True))
        End If
        If dr.Table.Columns.Contains("CollateStatementsAndLetters") Then
            mCollateStatementsAndLetters1 = CBool(xNullFunctions.bNull(dr("CollateStatementsAndLetters"), 0, True))
        End If

        If dr.Table.Columns.Contains("MailingType") Then
            mMailingType = CType(CInt(xNullFunctions.iNull(dr("MailingType"), 0, True)), Enums.DelinquencyMailingTypes)
        End If

    End Sub

    Public Property MailingType As AlmeVo.Enums.DelinquencyMailingTypes
        Get
            Return mMailingType
        End Get

        Set(value As AlmeVo.Enums.DelinquencyMailingTypes)
            mMailingType = value
        End Set
    End Property
    Property SendToAllUnitAddressess1() As Boolean
        Get
            Return mSendToAllUnitAddressess1
        End Get
        Set(ByVal value As Boolean)
            mSendToAllUnitAddressess1 = value
        End Set
    End Property
    Property CollateStatementsAndLetters1() As Boolean
        Get
            Return mCollateStatementsAndLetters1
        End Get
        Set(ByVal value As Boolean)
            mCollateStatementsAndLetters1 = value
        End Set
    End Property

    Property StatementNote() As String
        Get
            Return mStatementNote
        End Get
        Set(ByVal value As String)
            mStatementNote = value
        End Set
    End Property
    Property DelinquencyActionID() As Integer
        Get
            Return Me.mDelinquencyActionID
        End Get
        Set(ByVal value As Integer)
            Me.mDelinquencyActionID = value
        End Set
    End Property

    ReadOnly Property DelinquencyID() As Integer
        Get
            ' The first listed ID wins when a list exists and isn't empty. Example: built from
            ' {15, 22}, this returns 15; built from a DataRow, it returns the DelinquencyID
            ' column.
            Return If((mArDelinquencyIDs IsNot Nothing AndAlso mArDelinquencyIDs.Count > 0), CType(mArDelinquencyIDs(0), Integer), mDelinquencyID)
        End Get
    End Property

    Property StageID() As Integer
        Get
            Return Me.mStageID
        End Get
        Set(ByVal value As Integer)
            Me.mStageID = value
        End Set
    End Property

    Property Action() As String
        Get
            Return Me.mAction
        End Get
        Set(ByVal value As String)
            Me.mAction = value
        End Set
    End Property

    Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            mTemplateID = value
        End Set
    End Property
    Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal value As String)
            mTemplateName = value
        End Set
    End Property
    Property PDocID() As Integer
        Get
            Return mPDocID
        End Get
        Set(ByVal value As Integer)
            mPDocID = value
        End Set
    End Property


    Property SendLetter() As Boolean
        Get
            Return Me.mSendLetter
        End Get
        Set(ByVal value As Boolean)
            Me.mSendLetter = value
        End Set
    End Property
    Property OverrideMailMatrix() As Boolean
        Get
            Return Me.mOverrideMailMatrix
        End Get
        Set(ByVal value As Boolean)
            Me.mOverrideMailMatrix = value
        End Set
    End Property

    Property SendStatement() As Boolean
        Get
            Return Me.mSendStatement
        End Get
        Set(ByVal value As Boolean)
            Me.mSendStatement = value
        End Set
    End Property

    Property IncludeCoupon() As Boolean
        Get
            Return Me.mIncludeCoupon
        End Get
        Set(ByVal value As Boolean)
            Me.mIncludeCoupon = value
        End Set
    End Property

    Property StatementRunDate() As Date
        Get
            Return Me.mStatementRunDate
        End Get
        Set(ByVal value As Date)
            Me.mStatementRunDate = value
        End Set
    End Property

    Property StatementBeginDate() As Date
        Get
            Return Me.mStatementBeginDate
        End Get
        Set(ByVal value As Date)
            Me.mStatementBeginDate = value
        End Set
    End Property

    Public Property UseLastZeroBalanceDate() As Boolean
        Get
            Return mUseLastZeroBalanceDate
        End Get
        Set(value As Boolean)
            mUseLastZeroBalanceDate = value
        End Set
    End Property

    Property StatementDueDate() As Date
        Get
            Return Me.mStatementDueDate
        End Get
        Set(ByVal value As Date)
            Me.mStatementDueDate = value
        End Set
    End Property
    Property ActionType() As Enums.DelinquencyActions
        Get
            Return mActionType
        End Get
        Set(ByVal value As Enums.DelinquencyActions)
            mActionType = value
        End Set
    End Property
    Property ActionDate() As Date
        Get
            Return mActionDate
        End Get
        Set(ByVal value As Date)
            mActionDate = value
        End Set
    End Property
    ReadOnly Property ActionDateString() As String
        Get
            ' Blank when the action date equals the fixed date in the comparison, otherwise the
            ' short date in the current culture.
            Return If(mActionDate = New Date(2000, 1, 1), "", mActionDate.ToShortDateString)
        End Get
    End Property
    Property FeeAmount() As Decimal
        Get
            Return Me.mFeeAmount
        End Get
        Set(ByVal value As Decimal)
            Me.mFeeAmount = value
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property
    Public Function LoadDBParams() As System.Data.OleDb.OleDbParameter()
        Dim params As ArrayList = New ArrayList() From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mDelinquencyActionID, "@DelinquencyActionID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAction, "@Action", ParameterDirection.Input, 255),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mActionType, "@ActionType", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Currency, mFeeAmount, "@FeeAmount", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendLetter, "@SendLetter", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendStatement, "@SendStatement", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIncludeCoupon, "@IncludeCoupon", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOverrideMailMatrix, "@OverrideMailMatrix", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Date, mStatementRunDate, "@StatementRunDate", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Date, mStatementBeginDate, "@StatementBeginDate", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Date, mStatementDueDate, "@StatementDueDate", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mBatchID, "@BatchID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseLastZeroBalanceDate, "@UseLastZeroBalanceDate", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCollateStatementsAndLetters1, "@CollateStatementsAndLetters", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
                }
        ' ToArray with a type returns a typed Array, which CType turns back into an OleDbParameter
        ' array.
        Return CType(params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function
    ''' <summary>
    ''' Saves a Delinquency to the DB, as well as the child objects.  Please pass in the global Data Object
    ''' </summary>
    ''' <param name="erMsg">Error message returned by the method.</param>
    ''' <param name="LocalDT">Data Object to use to save the Delinquency.</param>
    ''' <returns>Boolean indicating success or failure of the operation.</returns>
    Public Function Save(ByRef erMsg As String, ByVal LocalDT As CaliberData.Data) As Boolean
        ' The method timer logger records entry with the arguments, and the Finally block logs the
        ' elapsed time on every exit, including each early Return False.
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Delinquency.Run Delinquency Process", New Object() {erMsg, LocalDT}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim params As System.Data.OleDb.OleDbParameter()
            Dim isNew As Boolean = False

            Try
                params = LoadDBParams()
                ' isNew must be decided before the ID field is overwritten from the output
                ' parameter two lines below.
                If mDelinquencyActionID <= 0 Then isNew = True
                ' If the action row fails, Save returns False with ExecuteSP's message and writes
                ' no links.
                If Not LocalDT.ExecuteSP("SaveDelinquencyAction", params, erMsg) Then Return False
                ' The field takes whatever the last (output) parameter holds after the call, which
                ' later Saves then treat as an existing action.
                mDelinquencyActionID = CInt(xNullFunctions.iNull(params(params.Length - 1).Value, 0, True))

                ' Link rows are written when the action is first inserted, and on a later Save only
                ' for links not yet written. Otherwise an existing action keeps its account links.
                If isNew = True Then
                    ' A fresh insert restarts link progress at the start of the list.
                    mLinksPending = True
                    mLinkedCount = 0
                End If
                If mLinksPending Then
                    ' Worked example: with list {15, 22, 30}, if the link for 22 fails,
                    ' mLinkedCount is 1, mLinksPending stays True and Save returns False. The next
                    ' Save sees an ID above 0, so isNew is False, but SaveDelinquencyAction runs
                    ' again and then linking resumes at index 1 and writes 22 and 30.
                    For i As Integer = mLinkedCount To mArDelinquencyIDs.Count - 1
                        Dim lDelinquencyID As Integer = CInt(mArDelinquencyIDs(i))
                        Dim actionParams As System.Data.OleDb.OleDbParameter() =
                            CType((New ArrayList() From {
                                BuildParam.BuildParam(OleDb.OleDbType.Integer, mDelinquencyActionID, "@DelinquencyActionID", ParameterDirection.Input, 0),
                                BuildParam.BuildParam(OleDb.OleDbType.Integer, lDelinquencyID, "@DelinquencyID", ParameterDirection.Input, 0)
                            }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                        If Not LocalDT.ExecuteSP("SaveDelinquencyActionLink", actionParams, erMsg) Then Return False
                        ' The count moves forward only after each link succeeds, which is what
                        ' makes the resume point exact.
                        mLinkedCount = i + 1
                    Next
                    ' The pending flag clears only once every listed ID is linked, so an existing
                    ' action with no pending links skips this block.
                    mLinksPending = False
                End If
            Catch ex As Exception
                ' Exceptions inside the save steps become a False return with the message in
                ' erMsg. The outer handler logs a fault and rethrows anything raised outside this
                ' inner block.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, faultEx)
            Throw
        Finally
            ' Runs on every path, so the elapsed time is logged for successes, False returns and
            ' rethrown faults alike.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function
End Class
