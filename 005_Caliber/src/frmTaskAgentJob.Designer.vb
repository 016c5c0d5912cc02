<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTaskAgentJob
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.chkInactive = New DevExpress.XtraEditors.CheckEdit()
        Me.lblNote = New DevExpress.XtraEditors.LabelControl()
        Me.lblInterval = New DevExpress.XtraEditors.LabelControl()
        Me.cboIntervalTypes = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblTime = New DevExpress.XtraEditors.LabelControl()
        Me.timeEditSchedule = New DevExpress.XtraEditors.TimeEdit()
        Me.lblDayOfWeek = New DevExpress.XtraEditors.LabelControl()
        Me.lueDaysOfWeek = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblDayOfMonth = New DevExpress.XtraEditors.LabelControl()
        Me.lueDaysOfMonth = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblClients = New DevExpress.XtraEditors.LabelControl()
        Me.lueAllClients = New DevExpress.XtraEditors.LookUpEdit()
        Me.clbClients = New System.Windows.Forms.CheckedListBox()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.errorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(16, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Task Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(120, 13)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(400, 20)
        Me.txtName.TabIndex = 0
        '
        'chkInactive
        '
        Me.chkInactive.Location = New System.Drawing.Point(540, 13)
        Me.chkInactive.Name = "chkInactive"
        Me.chkInactive.Size = New System.Drawing.Size(100, 20)
        Me.chkInactive.TabIndex = 1
        Me.chkInactive.Text = "Inactive"
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(340, 48)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(500, 13)
        Me.lblNote.Visible = False
        '
        'lblInterval
        '
        Me.lblInterval.Location = New System.Drawing.Point(16, 48)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Text = "Frequency"
        '
        'cboIntervalTypes
        '
        Me.cboIntervalTypes.Location = New System.Drawing.Point(120, 45)
        Me.cboIntervalTypes.Name = "cboIntervalTypes"
        Me.cboIntervalTypes.Size = New System.Drawing.Size(200, 20)
        Me.cboIntervalTypes.TabIndex = 2
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(16, 80)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Text = "Time"
        '
        'timeEditSchedule
        '
        Me.timeEditSchedule.Location = New System.Drawing.Point(120, 77)
        Me.timeEditSchedule.Name = "timeEditSchedule"
        Me.timeEditSchedule.Size = New System.Drawing.Size(120, 20)
        Me.timeEditSchedule.TabIndex = 3
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.Location = New System.Drawing.Point(16, 112)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Text = "Day of Week"
        '
        'lueDaysOfWeek
        '
        Me.lueDaysOfWeek.Location = New System.Drawing.Point(120, 109)
        Me.lueDaysOfWeek.Name = "lueDaysOfWeek"
        Me.lueDaysOfWeek.Size = New System.Drawing.Size(200, 20)
        Me.lueDaysOfWeek.TabIndex = 4
        '
        'lblDayOfMonth
        '
        Me.lblDayOfMonth.Location = New System.Drawing.Point(16, 144)
        Me.lblDayOfMonth.Name = "lblDayOfMonth"
        Me.lblDayOfMonth.Text = "Day of Month"
        '
        'lueDaysOfMonth
        '
        Me.lueDaysOfMonth.Location = New System.Drawing.Point(120, 141)
        Me.lueDaysOfMonth.Name = "lueDaysOfMonth"
        Me.lueDaysOfMonth.Size = New System.Drawing.Size(200, 20)
        Me.lueDaysOfMonth.TabIndex = 5
        '
        'lblClients
        '
        Me.lblClients.Location = New System.Drawing.Point(16, 176)
        Me.lblClients.Name = "lblClients"
        Me.lblClients.Text = "Clients"
        '
        'lueAllClients
        '
        Me.lueAllClients.Location = New System.Drawing.Point(120, 173)
        Me.lueAllClients.Name = "lueAllClients"
        Me.lueAllClients.Size = New System.Drawing.Size(200, 20)
        Me.lueAllClients.TabIndex = 6
        '
        'clbClients
        '
        Me.clbClients.CheckOnClick = True
        Me.clbClients.Location = New System.Drawing.Point(120, 199)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(400, 76)
        Me.clbClients.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(372, 385)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(85, 25)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(463, 385)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 25)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = "Cancel"
        '
        'frmTaskAgentJob
        '
        Me.AcceptButton = Me.btnSave
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.chkInactive)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.cboIntervalTypes)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.timeEditSchedule)
        Me.Controls.Add(Me.lblDayOfWeek)
        Me.Controls.Add(Me.lueDaysOfWeek)
        Me.Controls.Add(Me.lblDayOfMonth)
        Me.Controls.Add(Me.lueDaysOfMonth)
        Me.Controls.Add(Me.lblClients)
        Me.Controls.Add(Me.lueAllClients)
        Me.Controls.Add(Me.clbClients)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "frmTaskAgentJob"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Task"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkInactive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInterval As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboIntervalTypes As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblTime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents timeEditSchedule As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblDayOfWeek As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueDaysOfWeek As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblDayOfMonth As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueDaysOfMonth As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblClients As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueAllClients As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents clbClients As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents errorProvider As System.Windows.Forms.ErrorProvider
End Class
