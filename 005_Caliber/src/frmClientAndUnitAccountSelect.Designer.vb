<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientAndUnitAccountSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientAndUnitAccountSelect))
        Me.Button1 = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.btnCheckAll = New ControlsLib.DJButton()
        Me.btnUncheckAll = New ControlsLib.DJButton()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDescription = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAutoApp = New ControlsLib.TGCheckBox()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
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
        'btnCheckAll
        '
        Me.btnCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheckAll.ImageKey = ""
        Me.btnCheckAll.Location = New System.Drawing.Point(15, 506)
        Me.btnCheckAll.Name = "btnCheckAll"
        Me.btnCheckAll.Size = New System.Drawing.Size(100, 23)
        Me.btnCheckAll.TabIndex = 4
        Me.btnCheckAll.Text = "☑ Check All"
        Me.btnCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCheckAll.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCheckAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCheckAll.UseVisualStyleBackColor = False
        '
        'btnUncheckAll
        '
        Me.btnUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUncheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUncheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUncheckAll.ImageKey = ""
        Me.btnUncheckAll.Location = New System.Drawing.Point(15, 535)
        Me.btnUncheckAll.Name = "btnUncheckAll"
        Me.btnUncheckAll.Size = New System.Drawing.Size(100, 23)
        Me.btnUncheckAll.TabIndex = 5
        Me.btnUncheckAll.Text = "☐ Uncheck All"
        Me.btnUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUncheckAll.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUncheckAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUncheckAll.UseVisualStyleBackColor = False
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.Location = New System.Drawing.Point(12, 27)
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
        Me.tvMain.Size = New System.Drawing.Size(542, 390)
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
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Location = New System.Drawing.Point(134, 506)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(281, 52)
        Me.Panel1.TabIndex = 7
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = False
        Me.txtDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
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
        'chkAutoApp
        '
        Me.chkAutoApp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoApp.AutoCheck = False
        Me.chkAutoApp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApp.EditValue = True
        Me.chkAutoApp.Location = New System.Drawing.Point(12, 423)
        Me.chkAutoApp.Name = "chkAutoApp"
        Me.chkAutoApp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoApp.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoApp.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoApp.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAutoApp.Properties.AutoHeight = False
        Me.chkAutoApp.Properties.Caption = "Run Auto-Application of Payments Before Generating File"
        Me.chkAutoApp.Size = New System.Drawing.Size(322, 17)
        Me.chkAutoApp.TabIndex = 10
        Me.chkAutoApp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApp.UseVisualStyleBackColor = False
        '
        'frmClientAndUnitAccountSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(566, 570)
        Me.Controls.Add(Me.chkAutoApp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tvMain)
        Me.Controls.Add(Me.btnUncheckAll)
        Me.Controls.Add(Me.btnCheckAll)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientAndUnitAccountSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Select Clients And Unit Accounts"
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents lblPrompt As Label
    Friend WithEvents btnCheckAll As ControlsLib.DJButton
    Friend WithEvents btnUncheckAll As ControlsLib.DJButton
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtDescription As ControlsLib.DJTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkAutoApp As ControlsLib.TGCheckBox
End Class
