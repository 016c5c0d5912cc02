<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBCCCReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBCCCReportOptions))
        Me.clbCostCenters = New ControlsLib.TGCheckedListBox
        Me.lblCostCenters = New System.Windows.Forms.Label
        Me.btnSave = New ControlsLib.DJButton
        Me.btnCancel = New ControlsLib.DJButton
        Me.chkUseCondensedCurrency = New ControlsLib.TGCheckBox
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbCostCenters
        '
        Me.clbCostCenters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCostCenters.CheckOnClick = True
        Me.clbCostCenters.FormattingEnabled = False
        Me.clbCostCenters.IntegralHeight = False
        Me.clbCostCenters.Location = New System.Drawing.Point(12, 25)
        Me.clbCostCenters.Name = "clbCostCenters"
        Me.clbCostCenters.Size = New System.Drawing.Size(341, 231)
        Me.clbCostCenters.Sorted = False
        Me.clbCostCenters.TabIndex = 0
        Me.clbCostCenters.ThreeDCheckBoxes = False
        '
        'lblCostCenters
        '
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.Location = New System.Drawing.Point(12, 9)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(70, 13)
        Me.lblCostCenters.TabIndex = 1
        Me.lblCostCenters.Text = "Cost Centers"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.Options.UseTextOptions = True
        Me.btnSave.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnSave.Location = New System.Drawing.Point(198, 288)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.Options.UseTextOptions = True
        Me.btnCancel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnCancel.Location = New System.Drawing.Point(279, 288)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkUseCondensedCurrency
        '
        Me.chkUseCondensedCurrency.AutoCheck = False
        Me.chkUseCondensedCurrency.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.Location = New System.Drawing.Point(11, 265)
        Me.chkUseCondensedCurrency.Margin = New System.Windows.Forms.Padding(1)
        Me.chkUseCondensedCurrency.Name = "chkUseCondensedCurrency"
        Me.chkUseCondensedCurrency.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCondensedCurrency.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseFont = True
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseCondensedCurrency.Properties.AutoHeight = False
        Me.chkUseCondensedCurrency.Properties.Caption = "Use Condensed Currency Formatting (no '$' or decimals)"
        Me.chkUseCondensedCurrency.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Size = New System.Drawing.Size(317, 16)
        Me.chkUseCondensedCurrency.TabIndex = 78
        Me.chkUseCondensedCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.UseVisualStyleBackColor = False
        Me.chkUseCondensedCurrency.Visible = False
        '
        'frmBCCCReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 324)
        Me.Controls.Add(Me.chkUseCondensedCurrency)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Controls.Add(Me.clbCostCenters)
        Me.IconOptions.Icon = CType(resources.GetObject("frmBCCCReportOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmBCCCReportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Options"
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbCostCenters As ControlsLib.TGCheckedListBox
    Friend WithEvents lblCostCenters As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Public WithEvents chkUseCondensedCurrency As ControlsLib.TGCheckBox
End Class
