<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeTracking
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimeTracking))
        Me.cmbClients = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.tsTime = New DevExpress.XtraEditors.TimeSpanEdit()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnCommit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnReset = New DevExpress.XtraEditors.SimpleButton()
        Me.btnStart = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPause = New DevExpress.XtraEditors.SimpleButton()
        Me.btnStop = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbUsers = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpEntryDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lblTimeCounter = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lblTimeType = New DevExpress.XtraEditors.LabelControl()
        Me.cbStatusB = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbTimeType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtRate = New DevExpress.XtraEditors.TextEdit()
        Me.lblRate = New DevExpress.XtraEditors.LabelControl()
        Me.chkBillable = New DevExpress.XtraEditors.CheckEdit()
        Me.cbStatusNB = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnManageTimeTypes = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEntryDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEntryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbStatusB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTimeType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBillable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbStatusNB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbClients
        '
        Me.cmbClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbClients.Location = New System.Drawing.Point(12, 25)
        Me.cmbClients.Name = "cmbClients"
        Me.cmbClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbClients.Size = New System.Drawing.Size(448, 20)
        Me.cmbClients.TabIndex = 0
        '
        'tsTime
        '
        Me.tsTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tsTime.EditValue = System.TimeSpan.Parse("00:00:00")
        Me.tsTime.Location = New System.Drawing.Point(164, 213)
        Me.tsTime.Name = "tsTime"
        Me.tsTime.Properties.AllowEditDays = False
        Me.tsTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.tsTime.Properties.EditFormat.FormatString = "HH:mm"
        Me.tsTime.Properties.MaskSettings.Set("mask", "HH:mm")
        Me.tsTime.Properties.TimeEditStyle = DevExpress.XtraEditors.Repository.TimeEditStyle.Default
        Me.tsTime.Size = New System.Drawing.Size(138, 20)
        Me.tsTime.TabIndex = 3
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "Client:"
        '
        'btnCommit
        '
        Me.btnCommit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCommit.ImageOptions.Image = CType(resources.GetObject("btnCommit.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCommit.Location = New System.Drawing.Point(384, 311)
        Me.btnCommit.Name = "btnCommit"
        Me.btnCommit.Size = New System.Drawing.Size(77, 32)
        Me.btnCommit.TabIndex = 9
        Me.btnCommit.Text = "Save"
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReset.ImageOptions.Image = CType(resources.GetObject("btnReset.ImageOptions.Image"), System.Drawing.Image)
        Me.btnReset.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnReset.Location = New System.Drawing.Point(127, 304)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(32, 32)
        Me.btnReset.TabIndex = 8
        Me.btnReset.Visible = False
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStart.ImageOptions.Image = CType(resources.GetObject("btnStart.ImageOptions.Image"), System.Drawing.Image)
        Me.btnStart.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnStart.Location = New System.Drawing.Point(13, 304)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(32, 32)
        Me.btnStart.TabIndex = 5
        Me.btnStart.Visible = False
        '
        'btnPause
        '
        Me.btnPause.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPause.ImageOptions.Image = CType(resources.GetObject("btnPause.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPause.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPause.Location = New System.Drawing.Point(51, 304)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(32, 32)
        Me.btnPause.TabIndex = 6
        Me.btnPause.Visible = False
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStop.ImageOptions.Image = CType(resources.GetObject("btnStop.ImageOptions.Image"), System.Drawing.Image)
        Me.btnStop.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnStop.Location = New System.Drawing.Point(89, 304)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(32, 32)
        Me.btnStop.TabIndex = 7
        Me.btnStop.Visible = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 50)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(98, 13)
        Me.LabelControl2.TabIndex = 11
        Me.LabelControl2.Text = "Work Completed By:"
        '
        'cmbUsers
        '
        Me.cmbUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbUsers.Location = New System.Drawing.Point(12, 69)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbUsers.Size = New System.Drawing.Size(448, 20)
        Me.cmbUsers.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Location = New System.Drawing.Point(165, 194)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(79, 13)
        Me.LabelControl3.TabIndex = 12
        Me.LabelControl3.Text = "Time (hh:mm:ss)"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(12, 115)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(448, 66)
        Me.txtDescription.TabIndex = 2
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(13, 96)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(98, 13)
        Me.LabelControl4.TabIndex = 14
        Me.LabelControl4.Text = "Description of Work:"
        '
        'dtpEntryDate
        '
        Me.dtpEntryDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpEntryDate.EditValue = Nothing
        Me.dtpEntryDate.Location = New System.Drawing.Point(12, 213)
        Me.dtpEntryDate.Name = "dtpEntryDate"
        Me.dtpEntryDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEntryDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEntryDate.Size = New System.Drawing.Size(138, 20)
        Me.dtpEntryDate.TabIndex = 4
        '
        'LabelControl5
        '
        Me.LabelControl5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl5.Location = New System.Drawing.Point(13, 194)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl5.TabIndex = 16
        Me.LabelControl5.Text = "Entry Date:"
        '
        'lblTimeCounter
        '
        Me.lblTimeCounter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTimeCounter.Location = New System.Drawing.Point(13, 304)
        Me.lblTimeCounter.Name = "lblTimeCounter"
        Me.lblTimeCounter.Size = New System.Drawing.Size(0, 13)
        Me.lblTimeCounter.TabIndex = 17
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.SimpleButton1.Location = New System.Drawing.Point(165, 304)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(32, 32)
        Me.SimpleButton1.TabIndex = 18
        Me.SimpleButton1.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(13, 240)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(35, 13)
        Me.lblStatus.TabIndex = 20
        Me.lblStatus.Text = "Status:"
        '
        'lblTimeType
        '
        Me.lblTimeType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTimeType.Location = New System.Drawing.Point(166, 240)
        Me.lblTimeType.Name = "lblTimeType"
        Me.lblTimeType.Size = New System.Drawing.Size(53, 13)
        Me.lblTimeType.TabIndex = 22
        Me.lblTimeType.Text = "Time Type:"
        '
        'cbStatusB
        '
        Me.cbStatusB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbStatusB.EditValue = "Open"
        Me.cbStatusB.Location = New System.Drawing.Point(13, 258)
        Me.cbStatusB.Name = "cbStatusB"
        Me.cbStatusB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbStatusB.Properties.Items.AddRange(New Object() {"Open", "Approved", "Posted"})
        Me.cbStatusB.Size = New System.Drawing.Size(138, 20)
        Me.cbStatusB.TabIndex = 23
        '
        'cbTimeType
        '
        Me.cbTimeType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTimeType.Location = New System.Drawing.Point(165, 258)
        Me.cbTimeType.Name = "cbTimeType"
        Me.cbTimeType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTimeType.Size = New System.Drawing.Size(137, 20)
        Me.cbTimeType.TabIndex = 24
        '
        'txtRate
        '
        Me.txtRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRate.Location = New System.Drawing.Point(316, 258)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Properties.Mask.EditMask = "n2"
        Me.txtRate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtRate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtRate.Size = New System.Drawing.Size(138, 20)
        Me.txtRate.TabIndex = 25
        '
        'lblRate
        '
        Me.lblRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRate.Location = New System.Drawing.Point(314, 240)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(58, 13)
        Me.lblRate.TabIndex = 26
        Me.lblRate.Text = "Rate ($/hr):"
        '
        'chkBillable
        '
        Me.chkBillable.EditValue = True
        Me.chkBillable.Location = New System.Drawing.Point(316, 212)
        Me.chkBillable.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkBillable.Name = "chkBillable"
        Me.chkBillable.Properties.Caption = "Billable"
        Me.chkBillable.Size = New System.Drawing.Size(75, 20)
        Me.chkBillable.TabIndex = 27
        '
        'cbStatusNB
        '
        Me.cbStatusNB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbStatusNB.EditValue = "Non-billable"
        Me.cbStatusNB.Enabled = False
        Me.cbStatusNB.Location = New System.Drawing.Point(12, 258)
        Me.cbStatusNB.Name = "cbStatusNB"
        Me.cbStatusNB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbStatusNB.Properties.Items.AddRange(New Object() {"Non-billable"})
        Me.cbStatusNB.Size = New System.Drawing.Size(138, 20)
        Me.cbStatusNB.TabIndex = 28
        Me.cbStatusNB.Visible = False
        '
        'btnManageTimeTypes
        '
        Me.btnManageTimeTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnManageTimeTypes.Location = New System.Drawing.Point(164, 284)
        Me.btnManageTimeTypes.Name = "btnManageTimeTypes"
        Me.btnManageTimeTypes.Size = New System.Drawing.Size(138, 23)
        Me.btnManageTimeTypes.TabIndex = 29
        Me.btnManageTimeTypes.Text = "Manage Time Types"
        '
        'frmTimeTracking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 359)
        Me.Controls.Add(Me.btnManageTimeTypes)
        Me.Controls.Add(Me.cbStatusNB)
        Me.Controls.Add(Me.chkBillable)
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.cbTimeType)
        Me.Controls.Add(Me.cbStatusB)
        Me.Controls.Add(Me.lblTimeType)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.lblTimeCounter)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.dtpEntryDate)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.cmbUsers)
        Me.Controls.Add(Me.btnCommit)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.tsTime)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.cmbClients)
        Me.Controls.Add(Me.txtRate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.IconOptions.Icon = CType(resources.GetObject("frmTimeTracking.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmTimeTracking"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time Entry"
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEntryDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEntryDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbStatusB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTimeType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBillable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbStatusNB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbClients As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnStop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPause As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tsTime As DevExpress.XtraEditors.TimeSpanEdit
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCommit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbUsers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpEntryDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTimeCounter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTimeType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbStatusB As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbTimeType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtRate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkBillable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbStatusNB As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnManageTimeTypes As DevExpress.XtraEditors.SimpleButton
End Class
