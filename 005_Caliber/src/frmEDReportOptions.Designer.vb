<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEDReportOptions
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEDReportOptions))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dpEnd = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dpStart = New ControlsLib.BMDatePicker()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.rBetween = New ControlsLib.BMRadioButton()
        Me.rSince = New ControlsLib.BMRadioButton()
        Me.rLastYear = New ControlsLib.BMRadioButton()
        Me.rLastQuarter = New ControlsLib.BMRadioButton()
        Me.rLastMonth = New ControlsLib.BMRadioButton()
        Me.rLastWeek = New ControlsLib.BMRadioButton()
        Me.rYesterday = New ControlsLib.BMRadioButton()
        Me.rThisYear = New ControlsLib.BMRadioButton()
        Me.rThisQuarter = New ControlsLib.BMRadioButton()
        Me.rThisMonth = New ControlsLib.BMRadioButton()
        Me.rThisWeek = New ControlsLib.BMRadioButton()
        Me.rToday = New ControlsLib.BMRadioButton()
        Me.rAll = New ControlsLib.BMRadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRun = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pbSelectAll = New System.Windows.Forms.PictureBox()
        Me.pbDeselectAll = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbSelectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDeselectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clients:"
        '
        'clstClients
        '
        Me.clstClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clstClients.CheckOnClick = True
        Me.clstClients.FormattingEnabled = True
        Me.clstClients.Location = New System.Drawing.Point(10, 24)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(291, 439)
        Me.clstClients.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.dpEnd)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dpStart)
        Me.GroupBox1.Controls.Add(Me.dpSince)
        Me.GroupBox1.Controls.Add(Me.rBetween)
        Me.GroupBox1.Controls.Add(Me.rSince)
        Me.GroupBox1.Controls.Add(Me.rLastYear)
        Me.GroupBox1.Controls.Add(Me.rLastQuarter)
        Me.GroupBox1.Controls.Add(Me.rLastMonth)
        Me.GroupBox1.Controls.Add(Me.rLastWeek)
        Me.GroupBox1.Controls.Add(Me.rYesterday)
        Me.GroupBox1.Controls.Add(Me.rThisYear)
        Me.GroupBox1.Controls.Add(Me.rThisQuarter)
        Me.GroupBox1.Controls.Add(Me.rThisMonth)
        Me.GroupBox1.Controls.Add(Me.rThisWeek)
        Me.GroupBox1.Controls.Add(Me.rToday)
        Me.GroupBox1.Controls.Add(Me.rAll)
        Me.GroupBox1.Location = New System.Drawing.Point(322, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(308, 239)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date Options"
        '
        'dpEnd
        '
        Me.dpEnd.Enabled = False
        Me.dpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpEnd.Location = New System.Drawing.Point(208, 205)
        Me.dpEnd.Name = "dpEnd"
        Me.dpEnd.Size = New System.Drawing.Size(85, 20)
        Me.dpEnd.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(178, 207)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "and"
        '
        'dpStart
        '
        Me.dpStart.Enabled = False
        Me.dpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpStart.Location = New System.Drawing.Point(87, 204)
        Me.dpStart.Name = "dpStart"
        Me.dpStart.Size = New System.Drawing.Size(85, 20)
        Me.dpStart.TabIndex = 14
        '
        'dpSince
        '
        Me.dpSince.Enabled = False
        Me.dpSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpSince.Location = New System.Drawing.Point(87, 172)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Size = New System.Drawing.Size(85, 20)
        Me.dpSince.TabIndex = 13
        '
        'rBetween
        '
        Me.rBetween.AutoSize = True
        Me.rBetween.Location = New System.Drawing.Point(17, 205)
        Me.rBetween.Name = "rBetween"
        Me.rBetween.Size = New System.Drawing.Size(67, 17)
        Me.rBetween.TabIndex = 12
        Me.rBetween.Text = "Between"
        Me.rBetween.UseVisualStyleBackColor = False
        '
        'rSince
        '
        Me.rSince.AutoSize = True
        Me.rSince.Location = New System.Drawing.Point(17, 172)
        Me.rSince.Name = "rSince"
        Me.rSince.Size = New System.Drawing.Size(52, 17)
        Me.rSince.TabIndex = 11
        Me.rSince.Text = "Since"
        Me.rSince.UseVisualStyleBackColor = False
        '
        'rLastYear
        '
        Me.rLastYear.AutoSize = True
        Me.rLastYear.Location = New System.Drawing.Point(119, 134)
        Me.rLastYear.Name = "rLastYear"
        Me.rLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rLastYear.TabIndex = 10
        Me.rLastYear.Text = "Last Year"
        Me.rLastYear.UseVisualStyleBackColor = False
        '
        'rLastQuarter
        '
        Me.rLastQuarter.AutoSize = True
        Me.rLastQuarter.Location = New System.Drawing.Point(119, 111)
        Me.rLastQuarter.Name = "rLastQuarter"
        Me.rLastQuarter.Size = New System.Drawing.Size(83, 17)
        Me.rLastQuarter.TabIndex = 9
        Me.rLastQuarter.Text = "Last Quarter"
        Me.rLastQuarter.UseVisualStyleBackColor = False
        '
        'rLastMonth
        '
        Me.rLastMonth.AutoSize = True
        Me.rLastMonth.Location = New System.Drawing.Point(119, 88)
        Me.rLastMonth.Name = "rLastMonth"
        Me.rLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rLastMonth.TabIndex = 8
        Me.rLastMonth.Text = "Last Month"
        Me.rLastMonth.UseVisualStyleBackColor = False
        '
        'rLastWeek
        '
        Me.rLastWeek.AutoSize = True
        Me.rLastWeek.Location = New System.Drawing.Point(119, 65)
        Me.rLastWeek.Name = "rLastWeek"
        Me.rLastWeek.Size = New System.Drawing.Size(77, 17)
        Me.rLastWeek.TabIndex = 7
        Me.rLastWeek.Text = "Last Week"
        Me.rLastWeek.UseVisualStyleBackColor = False
        '
        'rYesterday
        '
        Me.rYesterday.AutoSize = True
        Me.rYesterday.Location = New System.Drawing.Point(119, 42)
        Me.rYesterday.Name = "rYesterday"
        Me.rYesterday.Size = New System.Drawing.Size(72, 17)
        Me.rYesterday.TabIndex = 6
        Me.rYesterday.Text = "Yesterday"
        Me.rYesterday.UseVisualStyleBackColor = False
        '
        'rThisYear
        '
        Me.rThisYear.AutoSize = True
        Me.rThisYear.Location = New System.Drawing.Point(17, 134)
        Me.rThisYear.Name = "rThisYear"
        Me.rThisYear.Size = New System.Drawing.Size(70, 17)
        Me.rThisYear.TabIndex = 5
        Me.rThisYear.Text = "This Year"
        Me.rThisYear.UseVisualStyleBackColor = False
        '
        'rThisQuarter
        '
        Me.rThisQuarter.AutoSize = True
        Me.rThisQuarter.Location = New System.Drawing.Point(17, 111)
        Me.rThisQuarter.Name = "rThisQuarter"
        Me.rThisQuarter.Size = New System.Drawing.Size(83, 17)
        Me.rThisQuarter.TabIndex = 4
        Me.rThisQuarter.Text = "This Quarter"
        Me.rThisQuarter.UseVisualStyleBackColor = False
        '
        'rThisMonth
        '
        Me.rThisMonth.AutoSize = True
        Me.rThisMonth.Location = New System.Drawing.Point(17, 88)
        Me.rThisMonth.Name = "rThisMonth"
        Me.rThisMonth.Size = New System.Drawing.Size(78, 17)
        Me.rThisMonth.TabIndex = 3
        Me.rThisMonth.Text = "This Month"
        Me.rThisMonth.UseVisualStyleBackColor = False
        '
        'rThisWeek
        '
        Me.rThisWeek.AutoSize = True
        Me.rThisWeek.Location = New System.Drawing.Point(17, 65)
        Me.rThisWeek.Name = "rThisWeek"
        Me.rThisWeek.Size = New System.Drawing.Size(77, 17)
        Me.rThisWeek.TabIndex = 2
        Me.rThisWeek.Text = "This Week"
        Me.rThisWeek.UseVisualStyleBackColor = False
        '
        'rToday
        '
        Me.rToday.AutoSize = True
        Me.rToday.Location = New System.Drawing.Point(17, 42)
        Me.rToday.Name = "rToday"
        Me.rToday.Size = New System.Drawing.Size(55, 17)
        Me.rToday.TabIndex = 1
        Me.rToday.Text = "Today"
        Me.rToday.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(17, 19)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(36, 17)
        Me.rAll.TabIndex = 0
        Me.rAll.TabStop = True
        Me.rAll.Text = "All"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.BackColor = System.Drawing.SystemColors.Control
        Me.btnRun.ImageIndex = 3
        Me.btnRun.ImageList = Me.ImageList1
        Me.btnRun.Location = New System.Drawing.Point(459, 439)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(91, 27)
        Me.btnRun.TabIndex = 31
        Me.btnRun.Text = " Run Report"
        Me.btnRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRun.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(556, 439)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pbSelectAll
        '
        Me.pbSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSelectAll.BackColor = System.Drawing.Color.Transparent
        Me.pbSelectAll.Image = CType(resources.GetObject("pbSelectAll.Image"), System.Drawing.Image)
        Me.pbSelectAll.Location = New System.Drawing.Point(265, 7)
        Me.pbSelectAll.Name = "pbSelectAll"
        Me.pbSelectAll.Size = New System.Drawing.Size(16, 16)
        Me.pbSelectAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSelectAll.TabIndex = 33
        Me.pbSelectAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbSelectAll, "Select All Clients")
        '
        'pbDeselectAll
        '
        Me.pbDeselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbDeselectAll.BackColor = System.Drawing.Color.Transparent
        Me.pbDeselectAll.Image = CType(resources.GetObject("pbDeselectAll.Image"), System.Drawing.Image)
        Me.pbDeselectAll.Location = New System.Drawing.Point(285, 7)
        Me.pbDeselectAll.Name = "pbDeselectAll"
        Me.pbDeselectAll.Size = New System.Drawing.Size(16, 16)
        Me.pbDeselectAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbDeselectAll.TabIndex = 34
        Me.pbDeselectAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbDeselectAll, "Deselect All Clients")
        '
        'frmEDReportOptions
        '
        Me.AcceptButton = Me.btnRun
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(640, 478)
        Me.Controls.Add(Me.pbDeselectAll)
        Me.Controls.Add(Me.pbSelectAll)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.clstClients)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEDReportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Escrow Documents Report Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbSelectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDeselectAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents clstClients As ControlsLib.TGCheckedListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dpEnd As ControlsLib.BMDatePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dpStart As ControlsLib.BMDatePicker
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rBetween As ControlsLib.BMRadioButton
    Friend WithEvents rSince As ControlsLib.BMRadioButton
    Friend WithEvents rLastYear As ControlsLib.BMRadioButton
    Friend WithEvents rLastQuarter As ControlsLib.BMRadioButton
    Friend WithEvents rLastMonth As ControlsLib.BMRadioButton
    Friend WithEvents rLastWeek As ControlsLib.BMRadioButton
    Friend WithEvents rYesterday As ControlsLib.BMRadioButton
    Friend WithEvents rThisYear As ControlsLib.BMRadioButton
    Friend WithEvents rThisQuarter As ControlsLib.BMRadioButton
    Friend WithEvents rThisMonth As ControlsLib.BMRadioButton
    Friend WithEvents rThisWeek As ControlsLib.BMRadioButton
    Friend WithEvents rToday As ControlsLib.BMRadioButton
    Friend WithEvents rAll As ControlsLib.BMRadioButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnRun As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pbSelectAll As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbDeselectAll As System.Windows.Forms.PictureBox
End Class
