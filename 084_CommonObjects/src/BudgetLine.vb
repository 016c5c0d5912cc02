' Represents one budget line: an account and cost centre with a note, plus its BudgetItem list.
' Budget creates these objects and drives their save and load. Save writes the line through
' SaveBudgetLine and keeps the generated key for a new line. It then passes the budget and line
' keys to every item, and each item appends its statements to the caller's list for Budget to run
' afterwards. LoadBudgetItems fills the items from a DataSet that Budget has already loaded,
' rather than querying itself.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports CommonClasses
Imports LoggingService
Public Class BudgetLine
    Private mBudgetLineID As Integer
    Private mBudgetID As Integer
    Private mAccountID As Integer
    Private mCostCenterID As Integer
    Private mNote As String
    ''' <summary>
    ''' May be Nothing after construction; read it through BudgetItems, whose getter creates an
    ''' empty list whenever it finds Nothing.
    ''' </summary>
    Private mBudgetItms As List(Of BudgetItem)
    Public Property BudgetLineID() As Integer
        Get
            Return mBudgetLineID
        End Get
        Set(ByVal Value As Integer)
            mBudgetLineID = Value
        End Set
    End Property
    Public Property BudgetID() As Integer
        Get
            Return mBudgetID
        End Get
        Set(ByVal Value As Integer)
            mBudgetID = Value
        End Set
    End Property
    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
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
    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal Value As String)
            mNote = Value
        End Set
    End Property
    Public Property BudgetItems() As List(Of BudgetItem)
        Get
            If mBudgetItms Is Nothing Then mBudgetItms = New List(Of BudgetItem)
            Return mBudgetItms
        End Get
        Set(ByVal Value As List(Of BudgetItem))
            mBudgetItms = Value
        End Set
    End Property
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The row must carry BudgetLineID, BudgetID, AccountID, CostCenterID and Note; items are not
    ''' loaded here but by LoadBudgetItems.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mBudgetLineID = iNull(dr("BudgetLineID"))
        mBudgetID = iNull(dr("BudgetID"))
        mAccountID = iNull(dr("AccountID"))
        mCostCenterID = iNull(dr("CostCenterID"))
        mNote = sNull(dr("Note"))
    End Sub
    Private Function LoadDBParams() As OleDbParameter()
        Using _MTL As New MethodTimeLogger("LoadDBParams", "GL.Budgeting")
            Dim params As New ArrayList
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mBudgetLineID, "@BudgetLineID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mBudgetID, "@BudgetID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.LongVarChar, sNull(mNote), "@Note", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID", ParameterDirection.Input))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            Return params.ToArray(GetType(OleDbParameter))
        End Using
    End Function
    ''' <summary>
    ''' arSQLS is the list shared by Budget.Save; items only append statements to it here, and
    ''' Budget executes them once every line has been saved.
    ''' </summary>
    Public Function Save(ByRef eMsg As String, ByRef arSQLS As ArrayList) As Boolean
        Using _MTL As New MethodTimeLogger("Save", "GL.Budgeting", New Object() {eMsg, arSQLS})
            Dim p As OleDbParameter()
            p = LoadDBParams()
            If Not Globals.DT.ExecuteSP("SaveBudgetLine", p, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                ' A new line (ID zero or below) takes its key from @NewID; for example, 0 becomes
                ' 12, and the loop below then gives items BudgetLineID 12.
                If mBudgetLineID <= 0 Then mBudgetLineID = iNull(p(p.Length - 1).Value)

                ' Going through the property rather than the field guarantees a list to iterate
                ' even when no items were ever loaded.
                For Each bi As BudgetItem In BudgetItems
                    bi.BudgetID = mBudgetID
                    bi.BudgetLineID = mBudgetLineID
                    ' The item's result does not affect this method, which returns True once the
                    ' line itself is stored.
                    bi.Save(eMsg, arSQLS)
                Next

                Return True
            End If
        End Using
    End Function
    ''' <summary>
    ''' blds must hold a "BI" table with a BudgetLineID column; a missing table or column throws,
    ''' which is caught and returned as False with the message in eMsg.
    ''' </summary>
    Public Function LoadBudgetItems(ByRef eMsg As String, blds As DataSet) As Boolean
        Using _MTL As New MethodTimeLogger("LoadBudgetItems", "GL.Budgeting", New Object() {eMsg, blds})
            Try
                ' Replaces any earlier item list, so reloading from a new DataSet does not add
                ' duplicates.
                mBudgetItms = New List(Of BudgetItem)
                Dim dra As DataRow() = blds.Tables("BI").Select("BudgetLineID = " & iNull(BudgetLineID, 1))
                For Each dr As DataRow In dra
                    Dim bi As New BudgetItem(dr)
                    mBudgetItms.Add(bi)
                Next
            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function
End Class
