<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectInterestDate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectInterestDate))
        Me.lblMain = New System.Windows.Forms.Label()
        Me.mcMain = New ControlsLib.DJCalendar()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.calBeginDate = New ControlsLib.DJCalendar()
        Me.rdoDefaultRun = New ControlsLib.BMRadioButton()
        Me.rdoRunSpecific = New ControlsLib.BMRadioButton()
        Me.chkIncludePrior = New ControlsLib.TGCheckBox()
        Me.chkRunAutoApp = New ControlsLib.TGCheckBox()
        Me.clbTransactionAccounts = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbHelpEmailSettings = New System.Windows.Forms.PictureBox()
        CType(Me.mcMain.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calBeginDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePrior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunAutoApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunAutoApp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMain
        '
        Me.lblMain.AutoSize = True
        Me.lblMain.BackColor = System.Drawing.Color.Transparent
        Me.lblMain.Location = New System.Drawing.Point(8, 20)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(198, 13)
        Me.lblMain.TabIndex = 0
        Me.lblMain.Text = "Please select the Interest Posting Date:"
        '
        'mcMain
        '
        Me.mcMain.AllowAnimatedContentChange = True
        '
        'mcMain.CalendarTimeProperties
        '
        Me.mcMain.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.mcMain.FastNavigationStep = 12
        Me.mcMain.FocusedDate = New Date(2014, 4, 2, 0, 0, 0, 0)
        Me.mcMain.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.mcMain.HighlightTodayCellWhenSelected = False
        Me.mcMain.Location = New System.Drawing.Point(11, 42)
        Me.mcMain.Name = "mcMain"
        Me.mcMain.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.mcMain.SelectedDate = New Date(2014, 4, 2, 0, 0, 0, 0)
        Me.mcMain.SelectedDates = CType(resources.GetObject("mcMain.SelectedDates"), System.Collections.ArrayList)
        Me.mcMain.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.mcMain.Size = New System.Drawing.Size(286, 227)
        Me.mcMain.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 4
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(435, 439)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = " Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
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
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(515, 439)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'calBeginDate
        '
        Me.calBeginDate.AllowAnimatedContentChange = True
        '
        'calBeginDate.CalendarTimeProperties
        '
        Me.calBeginDate.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.calBeginDate.Enabled = False
        Me.calBeginDate.FastNavigationStep = 12
        Me.calBeginDate.FocusedDate = New Date(2014, 4, 2, 0, 0, 0, 0)
        Me.calBeginDate.HighlightTodayCell = DevExpress.Utils.DefaultBoolean.[False]
        Me.calBeginDate.HighlightTodayCellWhenSelected = False
        Me.calBeginDate.Location = New System.Drawing.Point(303, 42)
        Me.calBeginDate.Name = "calBeginDate"
        Me.calBeginDate.RangeMaxDate = New Date(3099, 12, 30, 0, 0, 0, 0)
        Me.calBeginDate.SelectedDate = New Date(2014, 4, 2, 0, 0, 0, 0)
        Me.calBeginDate.SelectedDates = CType(resources.GetObject("calBeginDate.SelectedDates"), System.Collections.ArrayList)
        Me.calBeginDate.ShowYearNavigationButtons = DevExpress.Utils.DefaultBoolean.[True]
        Me.calBeginDate.Size = New System.Drawing.Size(286, 227)
        Me.calBeginDate.TabIndex = 15
        '
        'rdoDefaultRun
        '
        Me.rdoDefaultRun.AutoSize = True
        Me.rdoDefaultRun.Checked = True
        Me.rdoDefaultRun.Location = New System.Drawing.Point(303, 20)
        Me.rdoDefaultRun.Name = "rdoDefaultRun"
        Me.rdoDefaultRun.Size = New System.Drawing.Size(180, 17)
        Me.rdoDefaultRun.TabIndex = 20
        Me.rdoDefaultRun.TabStop = True
        Me.rdoDefaultRun.Text = "Calculate Interest Process date."
        Me.rdoDefaultRun.UseVisualStyleBackColor = False
        '
        'rdoRunSpecific
        '
        Me.rdoRunSpecific.AutoSize = True
        Me.rdoRunSpecific.Location = New System.Drawing.Point(303, 3)
        Me.rdoRunSpecific.Name = "rdoRunSpecific"
        Me.rdoRunSpecific.Size = New System.Drawing.Size(227, 17)
        Me.rdoRunSpecific.TabIndex = 19
        Me.rdoRunSpecific.Text = "Run Interest Process from a specific date."
        Me.rdoRunSpecific.UseVisualStyleBackColor = False
        '
        'chkIncludePrior
        '
        Me.chkIncludePrior.AutoCheck = False
        Me.chkIncludePrior.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePrior.EditValue = True
        Me.chkIncludePrior.Location = New System.Drawing.Point(11, 275)
        Me.chkIncludePrior.Name = "chkIncludePrior"
        Me.chkIncludePrior.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrior.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludePrior.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePrior.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIncludePrior.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludePrior.Properties.AutoHeight = False
        Me.chkIncludePrior.Properties.Caption = "Include Prior Owners"
        Me.chkIncludePrior.Size = New System.Drawing.Size(134, 19)
        Me.chkIncludePrior.TabIndex = 21
        Me.chkIncludePrior.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePrior.UseVisualStyleBackColor = False
        '
        'chkRunAutoApp
        '
        Me.chkRunAutoApp.AutoCheck = False
        Me.chkRunAutoApp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRunAutoApp.EditValue = True
        Me.chkRunAutoApp.Location = New System.Drawing.Point(11, 298)
        Me.chkRunAutoApp.Name = "chkRunAutoApp"
        Me.chkRunAutoApp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRunAutoApp.Properties.Appearance.Options.UseBackColor = True
        Me.chkRunAutoApp.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRunAutoApp.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkRunAutoApp.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRunAutoApp.Properties.AutoHeight = False
        Me.chkRunAutoApp.Properties.Caption = "Run Auto-Application of Payments before Processing Interest"
        Me.chkRunAutoApp.Size = New System.Drawing.Size(340, 19)
        Me.chkRunAutoApp.TabIndex = 22
        Me.chkRunAutoApp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRunAutoApp.UseVisualStyleBackColor = False
        '
        'clbTransactionAccounts
        '
        Me.clbTransactionAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbTransactionAccounts.CheckOnClick = True
        Me.clbTransactionAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbTransactionAccounts.FormattingEnabled = False
        Me.clbTransactionAccounts.IntegralHeight = False
        Me.clbTransactionAccounts.Location = New System.Drawing.Point(11, 344)
        Me.clbTransactionAccounts.Name = "clbTransactionAccounts"
        Me.clbTransactionAccounts.Size = New System.Drawing.Size(578, 89)
        Me.clbTransactionAccounts.Sorted = False
        Me.clbTransactionAccounts.TabIndex = 31
        Me.clbTransactionAccounts.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 328)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Included Transaction Accounts"
        '
        'pbHelpEmailSettings
        '
        Me.pbHelpEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpEmailSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpEmailSettings.Image = CType(resources.GetObject("pbHelpEmailSettings.Image"), System.Drawing.Image)
        Me.pbHelpEmailSettings.Location = New System.Drawing.Point(571, 3)
        Me.pbHelpEmailSettings.Name = "pbHelpEmailSettings"
        Me.pbHelpEmailSettings.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpEmailSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpEmailSettings.TabIndex = 126
        Me.pbHelpEmailSettings.TabStop = False
        Me.pbHelpEmailSettings.Tag = "77"
        '
        'frmSelectInterestDate
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(599, 470)
        Me.Controls.Add(Me.pbHelpEmailSettings)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clbTransactionAccounts)
        Me.Controls.Add(Me.chkRunAutoApp)
        Me.Controls.Add(Me.chkIncludePrior)
        Me.Controls.Add(Me.rdoDefaultRun)
        Me.Controls.Add(Me.rdoRunSpecific)
        Me.Controls.Add(Me.calBeginDate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.mcMain)
        Me.Controls.Add(Me.lblMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectInterestDate"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Select Date"
        CType(Me.mcMain.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calBeginDate.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePrior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunAutoApp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunAutoApp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMain As System.Windows.Forms.Label
    Friend WithEvents mcMain As ControlsLib.DJCalendar
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents calBeginDate As ControlsLib.DJCalendar
    Friend WithEvents rdoDefaultRun As ControlsLib.BMRadioButton
    Friend WithEvents rdoRunSpecific As ControlsLib.BMRadioButton
    Friend WithEvents chkIncludePrior As ControlsLib.TGCheckBox
    Friend WithEvents chkRunAutoApp As ControlsLib.TGCheckBox
    Friend WithEvents clbTransactionAccounts As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbHelpEmailSettings As System.Windows.Forms.PictureBox
End Class
