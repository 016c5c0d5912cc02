' Represents a delinquency letter print batch and saves it together with its items. A new batch
' starts from the date-only constructor with BatchID 0. Save creates the batch row through
' SaveDelinquencyPrintBatch, reads the generated BatchID from an output parameter, and then stamps
' and saves each DelinquencyBatchPrintItem in Items. The DataRow constructor loads an existing
' batch for display, and CreateDGVRCells supplies its grid cells.
Imports AlmeVo
Imports LoggingService

Public Class DelinquencyPrintBatch

#Region "Private Members"
    ''' <summary>
    ''' Created on the first read of Items, so callers can add to it without setting it first.
    ''' </summary>
    Private mItems As ArrayList
    Private mBatchID As Integer = 0
    Private mBatchDate As Date
    Private mCreatedUSer As String = ""
    Private mLetterCount As Integer = 0


#End Region

#Region "Constructors"
    Public Sub New(BatchDate As Date)
        mBatchDate = BatchDate
    End Sub
    Public Sub New(dr As DataRow)
        mBatchID = xNullFunctions.iNull(dr("BatchID"))
        mBatchDate = xNullFunctions.dNull(dr("BatchDate"))
        mCreatedUSer = xNullFunctions.sNull(dr("CreatedUser"))
        mLetterCount = xNullFunctions.iNull(dr("LetterCount"))
    End Sub
#End Region

#Region "Public Functions and Methods"
    ''' <summary>
    ''' Produces three cells: the date and short time joined by a space, the creating user, and the
    ''' letter count. Date and time are formatted per the current culture.
    ''' </summary>
    Public Function CreateDGVRCells() As Object()
        Using atLogger As AutomaticTimeLogger = New AutomaticTimeLogger("Reprint Delinquency Batch Letters")
            Dim cells As New ArrayList From
                {
                    mBatchDate.ToShortDateString & " " & mBatchDate.ToShortTimeString, mCreatedUSer, mLetterCount.ToString
                }
            Return cells.ToArray(GetType(Object))

        End Using
    End Function
#End Region

#Region "Public Properties"
    Public Property Items() As ArrayList
        Get
            If mItems Is Nothing Then mItems = New ArrayList
            Return mItems
        End Get
        Set(ByVal Value As ArrayList)
            mItems = Value
        End Set
    End Property

    Public ReadOnly Property BatchID() As Integer
        Get
            Return mBatchID
        End Get
    End Property

#End Region


#Region "DB Functions"

    Public Function Save(ByRef erMsg As String) As Boolean
        Using atLogger As AutomaticTimeLogger = New AutomaticTimeLogger("Reprint Delinquency Batch Letters")
            Try
                Dim prms() As OleDb.OleDbParameter
                ' The output @BatchID parameter must stay last, because its value is read by index
                ' right after the call.
                prms = New ArrayList From {
                    BuildParam.BuildParam(OleDb.OleDbType.Date, mBatchDate, "@RunDate"),
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@BatchID", ParameterDirection.Output)
                    }.ToArray(GetType(OleDb.OleDbParameter))
                If Not Globals.DT.ExecuteSP("[SaveDelinquencyPrintBatch]", prms, erMsg) Then Return False
                mBatchID = xNullFunctions.iNull(prms(prms.Length - 1).Value)
                ' Items are saved one by one and the loop stops at the first failure, so earlier
                ' items have already been saved when False is returned. An element that is not a
                ' DelinquencyBatchPrintItem raises a cast exception, which the Catch below turns
                ' into erMsg.
                For Each it As DelinquencyBatchPrintItem In Items
                    it.BatchID = mBatchID
                    If Not it.Save(erMsg) Then Return False
                Next
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function


#End Region

End Class
