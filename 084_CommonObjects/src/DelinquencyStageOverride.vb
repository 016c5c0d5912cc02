' Holds one client's override of a base delinquency stage, where each optional setting either
' carries its own value or inherits the base stage's value. An instance is built either blank from
' a client, stage and DelinquencyStage, or from a database row plus a DataSet whose Stages and
' Fees tables supply the base stage. Fields keep raw database values, so DBNull marks inheritance;
' LoadDBParameters fills those from the base stage and then sends DBNull again for every value
' that equals the base. Save runs the SaveDelinquencyOverride procedure, takes a new ID for a
' fresh row, then issues an UPDATE that rewrites the same columns, so only differences from the
' base end up stored.
Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports SharedObjects

''' <summary>
''' Marked serializable, so serializing an instance also carries the base stage held in mDelStage
''' along with the override values.
''' </summary>
<Serializable()>
Public Class DelinquencyStageOverride
    Private mOverrideID As Integer = 0
    ''' <summary>
    ''' Keys the base stage; the DataRow constructor uses it to find the matching row in the Stages
    ''' table.
    ''' </summary>
    Private mStageID As Integer = 0
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Set by the DataRow constructor or the ProcessID property; a blank override keeps zero.
    ''' </summary>
    Private mProcessID As Integer = 0

    ''' <summary>
    ''' DBNull in these fields means "inherit from the base stage". Nothing means the field was
    ''' never loaded. LoadDBParameters replaces both with the base stage value.
    ''' </summary>
    Private mSendLetter, mSendToAllUnitAddressess, mCollateStatementsAndLetters, mSendLetterOptional, mSendStatement, mSendStatementOptional, mStatementNote, mStatementHold, mIncludeCoupon, mTemplateID, mAssessFine As Object
    ''' <summary>
    ''' These follow the same DBNull/Nothing inheritance rule as the fields above and are filled
    ''' from the base stage in LoadDBParameters.
    ''' </summary>
    Private mFollowUpDays, mDisplayOrder As Object
    ''' <summary>
    ''' Read from the row and used by ToString; it is not filled from the base stage and is never
    ''' sent to the database.
    ''' </summary>
    Private mTemplateName As Object
    ''' <summary>
    ''' Kept and exposed through DaysLate, but neither loaded from the row nor sent by Save.
    ''' </summary>
    Private mDaysLate As Object
    Private mbExcluded As Boolean = False
    ''' <summary>
    ''' Base stage that every inherited value and every comparison reads; it must be set before
    ''' Save, and before reading AmountCalculationType while that field inherits.
    ''' </summary>
    Private mDelStage As DelinquencyStage = Nothing
    Private mIsDeleted As Object
    ''' <summary>
    ''' These inherit from the base stage when DBNull or Nothing, like the fields above.
    ''' </summary>
    Private mManualStage, mMasterDisplayOrder As Object
    ''' <summary>
    ''' Holds a DelinquencyAmountCalculationTypes value once set; DBNull or Nothing makes the
    ''' AmountCalculationType getter return the base stage's type.
    ''' </summary>
    Private mbAmountCalculationType As Object
    Private mbAdvanceIf As Object
    ''' <summary>
    ''' Sent as a Decimal parameter and written through decNull in the UPDATE; the same holds for
    ''' the other two minimum amounts.
    ''' </summary>
    Private mAdvanceMinimumAmount As Object
    Private mbRepeatIf As Object
    Private mRepeatMinimumAmount As Object
    Private mbNoActionIf As Object
    Private mNoActionMinimumAmount As Object

    ''' <summary>
    ''' Inherits like the fields above; the matching column and parameter are both
    ''' OverrideMailMatrix.
    ''' </summary>
    Private mOverrideMailMatrix As Object
    ''' <summary>
    ''' mDoNotSendViolation1 is loaded only when the row has a DoNotSendViolation column, so it may
    ''' be Nothing and still inherit.
    ''' </summary>
    Private mDoNotAcceptPayment, mDoNotSendViolation1 As Object
    Private mDoNotAllowWebLogin As Object
    Private mShowOnReports As Object
    Private mAutoClose As Object
    Private mResaleStatusID As Object
    ''' <summary>
    ''' No value means no mailing type of its own; the constructors and LoadDBParameters copy the
    ''' base stage's type into it, and the MailingType getter reports NA while it is empty.
    ''' </summary>
    Private mMailingType As DelinquencyMailingTypes?
    Private mSendToiColligo As Boolean
    Private miColligoFirmID As Integer

    Public Property SendToiColligo As Boolean
        Get
            Return mSendToiColligo
        End Get
        Set(value As Boolean)
            mSendToiColligo = value
        End Set
    End Property

    Public Property iColligoFirmID As Integer
        Get
            Return miColligoFirmID
        End Get
        Set(value As Integer)
            miColligoFirmID = value
        End Set
    End Property

    Public Property AutoClose As Object
        Get
            Return mAutoClose
        End Get
        Set(value As Object)
            mAutoClose = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Object over an Integer field, so an assigned value is converted to Integer on
    ''' set.
    ''' </summary>
    Public Property OverrideID As Object
        Get
            Return mOverrideID
        End Get
        Set(value As Object)
            mOverrideID = value
        End Set
    End Property

    Public Property OverrideMailMatrix As Object
        Get
            Return mOverrideMailMatrix
        End Get
        Set(value As Object)
            mOverrideMailMatrix = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps mDoNotAcceptPayment; the property name carries a trailing 1 while the field and column
    ''' do not.
    ''' </summary>
    Public Property DoNotAcceptPayment1 As Object
        Get
            Return mDoNotAcceptPayment
        End Get
        Set(value As Object)
            mDoNotAcceptPayment = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps mDoNotSendViolation1; here the trailing 1 sits on the field rather than the property.
    ''' </summary>
    Public Property DoNotSendViolation As Object
        Get
            Return mDoNotSendViolation1
        End Get
        Set(value As Object)
            mDoNotSendViolation1 = value
        End Set
    End Property

    Public Property DoNotAllowWebLogin As Object
        Get
            Return mDoNotAllowWebLogin
        End Get
        Set(value As Object)
            mDoNotAllowWebLogin = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a value gives the override its own mailing type; LoadDBParameters still sends DBNull
    ''' if it matches the base stage's.
    ''' </summary>
    Public Property MailingType As DelinquencyMailingTypes
        Get
            If mMailingType.HasValue Then
                Return mMailingType.Value
            Else
                Return DelinquencyMailingTypes.NA
            End If
        End Get
        Set(value As DelinquencyMailingTypes)
            mMailingType = value
        End Set
    End Property

    Public Property MasterDisplayOrder As Object
        Get
            Return mMasterDisplayOrder
        End Get
        Set(value As Object)
            mMasterDisplayOrder = value
        End Set
    End Property

    Public Property ResaleStatusID As Object
        Get
            Return mResaleStatusID
        End Get
        Set(value As Object)
            mResaleStatusID = value
        End Set
    End Property

    Public Property ShowOnReports As Object
        Get
            Return mShowOnReports
        End Get
        Set(value As Object)
            mShowOnReports = value
        End Set
    End Property

    Public Property StageID As Object
        Get
            Return mStageID
        End Get
        Set(value As Object)
            mStageID = value
        End Set
    End Property

    Public Property ClientID As Object
        Get
            Return mClientID
        End Get
        Set(value As Object)
            mClientID = value
        End Set
    End Property

    Public Property ProcessID As Object
        Get
            Return mProcessID
        End Get
        Set(value As Object)
            mProcessID = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by a Boolean, so the getter never returns DBNull and assigned values are converted to
    ''' Boolean.
    ''' </summary>
    Public Property Excluded As Object
        Get
            Return mbExcluded
        End Get
        Set(value As Object)
            mbExcluded = value
        End Set
    End Property

    Public Property ManualStage As Object
        Get
            Return mManualStage
        End Get
        Set(value As Object)
            mManualStage = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other Object settings, reading this before Save may return DBNull, meaning the base
    ''' stage's value applies.
    ''' </summary>
    Public Property SendLetter As Object
        Get
            Return mSendLetter
        End Get
        Set(value As Object)
            mSendLetter = value
        End Set
    End Property
    Public Property SendToAllUnitAddressess As Object
        Get
            Return mSendToAllUnitAddressess
        End Get
        Set(value As Object)
            mSendToAllUnitAddressess = value
        End Set
    End Property
    Public Property CollateStatementsAndLetters As Object
        Get
            Return mCollateStatementsAndLetters
        End Get
        Set(value As Object)
            mCollateStatementsAndLetters = value
        End Set
    End Property
    Public Property SendLetterOptional As Object
        Get
            Return mSendLetterOptional
        End Get
        Set(value As Object)
            mSendLetterOptional = value
        End Set
    End Property

    Public Property SendStatement As Object
        Get
            Return mSendStatement
        End Get
        Set(value As Object)
            mSendStatement = value
        End Set
    End Property

    Public Property StatementNote As Object
        Get
            Return mStatementNote
        End Get
        Set(value As Object)
            mStatementNote = value
        End Set
    End Property

    Public Property SendStatementOptional As Object
        Get
            Return mSendStatementOptional
        End Get
        Set(value As Object)
            mSendStatementOptional = value
        End Set
    End Property

    Public Property StatementHold As Object
        Get
            Return mStatementHold
        End Get
        Set(value As Object)
            mStatementHold = value
        End Set
    End Property

    Public Property IsDeleted As Object
        Get
            Return mIsDeleted
        End Get
        Set(value As Object)
            mIsDeleted = value
        End Set
    End Property

    Public Property IncludeCoupon As Object
        Get
            Return mIncludeCoupon
        End Get
        Set(value As Object)
            mIncludeCoupon = value
        End Set
    End Property

    Public Property TemplateID As Object
        Get
            Return mTemplateID
        End Get
        Set(value As Object)
            mTemplateID = value
        End Set
    End Property

    Public Property AssessFine As Object
        Get
            Return mAssessFine
        End Get
        Set(value As Object)
            mAssessFine = value
        End Set
    End Property

    Public Property DaysLate As Object
        Get
            Return mDaysLate
        End Get
        Set(value As Object)
            mDaysLate = value
        End Set
    End Property

    Public Property FollowUpDays As Object
        Get
            Return mFollowUpDays
        End Get
        Set(value As Object)
            mFollowUpDays = value
        End Set
    End Property

    Public Property DisplayOrder As Object
        Get
            Return mDisplayOrder
        End Get
        Set(value As Object)
            mDisplayOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other inherited settings, the getter resolves inheritance itself: an empty field
    ''' returns the base stage's type, otherwise the stored value cast to the enum. Assigning any
    ''' value, even the base's own, stores it, though Save still writes NULL when it equals the
    ''' base.
    ''' </summary>
    Public Property AmountCalculationType As DelinquencyAmountCalculationTypes
        Get
            If InheritsFromStage(mbAmountCalculationType) Then
                Return mDelStage.AmountCalculationType
            Else
                Return CType(mbAmountCalculationType, DelinquencyAmountCalculationTypes)
            End If
        End Get
        Set(value As DelinquencyAmountCalculationTypes)
            mbAmountCalculationType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw field, so it is DBNull when inherited; among the Object settings only
    ''' AmountCalculationType resolves inheritance in its getter.
    ''' </summary>
    Public Property AdvanceIf As Object
        Get
            Return mbAdvanceIf
        End Get
        Set(value As Object)
            mbAdvanceIf = value
        End Set
    End Property

    Public Property AdvanceMinimumAmount As Object
        Get
            Return mAdvanceMinimumAmount
        End Get
        Set(value As Object)
            mAdvanceMinimumAmount = value
        End Set
    End Property

    Public Property RepeatIf As Object
        Get
            Return mbRepeatIf
        End Get
        Set(value As Object)
            mbRepeatIf = value
        End Set
    End Property

    Public Property RepeatMinimumAmount As Object
        Get
            Return mRepeatMinimumAmount
        End Get
        Set(value As Object)
            mRepeatMinimumAmount = value
        End Set
    End Property

    Public Property NoActionIf As Object
        Get
            Return mbNoActionIf
        End Get
        Set(value As Object)
            mbNoActionIf = value
        End Set
    End Property

    Public Property NoActionMinimumAmount As Object
        Get
            Return mNoActionMinimumAmount
        End Get
        Set(value As Object)
            mNoActionMinimumAmount = value
        End Set
    End Property

    Public Property TemplateName As Object
        Get
            Return mTemplateName
        End Get
        Set(value As Object)
            mTemplateName = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the template name, passed through sNull, as the display text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return sNull(TemplateName)
    End Function

    ''' <summary>
    ''' Builds an unsaved override (ID zero) in which every inheritable field is still Nothing, so
    ''' each reads as inherited until assigned.
    ''' </summary>
    Public Sub New(iClientID As Integer, iStageID As Integer, delStage As DelinquencyStage)
        mClientID = iClientID
        mStageID = iStageID
        mDelStage = delStage

        ' A fresh instance has no mailing type yet, so this copies the base stage's type.
        If Not mMailingType.HasValue Then
            mMailingType = mDelStage.MailingType
        End If

        ' Falls back to NA when the base stage supplied no value either.
        If Not mMailingType.HasValue Then
            mMailingType = DelinquencyMailingTypes.NA
        End If
    End Sub

    ''' <summary>
    ''' Loads an override from a row and rebuilds its base stage from dsBaseStages, whose Stages and
    ''' Fees tables must both be present.
    ''' </summary>
    Public Sub New(dr As DataRow, dsBaseStages As DataSet)
        ' Key columns go through iNull and bNull, so the ID, stage, client, process and Excluded
        ' fields hold concrete values rather than DBNull.
        mOverrideID = iNull(dr("OverrideID"))
        mStageID = iNull(dr("StageID"))
        mClientID = iNull(dr("ClientID"))
        mProcessID = iNull(dr("ProcessID"))
        mbExcluded = bNull(dr("Excluded"))

        ' Inheritable columns are copied raw, so a DBNull here keeps meaning inherit from the base
        ' stage until LoadDBParameters runs.
        mSendLetter = dr("SendLetter")
        mOverrideMailMatrix = dr("OverrideMailMatrix")
        mSendLetterOptional = dr("SendLetterOptional")
        mSendStatement = dr("SendStatement")
        mSendStatementOptional = dr("SendStatementOptional")
        mStatementHold = dr("StatementHold")
        mIncludeCoupon = dr("IncludeCoupon")
        mTemplateID = dr("TemplateID")
        mAssessFine = dr("AssessFine")
        mFollowUpDays = dr("FollowUpDays")
        mDisplayOrder = dr("DisplayOrder")
        mDoNotAcceptPayment = dr("DoNotAcceptPayment")
        mDoNotAllowWebLogin = dr("DoNotAllowWebLogin")
        mShowOnReports = dr("ShowOnReports")
        mTemplateName = dr("TemplateName")
        mAutoClose = dr("AutoClose")
        mMasterDisplayOrder = dr("MasterDisplayOrder")
        mManualStage = dr("ManualStage")
        mStatementNote = dr("StatementNote")
        mResaleStatusID = dr("ResaleStatusID")
        mSendToAllUnitAddressess = dr("SendToAllAddressess")
        ' Optional columns are read only when the row's table has them; otherwise the field keeps
        ' Nothing, which also counts as inherit.
        If dr.Table.Columns.Contains("CollateStatementsAndLetters") Then
            mCollateStatementsAndLetters = dr("CollateStatementsAndLetters")
        End If
        mbAmountCalculationType = dr("CalculationType")
        mbAdvanceIf = dr("AdvanceIf")
        mAdvanceMinimumAmount = dr("AdvanceMinimumAmount")
        mbRepeatIf = dr("RepeatIf")
        mRepeatMinimumAmount = dr("RepeatMinimumAmount")
        mbNoActionIf = dr("NoActionIf")
        mNoActionMinimumAmount = dr("NoActionMinimumAmount")
        ' Without this column SendToiColligo stays False and is saved as False.
        If dr.Table.Columns.Contains("SendToiColligo") Then
            mSendToiColligo = bNull(dr("SendToiColligo"))
        End If
        If dr.Table.Columns.Contains("iColligoFirmID") Then
            miColligoFirmID = iNull(dr("iColligoFirmID"))
        End If
        If dr.Table.Columns.Contains("DoNotSendViolation") Then
            ' The raw value is kept, so DBNull is still filled from the base stage in
            ' LoadDBParameters.
            mDoNotSendViolation1 = dr("DoNotSendViolation")
        End If
        ' Mailing type is set only when the column exists and iNull yields a value; otherwise
        ' mMailingType stays empty here.
        If dr.Table.Columns.Contains("MailingType") AndAlso iNull(dr("MailingType")) IsNot Nothing Then
            mMailingType = CType(iNull(dr("MailingType")), DelinquencyMailingTypes)
        End If


        ' Finds the base stage by StageID in the Stages table; with several matches the loop below
        ' keeps the last, and with none mDelStage stays Nothing.
        Dim drs As DataRow() = dsBaseStages.Tables("Stages").Select("StageID = " & iNull(mStageID, 1))


        For Each drStage As DataRow In drs

            ' Each base stage is built with the whole Fees table passed alongside its row.
            mDelStage = New DelinquencyStage(drStage, dsBaseStages.Tables("Fees"))
        Next

    End Sub
    ''' <summary>
    ''' True when a field holds no value of its own: DBNull (inherit from the base stage) or
    ''' Nothing (never loaded, as CollateStatementsAndLetters when the row has no such column).
    ''' </summary>
    Private Shared Function InheritsFromStage(value As Object) As Boolean
        Return value Is Nothing OrElse value Is DBNull.Value
    End Function
    ''' <summary>
    ''' Builds the parameters for SaveDelinquencyOverride. It first overwrites every field still
    ''' holding DBNull or Nothing with the base stage's value, so each comparison further down sees a concrete
    ''' value. After this runs, the object no longer holds DBNull for those fields.
    ''' </summary>
    Private Function LoadDBParameters() As OleDbParameter()
        ' Filling changes the object itself: after a Save the getters return these base values
        ' instead of DBNull, and later changes to the base stage are no longer picked up by this
        ' instance.
        If InheritsFromStage(mSendLetter) Then
            mSendLetter = mDelStage.SendLetter
        End If
        If InheritsFromStage(mSendLetterOptional) Then
            mSendLetterOptional = mDelStage.SendLetterOptional
        End If
        If InheritsFromStage(mSendStatement) Then
            mSendStatement = mDelStage.SendStatement
        End If
        If InheritsFromStage(mSendStatementOptional) Then
            mSendStatementOptional = mDelStage.SendStatementOptional
        End If
        If InheritsFromStage(mStatementHold) Then
            mStatementHold = mDelStage.StatementHold
        End If
        If InheritsFromStage(mStatementNote) Then
            mStatementNote = mDelStage.StatementNote
        End If
        If InheritsFromStage(mIncludeCoupon) Then
            mIncludeCoupon = mDelStage.IncludeCoupon
        End If
        If InheritsFromStage(mOverrideMailMatrix) Then
            mOverrideMailMatrix = mDelStage.OverrideMailMatrix
        End If
        If InheritsFromStage(mTemplateID) Then
            mTemplateID = mDelStage.TemplateID
        End If
        If InheritsFromStage(mAssessFine) Then
            mAssessFine = mDelStage.AssessFine
        End If
        If InheritsFromStage(mFollowUpDays) Then
            mFollowUpDays = mDelStage.FollowUpDays
        End If
        If InheritsFromStage(mDisplayOrder) Then
            mDisplayOrder = mDelStage.DisplayOrder
        End If
        If InheritsFromStage(mDoNotAcceptPayment) Then
            mDoNotAcceptPayment = mDelStage.DoNotAcceptPayment
        End If
        If InheritsFromStage(mDoNotSendViolation1) Then
            mDoNotSendViolation1 = mDelStage.DoNotSendViolation
        End If
        If InheritsFromStage(mDoNotAllowWebLogin) Then
            mDoNotAllowWebLogin = mDelStage.DoNotAllowWebLogin
        End If
        If InheritsFromStage(mShowOnReports) Then
            mShowOnReports = mDelStage.ShowOnReports
        End If
        If InheritsFromStage(mManualStage) Then
            mManualStage = mDelStage.ManualStage
        End If
        If InheritsFromStage(mResaleStatusID) Then
            mResaleStatusID = mDelStage.ResaleStatusID
        End If
        If InheritsFromStage(mAutoClose) Then
            mAutoClose = mDelStage.AutoClose
        End If
        If InheritsFromStage(mSendToAllUnitAddressess) Then
            mSendToAllUnitAddressess = mDelStage.SendToAllUnitAddressess
        End If
        If InheritsFromStage(mCollateStatementsAndLetters) Then
            mCollateStatementsAndLetters = mDelStage.CollateStatementsAndLetters
        End If
        ' Stores the base's type, so the AmountCalculationType getter takes the stored-value
        ' branch from now on.
        If InheritsFromStage(mbAmountCalculationType) Then
            mbAmountCalculationType = mDelStage.AmountCalculationType
        End If
        If InheritsFromStage(mbAdvanceIf) Then
            mbAdvanceIf = mDelStage.AdvanceIf
        End If
        If InheritsFromStage(mAdvanceMinimumAmount) Then
            mAdvanceMinimumAmount = mDelStage.AdvanceMinimumAmount
        End If
        If InheritsFromStage(mbRepeatIf) Then
            mbRepeatIf = mDelStage.RepeatIf
        End If
        If InheritsFromStage(mRepeatMinimumAmount) Then
            mRepeatMinimumAmount = mDelStage.RepeatMinimumAmount
        End If
        If InheritsFromStage(mbNoActionIf) Then
            mbNoActionIf = mDelStage.NoActionIf
        End If
        If InheritsFromStage(mNoActionMinimumAmount) Then
            mNoActionMinimumAmount = mDelStage.NoActionMinimumAmount
        End If
        ' Mailing type uses HasValue rather than InheritsFromStage because it is a nullable enum,
        ' not an Object.
        If Not mMailingType.HasValue Then
            mMailingType = mDelStage.MailingType
        End If


        ' Each inheritable setting is sent as DBNull when it equals the base stage and as its own
        ' value otherwise. For example, with the base SendLetter True, an override of True sends
        ' DBNull and one of False sends False. OLE DB binds parameters by position, so this order
        ' must match the stored procedure's parameter list.
        Dim params As New ArrayList From {BuildParam(OleDbType.Integer, mOverrideID, "@OverrideID"),
                                          BuildParam(OleDbType.Integer, mStageID, "@StageID"),
                                          BuildParam(OleDbType.Integer, mClientID, "@ClientID"),
                                          BuildParam(OleDbType.Integer, mProcessID, "@ProcessID"),
                                          BuildParam(OleDbType.Boolean, mbExcluded, "@Excluded"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.SendLetter = mSendLetter, DBNull.Value, mSendLetter), "@SendLetter"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.SendLetterOptional = mSendLetterOptional, DBNull.Value, mSendLetterOptional), "@SendLetterOptional"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.SendStatement = mSendStatement, DBNull.Value, mSendStatement), "@SendStatement"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.SendStatementOptional = mSendStatementOptional, DBNull.Value, mSendStatementOptional), "@SendStatementOptional"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.StatementHold = mStatementHold, DBNull.Value, mStatementHold), "@StatementHold"),
                                          BuildParam(OleDbType.LongVarChar, IIf(mDelStage.StatementNote = mStatementNote, DBNull.Value, mStatementNote), "@StatementNote"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.IncludeCoupon = mIncludeCoupon, DBNull.Value, mIncludeCoupon), "@IncludeCoupon"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.OverrideMailMatrix = mOverrideMailMatrix, DBNull.Value, mOverrideMailMatrix), "@OverrideMailMatrix"),
                                          BuildParam(OleDbType.Integer, IIf(mDelStage.TemplateID = iNull(mTemplateID), DBNull.Value, mTemplateID), "@TemplateID"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.AssessFine = mAssessFine, DBNull.Value, mAssessFine), "@AssessFine"),
                                          BuildParam(OleDbType.Integer, IIf(mDelStage.FollowUpDays = mFollowUpDays, DBNull.Value, mFollowUpDays), "@FollowUpDays"),
                                          BuildParam(OleDbType.Integer, IIf(mDelStage.DisplayOrder = mDisplayOrder, DBNull.Value, mDisplayOrder), "@DisplayOrder"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.DoNotAcceptPayment = mDoNotAcceptPayment, DBNull.Value, mDoNotAcceptPayment), "@DoNotAcceptPayment"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.DoNotAllowWebLogin = mDoNotAllowWebLogin, DBNull.Value, mDoNotAllowWebLogin), "@DoNotAllowWebLogin"),
                                            BuildParam(OleDbType.Boolean, IIf(mDelStage.ShowOnReports = mShowOnReports, DBNull.Value, mShowOnReports), "@ShowOnReports"),
                                            BuildParam(OleDbType.Boolean, IIf(mDelStage.ManualStage = mManualStage, DBNull.Value, mManualStage), "@ManualStage"),
                                            BuildParam(OleDbType.Integer, IIf(mDelStage.ResaleStatusID = mResaleStatusID, DBNull.Value, mResaleStatusID), "@ResaleStatusID"),
                                            BuildParam(OleDbType.Integer, IIf(mDelStage.AutoClose = mAutoClose, DBNull.Value, mAutoClose), "@AutoClose"),
                                            BuildParam(OleDbType.Boolean, IIf(mDelStage.SendToAllUnitAddressess = mSendToAllUnitAddressess, DBNull.Value, mSendToAllUnitAddressess), "@SendToAllAddressess"),
                                            BuildParam(OleDbType.Boolean, IIf(mDelStage.CollateStatementsAndLetters = mCollateStatementsAndLetters, DBNull.Value, mCollateStatementsAndLetters), "@CollateStatementsAndLetters"),
                                          BuildParam(OleDbType.Integer, IIf(mDelStage.AmountCalculationType = mbAmountCalculationType, DBNull.Value, mbAmountCalculationType), "@CalculationType"),
                                        BuildParam(OleDbType.Boolean, IIf(mDelStage.AdvanceIf = mbAdvanceIf, DBNull.Value, mbAdvanceIf), "@AdvanceIf"),
                                        BuildParam(OleDbType.Decimal, IIf(mDelStage.AdvanceMinimumAmount = mAdvanceMinimumAmount, DBNull.Value, mAdvanceMinimumAmount), "@AdvanceMinimumAmount"),
                                        BuildParam(OleDbType.Boolean, IIf(mDelStage.RepeatIf = mbRepeatIf, DBNull.Value, mbRepeatIf), "@RepeatIf"),
                                          BuildParam(OleDbType.Decimal, IIf(mDelStage.RepeatMinimumAmount = mRepeatMinimumAmount, DBNull.Value, mRepeatMinimumAmount), "@RepeatMinimumAmount"),
                                          BuildParam(OleDbType.Boolean, IIf(mDelStage.NoActionIf = mbNoActionIf, DBNull.Value, mbNoActionIf), "@NoActionIf"),
                                          BuildParam(OleDbType.Decimal, IIf(mDelStage.NoActionMinimumAmount = mNoActionMinimumAmount, DBNull.Value, mNoActionMinimumAmount), "@NoActionMinimumAmount"),
                                          BuildParam(OleDbType.Boolean, mSendToiColligo, "@SendToiColligo"),
                                          BuildParam(OleDbType.Integer, miColligoFirmID, "@iColligoFirmID"),
                                        BuildParam(OleDbType.Boolean, IIf(mDelStage.DoNotSendViolation = mDoNotSendViolation1, DBNull.Value, mDoNotSendViolation1), "@DoNotSendViolation")}
        ' Mailing type and the fixed trailing parameters are appended after the list, keeping the
        ' same positional order.
        params.Add(BuildParam(OleDbType.Integer, IIf(mDelStage.MailingType = mMailingType, DBNull.Value, mMailingType), "@MailingType"))
        ' Always False, whatever IsDeleted holds.
        params.Add(BuildParam(OleDbType.Boolean, False, "@IsDeleted"))
        ' Records the current user from Globals.gUsr.
        params.Add(BuildParam(OleDbType.Integer, Globals.gUsr.RefID, "@UserID"))
        ' Must stay the last parameter: Save reads the new ID from params(params.Length - 1).
        params.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        ' ToArray with the element type returns an Array that is converted to OleDbParameter() on
        ' return.
        Return params.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Saves in two steps, the stored procedure and then an UPDATE on the same row. Returns True
    ''' only when both succeed; eMsg receives the error text from whichever step failed.
    ''' </summary>
    Public Function Save(ByRef eMsg As Object) As Boolean

        ' Runs first because it fills inherited fields from the base stage, and the UPDATE text
        ' built below compares those filled fields.
        Dim params As OleDbParameter() = LoadDBParameters()

        ' A parameter left as Nothing is not passed as a database null by OLE DB. Any parameter
        ' still holding Nothing is turned into DBNull here.
        For Each param As OleDbParameter In params
            ' Only Nothing is replaced; a DBNull set by the comparisons is already a database
            ' null.
            If param.Value Is Nothing Then
                param.Value = DBNull.Value
            End If
        Next

        ' A procedure failure is shown to the user in a message box and the UPDATE is skipped.
        If Not DT.ExecuteSP("SaveDelinquencyOverride", params, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a new override takes the output ID; an existing one keeps its own, and either
            ' way the WHERE clause below targets it.
            If mOverrideID = 0 Then
                mOverrideID = params(params.Length - 1).Value
            End If
            Dim strSQL As String = ""

            ' Rewrites the same inheritable columns as the procedure call: a column equal to the
            ' base stage becomes NULL, any other becomes a literal produced by bNull, iNull or
            ' decNull. StatementNote alone uses a ? placeholder when it differs, with its text
            ' passed as a parameter. For example, base FollowUpDays 10 and override 10 gives
            ' FollowUpDays = NULL; an override of 15 puts the iNull result into the text.
            strSQL = "UPDATE DelinquencyOverrides SET SendLetter = " & IIf(mDelStage.SendLetter = mSendLetter, "NULL", bNull(mSendLetter, 1)) &
                ", " & "SendLetterOptional = " & IIf(mDelStage.SendLetterOptional = mSendLetterOptional, "NULL", bNull(mSendLetterOptional, 1)) &
                "," & "SendStatement = " & IIf(mDelStage.SendStatement = mSendStatement, "NULL", bNull(mSendStatement, 1)) &
                ", " & "SendStatementOptional = " & IIf(mDelStage.SendStatementOptional = mSendStatementOptional, "NULL", bNull(mSendStatementOptional, 1)) &
                ", " & "StatementHold = " & IIf(mDelStage.StatementHold = mStatementHold, "NULL", bNull(mStatementHold, 1)) &
                ", " & "StatementNote  = " & IIf(mDelStage.StatementNote = mStatementNote, "NULL", "?") &
                ", " & "IncludeCoupon  = " & IIf(mDelStage.IncludeCoupon = mIncludeCoupon, "NULL", bNull(mIncludeCoupon, 1)) &
                ", " & "OverrideMailMatrix  = " & IIf(mDelStage.OverrideMailMatrix = mOverrideMailMatrix, "NULL", bNull(mOverrideMailMatrix, 1)) &
                ", " & "TemplateID = " & IIf(mDelStage.TemplateID = iNull(mTemplateID), "NULL", iNull(mTemplateID, 1)) &
                ", " & "AssessFine = " & IIf(mDelStage.AssessFine = mAssessFine, "NULL", bNull(mAssessFine, 1)) &
                ", " & "FollowUpDays = " & IIf(mDelStage.FollowUpDays = mFollowUpDays, "NULL", iNull(mFollowUpDays, 1)) &
                ", " & "DisplayOrder = " & IIf(mDelStage.DisplayOrder = mDisplayOrder, "NULL", iNull(mDisplayOrder, 1)) &
                ", " & "DoNotAcceptPayment = " & IIf(mDelStage.DoNotAcceptPayment = mDoNotAcceptPayment, "NULL", bNull(mDoNotAcceptPayment, 1)) &
            ", " & "DoNotSendViolation = " & IIf(mDelStage.DoNotSendViolation = mDoNotSendViolation1, "NULL", bNull(mDoNotSendViolation1, 1)) &
                ", " & "MailingType = " & IIf(mDelStage.MailingType = mMailingType, "NULL", iNull(mMailingType, 1)) &
                ", " & "DoNotAllowWebLogin = " & IIf(mDelStage.DoNotAllowWebLogin = mDoNotAllowWebLogin, "NULL", bNull(mDoNotAllowWebLogin, 1)) &
                ", " & "ShowOnReports = " & IIf(mDelStage.ShowOnReports = mShowOnReports, "NULL", bNull(mShowOnReports, 1)) &
            ", " & "ManualStage = " & IIf(mDelStage.ManualStage = mManualStage, "NULL", bNull(mManualStage, 1)) &
                ", " & "ResaleStatusID = " & IIf(mDelStage.ResaleStatusID = mResaleStatusID, "NULL", iNull(mResaleStatusID, 1)) &
            ", " & "AutoClose = " & IIf(mDelStage.AutoClose = mAutoClose, "NULL", bNull(mAutoClose, 1)) &
                ", " & "SendToAllAddressess = " & IIf(mDelStage.SendToAllUnitAddressess = mSendToAllUnitAddressess, "NULL", bNull(mSendToAllUnitAddressess, 1)) &
                ", " & "CalculationType = " & IIf(mDelStage.AmountCalculationType = mbAmountCalculationType, "NULL", iNull(mbAmountCalculationType, 1)) &
                ", " & "AdvanceIf = " & IIf(mDelStage.AdvanceIf = mbAdvanceIf, "NULL", bNull(mbAdvanceIf, 1)) &
                ", " & "AdvanceMinimumAmount = " & IIf(mDelStage.AdvanceMinimumAmount = mAdvanceMinimumAmount, "NULL", decNull(mAdvanceMinimumAmount, 1)) &
                ", " & "RepeatIf = " & IIf(mDelStage.RepeatIf = mbRepeatIf, "NULL", bNull(mbRepeatIf, 1)) &
                ", " & "RepeatMinimumAmount = " & IIf(mDelStage.RepeatMinimumAmount = mRepeatMinimumAmount, "NULL", decNull(mRepeatMinimumAmount, 1)) &
                ", " & "NoActionIf = " & IIf(mDelStage.NoActionIf = mbNoActionIf, "NULL", bNull(mbNoActionIf, 1)) &
                ", " & "NoActionMinimumAmount = " & IIf(mDelStage.NoActionMinimumAmount = mNoActionMinimumAmount, "NULL", decNull(mNoActionMinimumAmount, 1)) &
                ", " & "CollateStatementsAndLetters = " & IIf(mDelStage.CollateStatementsAndLetters = mCollateStatementsAndLetters, "NULL", bNull(mCollateStatementsAndLetters, 1))

            ' Uses the ID the procedure just returned when the override was new.
            strSQL = strSQL & " WHERE OverrideID = " & iNull(mOverrideID, 1)

            Dim sqlParams As New List(Of OleDbParameter)
            ' This is the negation of the StatementNote test in the text above, so a parameter is
            ' added exactly when the ? placeholder was written; the two conditions must change
            ' together.
            If mDelStage.StatementNote <> mStatementNote Then
                sqlParams.Add(BuildParam(OleDbType.LongVarChar, sNull(mStatementNote), "@StatementNote"))
            End If

            ' An UPDATE failure returns False without a message box, leaving the error text in
            ' eMsg.
            If Not DT.ExecuteSQL(strSQL, eMsg, sqlParams) Then
                Return False
            Else
                Return True
            End If

        End If

    End Function

End Class
