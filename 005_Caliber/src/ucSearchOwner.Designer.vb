<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSearchOwner
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSearchOwner))
        Me.pnlAR = New DevExpress.XtraEditors.PanelControl()
        Me.pbGear = New DevExpress.XtraEditors.PictureEdit()
        Me.pbClear = New DevExpress.XtraEditors.PictureEdit()
        Me.lblRows = New DevExpress.XtraEditors.LabelControl()
        Me.cboClients = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblSelectClient = New DevExpress.XtraEditors.LabelControl()
        Me.txtLotNumber = New DevExpress.XtraEditors.TextEdit()
        Me.lblLotNumber = New DevExpress.XtraEditors.LabelControl()
        Me.txtAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.lblAccountNumber = New DevExpress.XtraEditors.LabelControl()
        Me.txtMiddleInitial = New DevExpress.XtraEditors.TextEdit()
        Me.lblMiddleInitial = New DevExpress.XtraEditors.LabelControl()
        Me.txtZipCode = New DevExpress.XtraEditors.TextEdit()
        Me.lblZipCode = New DevExpress.XtraEditors.LabelControl()
        Me.txtState = New DevExpress.XtraEditors.TextEdit()
        Me.lblState = New DevExpress.XtraEditors.LabelControl()
        Me.txtCity = New DevExpress.XtraEditors.TextEdit()
        Me.lblCity = New DevExpress.XtraEditors.LabelControl()
        Me.txtClient = New DevExpress.XtraEditors.TextEdit()
        Me.lblClient = New DevExpress.XtraEditors.LabelControl()
        Me.txtAddress = New DevExpress.XtraEditors.TextEdit()
        Me.lblAddress = New DevExpress.XtraEditors.LabelControl()
        Me.txtLastName = New DevExpress.XtraEditors.TextEdit()
        Me.lblLastName = New DevExpress.XtraEditors.LabelControl()
        Me.txtFirstName = New DevExpress.XtraEditors.TextEdit()
        Me.lblFirstName = New DevExpress.XtraEditors.LabelControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.pnlAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAR.SuspendLayout()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMiddleInitial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZipCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlAR
        '
        Me.pnlAR.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAR.Appearance.Options.UseBackColor = True
        Me.pnlAR.Controls.Add(Me.pbGear)
        Me.pnlAR.Controls.Add(Me.pbClear)
        Me.pnlAR.Controls.Add(Me.lblRows)
        Me.pnlAR.Controls.Add(Me.cboClients)
        Me.pnlAR.Controls.Add(Me.lblSelectClient)
        Me.pnlAR.Controls.Add(Me.txtLotNumber)
        Me.pnlAR.Controls.Add(Me.lblLotNumber)
        Me.pnlAR.Controls.Add(Me.txtAccountNumber)
        Me.pnlAR.Controls.Add(Me.lblAccountNumber)
        Me.pnlAR.Controls.Add(Me.txtMiddleInitial)
        Me.pnlAR.Controls.Add(Me.lblMiddleInitial)
        Me.pnlAR.Controls.Add(Me.txtZipCode)
        Me.pnlAR.Controls.Add(Me.lblZipCode)
        Me.pnlAR.Controls.Add(Me.txtState)
        Me.pnlAR.Controls.Add(Me.lblState)
        Me.pnlAR.Controls.Add(Me.txtCity)
        Me.pnlAR.Controls.Add(Me.lblCity)
        Me.pnlAR.Controls.Add(Me.txtClient)
        Me.pnlAR.Controls.Add(Me.lblClient)
        Me.pnlAR.Controls.Add(Me.txtAddress)
        Me.pnlAR.Controls.Add(Me.lblAddress)
        Me.pnlAR.Controls.Add(Me.txtLastName)
        Me.pnlAR.Controls.Add(Me.lblLastName)
        Me.pnlAR.Controls.Add(Me.txtFirstName)
        Me.pnlAR.Controls.Add(Me.lblFirstName)
        Me.pnlAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAR.Location = New System.Drawing.Point(0, 0)
        Me.pnlAR.Name = "pnlAR"
        Me.pnlAR.Size = New System.Drawing.Size(800, 100)
        Me.pnlAR.TabIndex = 4
        '
        'pbGear
        '
        Me.pbGear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbGear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbGear.EditValue = resources.GetObject("pbGear.EditValue")
        Me.pbGear.Location = New System.Drawing.Point(775, 3)
        Me.pbGear.Name = "pbGear"
        Me.pbGear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbGear.Properties.Appearance.Options.UseBackColor = True
        Me.pbGear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbGear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbGear.Size = New System.Drawing.Size(20, 20)
        Me.pbGear.TabIndex = 126
        Me.pbGear.ToolTip = "Change configuration"
        '
        'pbClear
        '
        Me.pbClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbClear.EditValue = resources.GetObject("pbClear.EditValue")
        Me.pbClear.Location = New System.Drawing.Point(753, 3)
        Me.pbClear.Name = "pbClear"
        Me.pbClear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbClear.Properties.Appearance.Options.UseBackColor = True
        Me.pbClear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbClear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbClear.Size = New System.Drawing.Size(20, 20)
        Me.pbClear.TabIndex = 125
        Me.pbClear.ToolTip = "Clear search parameters"
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRows.Appearance.Options.UseBackColor = True
        Me.lblRows.Appearance.Options.UseTextOptions = True
        Me.lblRows.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblRows.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblRows.Location = New System.Drawing.Point(708, 84)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(87, 13)
        Me.lblRows.TabIndex = 101
        Me.lblRows.Text = "Rows = 0"
        '
        'cboClients
        '
        Me.cboClients.Location = New System.Drawing.Point(11, 25)
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.NullText = "[select a client]"
        Me.cboClients.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.cboClients.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
        Me.cboClients.Size = New System.Drawing.Size(312, 20)
        Me.cboClients.TabIndex = 100
        Me.cboClients.Visible = False
        '
        'lblSelectClient
        '
        Me.lblSelectClient.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectClient.Appearance.Options.UseBackColor = True
        Me.lblSelectClient.Location = New System.Drawing.Point(8, 9)
        Me.lblSelectClient.Name = "lblSelectClient"
        Me.lblSelectClient.Size = New System.Drawing.Size(72, 13)
        Me.lblSelectClient.TabIndex = 99
        Me.lblSelectClient.Text = "Select a Client:"
        Me.lblSelectClient.Visible = False
        '
        'txtLotNumber
        '
        Me.txtLotNumber.Location = New System.Drawing.Point(223, 68)
        Me.txtLotNumber.Name = "txtLotNumber"
        Me.txtLotNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtLotNumber.TabIndex = 19
        Me.txtLotNumber.Tag = "LotNumber"
        Me.txtLotNumber.Visible = False
        '
        'lblLotNumber
        '
        Me.lblLotNumber.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLotNumber.Appearance.Options.UseBackColor = True
        Me.lblLotNumber.Location = New System.Drawing.Point(220, 52)
        Me.lblLotNumber.Name = "lblLotNumber"
        Me.lblLotNumber.Size = New System.Drawing.Size(30, 13)
        Me.lblLotNumber.TabIndex = 20
        Me.lblLotNumber.Text = "Lot #:"
        Me.lblLotNumber.Visible = False
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Location = New System.Drawing.Point(117, 68)
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtAccountNumber.TabIndex = 17
        Me.txtAccountNumber.Tag = "AccountNumber"
        Me.txtAccountNumber.Visible = False
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountNumber.Appearance.Options.UseBackColor = True
        Me.lblAccountNumber.Location = New System.Drawing.Point(114, 52)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(54, 13)
        Me.lblAccountNumber.TabIndex = 18
        Me.lblAccountNumber.Text = "Account #:"
        Me.lblAccountNumber.Visible = False
        '
        'txtMiddleInitial
        '
        Me.txtMiddleInitial.Location = New System.Drawing.Point(435, 68)
        Me.txtMiddleInitial.Name = "txtMiddleInitial"
        Me.txtMiddleInitial.Size = New System.Drawing.Size(100, 20)
        Me.txtMiddleInitial.TabIndex = 15
        Me.txtMiddleInitial.Tag = "MiddleInitial1|MiddleInitial2"
        Me.txtMiddleInitial.Visible = False
        '
        'lblMiddleInitial
        '
        Me.lblMiddleInitial.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMiddleInitial.Appearance.Options.UseBackColor = True
        Me.lblMiddleInitial.Location = New System.Drawing.Point(432, 52)
        Me.lblMiddleInitial.Name = "lblMiddleInitial"
        Me.lblMiddleInitial.Size = New System.Drawing.Size(63, 13)
        Me.lblMiddleInitial.TabIndex = 16
        Me.lblMiddleInitial.Text = "Middle Initial:"
        Me.lblMiddleInitial.Visible = False
        '
        'txtZipCode
        '
        Me.txtZipCode.Location = New System.Drawing.Point(647, 25)
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(100, 20)
        Me.txtZipCode.TabIndex = 13
        Me.txtZipCode.Tag = "UnitZipCode|MailingZipCode"
        Me.txtZipCode.Visible = False
        '
        'lblZipCode
        '
        Me.lblZipCode.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblZipCode.Appearance.Options.UseBackColor = True
        Me.lblZipCode.Location = New System.Drawing.Point(644, 9)
        Me.lblZipCode.Name = "lblZipCode"
        Me.lblZipCode.Size = New System.Drawing.Size(43, 13)
        Me.lblZipCode.TabIndex = 14
        Me.lblZipCode.Text = "ZipCode:"
        Me.lblZipCode.Visible = False
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(541, 25)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(100, 20)
        Me.txtState.TabIndex = 11
        Me.txtState.Tag = "UnitState|MailingState"
        Me.txtState.Visible = False
        '
        'lblState
        '
        Me.lblState.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblState.Appearance.Options.UseBackColor = True
        Me.lblState.Location = New System.Drawing.Point(538, 9)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(30, 13)
        Me.lblState.TabIndex = 12
        Me.lblState.Text = "State:"
        Me.lblState.Visible = False
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(435, 25)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(100, 20)
        Me.txtCity.TabIndex = 9
        Me.txtCity.Tag = "UnitCity|MailingCity"
        Me.txtCity.Visible = False
        '
        'lblCity
        '
        Me.lblCity.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCity.Appearance.Options.UseBackColor = True
        Me.lblCity.Location = New System.Drawing.Point(432, 9)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(23, 13)
        Me.lblCity.TabIndex = 10
        Me.lblCity.Text = "City:"
        Me.lblCity.Visible = False
        '
        'txtClient
        '
        Me.txtClient.Location = New System.Drawing.Point(11, 68)
        Me.txtClient.Name = "txtClient"
        Me.txtClient.Size = New System.Drawing.Size(100, 20)
        Me.txtClient.TabIndex = 7
        Me.txtClient.Tag = "ClientName|ClientCode"
        Me.txtClient.Visible = False
        '
        'lblClient
        '
        Me.lblClient.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblClient.Appearance.Options.UseBackColor = True
        Me.lblClient.Location = New System.Drawing.Point(8, 52)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(31, 13)
        Me.lblClient.TabIndex = 8
        Me.lblClient.Text = "Client:"
        Me.lblClient.Visible = False
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(329, 25)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(100, 20)
        Me.txtAddress.TabIndex = 2
        Me.txtAddress.Tag = "UnitAddress1|UnitAddress2|MailingAddress1|MailingAddress2"
        Me.txtAddress.Visible = False
        '
        'lblAddress
        '
        Me.lblAddress.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress.Appearance.Options.UseBackColor = True
        Me.lblAddress.Location = New System.Drawing.Point(326, 9)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(43, 13)
        Me.lblAddress.TabIndex = 4
        Me.lblAddress.Text = "Address:"
        Me.lblAddress.Visible = False
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(541, 68)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(100, 20)
        Me.txtLastName.TabIndex = 1
        Me.txtLastName.Tag = "LastName1|LastName2"
        Me.txtLastName.Visible = False
        '
        'lblLastName
        '
        Me.lblLastName.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLastName.Appearance.Options.UseBackColor = True
        Me.lblLastName.Location = New System.Drawing.Point(538, 52)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(54, 13)
        Me.lblLastName.TabIndex = 2
        Me.lblLastName.Text = "Last Name:"
        Me.lblLastName.Visible = False
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(329, 68)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(100, 20)
        Me.txtFirstName.TabIndex = 0
        Me.txtFirstName.Tag = "FirstName1|FirstName2"
        Me.txtFirstName.Visible = False
        '
        'lblFirstName
        '
        Me.lblFirstName.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFirstName.Appearance.Options.UseBackColor = True
        Me.lblFirstName.Location = New System.Drawing.Point(326, 52)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(55, 13)
        Me.lblFirstName.TabIndex = 0
        Me.lblFirstName.Text = "First Name:"
        Me.lblFirstName.Visible = False
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 100)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(800, 300)
        Me.gcMain.TabIndex = 100
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvMain.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowDetailButtons = False
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'ucSearchOwner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.pnlAR)
        Me.Name = "ucSearchOwner"
        Me.Size = New System.Drawing.Size(800, 400)
        CType(Me.pnlAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAR.ResumeLayout(False)
        Me.pnlAR.PerformLayout()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMiddleInitial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZipCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlAR As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAddress As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLastName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLastName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFirstName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblFirstName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtZipCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblZipCode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtState As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblState As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCity As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCity As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtClient As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblClient As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMiddleInitial As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMiddleInitial As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAccountNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtLotNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLotNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboClients As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblSelectClient As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRows As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pbGear As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbClear As DevExpress.XtraEditors.PictureEdit
End Class
