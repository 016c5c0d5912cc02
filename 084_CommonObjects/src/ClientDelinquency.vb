' Represents one delinquency process as it applies to a single client, built from a process row
' and a DataSet that must hold ClientAssignments and DelinquencyConfig tables. The constructor
' copies the process thresholds, marks the process Selected when any assignment row names it, and
' gathers the distinct posting code IDs configured for it, which drive IsConfigured. The full
' DelinquencyProcess is fetched through Globals.DT only the first time DelProcess is read.
' ToString and GetDelinquencyProcArray expose the process name and the configured flag for
' display.
Imports AlmeVo
Imports AlmeVo.Enums
Public Class ClientDelinquency
    Private mDelProcessID As Integer = 0
    Private mDelProcessName As String = ""
    Private mClientID As Integer = 0
    Private mPCIDS As ArrayList
    Private mSelected As Boolean = False
    Private mDP As DelinquencyProcess = Nothing
    Private mDaysToStartProcess As Integer = 0
    Private mMinimumBalance As Decimal = 0
    Private mMaximumBalance As Decimal = 0
    Private mExcludedStages As ArrayList

    Public Sub New(iClientID As Integer, dr As DataRow, dsAssignments As DataSet)
        mDelProcessID = xNullFunctions.iNull(dr.Item("ProcessID"), 0, True)
        mDelProcessName = xNullFunctions.sNull(dr.Item("ProcessName"), 0, True)
        mDaysToStartProcess = xNullFunctions.iNull(dr.Item("DaysToStartProcess"), 0, True)
        mMinimumBalance = xNullFunctions.decNull(dr.Item("MinimumBalance"), 0, True, Nothing)
        mMaximumBalance = xNullFunctions.decNull(dr.Item("MaximumBalance"), 0, True, Nothing)
        mClientID = iClientID
        mPCIDS = New ArrayList
        Dim rows() As DataRow
        ' The assignments table is filtered on DelinquencyProcessID alone, and the loop below is
        ' only an existence test: the first match sets Selected and exits, and no match leaves it
        ' False.
        rows = dsAssignments.Tables("ClientAssignments").Select("DelinquencyProcessID = " & xNullFunctions.iNull(mDelProcessID, 1, True))
        For Each row2 As DataRow In rows
            mSelected = True
            Exit For
        Next


        ' Posting codes are deduplicated, so config rows with IDs 5, 5 and 7 give a list of 5 and
        ' 7 and make IsConfigured True; CInt throws if a PostingCodeID value is DBNull.
        Dim rows3() As DataRow = dsAssignments.Tables("DelinquencyConfig").Select("ProcessID = " & xNullFunctions.iNull(mDelProcessID, 1, True))
        For Each row1 As DataRow In rows3
            Dim pcid As Integer = CInt(row1.Item("PostingCodeID"))
            If Not mPCIDS.Contains(pcid) Then mPCIDS.Add(pcid)
        Next
        ' ExcludedStages starts empty, and nothing in this class adds to it; only the setter
        ' replaces it.
        mExcludedStages = New ArrayList
    End Sub
    Public Function GetDelinquencyProcArray() As Object()
        Dim al As New ArrayList
        al.Add(Me.ToString())
        al.Add(Me.IsConfigured)

        Return al.ToArray(GetType(Object))
    End Function

    Public ReadOnly Property IsConfigured() As Boolean
        Get
            Return IIf(mPCIDS.Count > 0, True, False)
        End Get
    End Property

    Public Property MinimumBalance() As Decimal
        Get
            Return mMinimumBalance
        End Get
        Set(ByVal Value As Decimal)
            mMinimumBalance = Value
        End Set
    End Property

    Public Property MaximumBalance() As Decimal
        Get
            Return mMaximumBalance
        End Get
        Set(ByVal Value As Decimal)
            mMaximumBalance = Value
        End Set
    End Property


    Public Property DaysToStartProcess() As Integer
        Get
            Return mDaysToStartProcess
        End Get
        Set(ByVal Value As Integer)
            mDaysToStartProcess = Value
        End Set
    End Property

    Public Property DelinquencyProcessID() As Integer
        Get
            Return mDelProcessID
        End Get
        Set(ByVal Value As Integer)
            mDelProcessID = Value
        End Set
    End Property

    Public Property ExcludedStages() As ArrayList
        Get
            Return mExcludedStages
        End Get
        Set(ByVal Value As ArrayList)
            mExcludedStages = Value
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
    Public Property PostingCodeIDs() As ArrayList
        Get
            ' Replaces a Nothing list with an empty one, so this getter never returns Nothing,
            ' even after the setter was given Nothing.
            If IsNothing(mPCIDS) Then mPCIDS = New ArrayList
            Return mPCIDS
        End Get
        Set(ByVal Value As ArrayList)
            mPCIDS = Value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    Public Property DelProcess() As DelinquencyProcess
        Get
            ' Loads on first read; if the load fails or returns no row, mDP stays Nothing and
            ' every later read runs the query again.
            If mDP Is Nothing Then LoadDelinquencyProcess()
            Return mDP
        End Get
        Set(ByVal Value As DelinquencyProcess)
            mDP = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the LoadDelinquencyProcess procedure for the current process ID and builds mDP from the
    ''' result; a failed query or any exception is shown in a message box and swallowed, leaving mDP
    ''' as it was.
    ''' </summary>
    Public Sub LoadDelinquencyProcess()
        Try
            Dim sql As String = ""
            Dim dr As DataRow
            sql = "EXEC [LoadDelinquencyProcess] " & xNullFunctions.iNull(mDelProcessID, 1, True)
            Dim ds As New DataSet
            Dim erMsg As String = ""
            If Not Globals.DT.SelectFill(sql, "DP", ds, erMsg) Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
            ' If the procedure returns several rows, each one replaces mDP, so the last row wins.
            For Each dr In ds.Tables("DP").Rows
                mDP = New DelinquencyProcess(dr)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Public Overrides Function ToString() As String
        Return mDelProcessName
    End Function

End Class
