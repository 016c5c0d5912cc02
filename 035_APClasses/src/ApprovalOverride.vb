' Holds the board approval override for one invoice: an enabled flag and an approver count, loaded
' from a row's BoardApprovedNum column or set through properties. Save turns these values, the
' invoice ID and the user reference ID into OleDb parameters. It then runs the
' SaveApprovalOverride stored procedure on the shared global Data object. InvoiceID must be set
' before Save, because neither constructor assigns it.
Imports Common_Objects.Globals
Imports CommonClasses
Imports AlmeVo
Imports CaliberData
Imports Common_Objects
Imports System.Data.OleDb
Imports System.Reflection
Imports LoggingService

Public Class ApprovalOverride
    Implements IDisposable

    ' Database fields.
    Private mIsEnabled As Boolean = False
    Private mNumberOfApprovers As Integer = 0

    Private mInvoiceID As Integer = 0   'this is the UniqueID

    ''' <summary>
    ''' Board is the only member of OverrideTypes, so it is also the default.
    ''' </summary>
    Private mOverrideType As OverrideTypes = OverrideTypes.Board

    Public Enum OverrideTypes
        Board = 0
    End Enum

    ''' <summary>
    ''' Disposed in Dispose; LoadDBParams reads the user reference ID from it, but the procedure
    ''' itself does not run on it.
    ''' </summary>
    Private lDT As Data
    Private mUserID As Integer
    Public Sub New(ot As OverrideTypes, cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        mOverrideType = ot

        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub
    ''' <summary>
    ''' The row's presence alone sets IsEnabled to True, and only BoardApprovedNum is read from it;
    ''' InvoiceID stays 0 and OverrideType stays Board.
    ''' </summary>
    Public Sub New(dr As DataRow, cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        mIsEnabled = True
        mNumberOfApprovers = iNull(dr.Item("BoardApprovedNum"), 0, True)
    End Sub
    Public Property InvoiceID As Integer
        Get
            Return mInvoiceID
        End Get
        Set(value As Integer)
            mInvoiceID = value
        End Set
    End Property
    Public Property OverrideType As OverrideTypes
        Get
            Return mOverrideType
        End Get
        Set(value As OverrideTypes)
            mOverrideType = value
        End Set
    End Property
    Public Property IsEnabled As Boolean
        Get
            Return mIsEnabled
        End Get
        Set(value As Boolean)
            mIsEnabled = value
        End Set
    End Property
    Public Property NumberOfApprovers As Integer
        Get
            Return mNumberOfApprovers
        End Get
        Set(value As Integer)
            mNumberOfApprovers = value
        End Set
    End Property
    ''' <summary>
    ''' OleDb binds parameters by position, so this order must match SaveApprovalOverride's
    ''' parameter list. On an exception, prms is not assigned and Status.Fail is returned.
    ''' </summary>
    Private Function LoadDBParams(ByRef erMsg As String, ByRef prms() As OleDbParameter) As Boolean
        Using timer = MethodTimeLogger.Log(MethodBase.GetCurrentMethod, AP_DB_Name)
            Dim prmArray As New ArrayList

            Try
                prmArray.Add(BuildParam(OleDbType.Integer, mInvoiceID, "@InvoiceID"))
                prmArray.Add(BuildParam(OleDbType.Boolean, mIsEnabled, "@IsEnabled"))
                prmArray.Add(BuildParam(OleDbType.Integer, mNumberOfApprovers, "@NumberOfApprovers"))
                ' @UserID comes from the Data helper, not from the UserID passed to the
                ' constructor.
                prmArray.Add(BuildParam(OleDbType.Integer, lDT.GetUsrRefID, "@UserID"))

                prms = DirectCast(prmArray.ToArray(GetType(System.Data.OleDb.OleDbParameter)), OleDbParameter())
            Catch ex As Exception
                erMsg = ex.Message
                Return Status.Fail
            End Try

            Return Not Status.Fail
        End Using
    End Function


    ''' <summary>
    ''' Every failure path returns Not Status.Success with erMsg set: a parameter build failure, a
    ''' failed procedure call or an exception.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Using timer = MethodTimeLogger.Log(MethodBase.GetCurrentMethod, AP_DB_Name)
            ' Runs on the shared Common_Objects.Globals.DT instance rather than on lDT.
            Dim globalData As Data = Common_Objects.Globals.DT
            Dim params() As OleDbParameter

            Try
                params = Nothing
                If Not LoadDBParams(erMsg, params) Then
                    Return Not Status.Success
                End If
                If Not globalData.ExecuteSP("[SaveApprovalOverride]", params, erMsg) Then
                    Return Not Status.Success
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return Not Status.Success
            End Try

            Return Not Status.Fail
        End Using
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' lDT is disposed only on the first call made with disposing True, and any exception from
        ' it is swallowed. disposedValue is set on every call, so later calls do nothing.
        Using timer = MethodTimeLogger.Log(MethodBase.GetCurrentMethod, AP_DB_Name)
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
