' Holds a client's AR, AP and GL closing dates and related posting options, read from one data
' row. The constructor moves each closing date to 23:59:59 of its own day, so any time on the
' closing day compares as on or before the close. The payment sort type, the through-today flag
' and the cost-center usage are read only when their columns exist, and otherwise keep their
' defaults.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.ComponentModel

Public Class ClientClosingSetting

    Private mClientID As Integer
    Private mARClosingDate As Date
    Private mAPClosingDate As Date
    Private mGLClosingDate As Date
    Private mForceCostCenters As Boolean = False
    Private mAppliedPaymentSortType As AlmeVo.Enums.AppliedPaymentSorting
    Private mRunAppliedPaymentsThroughToday As Boolean = False
    Private mForceBudgetedGL As AlmeVo.Enums.OptionalSettingSecurity = 0
    Private mUsesCostCenters As Boolean = False

    Public Sub New(ByVal dr As DataRow)
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mARClosingDate = xNullFunctions.dNull(dr("ARClosingDate"))
        mAPClosingDate = xNullFunctions.dNull(dr("APClosingDate"))
        mGLClosingDate = xNullFunctions.dNull(dr("GLClosingDate"))
        ' Read from the CostCenters column; UsesCostCenters is a separate setting read later.
        mForceCostCenters = xNullFunctions.bNull(dr("CostCenters"))
        ' The integer column is stored straight into the security enum.
        mForceBudgetedGL = xNullFunctions.iNull(dr("ForceBudgetedGL"))
        If dr.Table.Columns.Contains("AppliedPaymentSortType") Then
            mAppliedPaymentSortType = xNullFunctions.iNull(dr("AppliedPaymentSortType"))
        End If
        If dr.Table.Columns.Contains("RunAutoApplicationThroughToday") Then
            mRunAppliedPaymentsThroughToday = xNullFunctions.bNull(dr("RunAutoApplicationThroughToday"))
        End If
        ' Example: a closing date stored at midnight becomes 23:59:59 on that day, so a
        ' transaction at 18:00 that day is not after it.
        mARClosingDate = New Date(mARClosingDate.Year, mARClosingDate.Month, mARClosingDate.Day, 23, 59, 59)
        mAPClosingDate = New Date(mAPClosingDate.Year, mAPClosingDate.Month, mAPClosingDate.Day, 23, 59, 59)
        mGLClosingDate = New Date(mGLClosingDate.Year, mGLClosingDate.Month, mGLClosingDate.Day, 23, 59, 59)
        If dr.Table.Columns.Contains("UsesCostCenters") Then
            mUsesCostCenters = xNullFunctions.bNull(dr("UsesCostCenters"))
        End If

    End Sub

    Public Property UsesCostCenters() As Boolean
        Get
            Return mUsesCostCenters
        End Get
        Set(ByVal value As Boolean)
            mUsesCostCenters = value
        End Set
    End Property
    Public ReadOnly Property ClientID() As Integer
        Get
            Return mClientID
        End Get
    End Property

    ''' <summary>
    ''' Read-only, so the end-of-day value set by the constructor is the only value callers see.
    ''' </summary>
    Public ReadOnly Property ARClosingDate() As Date
        Get
            Return mARClosingDate
        End Get
    End Property

    Public ReadOnly Property APClosingDate() As Date
        Get
            Return mAPClosingDate
        End Get
    End Property

    Public ReadOnly Property GLClosingDate() As Date
        Get
            Return mGLClosingDate
        End Get
    End Property

    Public Property ForceCostCenters() As Boolean
        Get
            Return mForceCostCenters
        End Get
        Set(ByVal Value As Boolean)
            mForceCostCenters = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays at the enum's zero value when the row has no AppliedPaymentSortType column.
    ''' </summary>
    Public Property AppliedPaymentSortType() As AlmeVo.Enums.AppliedPaymentSorting
        Get
            Return mAppliedPaymentSortType
        End Get
        Set(ByVal Value As AlmeVo.Enums.AppliedPaymentSorting)
            mAppliedPaymentSortType = Value
        End Set
    End Property

    Public Property RunAppliedPaymentsThroughToday() As Boolean
        Get
            Return mRunAppliedPaymentsThroughToday
        End Get
        Set(ByVal Value As Boolean)
            mRunAppliedPaymentsThroughToday = Value
        End Set
    End Property

    Public Property ForceBudgetedGL() As AlmeVo.Enums.OptionalSettingSecurity
        Get
            Return mForceBudgetedGL
        End Get
        Set(ByVal Value As AlmeVo.Enums.OptionalSettingSecurity)
            mForceBudgetedGL = Value
        End Set
    End Property


End Class
