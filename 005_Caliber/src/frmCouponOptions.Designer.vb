<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCouponOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponOptions))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkOutputToQueue = New ControlsLib.TGCheckBox()
        Me.txtNote = New ControlsLib.DJTextBox()
        Me.btnProcess = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.dgPayments = New ControlsLib.DJWindowsDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.calEndDate = New ControlsLib.DJCalendar()
        Me.calStartDate = New ControlsLib.DJCalendar()
        CType(Me.chkOutputToQueue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOutputToQueue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calEndDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calStartDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Coupon run start date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 263)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Coupons to be printed"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(301, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Coupon run end date"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(2, "DoubleRightArrowHS.png")
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 534)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(198, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Note to be shown on coupon (optional)."
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(269, 557)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "(40 characters max)"
        '
        'chkOutputToQueue
        '
        Me.chkOutputToQueue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOutputToQueue.AutoCheck = False
        Me.chkOutputToQueue.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOutputToQueue.Location = New System.Drawing.Point(15, 583)
        Me.chkOutputToQueue.Name = "chkOutputToQueue"
        Me.chkOutputToQueue.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOutputToQueue.Properties.Appearance.Options.UseBackColor = True
        Me.chkOutputToQueue.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOutputToQueue.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkOutputToQueue.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOutputToQueue.Properties.AutoHeight = False
        Me.chkOutputToQueue.Properties.Caption = "Output to 3rd Party Queue"
        Me.chkOutputToQueue.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOutputToQueue.Size = New System.Drawing.Size(163, 19)
        Me.chkOutputToQueue.TabIndex = 31
        Me.chkOutputToQueue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOutputToQueue.UseVisualStyleBackColor = False
        '
        'txtNote
        '
        Me.txtNote.AcceptsReturn = False
        Me.txtNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNote.AutoCompleteCustomSource = Nothing
        Me.txtNote.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNote.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNote.Location = New System.Drawing.Point(12, 550)
        Me.txtNote.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNote.Name = "txtNote"
        Me.txtNote.PasswordChar = ""
        Me.txtNote.ShortCutsEnabled = False
        Me.txtNote.Size = New System.Drawing.Size(251, 20)
        Me.txtNote.TabIndex = 28
        Me.txtNote.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnProcess
        '
        Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.ImageKey = ""
        Me.btnProcess.ImageOptions.ImageIndex = 1
        Me.btnProcess.ImageOptions.ImageList = Me.ImageList1
        Me.btnProcess.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnProcess.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnProcess.Location = New System.Drawing.Point(423, 578)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(87, 27)
        Me.btnProcess.TabIndex = 26
        Me.btnProcess.Text = "Process"
        Me.btnProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProcess.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 0
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(516, 578)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 27
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'dgPayments
        '
        Me.dgPayments.AllowUserToAddRows = False
        Me.dgPayments.AllowUserToResizeColumns = False
        Me.dgPayments.AllowUserToResizeRows = False
        Me.dgPayments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgPayments.BackgroundColor = System.Drawing.Color.White
        Me.dgPayments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgPayments.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPayments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colAmount, Me.colFill})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPayments.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgPayments.EnableHeadersVisualStyles = False
        Me.dgPayments.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgPayments.Location = New System.Drawing.Point(12, 279)
        Me.dgPayments.Name = "dgPayments"
        Me.dgPayments.RowHeadersVisible = False
        Me.dgPayments.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgPayments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPayments.Size = New System.Drawing.Size(578, 252)
        Me.dgPayments.TabIndex = 22
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDate.HeaderText = "Coupon Date"
        Me.colDate.Name = "colDate"
        Me.colDate.Width = 86
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAmount.HeaderText = "Coupon Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.Width = 99
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'calEndDate
        '
        Me.calEndDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calEndDate.DateTime = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calEndDate.EditValue = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calEndDate.FastNavigationStep = 1
        Me.calEndDate.FocusedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calEndDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calEndDate.HighlightTodayCellWhenSelected = False
        Me.calEndDate.Location = New System.Drawing.Point(304, 33)
        Me.calEndDate.Name = "calEndDate"
        Me.calEndDate.RangeMaxDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.calEndDate.SelectedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calEndDate.SelectedDates = CType(resources.GetObject("calEndDate.SelectedDates"), System.Collections.ArrayList)
        Me.calEndDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calEndDate.Size = New System.Drawing.Size(269, 227)
        Me.calEndDate.TabIndex = 21
        '
        'calStartDate
        '
        Me.calStartDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calStartDate.DateTime = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calStartDate.EditValue = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calStartDate.FastNavigationStep = 1
        Me.calStartDate.FocusedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calStartDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calStartDate.HighlightTodayCellWhenSelected = False
        Me.calStartDate.Location = New System.Drawing.Point(12, 33)
        Me.calStartDate.Name = "calStartDate"
        Me.calStartDate.RangeMaxDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.calStartDate.SelectedDate = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.calStartDate.SelectedDates = CType(resources.GetObject("calStartDate.SelectedDates"), System.Collections.ArrayList)
        Me.calStartDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calStartDate.Size = New System.Drawing.Size(269, 227)
        Me.calStartDate.TabIndex = 20
        '
        'frmCouponOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(602, 617)
        Me.Controls.Add(Me.chkOutputToQueue)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgPayments)
        Me.Controls.Add(Me.calEndDate)
        Me.Controls.Add(Me.calStartDate)
        Me.Controls.Add(Me.Label5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCouponOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Coupons"
        CType(Me.chkOutputToQueue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOutputToQueue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calEndDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calStartDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents calStartDate As ControlsLib.DJCalendar
    Friend WithEvents calEndDate As ControlsLib.DJCalendar
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnProcess As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents txtNote As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkOutputToQueue As ControlsLib.TGCheckBox
    Friend WithEvents dgPayments As ControlsLib.DJWindowsDataGridView
End Class
