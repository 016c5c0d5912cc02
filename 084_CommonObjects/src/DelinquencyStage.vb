' Holds the settings of one delinquency stage and moves them between ADO.NET rows and the
' database. The settings cover which letters and statements go out, payment and login
' restrictions, fees, and the advance, repeat and no-action thresholds. The row constructor fills
' the fields from a stage row and builds DelinquencyFee objects from the matching rows of a
' separate fee table. Save turns every persisted field into OleDb parameters through
' LoadDBParameters, runs a stored procedure, and takes a newly assigned ID from the output
' parameter. Delete, Copy and IsAnythingStillAttachedToMe work only on the in-memory fields and
' the StageID, and each public method wraps its body in the same enter, time, fault and log
' pattern.
Imports System.Data.OleDb
Imports System.Reflection
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

''' <summary>
''' Marked serializable, so every field must be serializable for an instance to be serialized,
''' including the objects held in the fee ArrayLists and the override object.
''' </summary>
<Serializable()> _
Public Class DelinquencyStage

#Region " Declarations and Properties "

    ''' <summary>
    ''' A StageID of 0 marks a stage that has not been saved yet; Save reads its new ID from the
    ''' procedure's output parameter only while this is still 0.
    ''' </summary>
    Private mStageID As Integer = 0
    Private mProcessID As Integer = 0
    Private mStageName As String = ""
    Private mStageCode As String = ""
    ''' <summary>
    ''' Starts True, so a stage built with the empty constructor sends a letter until told
    ''' otherwise; the row constructor always overwrites it because SendLetter is a required column.
    ''' </summary>
    Private mSendLetter1 As Boolean = True
    Private mOverrideMailMatrix As Boolean = False
    Private mSendLetterOptional As Boolean = False
    Private mSendStatement As Boolean = False
    Private mSendStatementOptional As Boolean = False
    Private mStatementHold As Boolean = False
    Private mIncludeCoupon As Boolean = False
    Private mTemplateID As Integer = 0
    Private mAssessFine As Boolean = False
    Private mFollowUpDays As Integer = 0
    ''' <summary>
    ''' This is the stage's order within its own process. When mMasterDisplayOrder is above zero, it
    ''' replaces this value in the DisplayOrder getter but never overwrites it.
    ''' </summary>
    Private mDisplayOrder As Integer = 0
    Private mTemplateName As String = ""
    Private mDoNotAcceptPayment As Boolean = False
    Private mDoNotAllowWebLogin As Boolean = False
    Private mDoNotSendViolation As Boolean = False
    Private mShowOnReports As Boolean = True
    Private mManualStage As Boolean = False
    Private mMasterDisplayOrder As Integer = 0
    Private mAutoClose As Boolean = True
    ''' <summary>
    ''' Defaults to 10. The row constructor never reads it and LoadDBParameters never sends it, so
    ''' it only changes through the property and is carried over by Copy.
    ''' </summary>
    Private mDaysLate As Integer = 10
    ''' <summary>
    ''' Left as Nothing until the DelinquencyFees getter first runs, which then creates an empty
    ''' list.
    ''' </summary>
    Private mDelinquencyFees As ArrayList = Nothing
    Private mDelinquencyOverride As DelinquencyStageOverride = Nothing
    Private mDelinquencyFeeOverrides As ArrayList = Nothing
    Private mStatementNote As String = ""
    ''' <summary>
    ''' Has no initializer, so it starts at 0 and stays 0 when the row has no ResaleStatusID column.
    ''' </summary>
    Private mResaleStatusID As Integer
    Private mSendToAllUnitAddressess As Boolean = False
    Private mCollateStatementsAndLetters As Boolean = False
    ''' <summary>
    ''' Read from and saved as the integer column and parameter CalculationType. Fixed applies
    ''' whenever that column is missing.
    ''' </summary>
    Private mbAmountCalculationType As DelinquencyAmountCalculationTypes = DelinquencyAmountCalculationTypes.Fixed
    Private mbAdvanceIf As Boolean = True
    ''' <summary>
    ''' Assigning Nothing to a Decimal gives 0D, so all three minimum amounts start at zero rather
    ''' than being empty.
    ''' </summary>
    Private mAdvanceMinimumAmount As Decimal = Nothing
    Private mbRepeatIf As Boolean = False
    Private mRepeatMinimumAmount As Decimal = Nothing
    Private mbNoActionIf As Boolean = False
    Private mNoActionMinimumAmount As Decimal = Nothing
    Private mMailingType As DelinquencyMailingTypes = DelinquencyMailingTypes.LetterFromCorpToOwner
    Private mSendToiColligo As Boolean

    Property SendToiColligo As Boolean
        Get
            Return mSendToiColligo
        End Get
        Set(value As Boolean)
            mSendToiColligo = value
        End Set
    End Property

    Public Property ResaleStatusID As Integer
        Get
            Return mResaleStatusID
        End Get
        Set(ByVal Value As Integer)
            mResaleStatusID = Value
        End Set
    End Property

    ''' <summary>
    ''' Set is used by Copy and callers. The getter never returns Nothing, and Copy does not carry
    ''' these overrides over to the new stage.
    ''' </summary>
    Public Property DelinquencyFeeOverrides() As ArrayList
        Get
            ' If a caller assigns Nothing, the next read replaces it with a fresh empty list
            ' instead of returning Nothing.
            If mDelinquencyFeeOverrides Is Nothing Then
                mDelinquencyFeeOverrides = New ArrayList
            End If
            Return mDelinquencyFeeOverrides
        End Get
        Set(ByVal Value As ArrayList)
            mDelinquencyFeeOverrides = Value
        End Set
    End Property

    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal Value As Integer)
            mStageID = Value
        End Set
    End Property

    Public Property ManualStage() As Boolean
        Get
            Return mManualStage
        End Get
        Set(ByVal Value As Boolean)
            mManualStage = Value
        End Set
    End Property

    Public Property MasterDisplayOrder() As Integer
        Get
            Return mMasterDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mMasterDisplayOrder = Value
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

    Public Property StageName() As String
        Get
            Return mStageName
        End Get
        Set(ByVal Value As String)
            mStageName = Value
        End Set
    End Property

    Public Property StageCode() As String
        Get
            Return mStageCode
        End Get
        Set(ByVal Value As String)
            mStageCode = Value
        End Set
    End Property

    Public Property SendLetter() As Boolean
        Get
            Return mSendLetter1
        End Get
        Set(ByVal Value As Boolean)
            mSendLetter1 = Value
        End Set
    End Property

    Public Property SendToAllUnitAddressess() As Boolean
        Get
            Return mSendToAllUnitAddressess
        End Get
        Set(ByVal Value As Boolean)
            mSendToAllUnitAddressess = Value
        End Set
    End Property

    Public Property CollateStatementsAndLetters() As Boolean
        Get
            Return mCollateStatementsAndLetters
        End Get
        Set(ByVal Value As Boolean)
            mCollateStatementsAndLetters = Value
        End Set
    End Property

    Public Property OverrideMailMatrix() As Boolean
        Get
            Return mOverrideMailMatrix
        End Get
        Set(ByVal Value As Boolean)
            mOverrideMailMatrix = Value
        End Set
    End Property

    Public Property SendLetterOptional() As Boolean
        Get
            Return mSendLetterOptional
        End Get
        Set(ByVal Value As Boolean)
            mSendLetterOptional = Value
        End Set
    End Property

    Public Property SendStatement() As Boolean
        Get
            Return mSendStatement
        End Get
        Set(ByVal Value As Boolean)
            mSendStatement = Value
        End Set
    End Property

    Public Property StatementNote() As String
        Get
            Return mStatementNote
        End Get
        Set(ByVal Value As String)
            mStatementNote = Value
        End Set
    End Property

    Public Property SendStatementOptional() As Boolean
        Get
            Return mSendStatementOptional
        End Get
        Set(ByVal Value As Boolean)
            mSendStatementOptional = Value
        End Set
    End Property

    Public Property StatementHold() As Boolean
        Get
            Return mStatementHold
        End Get
        Set(ByVal Value As Boolean)
            mStatementHold = Value
        End Set
    End Property

    Public Property IncludeCoupon() As Boolean
        Get
            Return mIncludeCoupon
        End Get
        Set(ByVal Value As Boolean)
            mIncludeCoupon = Value
        End Set
    End Property

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property

    Public Property AssessFine() As Boolean
        Get
            Return mAssessFine
        End Get
        Set(ByVal Value As Boolean)
            mAssessFine = Value
        End Set
    End Property

    Public Property AutoClose() As Boolean
        Get
            Return mAutoClose
        End Get
        Set(ByVal Value As Boolean)
            mAutoClose = Value
        End Set
    End Property

    Public Property DaysLate() As Integer
        Get
            Return mDaysLate
        End Get
        Set(ByVal Value As Integer)
            mDaysLate = Value
        End Set
    End Property

    Public Property DelinquencyFees() As ArrayList
        Get
            ' Lazy creation means callers and the row constructor can call Add straight away
            ' without checking for Nothing.
            If mDelinquencyFees Is Nothing Then
                mDelinquencyFees = New ArrayList
            End If
            Return mDelinquencyFees
        End Get
        Set(ByVal Value As ArrayList)
            mDelinquencyFees = Value
        End Set
    End Property

    Public Property FollowUpDays() As Integer
        Get
            Return mFollowUpDays
        End Get
        Set(ByVal Value As Integer)
            mFollowUpDays = Value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            ' The master order wins when positive. For example, with master 3 and process 7 this
            ' returns 3, and setting DisplayOrder to 5 still returns 3, because the setter only
            ' changes the process value.
            If mMasterDisplayOrder > 0 Then
                Return mMasterDisplayOrder
            End If
            Return mDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mDisplayOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the process-level order even when a master order hides it in DisplayOrder. Use it
    ''' where the stored per-process value is needed.
    ''' </summary>
    Public ReadOnly Property ProcessDisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
    End Property

    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal Value As String)
            mTemplateName = Value
        End Set
    End Property

    Public Property DoNotAcceptPayment() As Boolean
        Get
            Return mDoNotAcceptPayment
        End Get
        Set(ByVal Value As Boolean)
            mDoNotAcceptPayment = Value
        End Set
    End Property

    Public Property DoNotAllowWebLogin() As Boolean
        Get
            Return mDoNotAllowWebLogin
        End Get
        Set(ByVal Value As Boolean)
            mDoNotAllowWebLogin = Value
        End Set
    End Property

    Public Property DoNotSendViolation() As Boolean
        Get
            Return mDoNotSendViolation
        End Get
        Set(ByVal Value As Boolean)
            mDoNotSendViolation = Value
        End Set
    End Property

    Public Property MailingType() As DelinquencyMailingTypes
        Get
            Return mMailingType
        End Get
        Set(value As DelinquencyMailingTypes)
            mMailingType = value
        End Set
    End Property

    Public Property ShowOnReports() As Boolean
        Get
            Return mShowOnReports
        End Get
        Set(ByVal Value As Boolean)
            mShowOnReports = Value
        End Set
    End Property

    Public Property DelinquencyOverride() As DelinquencyStageOverride
        Get
            Return mDelinquencyOverride
        End Get
        Set(ByVal Value As DelinquencyStageOverride)
            mDelinquencyOverride = Value
        End Set
    End Property

    Public Property AmountCalculationType() As DelinquencyAmountCalculationTypes
        Get
            Return mbAmountCalculationType
        End Get
        Set(ByVal value As DelinquencyAmountCalculationTypes)
            mbAmountCalculationType = value
        End Set
    End Property

    Public Property AdvanceIf() As Boolean
        Get
            Return mbAdvanceIf
        End Get
        Set(ByVal value As Boolean)
            mbAdvanceIf = value
        End Set
    End Property

    Public Property AdvanceMinimumAmount() As Decimal
        Get
            Return mAdvanceMinimumAmount
        End Get
        Set(ByVal Value As Decimal)
            mAdvanceMinimumAmount = Value
        End Set
    End Property

    Public Property RepeatIf() As Boolean
        Get
            Return mbRepeatIf
        End Get
        Set(ByVal value As Boolean)
            mbRepeatIf = value
        End Set
    End Property

    Public Property RepeatMinimumAmount() As Decimal
        Get
            Return mRepeatMinimumAmount
        End Get
        Set(ByVal Value As Decimal)
            mRepeatMinimumAmount = Value
        End Set
    End Property

    Public Property NoActionIf() As Boolean
        Get
            Return mbNoActionIf
        End Get
        Set(ByVal value As Boolean)
            mbNoActionIf = value
        End Set
    End Property

    Public Property NoActionMinimumAmount() As Decimal
        Get
            Return mNoActionMinimumAmount
        End Get
        Set(ByVal Value As Decimal)
            mNoActionMinimumAmount = Value
        End Set
    End Property

#End Region 'Declarations and Properties

#Region " New Methods "

    ''' <summary>
    ''' Leaves every field at its declared default with StageID 0, so the first Save of such an
    ''' object creates a new stage.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal dr As DataRow, ByVal dtFees As DataTable)
        ' Columns read without a Contains check are required. If any is missing from the row's
        ' table, dr.Item throws before the object is complete.
        mStageID = xNullFunctions.iNull(dr.Item("StageID"))
        mProcessID = xNullFunctions.iNull(dr.Item("ProcessID"))
        mStageName = xNullFunctions.sNull(dr.Item("StageName"))
        mStageCode = xNullFunctions.sNull(dr.Item("StageCode"))
        mSendLetter1 = xNullFunctions.bNull(dr.Item("SendLetter"))
        ' Guarded columns are optional. When the table lacks one, the field keeps its declared
        ' default, such as False here or 0 for MasterDisplayOrder.
        If dr.Table.Columns.Contains("OverrideMailMatrix") Then mOverrideMailMatrix = xNullFunctions.bNull(dr.Item("OverrideMailMatrix"))
        mSendLetterOptional = xNullFunctions.bNull(dr.Item("SendLetterOptional"))
        mSendStatement = xNullFunctions.bNull(dr.Item("SendStatement"))
        mSendStatementOptional = xNullFunctions.bNull(dr.Item("SendStatementOptional"))
        mStatementHold = xNullFunctions.bNull(dr.Item("StatementHold"))
        mIncludeCoupon = xNullFunctions.bNull(dr.Item("IncludeCoupon"))
        mTemplateID = xNullFunctions.iNull(dr.Item("TemplateID"))
        mAssessFine = xNullFunctions.bNull(dr.Item("AssessFine"))
        mFollowUpDays = xNullFunctions.iNull(dr.Item("FollowUpDays"))
        mDisplayOrder = xNullFunctions.iNull(dr.Item("DisplayOrder"))
        mDoNotAcceptPayment = xNullFunctions.bNull(dr.Item("DoNotAcceptPayment"))
        If dr.Table.Columns.Contains("DoNotAllowWebLogin") Then mDoNotAllowWebLogin = xNullFunctions.bNull(dr.Item("DoNotAllowWebLogin"))
        If dr.Table.Columns.Contains("DoNotSendViolation") Then mDoNotSendViolation = xNullFunctions.bNull(dr.Item("DoNotSendViolation"))
        mShowOnReports = xNullFunctions.bNull(dr.Item("ShowOnReports"))
        mTemplateName = xNullFunctions.sNull(dr.Item("TemplateName"))
        mAutoClose = xNullFunctions.bNull(dr.Item("AutoClose"))
        If dr.Table.Columns.Contains("MasterDisplayOrder") Then mMasterDisplayOrder = xNullFunctions.iNull(dr.Item("MasterDisplayOrder"))
        If dr.Table.Columns.Contains("ManualStage") Then mManualStage = xNullFunctions.bNull(dr.Item("ManualStage"))
        If dr.Table.Columns.Contains("StatementNote") Then mStatementNote = xNullFunctions.sNull(dr.Item("StatementNote"))
        If dr.Table.Columns.Contains("ResaleStatusID") Then mResaleStatusID = xNullFunctions.iNull(dr.Item("ResaleStatusID"))
        ' The column and the stored-procedure parameter are both named SendToAllAddressess, while
        ' the property is SendToAllUnitAddressess. Renaming either side breaks the mapping
        ' silently, because the Contains check just skips it.
        If dr.Table.Columns.Contains("SendToAllAddressess") Then mSendToAllUnitAddressess = xNullFunctions.bNull(dr.Item("SendToAllAddressess"))
        If dr.Table.Columns.Contains("CollateStatementsAndLetters") Then mCollateStatementsAndLetters = xNullFunctions.bNull(dr.Item("CollateStatementsAndLetters"))
        ' The integer from the row is assigned straight into the enum field, with no check that it
        ' is a defined member. MailingType is handled the same way.
        If dr.Table.Columns.Contains("CalculationType") Then mbAmountCalculationType = xNullFunctions.iNull(dr.Item("CalculationType"))
        If dr.Table.Columns.Contains("AdvanceIf") Then mbAdvanceIf = xNullFunctions.bNull(dr.Item("AdvanceIf"))
        If dr.Table.Columns.Contains("AdvanceMinimumAmount") Then mAdvanceMinimumAmount = xNullFunctions.decNull(dr.Item("AdvanceMinimumAmount"))
        If dr.Table.Columns.Contains("RepeatIf") Then mbRepeatIf = xNullFunctions.bNull(dr.Item("RepeatIf"))
        If dr.Table.Columns.Contains("RepeatMinimumAmount") Then mRepeatMinimumAmount = xNullFunctions.decNull(dr.Item("RepeatMinimumAmount"))
        If dr.Table.Columns.Contains("NoActionIf") Then mbNoActionIf = xNullFunctions.bNull(dr.Item("NoActionIf"))
        If dr.Table.Columns.Contains("NoActionMinimumAmount") Then mNoActionMinimumAmount = xNullFunctions.decNull(dr.Item("NoActionMinimumAmount"))
        If dr.Table.Columns.Contains("MailingType") Then mMailingType = xNullFunctions.iNull(dr.Item("MailingType"))
        If dr.Table.Columns.Contains("SendToiColligo") Then mSendToiColligo = xNullFunctions.bNull(dr.Item("SendToiColligo"))

        ' dtFees may hold fees for many stages. Only rows whose StageID equals this stage's ID are
        ' taken, and dtFees must have a StageID column or Select throws. If no row matches, the
        ' fee list stays empty.
        Dim drFees As DataRow() = dtFees.Select("StageID = " & xNullFunctions.iNull(mStageID, 1))
        For Each drFee As DataRow In drFees
            Dim fee As New DelinquencyFee(drFee)
            ' Adds through the property, so the getter creates the list on the first fee.
            DelinquencyFees.Add(fee)
        Next
    End Sub

#End Region 'New Methods

#Region " Methods "

    Private Function LoadDBParameters() As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes")
        Dim sw = Stopwatch.StartNew()
        Try
            ' The ArrayList collects the mixed BuildParam results. ToArray with the OleDbParameter
            ' type then produces the typed array that ExecuteSP takes.
            Return New ArrayList From {
                      BuildParam.BuildParam(OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.LongVarChar, mStageName, "@StageName", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.VarChar, mStageCode, "@StageCode", ParameterDirection.Input, 255),
                      BuildParam.BuildParam(OleDbType.Boolean, mSendLetter1, "@SendLetter", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mSendLetterOptional, "@SendLetterOptional", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mSendStatement, "@SendStatement", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mSendStatementOptional, "@SendStatementOptional", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mStatementHold, "@StatementHold", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.LongVarChar, mStatementNote, "@StatementNote", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mIncludeCoupon, "@IncludeCoupon", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mOverrideMailMatrix, "@OverrideMailMatrix", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mAssessFine, "@AssessFine", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mFollowUpDays, "@FollowUpDays", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mDoNotAcceptPayment, "@DoNotAcceptPayment", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mDoNotAllowWebLogin, "@DoNotAllowWebLogin", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mDoNotSendViolation, "@DoNotSendViolation", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mShowOnReports, "@ShowOnReports", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mManualStage, "@ManualStage", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mResaleStatusID, "@ResaleStatusID", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mAutoClose, "@AutoClose", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mSendToAllUnitAddressess, "@SendToAllAddressess", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mCollateStatementsAndLetters, "@CollateStatementsAndLetters", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mbAmountCalculationType, "@CalculationType", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mbAdvanceIf, "@AdvanceIf", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Decimal, mAdvanceMinimumAmount, "@AdvanceMinimumAmount", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mbRepeatIf, "@RepeatIf", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Decimal, mRepeatMinimumAmount, "@RepeatMinimumAmount", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mbNoActionIf, "@NoActionIf", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Decimal, mNoActionMinimumAmount, "@NoActionMinimumAmount", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, mMailingType, "@MailingType", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Boolean, mSendToiColligo, "@SendToiColligo", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input),
                      BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
                    }.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack intact after the fault
            ' is logged.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Finally runs on both the normal return and the rethrow, so the elapsed time is
            ' always logged.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function


    ''' <summary>
    ''' Inserts or updates the stage through SaveDelinquencyStage. On failure eMsg carries the error
    ''' text; on success a new stage also gets its StageID filled in.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", eMsg)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim params As OleDbParameter() = LoadDBParameters()
            ' A failed procedure call shows eMsg in a modal message box before returning False, so
            ' this method needs an interactive session to report failure.
            If Not DT.ExecuteSP("SaveDelinquencyStage", params, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If
            ' Only a new stage takes the output. For example, a stage with StageID 0 for which the
            ' procedure sets @NewID to 42 now has StageID 42, and later saves send 42 as @StageID.
            ' An existing ID is never replaced.
            If mStageID = 0 Then mStageID = CInt(params(params.Length - 1).Value)
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs even after the early Return False, so failed saves are timed too.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Removes the stage by its StageID and the current user's RefID. It returns False with eMsg
    ''' set by ExecuteSQL when the statement fails.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", eMsg)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            ' Only integer values are concatenated into the command text, so the stage ID and user
            ' ID appear as plain numbers. The literal 69 is passed unchanged to DeleteObject.
            sSQL = "EXEC DeleteObject 69, " & _
                   xNullFunctions.iNull(mStageID, 1) & ", " & _
                   xNullFunctions.iNull(gUsr.RefID, 1)

            ' The ExecuteSQL result decides the return value; exceptions instead go to the outer
            ' Catch, which logs and rethrows.
            If Not DT.ExecuteSQL(sSQL, eMsg) Then Return False
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Builds a new stage with the same settings, but StageID and ProcessID stay at 0, so saving
    ''' the copy creates a new stage. DelinquencyOverride and DelinquencyFeeOverrides are not
    ''' copied.
    ''' </summary>
    Public Function Copy() As DelinquencyStage
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes")
        Dim sw = Stopwatch.StartNew()
        Try
            'Create the resulting object
            Dim result As New DelinquencyStage

            'Assign simple scalar properties
            result.StageName = mStageName
            result.StageCode = mStageCode
            result.SendLetter = mSendLetter1
            result.OverrideMailMatrix = mOverrideMailMatrix
            result.SendLetterOptional = mSendLetterOptional
            result.SendStatement = mSendStatement
            result.SendStatementOptional = mSendStatementOptional
            result.StatementHold = mStatementHold
            result.IncludeCoupon = mIncludeCoupon
            result.TemplateID = mTemplateID
            result.AssessFine = mAssessFine
            result.FollowUpDays = mFollowUpDays
            ' Through the setter this copies only the process-level order; the master order is
            ' copied separately below, so the copy's DisplayOrder getter gives the same result as
            ' the original's.
            result.DisplayOrder = mDisplayOrder
            result.TemplateName = mTemplateName
            result.DoNotAcceptPayment = mDoNotAcceptPayment
            result.DoNotAllowWebLogin = mDoNotAllowWebLogin
            result.DoNotSendViolation = mDoNotSendViolation
            result.ShowOnReports = mShowOnReports
            result.ManualStage = mManualStage
            result.MasterDisplayOrder = mMasterDisplayOrder
            result.AutoClose = mAutoClose
            result.DaysLate = mDaysLate
            result.StatementNote = mStatementNote
            result.ResaleStatusID = mResaleStatusID
            result.SendToAllUnitAddressess = mSendToAllUnitAddressess
            result.CollateStatementsAndLetters = mCollateStatementsAndLetters
            result.AmountCalculationType = mbAmountCalculationType
            result.AdvanceIf = mbAdvanceIf
            result.AdvanceMinimumAmount = mAdvanceMinimumAmount
            result.RepeatIf = mbRepeatIf
            result.RepeatMinimumAmount = mRepeatMinimumAmount
            result.NoActionIf = mbNoActionIf
            result.NoActionMinimumAmount = mNoActionMinimumAmount
            result.MailingType = mMailingType
            result.SendToiColligo = mSendToiColligo

            ' A fresh list holding fee.Copy() results means adding, removing or editing fees on
            ' the copy leaves the original's fees unchanged. Reading DelinquencyFees on the source
            ' creates an empty list if it had none.
            result.DelinquencyFees = New ArrayList()
            For Each fee As DelinquencyFee In DelinquencyFees
                result.DelinquencyFees.Add(fee.Copy())
            Next

            'Return the object
            Return result
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the count from GetDelinquencyCountForDelinquencyStage for this StageID is
    ''' above zero. False also comes back when the call fails or throws, so callers tell "nothing
    ''' attached" from failure by whether erMsg was filled.
    ''' </summary>
    Public Function IsAnythingStillAttachedToMe(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", erMsg)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim iCnt As Integer = 0
                Dim params As New ArrayList
                params.Add(BuildParam.BuildParam(OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input))
                ' ExecuteSPScalarInteger fills iCnt by reference. If it reports failure, the
                ' method returns False at once with the message it wrote to erMsg.
                If Not DT.ExecuteSPScalarInteger("[GetDelinquencyCountForDelinquencyStage]", params.ToArray(GetType(OleDbParameter)), iCnt, erMsg) Then Return False
                Return iCnt > 0

            Catch ex As Exception
                ' Any exception in the query is turned into text in erMsg and a False result
                ' instead of reaching the outer Catch, so such failures are not logged as faults.
                erMsg = ex.ToString
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' The timing log runs for each of the three return paths as well as for rethrown
            ' exceptions.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Returns the template name, not the stage name or code, so any display that relies on
    ''' ToString shows the stage's template. An unset template gives an empty string, the field's
    ''' default.
    ''' </summary>
    Public Overrides Function ToString() As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes")
        Dim sw = Stopwatch.StartNew()
        Try
            Return TemplateName
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

#End Region 'Methods

End Class
