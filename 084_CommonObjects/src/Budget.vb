' Represents one budget header row and the list of lines under it, and moves them between objects
' and the database through Globals.DT. Save runs the SaveBudget procedure, writes the generated
' key into each line, and lets each line save itself while adding statements to a shared list.
' That list is then run in one ExecuteMultiple call. LoadBudgetLines fetches lines and items into
' one DataSet, and each line picks its own items out of it. Failures come back as False with the
' text in the ByRef eMsg; Save also shows a message box when the header procedure fails.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports CommonClasses
Imports LoggingService
Public Class Budget
    Private mBudgetID As Integer
    Private mYear As Integer
    Private mClientID As Integer
    Private mName As String = ""
    Private mNote As String = ""
    ''' <summary>
    ''' Holds BudgetLine objects only: Save iterates it with a BudgetLine loop variable, so any
    ''' other element type fails with a cast error at save time.
    ''' </summary>
    Private mBudgetLines As New ArrayList
    Private mApproved As Boolean
    Private mLocked As Boolean
    Public Property BudgetID() As Integer
        Get
            Return mBudgetID
        End Get
        Set(ByVal Value As Integer)
            mBudgetID = Value
        End Set
    End Property
    Public Property Year() As Integer
        Get
            Return mYear
        End Get
        Set(ByVal Value As Integer)
            mYear = Value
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
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal Value As String)
            mNote = Value
        End Set
    End Property
    Public Property BudgetLines() As ArrayList
        Get
            Return mBudgetLines
        End Get
        Set(ByVal Value As ArrayList)
            mBudgetLines = Value
        End Set
    End Property
    Public Property Approved() As Boolean
        Get
            Return mApproved
        End Get
        Set(ByVal Value As Boolean)
            mApproved = Value
        End Set
    End Property
    Public Property Locked() As Boolean
        Get
            Return mLocked
        End Get
        Set(ByVal Value As Boolean)
            mLocked = Value
        End Set
    End Property
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The row must carry the columns BudgetID, Year, ClientID, Name, Note, Approved and Locked,
    ''' each read through the iNull, sNull or bNull helper matching the field type; lines are not
    ''' loaded here, so call LoadBudgetLines afterwards.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mBudgetID = iNull(dr("BudgetID"))
        mYear = iNull(dr("Year"))
        mClientID = iNull(dr("ClientID"))
        mName = sNull(dr("Name"))
        mNote = sNull(dr("Note"))
        mApproved = bNull(dr("Approved"))
        mLocked = bNull(dr("Locked"))
    End Sub
    Private Function LoadDBParameters() As OleDbParameter()
        Using _MTL As New MethodTimeLogger("LoadDBParameters", "GL.Budgeting")
            Dim params As New ArrayList
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mBudgetID, "@BudgetID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mYear, "@Year", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.VarChar, sNull(mName), "@Name", ParameterDirection.Input, 100))
            params.Add(BuildParam.BuildParam(OleDbType.LongVarChar, sNull(mNote), "@Note", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Boolean, mApproved, "@Approved", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Boolean, mLocked, "@Locked", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            Return params.ToArray(GetType(OleDbParameter))
        End Using
    End Function
    Public Function Save(ByRef eMsg As String) As Boolean
        Using _MTL As New MethodTimeLogger("Save", "GL.Budgeting", New Object() {eMsg})
            Dim p As OleDbParameter()
            p = LoadDBParameters()
            If Not Globals.DT.ExecuteSP("SaveBudget", p, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                ' Only a new budget (ID zero or below) adopts the key from @NewID; for example, an
                ' ID of 0 and a returned 57 give mBudgetID 57, which the loop below then stamps
                ' onto every line.
                If mBudgetID <= 0 Then mBudgetID = iNull(p(p.Length - 1).Value)

                'setup budget lines
                Dim s As New ArrayList
                For Each bl As BudgetLine In mBudgetLines
                    bl.BudgetID = mBudgetID
                    ' The first failing line ends the save: the header and any earlier lines stay
                    ' stored, and nothing gathered in s is executed.
                    If Not bl.Save(eMsg, s) Then
                        Return False
                    End If
                Next

                ' ExecuteMultiple is skipped when nothing was gathered, as with a budget that has
                ' no lines.
                If s.Count > 0 Then
                    If Not Globals.DT.ExecuteMultiple(s, eMsg) Then
                        Return False
                    End If
                End If

                Return True
            End If
        End Using
    End Function
    Public Function LoadBudgetLines(ByRef eMsg As String) As Boolean
        Using _MTL As New MethodTimeLogger("LoadBudgetLines", "GL.Budgeting", New Object() {eMsg})
            Dim ds As New DataSet
            Dim sSql As String = ""
            ' Clearing first means repeated loads never duplicate lines, and a failed load leaves
            ' the list empty instead of stale.
            mBudgetLines.Clear()

            'load the lines
            sSql = "EXEC LoadBudgetLines " & iNull(mBudgetID, 1)
            If Not Globals.DT.SelectFill(sSql, "BL", ds, eMsg) Then
                Return False
            End If

            'load the items
            sSql = "EXEC LoadBudgetItemsByBudgetID " & iNull(mBudgetID, 1)
            If Not Globals.DT.SelectFill(sSql, "BI", ds, eMsg) Then
                Return False
            End If

            'build the line/item relationship
            For Each dr As DataRow In ds.Tables("BL").Rows
                Dim bl As New BudgetLine(dr)
                ' Each line picks its items from the shared BI table by BudgetLineID, so items are
                ' matched in memory instead of queried once per line.
                bl.LoadBudgetItems(eMsg, ds)
                mBudgetLines.Add(bl)
            Next

            Return True
        End Using
    End Function
End Class
