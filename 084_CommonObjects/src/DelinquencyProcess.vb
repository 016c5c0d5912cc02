' Holds one delinquency process: its settings and its ordered list of stages. It moves that data
' to and from the database through stored procedures run on DT. An instance is built either blank
' or from a DataRow, and LoadStages or LoadClientStages then fills the shared mStages list with
' DelinquencyStage objects built from a stages table and a fees table. Save sends the fields as
' parameters and, for a new row, reads the generated ID back from the last, output parameter
' before storing the process order. Copy and CloneForConcurrentUse both duplicate the fields and
' call Copy on each stage, but only Copy writes the duplicate to the database and repoints its
' stages and fees at the new ID. Every method other than the constructors and property accessors
' wraps its body in MethodTimeLogger Enter, Fault and Log calls around a stopwatch and rethrows
' any exception.
Imports System.Data.OleDb
Imports System.Math
Imports CaliberData
Imports AlmeVo.BuildParam
Imports AlmeVo.DateFunctions
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports SharedObjects

''' <summary>
''' Marked Serializable so formatters that require the attribute can serialize the object with its
''' mStages list; for that to succeed, each stage object held in the list must be serializable too.
''' </summary>
<Serializable()> Public Class DelinquencyProcess
    Private mProcessID As Integer
    Private mProcessName As String
    ''' <summary>
    ''' Starts as Delinquency for a blank instance. The DataRow constructor replaces it with the
    ''' integer ProcessType column, converted to the enum.
    ''' </summary>
    Private mProcessType As NotificationProcess.NotificationProcessTypes = NotificationProcess.NotificationProcessTypes.Delinquency
    ''' <summary>
    ''' Holds DelinquencyStage objects in DisplayOrder after a load. Both load methods clear and
    ''' refill this same list object, and the Stages setter can swap in a list that the caller also
    ''' holds, so changes show in both places.
    ''' </summary>
    Private mStages As ArrayList = New ArrayList
    Private mClientID As Integer = 0

    ''' <summary>
    ''' MinimumBalance and MaximumBalance are sent as Currency parameters. The code shown here does
    ''' not compare them with each other.
    ''' </summary>
    Private mMinimumBal As Decimal = 0
    Private mMaximumBal As Decimal = 0
    Private mGroupTransactions As Boolean = False
    Private mDaysToStartProcess As Integer = 0
    Private mSingleStepProcess As Boolean = False
    ''' <summary>
    ''' Defaults to True for a blank instance, while the other flags default to False.
    ''' </summary>
    Private mCombineFees As Boolean = True

    ''' <summary>
    ''' Not among the SaveDelinquencyProcess parameters. It is stored only by
    ''' SaveDelinquencyProcessOrder, which Save calls only after inserting a new process.
    ''' </summary>
    Private mProcessOrder As Integer = 0

    ''' <summary>
    ''' Returns the bare process name, so a list or combo box bound to these objects shows the name.
    ''' It returns Nothing for a blank instance whose name was never set.
    ''' </summary>
    Public Overrides Function ToString() As String
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("ToString", New Type() {}), "Delinquency.Master Delinquency Processes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ToString = mProcessName
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("ToString", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("ToString", New Type() {}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>Creates an instance representing a Delinquency Process.</summary>
    ''' <remarks>Note:  A Delinquency Process is an actual set of Stages to be executed,
    ''' as defined in a concrete implementation.  The methods of this structure can be
    ''' called to load, save, or delete Delinquency Processes.</remarks>
    Public Sub New()
    End Sub

    ''' <summary>Creates an instance representing a Delinquency Process.</summary>
    ''' <remarks>Note:  A Delinquency Process is an actual set of Stages to be executed,
    ''' as defined in a concrete implementation.  The methods of this structure can be
    ''' called to load, save, or delete Delinquency Processes.
    ''' </remarks>
    ''' <param name="dr">A DataRow of columns matching the schema of the DelinquencyProcess Table.</param>
    Public Sub New(dr As DataRow)
        ' Every named column must exist in the row's table, because the DataRow indexer throws
        ' ArgumentException for an unknown column name. Stages are not loaded here; call
        ' LoadStages or LoadClientStages afterwards.
        mProcessID = iNull(dr("ProcessID"), 0, True)
        mProcessName = sNull(dr("ProcessName"), 0, True)
        mProcessType = iNull(dr("ProcessType"), 0, True)
        mClientID = iNull(dr("ClientID"), 0, True)
        mDaysToStartProcess = iNull(dr("DaysToStartProcess"), 0, True)
        mGroupTransactions = bNull(dr("GroupTransactions"), 0, True)
        mMinimumBal = decNull(dr("MinimumBalance"), 0, True, Nothing)
        mMaximumBal = decNull(dr("MaximumBalance"), 0, True, Nothing)
        mSingleStepProcess = bNull(dr("SingleStepProcess"), 0, True)
        mCombineFees = bNull(dr("CombineFees"), 0, True)
        mProcessOrder = iNull(dr("ProcessOrder"), 0, True)
    End Sub

    ''' <summary>
    ''' Builds a second instance that has the same ProcessID and fields and its own ArrayList of
    ''' stage copies. Adding, removing or reordering stages in one instance therefore does not touch
    ''' the other's list. Unlike Copy, it writes nothing to the database.
    ''' </summary>
    Public Function CloneForConcurrentUse() As DelinquencyProcess
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("CloneForConcurrentUse", New Type() {}), "Delinquency.Master Delinquency Processes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dp As New DelinquencyProcess()
            dp.ProcessID = mProcessID
            dp.ProcessName = mProcessName
            dp.ProcessType = mProcessType
            dp.ClientID = mClientID
            dp.MinimumBalance = mMinimumBal
            dp.MaximumBalance = mMaximumBal
            dp.GroupTransactions = mGroupTransactions
            dp.DaysToStartProcess = mDaysToStartProcess
            dp.SingleStepProcess = mSingleStepProcess
            dp.CombineFees = mCombineFees
            dp.ProcessOrder = mProcessOrder

            dp.Stages = New ArrayList()

            For Each ds As DelinquencyStage In mStages
                dp.Stages.Add(ds.Copy())
            Next

            Return dp

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("CloneForConcurrentUse", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("CloneForConcurrentUse", New Type() {}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    Private Function LoadDBParameters() As OleDbParameter()
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("LoadDBParameters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Delinquency.Master Delinquency Processes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            ' ArrayList.ToArray(Type) produces a typed OleDbParameter array from the mixed list
            ' that the collection initializer built.
            Return New ArrayList From {
                BuildParam(OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, mProcessName, "@ProcessName", ParameterDirection.Input, 400),
                BuildParam(OleDbType.Integer, mProcessType, "@ProcessType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mDaysToStartProcess, "@DaysToStartProcess", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Currency, mMinimumBal, "@MinimumBalance", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Currency, mMaximumBal, "@MaximumBalance", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mGroupTransactions, "@GroupTransactions", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mSingleStepProcess, "@SingleStepProcess", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, mCombineFees, "@CombineFees", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("LoadDBParameters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("LoadDBParameters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("Save", New Type() {GetType(String).MakeByRefType()}), "Delinquency.Master Delinquency Processes", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim parameters As OleDbParameter()
            parameters = LoadDBParameters()

            If Not DT.ExecuteSP("SaveDelinquencyProcess", parameters, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else

                If mProcessID = 0 Then
                    ' The Object Value of the output parameter is converted to Integer on
                    ' assignment. This depends on @NewID being last in LoadDBParameters.
                    mProcessID = parameters(parameters.Length - 1).Value

                    ' If this second call fails, the process row already exists and mProcessID
                    ' keeps the new ID. A later Save therefore takes the existing-ID branch
                    ' instead of inserting again.
                    If Not SaveDelinquencyProcessOrder(eMsg) Then Return False
                End If

                Return True

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("Save", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("Save", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function


    ''' <summary>
    ''' Stores mProcessOrder against mProcessID through a separate procedure. Save calls it after an
    ''' insert; call it directly to change the order of a process that already exists.
    ''' </summary>
    Public Function SaveDelinquencyProcessOrder(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("SaveDelinquencyProcessOrder", New Type() {GetType(String).MakeByRefType()}), "Delinquency.Master Delinquency Processes", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim parameters As OleDbParameter()
            parameters = New ArrayList From {
                BuildParam(OleDbType.Integer, mProcessID, "@DelinquencyProcessID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, mProcessOrder, "@ProcessOrder", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDbParameter))

            If Not DT.ExecuteSP("SaveDelinquencyProcessOrder", parameters, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("SaveDelinquencyProcessOrder", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("SaveDelinquencyProcessOrder", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Passes the fixed code 34 with the process ID and gUsr.RefID to DeleteObject. The in-memory
    ''' object, including mProcessID and mStages, is left unchanged.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("Delete", New Type() {GetType(String).MakeByRefType()}), "Delinquency.Master Delinquency Processes", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            'Note - this will try to delete the Delinquency Process even if it still has 
            'links to SmartTasks or DelinquencyItems.

            Dim tSQL As String = "EXEC DeleteObject 34, " & iNull(Me.mProcessID, 1, True) & ", " & iNull(gUsr.RefID, 1, True)

            ' Unlike Save, a failure shows no message box; the text is only returned through eMsg.
            If Not DT.ExecuteSQL(tSQL, eMsg, Nothing) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("Delete", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("Delete", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Asks a stored procedure for the number of delinquency items that reference mProcessID and
    ''' returns whether that number is above zero.
    ''' </summary>
    Public Function DoIStillHaveAnyDelinquencyItems(erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("DoIStillHaveAnyDelinquencyItems", New Type() {GetType(String)}), "Delinquency.Master Delinquency Processes", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim Count As Integer = 0
            Dim parameters As New ArrayList
            parameters.Add(BuildParam(OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0))

            ' erMsg is passed ByVal, so any message from ExecuteSPScalarInteger never reaches the
            ' caller. An exception from the count reaches the Catch below and is thrown again, so
            ' a failed query is not taken as no items.
            If Not DT.ExecuteSPScalarInteger("[GetDelinquencyCountForDelinquencyProcess]", parameters.ToArray(GetType(OleDbParameter)), Count, erMsg) Then
                ' A False from the call gives the same result as a count of zero, so the Boolean
                ' alone does not tell the two cases apart.
                Return False
            End If

            ' A count of 3 returns True; a count of 0 returns False.
            Return Count > 0
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("DoIStillHaveAnyDelinquencyItems", New Type() {GetType(String)}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("DoIStillHaveAnyDelinquencyItems", New Type() {GetType(String)}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Fills three tables into one DataSet. "DS" holds the client's stage rows, and "DF" holds this
    ''' process's stage fees with the client's overrides applied. Only the DS rows whose ProcessID
    ''' is this process's ID become stages, in DisplayOrder, and excluded rows are skipped unless
    ''' forceLoadExcluded is True.
    ''' </summary>
    Public Sub LoadClientStages(ClientID As Integer, forceLoadExcluded As Boolean)
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("LoadClientStages", New Type() {GetType(Integer), GetType(Boolean)}), "Delinquency.Master Delinquency Processes", New Object() {ClientID, forceLoadExcluded}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dst As DataSet = New DataSet
            Dim eMsg As String = ""
            ' Cleared first, so calling this again replaces the stages instead of appending to
            ' them.
            mStages.Clear()

            Dim tSQL As String = "EXEC LoadClientDelinquencyStages " & iNull(ClientID, 1, True)
            DT.SelectFill(tSQL, "DS", dst, eMsg)

            tSQL = "EXEC LoadDelinquencyStages " & iNull(mProcessID, 1, True)
            DT.SelectFill(tSQL, "Stages", dst, eMsg)

            tSQL = "EXEC [LoadDelinquencyStageFeesWithOverride] " & iNull(mProcessID, 1, True) & ", " & iNull(ClientID, 1, True)
            DT.SelectFill(tSQL, "DF", dst, eMsg)

            ' With mProcessID 57, the filter is "ProcessID = 57". The second argument sorts the
            ' matching rows by DisplayOrder, ascending.
            Dim drs() As DataRow = dst.Tables("DS").Select("ProcessID = " & iNull(mProcessID, 1, True), "DisplayOrder")

            For i As Integer = 0 To drs.Length - 1
                Dim dr As DataRow = drs(i)

                ' A row with Excluded True is skipped when forceLoadExcluded is False and loaded
                ' when it is True. A row with Excluded False is always loaded.
                If Not bNull(dr("Excluded"), 0, True) Or forceLoadExcluded Then
                    ' The whole DF table goes to every stage, and the DelinquencyStage constructor
                    ' takes its fees from that table.
                    Dim ds As New DelinquencyStage(dr, dst.Tables("DF"))
                    mStages.Add(ds)
                End If

            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("LoadClientStages", New Type() {GetType(Integer), GetType(Boolean)}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("LoadClientStages", New Type() {GetType(Integer), GetType(Boolean)}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary> Inserts a copy of this Delinquency Process into the Delinquency Process Table. </summary>
    ''' <param name="dispOrder">The order in which this Process appears in a Process Set.</param>
    Public Function Copy(dispOrder As Integer) As DelinquencyProcess
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("Copy", New Type() {GetType(Integer)}), "Delinquency.Master Delinquency Processes", New Object() {dispOrder}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim c As New DelinquencyProcess
            ' The prefix is joined with no space, so "Late Notices" becomes "(Copy of)Late
            ' Notices".
            c.ProcessName = "(Copy of)" & mProcessName
            c.ProcessType = mProcessType
            c.Stages = New ArrayList
            c.ClientID = mClientID
            c.MinimumBalance = mMinimumBal
            c.MaximumBalance = mMaximumBal
            c.GroupTransactions = mGroupTransactions
            c.DaysToStartProcess = mDaysToStartProcess
            c.SingleStepProcess = mSingleStepProcess
            c.CombineFees = mCombineFees
            ' The copy takes dispOrder, not this process's order. Its ProcessID stays 0, which
            ' makes the Save below insert a new row.
            c.ProcessOrder = dispOrder

            For Each ds As DelinquencyStage In mStages
                c.Stages.Add(ds.Copy)
            Next

            Dim eMsg As String = ""
            ' The copy starts with ProcessID 0, so this inserts a new row and then stores
            ' ProcessOrder = dispOrder. If this save fails (its message box has said why),
            ' nothing further is saved and Nothing is returned. The Boolean results of the later
            ' saves are not checked. eMsg keeps only the message from the last call that set it.
            If Not c.Save(eMsg) Then Return Nothing

            'and we update the ProcessIDs of the stages & fee items to that of the new Process
            For Each ds As DelinquencyStage In c.Stages
                ' Each copied stage still carries the original ProcessID until this line points it
                ' at the new row.
                ds.ProcessID = c.ProcessID
                ds.Save(eMsg)

                For Each df As DelinquencyFee In ds.DelinquencyFees
                    df.ProcessID = c.ProcessID
                    ' Set after ds.Save, so that any StageID the stage save assigns is the one the
                    ' fee is saved with.
                    df.StageID = ds.StageID
                    df.Save(eMsg)
                Next

            Next

            Return c

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("Copy", New Type() {GetType(Integer)}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("Copy", New Type() {GetType(Integer)}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Renumbers the stages from 0 in their current list order, both in memory and in the database.
    ''' Three stages get 0, 1 and 2. Reorder mStages before calling this.
    ''' </summary>
    Public Sub ReorderStages()
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("ReorderStages", New Type() {}), "Delinquency.Master Delinquency Processes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim lOrder As Integer = 0
            Dim tSQL As String = ""

            For Each ds As DelinquencyStage In mStages
                ds.DisplayOrder = lOrder
                tSQL = "EXEC [SaveDelinquencyStageDisplayOrder] " & iNull(ds.StageID, 1, True) & "," & iNull(lOrder, 1, True) & "," & gUsr.RefID
                DT.ExecuteSQL(tSQL, "", Nothing)
                lOrder += 1
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("ReorderStages", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("ReorderStages", New Type() {}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Loads every stage of this process, with no client filter and no exclusion check. Rows are
    ''' sorted by DisplayOrder, and each stage takes its fees from the shared DF table.
    ''' </summary>
    Public Sub LoadStages()
        MethodTimeLogger.Enter(GetType(DelinquencyProcess).GetMethod("LoadStages", New Type() {}), "Delinquency.Master Delinquency Processes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dst As DataSet = New DataSet
            Dim eMsg As String = ""
            mStages.Clear()

            Dim tSQL As String = ""
            tSQL = "EXEC LoadDelinquencyStages " & iNull(mProcessID, 1, True)
            DT.SelectFill(tSQL, "DS", dst, eMsg)

            ' Uses the ClientID property, which is this process's own mClientID from the DataRow
            ' or setter, not a value passed in.
            tSQL = "EXEC LoadDelinquencyStageFees " & iNull(mProcessID, 1, True) & ", " & iNull(ClientID, 1, True)
            DT.SelectFill(tSQL, "DF", dst, eMsg)

            ' An empty filter selects every row in the table, and "DisplayOrder" sorts them
            ' ascending.
            Dim drs() As DataRow = dst.Tables("DS").Select("", "DisplayOrder")

            For Each dr As DataRow In drs
                Dim ds As New DelinquencyStage(dr, dst.Tables("DF"))
                mStages.Add(ds)
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(DelinquencyProcess).GetMethod("LoadStages", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(DelinquencyProcess).GetMethod("LoadStages", New Type() {}), sw.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    'Properties
#Region "Properties"
    ''' <summary>
    ''' Setting this to 0 makes the next Save insert a new row and store the order. Copy relies on a
    ''' new instance starting at 0.
    ''' </summary>
    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property
    Public Property ProcessName As String
        Get
            Return mProcessName
        End Get
        Set(value As String)
            mProcessName = value
        End Set
    End Property
    Public Property ProcessType As NotificationProcess.NotificationProcessTypes
        Get
            Return mProcessType
        End Get
        Set(value As NotificationProcess.NotificationProcessTypes)
            mProcessType = value
        End Set
    End Property
    Public Property DaysToStartProcess As Integer
        Get
            Return mDaysToStartProcess
        End Get
        Set(value As Integer)
            mDaysToStartProcess = value
        End Set
    End Property
    ''' <summary>
    ''' Typed as Object while the field is Boolean, so an assigned value is converted at run time. A
    ''' value that cannot convert to Boolean throws InvalidCastException.
    ''' </summary>
    Public Property SingleStepProcess As Object
        Get
            Return mSingleStepProcess
        End Get
        Set(value As Object)
            mSingleStepProcess = value
        End Set
    End Property
    Public Property CombineFees As Boolean
        Get
            Return mCombineFees
        End Get
        Set(value As Boolean)
            mCombineFees = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a list shares that object. LoadStages or LoadClientStages will then clear and
    ''' refill the caller's list.
    ''' </summary>
    Public Property Stages As ArrayList
        Get
            Return mStages
        End Get
        Set(value As ArrayList)
            mStages = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    ''' <summary>
    ''' Changing this on a saved process takes effect in the database only when
    ''' SaveDelinquencyProcessOrder is called.
    ''' </summary>
    Public Property ProcessOrder As Integer
        Get
            Return mProcessOrder
        End Get
        Set(ByVal value As Integer)
            mProcessOrder = value
        End Set
    End Property

    Public Property MinimumBalance As Decimal
        Get
            Return mMinimumBal
        End Get
        Set(value As Decimal)
            mMinimumBal = value
        End Set
    End Property
    Public Property MaximumBalance As Decimal
        Get
            Return mMaximumBal
        End Get
        Set(value As Decimal)
            mMaximumBal = value
        End Set
    End Property
    Public Property GroupTransactions As Boolean
        Get
            Return mGroupTransactions
        End Get
        Set(value As Boolean)
            mGroupTransactions = value
        End Set
    End Property
#End Region

End Class
