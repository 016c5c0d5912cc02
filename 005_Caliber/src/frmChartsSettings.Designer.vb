<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChartsSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChartsSettings))
        Me.lblVisibleCharts = New System.Windows.Forms.Label()
        Me.clbVisibleCharts = New ControlsLib.TGCheckedListBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.lblDaysAR = New System.Windows.Forms.Label()
        Me.txtDaysAR = New ControlsLib.IntegerTextBox()
        Me.lblVisibleStatuses = New System.Windows.Forms.Label()
        Me.clbInvoiceStatuses = New ControlsLib.TGCheckedListBox()
        Me.gbGlobal = New System.Windows.Forms.GroupBox()
        Me.gbArchitecturalItems = New System.Windows.Forms.GroupBox()
        Me.gbInvoices = New System.Windows.Forms.GroupBox()
        Me.lblDaysIV = New System.Windows.Forms.Label()
        Me.txtDaysIV = New ControlsLib.IntegerTextBox()
        Me.lblMaxSelectedIVStatuses = New System.Windows.Forms.Label()
        CType(Me.clbVisibleCharts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaysAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbInvoiceStatuses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbGlobal.SuspendLayout()
        Me.gbArchitecturalItems.SuspendLayout()
        Me.gbInvoices.SuspendLayout()
        CType(Me.txtDaysIV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVisibleCharts
        '
        Me.lblVisibleCharts.AutoSize = True
        Me.lblVisibleCharts.Location = New System.Drawing.Point(6, 15)
        Me.lblVisibleCharts.Name = "lblVisibleCharts"
        Me.lblVisibleCharts.Size = New System.Drawing.Size(71, 13)
        Me.lblVisibleCharts.TabIndex = 0
        Me.lblVisibleCharts.Text = "Visible Charts"
        '
        'clbVisibleCharts
        '
        Me.clbVisibleCharts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbVisibleCharts.FormattingEnabled = False
        Me.clbVisibleCharts.IntegralHeight = False
        Me.clbVisibleCharts.Location = New System.Drawing.Point(80, 11)
        Me.clbVisibleCharts.Name = "clbVisibleCharts"
        Me.clbVisibleCharts.Size = New System.Drawing.Size(228, 83)
        Me.clbVisibleCharts.Sorted = False
        Me.clbVisibleCharts.TabIndex = 1
        Me.clbVisibleCharts.ThreeDCheckBoxes = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = "0"
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New System.Drawing.Point(166, 389)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.Location = New System.Drawing.Point(247, 389)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblDaysAR
        '
        Me.lblDaysAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDaysAR.Location = New System.Drawing.Point(6, 21)
        Me.lblDaysAR.Name = "lblDaysAR"
        Me.lblDaysAR.Size = New System.Drawing.Size(187, 13)
        Me.lblDaysAR.TabIndex = 4
        Me.lblDaysAR.Text = "# of days to show Architectural items"
        '
        'txtDaysAR
        '
        Me.txtDaysAR.AcceptsReturn = False
        Me.txtDaysAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDaysAR.AutoCompleteCustomSource = Nothing
        Me.txtDaysAR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDaysAR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDaysAR.EditValue = "180"
        Me.txtDaysAR.Location = New System.Drawing.Point(199, 18)
        Me.txtDaysAR.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDaysAR.Name = "txtDaysAR"
        Me.txtDaysAR.PasswordChar = ""
        Me.txtDaysAR.Properties.Appearance.Options.UseTextOptions = True
        Me.txtDaysAR.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtDaysAR.ShortCutsEnabled = False
        Me.txtDaysAR.Size = New System.Drawing.Size(46, 20)
        Me.txtDaysAR.TabIndex = 5
        Me.txtDaysAR.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblVisibleStatuses
        '
        Me.lblVisibleStatuses.AutoSize = True
        Me.lblVisibleStatuses.Location = New System.Drawing.Point(6, 39)
        Me.lblVisibleStatuses.Name = "lblVisibleStatuses"
        Me.lblVisibleStatuses.Size = New System.Drawing.Size(81, 13)
        Me.lblVisibleStatuses.TabIndex = 6
        Me.lblVisibleStatuses.Text = "Visible Statuses"
        '
        'clbInvoiceStatuses
        '
        Me.clbInvoiceStatuses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbInvoiceStatuses.FormattingEnabled = False
        Me.clbInvoiceStatuses.IntegralHeight = False
        Me.clbInvoiceStatuses.Location = New System.Drawing.Point(9, 74)
        Me.clbInvoiceStatuses.Name = "clbInvoiceStatuses"
        Me.clbInvoiceStatuses.Size = New System.Drawing.Size(303, 139)
        Me.clbInvoiceStatuses.Sorted = False
        Me.clbInvoiceStatuses.TabIndex = 7
        Me.clbInvoiceStatuses.ThreeDCheckBoxes = False
        '
        'gbGlobal
        '
        Me.gbGlobal.Controls.Add(Me.lblVisibleCharts)
        Me.gbGlobal.Controls.Add(Me.clbVisibleCharts)
        Me.gbGlobal.Location = New System.Drawing.Point(12, 5)
        Me.gbGlobal.Name = "gbGlobal"
        Me.gbGlobal.Size = New System.Drawing.Size(317, 100)
        Me.gbGlobal.TabIndex = 8
        Me.gbGlobal.TabStop = False
        Me.gbGlobal.Text = "Global"
        '
        'gbArchitecturalItems
        '
        Me.gbArchitecturalItems.Controls.Add(Me.lblDaysAR)
        Me.gbArchitecturalItems.Controls.Add(Me.txtDaysAR)
        Me.gbArchitecturalItems.Location = New System.Drawing.Point(12, 111)
        Me.gbArchitecturalItems.Name = "gbArchitecturalItems"
        Me.gbArchitecturalItems.Size = New System.Drawing.Size(317, 46)
        Me.gbArchitecturalItems.TabIndex = 9
        Me.gbArchitecturalItems.TabStop = False
        Me.gbArchitecturalItems.Text = "Architecture"
        '
        'gbInvoices
        '
        Me.gbInvoices.Controls.Add(Me.lblMaxSelectedIVStatuses)
        Me.gbInvoices.Controls.Add(Me.lblDaysIV)
        Me.gbInvoices.Controls.Add(Me.txtDaysIV)
        Me.gbInvoices.Controls.Add(Me.lblVisibleStatuses)
        Me.gbInvoices.Controls.Add(Me.clbInvoiceStatuses)
        Me.gbInvoices.Location = New System.Drawing.Point(12, 164)
        Me.gbInvoices.Name = "gbInvoices"
        Me.gbInvoices.Size = New System.Drawing.Size(317, 219)
        Me.gbInvoices.TabIndex = 10
        Me.gbInvoices.TabStop = False
        Me.gbInvoices.Visible = False
        Me.gbInvoices.Text = "Invoices"
        '
        'lblDaysIV
        '
        Me.lblDaysIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDaysIV.Location = New System.Drawing.Point(6, 17)
        Me.lblDaysIV.Name = "lblDaysIV"
        Me.lblDaysIV.Size = New System.Drawing.Size(187, 13)
        Me.lblDaysIV.TabIndex = 6
        Me.lblDaysIV.Text = "# of days to show Invoices"
        '
        'txtDaysIV
        '
        Me.txtDaysIV.AcceptsReturn = False
        Me.txtDaysIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDaysIV.AutoCompleteCustomSource = Nothing
        Me.txtDaysIV.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDaysIV.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDaysIV.EditValue = "90"
        Me.txtDaysIV.Location = New System.Drawing.Point(199, 14)
        Me.txtDaysIV.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDaysIV.Name = "txtDaysIV"
        Me.txtDaysIV.PasswordChar = ""
        Me.txtDaysIV.Properties.Appearance.Options.UseTextOptions = True
        Me.txtDaysIV.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtDaysIV.ShortCutsEnabled = False
        Me.txtDaysIV.Size = New System.Drawing.Size(46, 20)
        Me.txtDaysIV.TabIndex = 7
        Me.txtDaysIV.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblMaxSelectedIVStatuses
        '
        Me.lblMaxSelectedIVStatuses.AutoSize = True
        Me.lblMaxSelectedIVStatuses.Location = New System.Drawing.Point(6, 58)
        Me.lblMaxSelectedIVStatuses.Name = "lblMaxSelectedIVStatuses"
        Me.lblMaxSelectedIVStatuses.Size = New System.Drawing.Size(176, 13)
        Me.lblMaxSelectedIVStatuses.TabIndex = 8
        Me.lblMaxSelectedIVStatuses.Text = "**You can select max 5 statuses**"
        '
        'frmChartsSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 428)
        Me.Controls.Add(Me.gbInvoices)
        Me.Controls.Add(Me.gbArchitecturalItems)
        Me.Controls.Add(Me.gbGlobal)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChartsSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Charts Settings"
        CType(Me.clbVisibleCharts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaysAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbInvoiceStatuses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbGlobal.ResumeLayout(False)
        Me.gbGlobal.PerformLayout()
        Me.gbArchitecturalItems.ResumeLayout(False)
        Me.gbInvoices.ResumeLayout(False)
        Me.gbInvoices.PerformLayout()
        CType(Me.txtDaysIV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVisibleCharts As Label
    Friend WithEvents clbVisibleCharts As ControlsLib.TGCheckedListBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents ImageList1 As ImageList
    Friend WithEvents lblDaysAR As Label
    Friend WithEvents txtDaysAR As ControlsLib.IntegerTextBox
    Friend WithEvents lblVisibleStatuses As Label
    Friend WithEvents clbInvoiceStatuses As ControlsLib.TGCheckedListBox
    Friend WithEvents gbGlobal As GroupBox
    Friend WithEvents gbArchitecturalItems As GroupBox
    Friend WithEvents gbInvoices As GroupBox
    Friend WithEvents lblDaysIV As Label
    Friend WithEvents txtDaysIV As ControlsLib.IntegerTextBox
    Friend WithEvents lblMaxSelectedIVStatuses As Label
End Class
