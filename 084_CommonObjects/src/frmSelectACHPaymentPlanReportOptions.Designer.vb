<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectACHPaymentPlanReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectACHPaymentPlanReportOptions))
        Me.chkRecurring = New ControlsLib.TGCheckBox()
        Me.chkManual = New ControlsLib.TGCheckBox()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.btnNext = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.CheckBox1 = New ControlsLib.TGCheckBox()
        Me.chkInactive = New ControlsLib.TGCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkOneTime = New ControlsLib.TGCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInactive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInactive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkOneTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOneTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkRecurring
        '
        Me.chkRecurring.AutoCheck = False
        Me.chkRecurring.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.EditValue = True
        Me.chkRecurring.Location = New System.Drawing.Point(17, 21)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecurring.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecurring.Properties.Caption = "Recurring"
        Me.chkRecurring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Size = New System.Drawing.Size(76, 19)
        Me.chkRecurring.TabIndex = 0
        Me.chkRecurring.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRecurring.UseVisualStyleBackColor = False
        '
        'chkManual
        '
        Me.chkManual.AutoCheck = False
        Me.chkManual.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManual.EditValue = True
        Me.chkManual.Location = New System.Drawing.Point(17, 44)
        Me.chkManual.Name = "chkManual"
        Me.chkManual.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkManual.Properties.Appearance.Options.UseBackColor = True
        Me.chkManual.Properties.Caption = "Manual"
        Me.chkManual.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManual.Size = New System.Drawing.Size(65, 19)
        Me.chkManual.TabIndex = 1
        Me.chkManual.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkManual.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(21, 21)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 2
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageOptions.ImageIndex = 0
        Me.btnNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.ImageOptions.ImageUri.Uri = "Forward;Size16x16"
        Me.btnNext.Location = New System.Drawing.Point(142, 108)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 100
        Me.btnNext.Text = " Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.Location = New System.Drawing.Point(222, 108)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 101
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoCheck = False
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBox1.EditValue = True
        Me.CheckBox1.Location = New System.Drawing.Point(12, 12)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Properties.Appearance.Options.UseBackColor = True
        Me.CheckBox1.Properties.Caption = "Recurring"
        Me.CheckBox1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.CheckBox1.Size = New System.Drawing.Size(76, 19)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'chkInactive
        '
        Me.chkInactive.AutoCheck = False
        Me.chkInactive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInactive.Location = New System.Drawing.Point(21, 44)
        Me.chkInactive.Name = "chkInactive"
        Me.chkInactive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInactive.Properties.Appearance.Options.UseBackColor = True
        Me.chkInactive.Properties.Caption = "Inactive"
        Me.chkInactive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInactive.Size = New System.Drawing.Size(65, 19)
        Me.chkInactive.TabIndex = 102
        Me.chkInactive.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkInactive.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkOneTime)
        Me.GroupBox1.Controls.Add(Me.chkManual)
        Me.GroupBox1.Controls.Add(Me.chkRecurring)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(116, 91)
        Me.GroupBox1.TabIndex = 103
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ACH Type"
        '
        'chkOneTime
        '
        Me.chkOneTime.AutoCheck = False
        Me.chkOneTime.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOneTime.EditValue = True
        Me.chkOneTime.Location = New System.Drawing.Point(17, 67)
        Me.chkOneTime.Name = "chkOneTime"
        Me.chkOneTime.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOneTime.Properties.Appearance.Options.UseBackColor = True
        Me.chkOneTime.Properties.Caption = "One-Time"
        Me.chkOneTime.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOneTime.Size = New System.Drawing.Size(75, 19)
        Me.chkOneTime.TabIndex = 2
        Me.chkOneTime.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOneTime.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkInactive)
        Me.GroupBox2.Controls.Add(Me.chkActive)
        Me.GroupBox2.Location = New System.Drawing.Point(154, 26)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(117, 68)
        Me.GroupBox2.TabIndex = 104
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Status"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 13)
        Me.Label1.TabIndex = 105
        Me.Label1.Text = "Select at least one ACH Type and at least one Status:"
        '
        'frmSelectACHPaymentPlanReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 141)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectACHPaymentPlanReportOptions"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACH Payment Plan Report Options"
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManual.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInactive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInactive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkOneTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOneTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkRecurring As ControlsLib.TGCheckBox
    Friend WithEvents chkManual As ControlsLib.TGCheckBox
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents CheckBox1 As ControlsLib.TGCheckBox
    Friend WithEvents chkInactive As ControlsLib.TGCheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkOneTime As ControlsLib.TGCheckBox
End Class
