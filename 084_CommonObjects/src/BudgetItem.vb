' Holds one budget item's IDs, month and amount, loaded either empty or from a DataRow, and builds
' the SQL to store it. Save runs nothing itself. It formats an INSERT from the current field
' values and gUsr.RefID and adds it to a list the caller owns, so the caller decides when, and in
' which batch, the statements run. Each Save call is timed and logged through MethodTimeLogger
' under the GL.Budgeting category.
Imports System.Reflection
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports SharedObjects.Globals
''' <summary>
''' One month's budgeted amount for a budget line.
''' </summary>
Public Class BudgetItem
    Private mBudgetItemID As Integer
    Private mBudgetID As Integer
    Private mBudgetLineID As Integer
    ''' <summary>
    ''' Stored with no range check; nothing here limits it to the months of a year.
    ''' </summary>
    Private mMonth As Integer
    Private mAmount As Decimal
    Public Property BudgetItemID() As Integer
        Get
            Return mBudgetItemID
        End Get
        Set(ByVal Value As Integer)
            mBudgetItemID = Value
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
    Public Property BudgetLineID() As Integer
        Get
            Return mBudgetLineID
        End Get
        Set(ByVal Value As Integer)
            mBudgetLineID = Value
        End Set
    End Property
    Public Property Month() As Integer
        Get
            Return mMonth
        End Get
        Set(ByVal Value As Integer)
            mMonth = Value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' Leaves every field at 0, for the caller to fill through the properties before calling Save.
    ''' </summary>
    Public Sub New()

    End Sub 'New
    ''' <summary>
    ''' Requires BudgetItemID, BudgetID, BudgetLineID, Month and Amount columns. BudgetItemID is
    ''' loaded here, but Save never writes it.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mBudgetItemID = iNull(dr.Item("BudgetItemID"))
        mBudgetID = iNull(dr.Item("BudgetID"))
        mBudgetLineID = iNull(dr.Item("BudgetLineID"))
        mMonth = iNull(dr.Item("Month"))
        mAmount = decNull(dr.Item("Amount"))
    End Sub 'New

    ''' <summary>
    ''' Does not touch the database. It appends an INSERT to arSQLS for the caller to run, so arSQLS
    ''' must not be Nothing. It always inserts, even when BudgetItemID is set, and stamps CreatedBy
    ''' with the current user.
    ''' </summary>
    Public Function Save(ByRef eMsg As String, ByRef arSQLS As ArrayList) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Budgeting", New Object() {eMsg, arSQLS}, False)
        Dim sSQL As String
        Dim Sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Values are concatenated into the SQL text. The amount goes through InvariantCulture,
            ' so 1234.5 is written as "1234.5" rather than "1234,5" under a comma-decimal culture,
            ' which would split it into two SQL values.
            sSQL = "INSERT INTO BudgetItems (BudgetLineID, BudgetID, Month, Amount, CreatedBy) " _
                        & "VALUES (" & iNull(mBudgetLineID, 1) & ", " _
                        & iNull(mBudgetID, 1) & ", " _
                        & iNull(mMonth, 1) & ", " _
                        & Convert.ToString(decNull(mAmount, 1), System.Globalization.CultureInfo.InvariantCulture) & ", " _
                        & iNull(gUsr.RefID, 1) & ")"
            arSQLS.Add(sSQL)
            Return True
        Catch ex As Exception
            ' Logs the fault and rethrows with the original stack trace. Because the exception
            ' happens before arSQLS.Add, no statement is queued.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on both the return and the rethrow paths, so elapsed time is logged even when
            ' Save fails.
            Sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, Sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Function
End Class
