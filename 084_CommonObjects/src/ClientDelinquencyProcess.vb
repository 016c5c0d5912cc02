' Builds a per-client view of a delinquency process: the constructor starts from the process's own
' thresholds, then reads the client's posting-code links, fee-type links, process overrides and
' stage fee overrides from a shared DataSet and layers them on top. Callers then use
' CheckThisCharge to pick the stage a charge moves to next, and GetPostingCodeIDByFeeType to map a
' fee type to the client's posting code. Each method that logs follows the same pattern: Enter, a
' stopwatch, Fault and rethrow on error, and Log in Finally.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports AlmeVo
Imports SharedObjects


<Serializable> Public Class ClientDelinquencyProcess

#Region "Variable Declarations"
    Private mDelProcessID As Integer = 0
    Private mDelProcessName As String = ""
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Distinct posting code IDs linked to this client and process; IsConfigured depends only on
    ''' whether it holds any.
    ''' </summary>
    Private mPCIDS As ArrayList
    Private mARClientDelinquencyFees As ArrayList
    Private mDP As DelinquencyProcess = Nothing
    ''' <summary>
    ''' Replaced in the constructor by the client's basis from Globals.
    ''' </summary>
    Private mARBasis As Enums.AccountingBasis = Enums.AccountingBasis.Cash

    Private mDaysToStartProcess As Integer = 0
    ''' <summary>
    ''' Nothing on a Decimal is 0, so both balances are 0 until the constructor copies them from the
    ''' process.
    ''' </summary>
    Private mMinimumBalance As Decimal = Nothing
    Private mMaximumBalance As Decimal = Nothing
    Private mFeeOverrides As ArrayList = Nothing

    Private mCostCenterOption As Enums.DelinquencyFeeCostCenterOption = Enums.DelinquencyFeeCostCenterOption.UseCharge
    ''' <summary>
    ''' Stays -1 unless a ClientProcessOverrides row supplies a cost center.
    ''' </summary>
    Private mSpecifiedCostCenterID As Integer = -1

    ''' <summary>
    ''' Shared, so one lock serves every instance and their DataSet queries never overlap.
    ''' </summary>
    Public Shared ReadOnly mSharedDataSetLock As New Object()
#End Region

#Region "Properties"
    Public Property FeeCostCenterOption() As Enums.DelinquencyFeeCostCenterOption
        Get
            Return mCostCenterOption
        End Get
        Set(ByVal value As Enums.DelinquencyFeeCostCenterOption)
            mCostCenterOption = value
        End Set
    End Property

    Public Property FeeSpecifiedCostCenter() As Integer
        Get
            Return mSpecifiedCostCenterID
        End Get
        Set(ByVal value As Integer)
            mSpecifiedCostCenterID = value
        End Set
    End Property
    Public ReadOnly Property ARBasis() As Enums.AccountingBasis
        Get
            Return mARBasis
        End Get
    End Property

    Public ReadOnly Property DelinquencyProcess() As DelinquencyProcess
        Get
            Return mDP
        End Get
    End Property

    Public ReadOnly Property MinimumBalance() As Decimal
        Get
            Return mMinimumBalance
        End Get
    End Property
    Public ReadOnly Property MaximumBalance() As Decimal
        Get
            Return mMaximumBalance
        End Get
    End Property
    Public ReadOnly Property DaysToStartProcess() As Integer
        Get
            Return mDaysToStartProcess
        End Get
    End Property
    Public ReadOnly Property FeeOverrides() As ArrayList
        Get
            Return mFeeOverrides
        End Get
    End Property

    Public ReadOnly Property ClientDelinquencyFeeTypes() As ArrayList
        Get
            Return mARClientDelinquencyFees
        End Get
    End Property

#End Region

#Region "Constructor"


    Public Sub New(iClientID As Integer, dp As DelinquencyProcess, ds As DataSet)
        mDelProcessID = dp.ProcessID
        mDelProcessName = dp.ProcessName
        mClientID = iClientID
        mPCIDS = New ArrayList
        mDP = dp
        ' Process-level defaults; a matching ClientProcessOverrides row below replaces them.
        mMinimumBalance = mDP.MinimumBalance
        mMaximumBalance = mDP.MaximumBalance
        mDaysToStartProcess = mDP.DaysToStartProcess
        mARBasis = Globals.GetClientARBasis(iClientID)
        ' Stages are loaded for this client only when the process has none yet, so CheckThisCharge
        ' has a list to walk.
        If dp.Stages.Count = 0 Then
            dp.LoadClientStages(iClientID, False)
        End If

        SyncLock mSharedDataSetLock
            ' The filter is built by concatenating the IDs into the expression; a posting code
            ' found on several rows is added once.
            Dim drArray() As DataRow = ds.Tables("DPLinks").Select("ClientID = " & xNullFunctions.iNull(iClientID, 1, True) & " AND DelinquencyProcessID = " & xNullFunctions.iNull(mDelProcessID, 1, True))
            Dim i As Integer
            For i = 0 To drArray.Length - 1
                Dim iPCID As Integer = CType(drArray(i)("PostingCodeID"), Integer)
                If Not mPCIDS.Contains(iPCID) Then
                    mPCIDS.Add(iPCID)
                End If
            Next
            mARClientDelinquencyFees = New ArrayList
            ' Fee-type links are filtered by client only, not by process, and each fee type also
            ' receives the whole DFTLinks table.
            drArray = ds.Tables("DFTLinks").Select("ClientID = " & xNullFunctions.iNull(iClientID, 1, True))
            For Each dr As DataRow In drArray
                Dim oCDFT As ClientDelinquencyFeeType = New ClientDelinquencyFeeType(dr, iClientID, ds.Tables("DFTLinks"))
                mARClientDelinquencyFees.Add(oCDFT)
            Next

            ' Uses the ClientID and DelinquencyProcessID properties, already set above. If several
            ' rows match, each overwrites the previous one, so the last row wins; with no row the
            ' process defaults stay.
            drArray = ds.Tables("ClientProcessOverrides").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & " AND DelinquencyProcessID = " & xNullFunctions.iNull(DelinquencyProcessID, 1, True))
            For Each dr As DataRow In drArray
                mDaysToStartProcess = xNullFunctions.iNull(dr("DaysToStartProcess"), 0, True)
                mMinimumBalance = xNullFunctions.decNull(dr("MinimumBalance"), 0, True, Nothing)
                mMaximumBalance = xNullFunctions.decNull(dr("MaximumBalance"), 0, True, Nothing)
                mCostCenterOption = xNullFunctions.iNull(dr("FeeCostCenterOption"), 0, True)
                mSpecifiedCostCenterID = xNullFunctions.iNull(dr("FeeCostCenterID"), 0, True)
            Next

            mFeeOverrides = New ArrayList
            ' This table names the process column ProcessID rather than DelinquencyProcessID.
            drArray = ds.Tables("ClientStageFeeOverrides").Select("ClientID = " & xNullFunctions.iNull(mClientID, 1, True) & " AND ProcessID = " & xNullFunctions.iNull(mDP.ProcessID, 1, True))
            For Each dr As DataRow In drArray
                Dim o As DelinquencyFeeOverride = New DelinquencyFeeOverride(dr)
                mFeeOverrides.Add(o)
            Next
        End SyncLock

        ' Runs outside the lock: for stages that do not assess a fine, both the fee and
        ' fee-override lists are emptied, so later reads find none for that stage.
        For Each stg As DelinquencyStage In dp.Stages
            If stg.AssessFine = False Then
                stg.DelinquencyFees.Clear()
                stg.DelinquencyFeeOverrides.Clear()
            End If
        Next
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns through stg the stage a charge moves to next, or Nothing if the move is not yet due
    ''' or the charge is already at the last stage; the incoming stg is ignored. Example: stages A,
    ''' B, C with follow-up days 0, 10, 15; currStageID of B with DaysAfterStage 12 gives C, with 5
    ''' gives Nothing, and currStageID of C gives Nothing.
    ''' </summary>
    Public Sub CheckThisCharge(ByRef stg As DelinquencyStage, currStageID As Integer, DaysAfterStage As Integer)

        ' Throw in the Catch rethrows without resetting the stack trace, and Finally logs the
        ' elapsed time even on failure.
        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {stg, currStageID, DaysAfterStage}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            stg = Nothing
            For Each dpStage As DelinquencyStage In mDP.Stages
                ' With no current stage, only the first stage is checked: first follow-up 0 with
                ' DaysAfterStage 0 gives the first stage, and first follow-up 5 with
                ' DaysAfterStage 3 gives Nothing.
                If currStageID <= 0 And mDP.Stages.Count > 0 Then
                    stg = mDP.Stages(0)
                    If dpStage.FollowUpDays > DaysAfterStage Then
                        stg = Nothing
                    End If
                    Exit For
                End If
                If currStageID = dpStage.StageID Then
                    If dpStage.FollowUpDays <= DaysAfterStage Then ' we can return a stage
                        ' When the matched stage is the last one, stg stays Nothing.
                        If mDP.Stages.Count - 1 > mDP.Stages.IndexOf(dpStage) Then
                            stg = mDP.Stages(mDP.Stages.IndexOf(dpStage) + 1)
                        End If
                    Else
                        stg = Nothing
                        Exit For
                    End If
                End If
            Next

        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try

    End Sub

#Region "GetPostingCodeIDByFeeType function"


    ''' <summary>
    ''' Returns the posting code of the first client fee type with this FeeTypeID, or 0 when none
    ''' matches or the client has no fee types.
    ''' </summary>
    Public Function GetPostingCodeIDByFeeType(FeeTypeID As Integer) As Integer

        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {FeeTypeID}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            For Each cdft As ClientDelinquencyFeeType In mARClientDelinquencyFees
                If cdft.FeeTypeID = FeeTypeID Then Return cdft.PostingCodeID
            Next
            Return 0

        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try

    End Function
#End Region
#End Region

    ''' <summary>
    ''' Two-element array: the process name from ToString, then IsConfigured.
    ''' </summary>
    Public Function GetDelinquencyProcArray() As Object()

        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim al As New ArrayList
            al.Add(Me.ToString)
            al.Add(Me.IsConfigured)
            Return al.ToArray(GetType(Object))

        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try

    End Function

#Region "Properties"

    Public ReadOnly Property IsConfigured() As Boolean
        Get
            ' True once the constructor found at least one DPLinks row for this client and
            ' process.
            Return IIf(mPCIDS.Count > 0, True, False)
        End Get
    End Property

    Public Property DelinquencyProcessID() As Integer
        Get
            Return mDelProcessID
        End Get
        Set(ByVal value As Integer)
            mDelProcessID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property PostingCodeIDs() As ArrayList
        Get
            ' Recreated empty if it was set to Nothing, so this getter never returns Nothing.
            If mPCIDS Is Nothing Then
                mPCIDS = New ArrayList
            End If
            Return mPCIDS
        End Get
        Set(ByVal value As ArrayList)
            mPCIDS = value
        End Set
    End Property

#End Region

#Region "Overrides"

    Public Overrides Function ToString() As String

        Call LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            ' The name captured in the constructor; setting DelinquencyProcessID does not change
            ' it.
            Return mDelProcessName

        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Call LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try

    End Function

#End Region
End Class
