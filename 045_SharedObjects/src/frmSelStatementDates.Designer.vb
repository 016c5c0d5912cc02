<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelStatementDates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelStatementDates))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.calBeginDate = New ControlsLib.DJCalendar()
        Me.CalEndDate = New ControlsLib.DJCalendar()
        Me.calStatementDueDate = New ControlsLib.DJCalendar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkUponReceipt = New ControlsLib.TGCheckBox()
        Me.chkPrintAsINvoices = New ControlsLib.TGCheckBox()
        Me.chkIncludeCoupon = New ControlsLib.TGCheckBox()
        Me.chkOverrideMM = New ControlsLib.TGCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNote = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calBeginDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CalEndDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calStatementDueDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUponReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUponReceipt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintAsINvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintAsINvoices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideMM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideMM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 4
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(738, 312)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 16
        Me.btnSave.Text = " Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(818, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(15, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Statement Begin Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(307, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Statement End Date"
        '
        'calBeginDate
        '
        Me.calBeginDate.AllowAnimatedContentChange = True
        Me.calBeginDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calBeginDate.FastNavigationStep = 12
        Me.calBeginDate.FocusedDate = New Date(2015, 2, 2, 0, 0, 0, 0)
        Me.calBeginDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calBeginDate.HighlightTodayCellWhenSelected = False
        Me.calBeginDate.Location = New System.Drawing.Point(18, 33)
        Me.calBeginDate.Name = "calBeginDate"
        Me.calBeginDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calBeginDate.SelectedDate = New Date(2015, 2, 2, 0, 0, 0, 0)
        Me.calBeginDate.SelectedDates = CType(resources.GetObject("calBeginDate.SelectedDates"), System.Collections.ArrayList)
        Me.calBeginDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calBeginDate.Size = New System.Drawing.Size(286, 227)
        Me.calBeginDate.TabIndex = 19
        '
        'CalEndDate
        '
        Me.CalEndDate.AllowAnimatedContentChange = True
        Me.CalEndDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CalEndDate.FastNavigationStep = 12
        Me.CalEndDate.FocusedDate = New Date(2015, 2, 2, 0, 0, 0, 0)
        Me.CalEndDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.CalEndDate.HighlightTodayCellWhenSelected = False
        Me.CalEndDate.Location = New System.Drawing.Point(310, 33)
        Me.CalEndDate.Name = "CalEndDate"
        Me.CalEndDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.CalEndDate.SelectedDate = New Date(2015, 2, 2, 0, 0, 0, 0)
        Me.CalEndDate.SelectedDates = CType(resources.GetObject("CalEndDate.SelectedDates"), System.Collections.ArrayList)
        Me.CalEndDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.CalEndDate.Size = New System.Drawing.Size(286, 227)
        Me.CalEndDate.TabIndex = 20
        '
        'calStatementDueDate
        '
        Me.calStatementDueDate.AllowAnimatedContentChange = True
        Me.calStatementDueDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calStatementDueDate.FastNavigationStep = 12
        Me.calStatementDueDate.FocusedDate = New Date(2015, 2, 2, 0, 0, 0, 0)
        Me.calStatementDueDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calStatementDueDate.HighlightTodayCellWhenSelected = False
        Me.calStatementDueDate.Location = New System.Drawing.Point(602, 33)
        Me.calStatementDueDate.Name = "calStatementDueDate"
        Me.calStatementDueDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calStatementDueDate.SelectedDate = New Date(2015, 2, 2, 0, 0, 0, 0)
        Me.calStatementDueDate.SelectedDates = CType(resources.GetObject("calStatementDueDate.SelectedDates"), System.Collections.ArrayList)
        Me.calStatementDueDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calStatementDueDate.Size = New System.Drawing.Size(286, 227)
        Me.calStatementDueDate.TabIndex = 22
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(599, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Statement Due Date"
        '
        'chkUponReceipt
        '
        Me.chkUponReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUponReceipt.AutoCheck = False
        Me.chkUponReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUponReceipt.Location = New System.Drawing.Point(602, 266)
        Me.chkUponReceipt.Name = "chkUponReceipt"
        Me.chkUponReceipt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUponReceipt.Properties.Appearance.Options.UseBackColor = True
        Me.chkUponReceipt.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUponReceipt.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUponReceipt.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUponReceipt.Properties.AutoHeight = False
        Me.chkUponReceipt.Properties.Caption = "Mark Statements due 'Upon Receipt'"
        Me.chkUponReceipt.Size = New System.Drawing.Size(214, 19)
        Me.chkUponReceipt.TabIndex = 26
        Me.chkUponReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUponReceipt.UseVisualStyleBackColor = False
        '
        'chkPrintAsINvoices
        '
        Me.chkPrintAsINvoices.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPrintAsINvoices.AutoCheck = False
        Me.chkPrintAsINvoices.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintAsINvoices.Location = New System.Drawing.Point(129, 312)
        Me.chkPrintAsINvoices.Name = "chkPrintAsINvoices"
        Me.chkPrintAsINvoices.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintAsINvoices.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintAsINvoices.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintAsINvoices.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPrintAsINvoices.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrintAsINvoices.Properties.AutoHeight = False
        Me.chkPrintAsINvoices.Properties.Caption = "Print as Invoices"
        Me.chkPrintAsINvoices.Size = New System.Drawing.Size(108, 19)
        Me.chkPrintAsINvoices.TabIndex = 27
        Me.chkPrintAsINvoices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintAsINvoices.UseVisualStyleBackColor = False
        '
        'chkIncludeCoupon
        '
        Me.chkIncludeCoupon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeCoupon.AutoCheck = False
        Me.chkIncludeCoupon.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.EditValue = True
        Me.chkIncludeCoupon.Location = New System.Drawing.Point(16, 312)
        Me.chkIncludeCoupon.Name = "chkIncludeCoupon"
        Me.chkIncludeCoupon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCoupon.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeCoupon.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeCoupon.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIncludeCoupon.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeCoupon.Properties.AutoHeight = False
        Me.chkIncludeCoupon.Properties.Caption = "Include Coupon"
        Me.chkIncludeCoupon.Size = New System.Drawing.Size(109, 19)
        Me.chkIncludeCoupon.TabIndex = 28
        Me.chkIncludeCoupon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.UseVisualStyleBackColor = False
        '
        'chkOverrideMM
        '
        Me.chkOverrideMM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOverrideMM.AutoCheck = False
        Me.chkOverrideMM.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverrideMM.Location = New System.Drawing.Point(261, 312)
        Me.chkOverrideMM.Name = "chkOverrideMM"
        Me.chkOverrideMM.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOverrideMM.Properties.Appearance.Options.UseBackColor = True
        Me.chkOverrideMM.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverrideMM.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkOverrideMM.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOverrideMM.Properties.AutoHeight = False
        Me.chkOverrideMM.Properties.Caption = "Override Mail Matrix (Print Hard Copies for All)"
        Me.chkOverrideMM.Size = New System.Drawing.Size(263, 19)
        Me.chkOverrideMM.TabIndex = 29
        Me.chkOverrideMM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverrideMM.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(15, 269)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(198, 13)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Note to be shown on coupon (optional):"
        '
        'txtNote
        '
        Me.txtNote.AcceptsReturn = False
        Me.txtNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.AutoCompleteCustomSource = Nothing
        Me.txtNote.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNote.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNote.Location = New System.Drawing.Point(237, 266)
        Me.txtNote.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNote.Name = "txtNote"
        Me.txtNote.PasswordChar = ""
        Me.txtNote.ShortCutsEnabled = False
        Me.txtNote.Size = New System.Drawing.Size(359, 20)
        Me.txtNote.TabIndex = 30
        Me.txtNote.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(492, 289)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "(40 characters max)"
        '
        'frmSelStatementDates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 345)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.chkOverrideMM)
        Me.Controls.Add(Me.chkIncludeCoupon)
        Me.Controls.Add(Me.chkPrintAsINvoices)
        Me.Controls.Add(Me.chkUponReceipt)
        Me.Controls.Add(Me.calStatementDueDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CalEndDate)
        Me.Controls.Add(Me.calBeginDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelStatementDates"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Statement Dates"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calBeginDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CalEndDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calStatementDueDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUponReceipt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUponReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintAsINvoices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintAsINvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrideMM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrideMM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents calBeginDate As ControlsLib.DJCalendar
    Friend WithEvents CalEndDate As ControlsLib.DJCalendar
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents calStatementDueDate As ControlsLib.DJCalendar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkUponReceipt As ControlsLib.TGCheckBox
    Friend WithEvents chkPrintAsINvoices As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeCoupon As ControlsLib.TGCheckBox
    Friend WithEvents chkOverrideMM As ControlsLib.TGCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNote As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
