<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientAndpaymentSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientAndpaymentSelect))
        Me.Button1 = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.txtDescription = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
        Me.Button1.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(479, 535)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Cancel"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(421, 535)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(52, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.BackColor = System.Drawing.Color.Transparent
        Me.lblPrompt.Location = New System.Drawing.Point(12, 11)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(208, 13)
        Me.lblPrompt.TabIndex = 3
        Me.lblPrompt.Text = "Select Clients to Include in Verification File"
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(15, 500)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(73, 17)
        Me.chkCheckAll.TabIndex = 4
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(15, 519)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(86, 17)
        Me.chkUncheckAll.TabIndex = 5
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.Location = New System.Drawing.Point(15, 27)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(539, 423)
        Me.tvMain.TabIndex = 0
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = " "
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 34
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'TreeListColumn2
        '
        Me.TreeListColumn2.Caption = " "
        Me.TreeListColumn2.FieldName = "TreeListColumn2"
        Me.TreeListColumn2.MinWidth = 34
        Me.TreeListColumn2.Name = "TreeListColumn2"
        Me.TreeListColumn2.Visible = True
        Me.TreeListColumn2.VisibleIndex = 0
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.AutoCompleteCustomSource = Nothing
        Me.txtDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDescription.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDescription.Location = New System.Drawing.Point(15, 471)
        Me.txtDescription.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.PasswordChar = ""
        Me.txtDescription.ShortCutsEnabled = False
        Me.txtDescription.Size = New System.Drawing.Size(539, 20)
        Me.txtDescription.TabIndex = 8
        Me.txtDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(14, 453)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(290, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Description for ACH payments (leave blank to use default)."
        '
        'frmClientAndpaymentSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(566, 570)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.tvMain)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientAndpaymentSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Select Clients And Payments"
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents TreeListColumn2 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Friend WithEvents txtDescription As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
