' Represents one approval of an AP invoice: who approved it, by type, ID and name, and when. An
' instance is loaded from a DataRow or filled through its properties, and it writes to the
' APApprovals table through a Data helper that each constructor builds from the connection details
' it is given. Save inserts a row only while ApprovalID is zero, and Delete flags the row as
' deleted instead of removing it. Both put errors in the ByRef message and reset State to
' Unchanged on success, and Dispose releases the Data helper.
Imports Common_Objects.Globals
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports Common_Objects
Imports System.Data.OleDb
Imports System.Reflection
Imports LoggingService

Public Class Approval
    Implements IDisposable

    ''' <summary>
    ''' Data helper that each constructor creates; Save and Delete run their SQL through it, and
    ''' Dispose releases it and clears it.
    ''' </summary>
    Private lDT As Data
    ''' <summary>
    ''' Acting user's ID, written as CreatedBy on insert and ModifiedBy on delete; it is not part of
    ''' the approval's own data.
    ''' </summary>
    Private mUserID As Integer

    ' Database fields.
    Private mApprovalID As Integer
    Private mInvoiceID As Integer
    Private mClientID As Integer
    Private mApproverType As ApproverTypes
    Private mApproverID As Integer '       Either ClientID or LoginID
    Private mApproverRefType As UserTypes
    Private mApproverName As String
    Private mApprovalDate As Date

    ''' <summary>
    ''' Inside this class it is only ever set to Unchanged: after loading, after a successful Save
    ''' and after a successful Delete.
    ''' </summary>
    Private mState As ObjectStates = ObjectStates.Unchanged

    ''' <summary>
    ''' Stored as an integer in the ApproverType column; the row constructor casts the column
    ''' straight back to this enum, so an out-of-range number is kept as it is.
    ''' </summary>
    Public Enum ApproverTypes
        AP = 0
        Manager = 1
        Board = 2
        ' The AP department as the memorized invoices form (005) names it.
        APDept = AP
    End Enum

    Public Property ApprovalID As Integer
        Get
            Return mApprovalID
        End Get
        Set(value As Integer)
            mApprovalID = value
        End Set
    End Property
    Public Property InvoiceID As Integer
        Get
            Return mInvoiceID
        End Get
        Set(value As Integer)
            mInvoiceID = value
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
    Public Property ApproverType As ApproverTypes
        Get
            Return mApproverType
        End Get
        Set(value As ApproverTypes)
            mApproverType = value
        End Set
    End Property
    Public Property ApproverID As Integer
        Get
            Return mApproverID
        End Get
        Set(value As Integer)
            mApproverID = value
        End Set
    End Property
    Public Property ApproverRefType As UserTypes
        Get
            Return mApproverRefType
        End Get
        Set(value As UserTypes)
            mApproverRefType = value
        End Set
    End Property
    Public Property ApproverName As String
        Get
            Return mApproverName
        End Get
        Set(value As String)
            mApproverName = value
        End Set
    End Property
    Public Property ApprovalDate As Date
        Get
            Return mApprovalDate
        End Get
        Set(value As Date)
            mApprovalDate = value
        End Set
    End Property
    Public Property State As ObjectStates
        Get
            Return mState
        End Get
        Set(value As ObjectStates)
            mState = value
        End Set
    End Property

    ''' <summary>
    ''' Creates an empty approval; ApprovalID stays zero, so the first Save inserts it.
    ''' </summary>
    Public Sub New(cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub
    ''' <summary>
    ''' Loads an existing approval from a query row, which must contain every column read below,
    ''' since dr.Item throws for a missing column name.
    ''' </summary>
    Public Sub New(dr As DataRow, cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        mApprovalID = iNull(dr.Item("ApprovalID"), 0, True)
        mInvoiceID = iNull(dr.Item("InvoiceID"), 0, True)
        mClientID = iNull(dr.Item("ClientID"), 0, True)
        mApproverType = CType(iNull(dr.Item("ApproverType"), 0, True), ApproverTypes)
        mApproverID = iNull(dr.Item("ApproverID"), 0, True)
        mApproverRefType = iNull(dr.Item("ApproverRefType"), 0, True)
        mApproverName = sNull(dr.Item("ApproverName"), 0, True)
        mApprovalDate = dNull(dr.Item("ApprovalDate"), 0, True)
        mState = ObjectStates.Unchanged
    End Sub
    ''' <summary>
    ''' Builds the INSERT as a literal SQL string with CreatedBy taken from mUserID. When ApprovalID
    ''' is already nonzero, no SQL runs and the method still returns success. Any failure or
    ''' exception returns Status.Fail with eMsg set.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Using timer = MethodTimeLogger.Log(MethodBase.GetCurrentMethod, StandardDB_Name)
            Dim sSQL As String

            Try
                sSQL = ""
                If mApprovalID = 0 Then         ' Insert...
                    sSQL = "INSERT INTO APApprovals " &
                        "(InvoiceID, ClientID, ApproverType, ApproverID, ApproverRefType, ApproverName, ApprovalDate, CreatedBy) " &
                        "VALUES (" & iNull(mInvoiceID) & ", " & 'InvoiceID
                        iNull(mClientID) & ", " & 'ClientID
                        iNull(mApproverType) & ", " & 'ApproverType
                        iNull(mApproverID) & ", " & 'ApproverID
                        iNull(mApproverRefType) & ", " & 'ApproverRefType
                        sNull(mApproverName, 1) & ", " & 'ApproverName
                        dNull(mApprovalDate, 1) & ", " & 'ApprovalDate
                        iNull(mUserID) & ")" 'CreatedBy
                    ' mApprovalID is handed to InsertUnique with the statement; if the insert
                    ' fails, the method returns at once and State is left as it was.
                    If Not lDT.InsertUnique(sSQL, eMsg, mApprovalID) Then Return Status.Fail
                End If

                mState = ObjectStates.Unchanged
                Return Not Status.Fail
            Catch ex As Exception
                eMsg = ex.Message
                Return Status.Fail
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Soft delete: the row stays in APApprovals, with IsDeleted set, LastModified set to server
    ''' time through GETDATE and ModifiedBy set. With ApprovalID zero, the WHERE clause targets
    ''' ApprovalID 0.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Using timer = MethodTimeLogger.Log(MethodBase.GetCurrentMethod, StandardDB_Name)
            Dim sSQL As String

            Try
                sSQL = ""

                sSQL = "UPDATE APApprovals SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & iNull(mUserID) & " WHERE ApprovalID = " & iNull(mApprovalID)
                If Not lDT.Delete(sSQL, eMsg, 0) Then Return Status.Fail

                mState = ObjectStates.Unchanged
                Return Not Status.Fail
            Catch ex As Exception
                eMsg = ex.Message
                Return Status.Fail
            End Try
        End Using
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Cleanup runs only once, because later calls find disposedValue set. An exception from
        ' disposing the Data helper is caught and ignored.
        Using timer = MethodTimeLogger.Log(MethodBase.GetCurrentMethod, StandardDB_Name)
            If Not Me.disposedValue Then
                If disposing Then
                    ' DO WORK HERE TO DISPOSE MANAGED RESOURCES
                    Try
                        If lDT IsNot Nothing Then
                            lDT.Dispose()
                            lDT = Nothing
                        End If
                    Catch thisException As Exception
                    End Try
                End If

                ' DO WORK HERE TO DISPOSE UNMANAGED RESOURCES
            End If
            Me.disposedValue = True
        End Using
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
