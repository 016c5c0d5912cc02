<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransactionAccounts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransactionAccounts))
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.txtAcctName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkDefaultLinkToClient = New ControlsLib.TGCheckBox()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.chkSecDep = New ControlsLib.TGCheckBox()
        Me.chkDefault = New ControlsLib.TGCheckBox()
        Me.chkValidationAccount = New ControlsLib.TGCheckBox()
        Me.nudInterest = New ControlsLib.DJNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkInterestBearing = New ControlsLib.TGCheckBox()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcctName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultLinkToClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultLinkToClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkSecDep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecDep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidationAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidationAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInterestBearing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInterestBearing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 4
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(636, 290)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(556, 290)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'txtAcctName
        '
        Me.txtAcctName.AcceptsReturn = False
        Me.txtAcctName.AutoCompleteCustomSource = Nothing
        Me.txtAcctName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAcctName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAcctName.Location = New System.Drawing.Point(76, 7)
        Me.txtAcctName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAcctName.Name = "txtAcctName"
        Me.txtAcctName.PasswordChar = ""
        Me.txtAcctName.ShortCutsEnabled = False
        Me.txtAcctName.Size = New System.Drawing.Size(273, 20)
        Me.txtAcctName.TabIndex = 1
        Me.txtAcctName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Acct Name:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Location = New System.Drawing.Point(76, 33)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(273, 89)
        Me.txtDescription.TabIndex = 2
        Me.txtDescription.WordWrap = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Description:"
        '
        'chkDefaultLinkToClient
        '
        Me.chkDefaultLinkToClient.AutoCheck = False
        Me.chkDefaultLinkToClient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultLinkToClient.Location = New System.Drawing.Point(120, 130)
        Me.chkDefaultLinkToClient.Name = "chkDefaultLinkToClient"
        Me.chkDefaultLinkToClient.Properties.Caption = "Link to Client"
        Me.chkDefaultLinkToClient.Size = New System.Drawing.Size(94, 19)
        Me.chkDefaultLinkToClient.TabIndex = 3
        Me.chkDefaultLinkToClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultLinkToClient.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.chkSecDep)
        Me.pnlMain.Controls.Add(Me.chkDefault)
        Me.pnlMain.Controls.Add(Me.chkValidationAccount)
        Me.pnlMain.Controls.Add(Me.nudInterest)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.chkInterestBearing)
        Me.pnlMain.Controls.Add(Me.chkDefaultLinkToClient)
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Controls.Add(Me.txtAcctName)
        Me.pnlMain.Controls.Add(Me.Label3)
        Me.pnlMain.Controls.Add(Me.txtDescription)
        Me.pnlMain.Enabled = False
        Me.pnlMain.Location = New System.Drawing.Point(350, 34)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(367, 236)
        Me.pnlMain.TabIndex = 15
        '
        'chkSecDep
        '
        Me.chkSecDep.AutoCheck = False
        Me.chkSecDep.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSecDep.Location = New System.Drawing.Point(9, 198)
        Me.chkSecDep.Name = "chkSecDep"
        Me.chkSecDep.Properties.Caption = "Designate this Transaction Account as 'Security Deposit'."
        Me.chkSecDep.Size = New System.Drawing.Size(316, 19)
        Me.chkSecDep.TabIndex = 19
        Me.chkSecDep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSecDep.UseVisualStyleBackColor = False
        '
        'chkDefault
        '
        Me.chkDefault.AutoCheck = False
        Me.chkDefault.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.Location = New System.Drawing.Point(9, 130)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Properties.Caption = "Default"
        Me.chkDefault.Size = New System.Drawing.Size(64, 19)
        Me.chkDefault.TabIndex = 18
        Me.chkDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'chkValidationAccount
        '
        Me.chkValidationAccount.AutoCheck = False
        Me.chkValidationAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidationAccount.Location = New System.Drawing.Point(9, 153)
        Me.chkValidationAccount.Name = "chkValidationAccount"
        Me.chkValidationAccount.Properties.Caption = "Output this Transaction Account with lockbox validation files"
        Me.chkValidationAccount.Size = New System.Drawing.Size(340, 19)
        Me.chkValidationAccount.TabIndex = 4
        Me.chkValidationAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidationAccount.UseVisualStyleBackColor = False
        '
        'nudInterest
        '
        Me.nudInterest.DecimalPlaces = 2
        Me.nudInterest.Enabled = False
        Me.nudInterest.Location = New System.Drawing.Point(121, 174)
        Me.nudInterest.Name = "nudInterest"
        Me.nudInterest.Size = New System.Drawing.Size(62, 21)
        Me.nudInterest.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(184, 178)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "%"
        '
        'chkInterestBearing
        '
        Me.chkInterestBearing.AutoCheck = False
        Me.chkInterestBearing.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInterestBearing.Location = New System.Drawing.Point(9, 175)
        Me.chkInterestBearing.Name = "chkInterestBearing"
        Me.chkInterestBearing.Properties.Caption = "Interest Bearing"
        Me.chkInterestBearing.Size = New System.Drawing.Size(108, 19)
        Me.chkInterestBearing.TabIndex = 5
        Me.chkInterestBearing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInterestBearing.UseVisualStyleBackColor = False
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNew, Me.tsbDelete, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add Transaction Account"
        Me.tsbNew.Glyph = CType(resources.GetObject("tsbNew.Glyph"), System.Drawing.Image)
        Me.tsbNew.Id = 0
        Me.tsbNew.LargeGlyph = CType(resources.GetObject("tsbNew.LargeGlyph"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Transaction Account"
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 1
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 2
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(717, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 323)
        Me.barDockControlBottom.Size = New System.Drawing.Size(717, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 292)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(717, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 292)
        '
        'gcMain
        '
        Me.gcMain.Location = New System.Drawing.Point(6, 34)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(338, 283)
        Me.gcMain.TabIndex = 20
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'frmTransactionAccounts
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(717, 323)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTransactionAccounts"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Transaction Accounts"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcctName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultLinkToClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultLinkToClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.chkSecDep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecDep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidationAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidationAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInterestBearing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInterestBearing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents txtAcctName As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkDefaultLinkToClient As ControlsLib.TGCheckBox
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudInterest As ControlsLib.DJNumericUpDown
    Friend WithEvents chkInterestBearing As ControlsLib.TGCheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkValidationAccount As ControlsLib.TGCheckBox
    Friend WithEvents chkDefault As ControlsLib.TGCheckBox
    Friend WithEvents chkSecDep As ControlsLib.TGCheckBox
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
End Class
