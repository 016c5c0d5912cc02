' Declares the controls of a form for entering a task and exposes the form's task through a
' read-only property. The controls cover a title, type and status, a multi-line body, and all-day,
' start and end date and time fields. They also cover recurrence choices, weekday check boxes, and
' save and cancel buttons. This part of the class only declares fields and the property, so it
' creates, positions and initialises nothing.
Imports CaliberData.Task
Imports ControlsLib
Imports DevExpress.XtraEditors

Partial Public Class frmAlterTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach to these controls. Assigning a new
    ''' control to one of these fields moves its handlers from the old control to the new one.
    ''' </summary>
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private WithEvents txtTitle As DevExpress.XtraEditors.TextEdit
    Private WithEvents cboTypes As ControlsLib.BMComboBox
    Private WithEvents lblType As System.Windows.Forms.Label
    Private WithEvents lblBody As System.Windows.Forms.Label
    Private WithEvents pnlBody As System.Windows.Forms.Panel
    Private WithEvents txtBody As ControlsLib.BMMultiLineTextBox
    Private WithEvents chkAllDay As DevExpress.XtraEditors.CheckEdit
    Private WithEvents lblStartTime As System.Windows.Forms.Label
    Private WithEvents lblEndTime As System.Windows.Forms.Label
    Private WithEvents grpTimes As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' Each time is entered through three combo boxes for hour, minutes and AM/PM, so start and end
    ''' times follow a 12-hour clock split across cboStartHour, cboStartMinutes and cboStartAMPM and
    ''' their End counterparts.
    ''' </summary>
    Private WithEvents cboEndHour As ControlsLib.BMComboBox
    Private WithEvents cboStartMinutes As ControlsLib.BMComboBox
    Private WithEvents cboEndAMPM As ControlsLib.BMComboBox
    Private WithEvents cboStartAMPM As ControlsLib.BMComboBox
    Private WithEvents grpInfo As DevExpress.XtraEditors.GroupControl
    Private WithEvents pnlTimes As System.Windows.Forms.Panel
    Private WithEvents grpRecurring As DevExpress.XtraEditors.GroupControl
    Private WithEvents pnlRepeating As System.Windows.Forms.Panel
    ''' <summary>
    ''' The recurrence choices are CheckEdit controls, the same DevExpress type as plain check boxes
    ''' such as chkRecurring, so only the rdo prefix in these declarations sets them apart.
    ''' </summary>
    Private WithEvents rdoYearly As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoMonthly As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoQuarterly As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoBasic As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkRecurring As DevExpress.XtraEditors.CheckEdit
    Private WithEvents cboStartHour As ControlsLib.BMComboBox
    Private WithEvents cboEndMinutes As ControlsLib.BMComboBox
    Private WithEvents dtpEnd As ControlsLib.BMDatePicker
    Private WithEvents dtpStart As ControlsLib.BMDatePicker
    Private WithEvents chkUntilComplete As DevExpress.XtraEditors.CheckEdit
    Private WithEvents pnlBasic As System.Windows.Forms.Panel
    Private WithEvents rdoSemiAnnually As DevExpress.XtraEditors.CheckEdit
    Private WithEvents pnlEndTimes As System.Windows.Forms.Panel
    Private WithEvents pnlStartTimes As System.Windows.Forms.Panel
    ''' <summary>
    ''' One check box per day of the week, declared from Saturday back to Sunday.
    ''' </summary>
    Private WithEvents chkSaturday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkFriday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkThursday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkWednesday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkTuesday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkMonday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents chkSunday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoCustom As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoEveryDay As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoWeekdays As DevExpress.XtraEditors.CheckEdit
    Private WithEvents lblLine As System.Windows.Forms.Label
    Private WithEvents pnlAdvanced As System.Windows.Forms.Panel
    ''' <summary>
    ''' Further CheckEdit options named for a day position within a period: first or last day, first
    ''' or last weekday, and today.
    ''' </summary>
    Private WithEvents rdoLastWeekday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoLastDay As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoFirstWeekday As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoFirstDay As DevExpress.XtraEditors.CheckEdit
    Private WithEvents rdoToday As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' cboStatuses uses the same BMComboBox type as cboTypes and the time selectors.
    ''' </summary>
    Private WithEvents cboStatuses As ControlsLib.BMComboBox
    Private WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton

#Region "Properties"
    ''' <summary>
    ''' Read-only, so callers can get the task held by the form but cannot replace it. If nothing in
    ''' the class has assigned mTask, this returns Nothing.
    ''' </summary>
    Public ReadOnly Property Task() As Task
        Get
            ' Returns whatever mTask holds at the moment of the call, so a later read reflects any
            ' change the form has since made to that field.
            Return mTask
        End Get
    End Property
#End Region

End Class
