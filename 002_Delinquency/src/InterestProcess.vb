' Holds one interest process record and moves it between the database and the UI through the
' shared Globals.DT object. The ID constructor runs LoadInterestProcess and passes each row to
' LoadFromDataRow, and so does the DataRow constructor. LoadFromDataRow copies the columns into
' fields and then runs a second query for the linked posting code IDs. Save sends the fields
' through LoadDBParams to SaveInterestProcess and reads the new ID back. When asked, it then
' rewrites both link tables from AppliedPostingCodes and RunInterestProcesses.
' RunInterestProcesses is filled only by LoadLinkedRunInterestProcesses or its setter, so one of
' them should run before Save(True).
Imports CaliberData
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects.Globals


Public Class InterestProcess

    ''' <summary>
    ''' Set from gUsr.RefID at the start of Save. LoadDBParams reads gUsr.RefID itself rather than
    ''' this field.
    ''' </summary>
    Private gUserID As Integer
    ''' <summary>
    ''' Stays 0 for a new instance until Save stores the ID returned by the stored procedure's
    ''' output parameter.
    ''' </summary>
    Private mInterestProcessID As Integer = 0

    ''' <summary>
    ''' Starts at 1 for a new instance. LoadFromDataRow replaces it with LateDayCount.
    ''' </summary>
    Private mDaysLate As Integer = 1
    ''' <summary>
    ''' Holds Integer posting code IDs and stays Nothing until LoadFromDataRow or the
    ''' AppliedPostingCodes property creates it. Save loops over this field directly when writing
    ''' links, so it must be set before Save(True) on a process that is not deleted.
    ''' </summary>
    Private mArAppliedPostingCodeIDs As ArrayList

    Private mInterestPostingCodeID As Integer = 0
    Private mClientID As Integer = 0

    Private mIsDeleted As Boolean = False

    Private mName As String = ""
    Private mDescription As String = ""
    Private mMinimumBalance As Decimal = 0D

    Private mInterestPostingCode As CaliberData.PostingCode
    Private mTargetRunDay As Integer

    ''' <summary>
    ''' Starts empty. The constructors never fill it; only LoadLinkedRunInterestProcesses or the
    ''' setter do.
    ''' </summary>
    Private mRunInterestProcesses As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' Exposed as LagDays and stored in the LagDayCount column.
    ''' </summary>
    Private mLagCount As Integer = 0
    ''' <summary>
    ''' The alias members share values with the first two members, so AllocatedCharge and UseCharge
    ''' store the same integer, as do SpecificCode and UseSelected.
    ''' </summary>
    Public Enum CostCenterOptions
        UseCharge
        UseSelected
        ' Names the 005 (Caliber) files use.
        AllocatedCharge = UseCharge
        SpecificCode = UseSelected
    End Enum
    Public Enum FeeTypes
        Fixed
        Percentage
    End Enum

    ''' <summary>
    ''' Rounded to 4 places when loaded. The setter does not round.
    ''' </summary>
    Private mPercentage As Decimal = 0
    Private mInterval As AlmeVo.Enums.InterestIntervals = AlmeVo.Enums.InterestIntervals.Annual

    Private mCostCenterOption As CostCenterOptions = CostCenterOptions.UseCharge
    Private mCostCenterID As Integer = 0
#Region "constructors"

    Public Sub New()


    End Sub

    ''' <summary>
    ''' If the query fails, no message is shown and every field except the ID keeps its default. If
    ''' several rows come back, the last row loaded wins.
    ''' </summary>
    Public Sub New(ByVal procID As Integer)
        mInterestProcessID = procID

        Dim sqlstr As String = ""
        Dim ds As New DataSet
        Dim dr As DataRow

        Dim erMsg As String = ""
        sqlstr = "EXEC LoadInterestProcess " & AlmeVo.xNullFunctions.iNull(mInterestProcessID, 1, True)

        If DT.SelectFill(sqlstr, "IP", ds, erMsg) Then
            For Each dr In ds.Tables("IP").Rows
                LoadFromDataRow(dr)
            Next

        End If

    End Sub

    ''' <summary>
    ''' The row must contain every column that LoadFromDataRow reads. This constructor still queries
    ''' the database for the linked posting codes.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        LoadFromDataRow(dr)

    End Sub

    ''' <summary>
    ''' Copies each column into its field. The posting code query at the end depends on
    ''' mInterestProcessID having just been read from ProcessID.
    ''' </summary>
    Private Sub LoadFromDataRow(ByVal dr As DataRow)

        mClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)

        mDaysLate = AlmeVo.xNullFunctions.iNull(dr("LateDayCount"), 0, True)
        mLagCount = AlmeVo.xNullFunctions.iNull(dr("LagDayCount"), 0, True)
        mDescription = AlmeVo.xNullFunctions.sNull(dr("ProcessDescription"), 0, True)

        ' Rounds to four places. For example, 5.123456 is stored as 5.1235.
        mPercentage = Math.Round(AlmeVo.xNullFunctions.decNull(dr("Percentage"), 0, True, Nothing), 4)

        ' The integer is converted straight to the interval enum.
        mInterval = AlmeVo.xNullFunctions.iNull(dr("Interval"), 0, True)


        mIsDeleted = AlmeVo.xNullFunctions.bNull(dr("IsDeleted"), 0, True)

        mInterestPostingCodeID = AlmeVo.xNullFunctions.iNull(dr("PostingCodeID"), 0, True)
        mInterestProcessID = AlmeVo.xNullFunctions.iNull(dr("ProcessID"), 0, True)
        mName = AlmeVo.xNullFunctions.sNull(dr("ProcessName"), 0, True)

        ' Rounds to two places. For example, 10.456 becomes 10.46.
        mMinimumBalance = Math.Round(AlmeVo.xNullFunctions.decNull(dr("MinimumBalance"), 0, True, Nothing), 2)

        ' The stored integer is converted straight to CostCenterOptions: 0 is UseCharge and 1 is
        ' UseSelected.
        mCostCenterOption = AlmeVo.xNullFunctions.iNull(dr("CostCenterOption"), 0, True)

        mCostCenterID = AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True)

        mTargetRunDay = AlmeVo.xNullFunctions.iNull(dr("TargetRunDay"), 0, True)

        Dim sqlstr As String = ""
        Dim ds As New DataSet
        Dim erMsg As String = ""

        sqlstr = "EXEC GetLinkedPostingCodesByIP " & mInterestProcessID

        ' On failure it shows the message and returns before the list is replaced, so a new
        ' instance keeps mArAppliedPostingCodeIDs as Nothing.
        If Not DT.SelectFill(sqlstr, "PCS", ds, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' A fresh list replaces any earlier one, so reloading does not pile up duplicate IDs.
        mArAppliedPostingCodeIDs = New ArrayList

        Dim dr1 As DataRow
        For Each dr1 In ds.Tables("PCS").Rows
            mArAppliedPostingCodeIDs.Add(AlmeVo.xNullFunctions.iNull(dr1("PostingCodeID"), 0, True))
        Next

    End Sub

#End Region

#Region "properties"
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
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

    Public Property InterestProcessID() As Integer
        Get
            Return mInterestProcessID
        End Get
        Set(ByVal Value As Integer)
            mInterestProcessID = Value
        End Set
    End Property
    Public Property Interval() As AlmeVo.Enums.InterestIntervals
        Get
            Return mInterval
        End Get
        Set(ByVal Value As AlmeVo.Enums.InterestIntervals)
            mInterval = Value
        End Set
    End Property

    Public Property Percentage() As Decimal
        Get
            Return mPercentage
        End Get
        Set(ByVal Value As Decimal)
            mPercentage = Value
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
    Public Property LagDays() As Integer
        Get
            Return mLagCount
        End Get
        Set(ByVal Value As Integer)
            mLagCount = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter creates an empty list on first use. Callers can add IDs to the returned
    ''' reference, and Save will write them.
    ''' </summary>
    Public Property AppliedPostingCodes() As ArrayList
        Get
            If mArAppliedPostingCodeIDs Is Nothing Then
                mArAppliedPostingCodeIDs = New ArrayList
            End If

            Return mArAppliedPostingCodeIDs
        End Get
        Set(ByVal Value As ArrayList)
            mArAppliedPostingCodeIDs = Value
        End Set
    End Property


    Public Property InterestPostingCodeID1() As Integer
        Get
            Return mInterestPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mInterestPostingCodeID = Value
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

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Property MinimumBalance() As Decimal
        Get
            Return mMinimumBalance
        End Get
        Set(ByVal Value As Decimal)
            mMinimumBalance = Value
        End Set
    End Property

    Public Property CostCenterOption() As CostCenterOptions
        Get
            Return mCostCenterOption
        End Get
        Set(ByVal Value As CostCenterOptions)
            mCostCenterOption = Value
        End Set
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property

    Public Property TargetRunDay() As Integer
        Get
            Return mTargetRunDay
        End Get
        Set(ByVal Value As Integer)
            mTargetRunDay = Value
        End Set
    End Property

#End Region

#Region "functions"

    ''' <summary>
    ''' These are the run process IDs that Save(True) writes into
    ''' LinkInterestProcessToInterestRunProcess.
    ''' </summary>
    Public Property RunInterestProcesses() As List(Of Integer)
        Get
            Return mRunInterestProcesses
        End Get
        Set(ByVal Value As List(Of Integer))
            mRunInterestProcesses = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True on success. On failure it returns False with erMsg set, either by DT or from
    ''' the caught exception's message.
    ''' </summary>
    Public Function Save(ByVal UpdateLinks As Boolean, ByRef erMsg As String) As Boolean

        Try

            gUserID = gUsr.RefID

            Dim params() As OleDbParameter = LoadDBParams()

            If Not DT.ExecuteSP("SaveInterestProcess",
                                params, erMsg) Then Return False

            ' @NewID is the last parameter LoadDBParams adds, so any parameter appended after it
            ' would break this read.
            mInterestProcessID = CType(params(params.Length - 1).Value, Integer)

            ' With UpdateLinks False, only the process row is saved and both link tables stay as
            ' they were.
            If UpdateLinks Then

                ' do blind delete/insert
                Dim sar As New ArrayList
                ' Both deletes come first, so the links are replaced as a whole. For a deleted
                ' process only the deletes run, which removes every link it had.
                sar.Add("DELETE FROM InterestProcess_PostingCodes WHERE InterestProcessID = " & xNullFunctions.iNull(mInterestProcessID, 1, True))
                sar.Add("DELETE FROM LinkInterestProcessToInterestRunProcess WHERE ProcessID = " & xNullFunctions.iNull(mInterestProcessID, 1, True))
                If Not IsDeleted Then

                    For Each val As Integer In mArAppliedPostingCodeIDs
                        sar.Add("INSERT INTO InterestProcess_PostingCodes (InterestProcessID,PostingCodeID) VALUES (" & xNullFunctions.iNull(mInterestProcessID, 1, True) & "," & xNullFunctions.iNull(val, 1, True) & ")")
                    Next
                    For Each Val As Integer In mRunInterestProcesses
                        sar.Add("INSERT INTO LinkInterestProcessToInterestRunProcess (ProcessID, RunProcessID) VALUES (" & xNullFunctions.iNull(mInterestProcessID, 1, True) & ", " & xNullFunctions.iNull(Val, 1, True) & ")")
                    Next

                End If

                ' All deletes and inserts are handed to DT in one list, in the order they were
                ' added.
                If Not DT.ExecuteMultiple(sar, erMsg) Then Return False

            End If

        Catch ex As Exception

            erMsg = ex.Message
            Return False

        End Try

        Return True

    End Function

    Private Function LoadDBParams() As OleDbParameter()
        Dim ar As New ArrayList
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mInterestProcessID, "@ProcessID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mName, "@ProcessName", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mDescription, "@ProcessDescription", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mInterestPostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mDaysLate, "@LateDayCount", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mLagCount, "@LagDayCount", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Decimal, mPercentage, "@Percentage", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mInterval, "@Interval", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Decimal, mMinimumBalance, "@MinimumBalance", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterOption, "@CostCenterOption", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, mTargetRunDay, "@TargetRunDay", ParameterDirection.Input, 0))
        ' Reads the current user's ID directly from gUsr.
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Dim params() As OleDbParameter = DirectCast(ar.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Return params
    End Function

    ''' <summary>
    ''' Clears the list before loading. If the query fails, the list is left empty and no message is
    ''' shown.
    ''' </summary>
    Public Sub LoadLinkedRunInterestProcesses()

        mRunInterestProcesses.Clear()

        Dim sqlstr As String = ""
        Dim ds As New DataSet
        Dim dr As DataRow

        Dim erMsg As String = ""
        sqlstr = "EXEC LoadLinkedRunInterestProcesses " & AlmeVo.xNullFunctions.iNull(mInterestProcessID, 1, True)

        If DT.SelectFill(sqlstr, "I", ds, erMsg) Then
            For Each dr In ds.Tables("I").Rows
                mRunInterestProcesses.Add(AlmeVo.xNullFunctions.iNull(dr("RunProcessID"), 0, True))
            Next

        End If

    End Sub

#End Region
End Class

''' <summary>
''' Creating an instance disposes the shared DT. The next Globals.DT read creates a new one.
''' </summary>
Public Class KillDT
    Public Sub New()


        Globals.KillDT()

    End Sub

End Class
