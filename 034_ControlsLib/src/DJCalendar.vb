''' <summary>
''' Wraps the DevExpress CalendarControl with a today highlight that follows the selection.
''' SelectedDate and FocusedDate both read SelectionStart and both call SetSelection, but only
''' SelectedDate also writes EditValue. After each DateTimeChanged or SelectionChanged, fixToday
''' highlights today's cell only while today is the selected date. A Today click with today selected
''' raises EditValueChanged. Enabling or disabling switches between black on white and dark gray on
''' light gray. FastNavigationStep and RangeMaxDate only store values, and SelectedDates creates its
''' list on first read.
''' </summary>
Public Class DJCalendar
    Inherits DevExpress.XtraEditors.Controls.CalendarControl
    Private mFNS As Integer = 1
    Private mRMD As Date = New Date(2000, 1, 1)
    Private mSelectedDates As ArrayList

    Public Sub New()
        MyBase.New()

        Me.ShowTodayButton = True

        Me.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.False
        MyBase.HighlightTodayCellWhenSelected = True
        MyBase.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.True
    End Sub
    Public Property FastNavigationStep() As Integer
        Get
            Return Me.mFNS
        End Get
        Set(ByVal Value As Integer)
            Me.mFNS = Value
        End Set
    End Property
    Public Property SelectedDate() As Date
        Get
            Return MyBase.SelectionStart
        End Get
        Set(ByVal Value As System.DateTime)
            MyBase.SetSelection(Value)
            MyBase.EditValue = Value
        End Set
    End Property
    Public Property SelectedDates() As ArrayList
        Get
            If Me.mSelectedDates Is Nothing Then
                Me.mSelectedDates = New ArrayList
            End If
            Return Me.mSelectedDates
        End Get
        Set(ByVal value As ArrayList)
            Me.mSelectedDates = value
        End Set
    End Property
    Public Property FocusedDate() As Date
        Get
            Return MyBase.SelectionStart
        End Get
        Set(ByVal Value As System.DateTime)
            MyBase.SetSelection(Value)
        End Set
    End Property
    Public Property RangeMaxDate() As Date
        Get
            Return Me.mRMD
        End Get
        Set(ByVal value As Date)
            Me.mRMD = value
        End Set
    End Property

    Private Sub DJCalendar_TodayClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TodayClick
        If Me.SelectedDate = Date.Today Then
            Me.RaiseEditValueChanged()
        End If
    End Sub

    Private Sub DJCalendar_DateTimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DateTimeChanged
        Me.fixToday()
    End Sub

    Private Sub DJCalendar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectionChanged
        Me.fixToday()
    End Sub

    Private Sub fixToday()
        If Me.SelectedDate = Date.Today Then
            Me.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.True
            MyBase.HighlightTodayCellWhenSelected = True
        Else
            Me.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.False
            MyBase.HighlightTodayCellWhenSelected = False
        End If
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled Then
            Me.Appearance.BackColor = System.Drawing.Color.White
            Me.Appearance.ForeColor = System.Drawing.Color.Black
        Else
            Me.Appearance.BackColor = System.Drawing.Color.LightGray
            Me.Appearance.ForeColor = System.Drawing.Color.DarkGray
        End If
    End Sub

End Class
