<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportFilter))
        Me.chkLandscape = New ControlsLib.TGCheckBox()
        Me.txtTitle = New ControlsLib.DJTextBox()
        Me.chkTitle = New ControlsLib.TGCheckBox()
        Me.chkShowRecordCount = New ControlsLib.TGCheckBox()
        Me.chkShowDate = New ControlsLib.TGCheckBox()
        Me.chkShowFilters = New ControlsLib.TGCheckBox()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnContinue = New ControlsLib.DJButton()
        CType(Me.chkLandscape, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLandscape.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRecordCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRecordCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFilters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkLandscape
        '
        Me.chkLandscape.AutoCheck = False
        Me.chkLandscape.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLandscape.Location = New System.Drawing.Point(12, 106)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLandscape.Properties.Appearance.Options.UseBackColor = True
        Me.chkLandscape.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLandscape.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkLandscape.Properties.AutoHeight = False
        Me.chkLandscape.Properties.Caption = "Print in Landscape"
        Me.chkLandscape.Size = New System.Drawing.Size(114, 17)
        Me.chkLandscape.TabIndex = 18
        Me.chkLandscape.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLandscape.UseVisualStyleBackColor = False
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = False
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.AutoCompleteCustomSource = Nothing
        Me.txtTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTitle.EditValue = "Violation Report"
        Me.txtTitle.Location = New System.Drawing.Point(102, 10)
        Me.txtTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.PasswordChar = ""
        Me.txtTitle.ShortCutsEnabled = False
        Me.txtTitle.Size = New System.Drawing.Size(217, 20)
        Me.txtTitle.TabIndex = 14
        Me.txtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkTitle
        '
        Me.chkTitle.AutoCheck = False
        Me.chkTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitle.EditValue = True
        Me.chkTitle.Location = New System.Drawing.Point(12, 12)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTitle.Properties.Appearance.Options.UseBackColor = True
        Me.chkTitle.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTitle.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkTitle.Properties.AutoHeight = False
        Me.chkTitle.Properties.Caption = "Report Title:"
        Me.chkTitle.Size = New System.Drawing.Size(84, 17)
        Me.chkTitle.TabIndex = 13
        Me.chkTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitle.UseVisualStyleBackColor = False
        '
        'chkShowRecordCount
        '
        Me.chkShowRecordCount.AutoCheck = False
        Me.chkShowRecordCount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRecordCount.EditValue = True
        Me.chkShowRecordCount.Location = New System.Drawing.Point(12, 60)
        Me.chkShowRecordCount.Name = "chkShowRecordCount"
        Me.chkShowRecordCount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRecordCount.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowRecordCount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowRecordCount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowRecordCount.Properties.AutoHeight = False
        Me.chkShowRecordCount.Properties.Caption = "Show Record Count"
        Me.chkShowRecordCount.Size = New System.Drawing.Size(122, 17)
        Me.chkShowRecordCount.TabIndex = 16
        Me.chkShowRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRecordCount.UseVisualStyleBackColor = False
        '
        'chkShowDate
        '
        Me.chkShowDate.AutoCheck = False
        Me.chkShowDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDate.EditValue = True
        Me.chkShowDate.Location = New System.Drawing.Point(12, 36)
        Me.chkShowDate.Name = "chkShowDate"
        Me.chkShowDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowDate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowDate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowDate.Properties.AutoHeight = False
        Me.chkShowDate.Properties.Caption = "Show Today's Date"
        Me.chkShowDate.Size = New System.Drawing.Size(119, 17)
        Me.chkShowDate.TabIndex = 15
        Me.chkShowDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDate.UseVisualStyleBackColor = False
        '
        'chkShowFilters
        '
        Me.chkShowFilters.AutoCheck = False
        Me.chkShowFilters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowFilters.EditValue = True
        Me.chkShowFilters.Location = New System.Drawing.Point(12, 83)
        Me.chkShowFilters.Name = "chkShowFilters"
        Me.chkShowFilters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowFilters.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowFilters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowFilters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowFilters.Properties.AutoHeight = False
        Me.chkShowFilters.Properties.Caption = "Show Filter Settings on Report"
        Me.chkShowFilters.Size = New System.Drawing.Size(169, 17)
        Me.chkShowFilters.TabIndex = 17
        Me.chkShowFilters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowFilters.UseVisualStyleBackColor = False
        '
        'sfd
        '
        Me.sfd.Filter = "Harborview CM Report files|*.rpv"
        Me.sfd.Title = "Save Harborview CM Report File"
        '
        'ofd
        '
        Me.ofd.Filter = "Harborview CM Report files|*.rpv"
        Me.ofd.Title = "Open Harborview CM Report File"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(244, 142)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 45
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.ImageKey = ""
        Me.btnContinue.Location = New System.Drawing.Point(163, 142)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 44
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'frmReportFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(331, 177)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.chkLandscape)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.chkTitle)
        Me.Controls.Add(Me.chkShowRecordCount)
        Me.Controls.Add(Me.chkShowDate)
        Me.Controls.Add(Me.chkShowFilters)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Options"
        CType(Me.chkLandscape.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLandscape, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRecordCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRecordCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFilters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkLandscape As ControlsLib.TGCheckBox
    Friend WithEvents txtTitle As ControlsLib.DJTextBox
    Friend WithEvents chkTitle As ControlsLib.TGCheckBox
    Friend WithEvents chkShowRecordCount As ControlsLib.TGCheckBox
    Friend WithEvents chkShowDate As ControlsLib.TGCheckBox
    Friend WithEvents chkShowFilters As ControlsLib.TGCheckBox
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnContinue As ControlsLib.DJButton

End Class
