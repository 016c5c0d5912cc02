' Part of a transaction-account form that serves as the view for a presenter, plus two small data
' holders. When the grid scrolls, the form repaints its left and right panels at once so they stay
' in step with the visible rows. Each of the three presenter properties builds a new presenter
' from the form and Globals.DT on every read. Every form member uses the same timing pattern: it
' logs entry, times the body, logs any fault and rethrows it, then logs the elapsed milliseconds.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Base
Imports Abstracts.General

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView

#Region " Delegates ---------------------------"
    Private Delegate Sub DEL_SetDGDataSource(ByVal dg As DevExpress.XtraGrid.GridControl, dt As DataTable)
    Private Delegate Sub DEL_SetDGColumnWidths(ByVal dg As DevExpress.XtraGrid.GridControl)

#End Region

    ''' <summary>
    ''' Runs when the grid's first visible row changes, as on vertical scrolling. Invalidate marks
    ''' both panels as needing a repaint, and Update then paints them now rather than when the
    ''' message queue reaches them. Without Update, the panels can lag behind the grid during fast
    ''' scrolling.
    ''' </summary>
    Private Sub gvmain_TopRowChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gvmain.TopRowChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            pnlLeft.Invalidate()
            pnlRight.Invalidate()
            pnlLeft.Update()
            pnlRight.Update()
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace intact, so
            ' the fault is logged here and still reaches the caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' The Finally block runs on success and on failure, so the elapsed time is logged even
            ' when the body throws.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub gvmain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvmain.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#Region " Presenter "
    ''' <summary>
    ''' The presenter is not cached: each read builds a new one bound to this form and Globals.DT,
    ''' so state set on one instance is gone on the next read. AccountPresenter and LedgerPresenter
    ''' below do the same.
    ''' </summary>
    Private ReadOnly Property Presenter As Telmevia.AP.BLL.TransactionAccountPresenter
        Get
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
            Dim sw = Stopwatch.StartNew()

            Try
                Return New Telmevia.AP.BLL.TransactionAccountPresenter(Me, Globals.DT)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
            End Try
        End Get
    End Property

    Private ReadOnly Property AccountPresenter As Telmevia.AP.BLL.TransactionAccountPresenter
        Get
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
            Dim sw = Stopwatch.StartNew()

            Try
                Return New Telmevia.AP.BLL.TransactionAccountPresenter(Me, Globals.DT)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
            End Try
        End Get
    End Property

    Private ReadOnly Property LedgerPresenter As Telmevia.AP.BLL.TransactionAccountPresenter
        Get
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
            Dim sw = Stopwatch.StartNew()

            Try
                Return New Telmevia.AP.BLL.TransactionAccountPresenter(Me, Globals.DT)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
            End Try
        End Get
    End Property
#End Region


End Class

''' <summary>
''' UniqueID and Tag declare no type, so they are Object and accept any value.
''' </summary>
Public Class Bucket
    Public Property UniqueID

    ''' <summary>
    ''' Initialized for each instance, so a new Bucket starts with an empty list rather than
    ''' Nothing. ArrayList items are untyped and must be cast when read back.
    ''' </summary>
    Public Property List As New ArrayList

    Public Property Tag

    ''' <summary>The payment type (frmRefund.RefundMethod) the bucket's refund invoice is paid by.</summary>
    Public Property PaymentTypeID As Integer
End Class

''' <summary>
''' When a formatter that honors this attribute stores an instance, it writes the private fields
''' below, so renaming them changes how previously saved settings are read back.
''' </summary>
<Serializable()> _
Public Class ARTSettings

    ''' <summary>
    ''' Defaults for a new instance: reversals hidden, notation column shown, window not maximized,
    ''' and height and width zero. Location starts at 0,0 because Point is a structure.
    ''' </summary>
    Private mShowReversals As Boolean = False
    Private mShowNotationColumn As Boolean = True
    Private mMaximized As Boolean = False
    Private mHeight As Integer = 0
    Private mWidth As Integer = 0
    Private mLocation As Point

    Public Property ShowReversals() As Boolean
        Get
            Return mShowReversals
        End Get
        Set(ByVal value As Boolean)
            mShowReversals = value
        End Set
    End Property

    Public Property ShowNotationColumn() As Boolean
        Get
            Return mShowNotationColumn
        End Get
        Set(ByVal value As Boolean)
            mShowNotationColumn = value
        End Set
    End Property

    Public Property Maximized() As Boolean
        Get
            Return mMaximized
        End Get
        Set(ByVal value As Boolean)
            mMaximized = value
        End Set

    End Property

    Public Property FormHeight() As Integer
        Get
            Return mHeight
        End Get
        Set(ByVal value As Integer)
            mHeight = value
        End Set

    End Property

    Public Property FormWidth() As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal value As Integer)
            mWidth = value
        End Set

    End Property

    Public Property Location() As Point
        Get
            Return mLocation
        End Get
        Set(ByVal value As Point)
            mLocation = value
        End Set
    End Property

End Class
