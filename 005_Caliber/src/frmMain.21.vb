Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.BarSubItem6.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mniBlack), New DevExpress.XtraBars.LinkPersistInfo(Me.mniBlue), New DevExpress.XtraBars.LinkPersistInfo(Me.mniBlueprint), New DevExpress.XtraBars.LinkPersistInfo(Me.mniCaramel), New DevExpress.XtraBars.LinkPersistInfo(Me.mniDarkroom), New DevExpress.XtraBars.LinkPersistInfo(Me.mniDark_Side), New DevExpress.XtraBars.LinkPersistInfo(Me.mniFoggy), New DevExpress.XtraBars.LinkPersistInfo(Me.mniGlass_Oceans), New DevExpress.XtraBars.LinkPersistInfo(Me.mniiMaginary), New DevExpress.XtraBars.LinkPersistInfo(Me.mniLilian), New DevExpress.XtraBars.LinkPersistInfo(Me.mniLiquid_Sky), New DevExpress.XtraBars.LinkPersistInfo(Me.mniLondon_Liquid_Sky), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbMoneyTwins), New DevExpress.XtraBars.LinkPersistInfo(Me.mniStardust), New DevExpress.XtraBars.LinkPersistInfo(Me.mniThe_Asphalt_World), New DevExpress.XtraBars.LinkPersistInfo(Me.mniWhiteprint)})
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'mniBlack
        '
        Me.mniBlack.AccessibleName = "mniBlack"
        Me.mniBlack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniBlack.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniBlack.Caption = "Black"
        Me.mniBlack.Checked = False
        Me.mniBlack.DropDownItems = CType(resources.GetObject("mniBlack.DropDownItems"), System.Collections.ArrayList)
        Me.mniBlack.GroupIndex = 19
        Me.mniBlack.Hint = Nothing
        Me.mniBlack.Id = 121
        Me.mniBlack.Name = "mniBlack"
        Me.mniBlack.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniBlack.Tag = "Black"
        Me.mniBlack.Text = "Black"
        Me.mniBlack.Visible = True
        '
        'mniBlue
        '
        Me.mniBlue.AccessibleName = "mniBlue"
        Me.mniBlue.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniBlue.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniBlue.Caption = "Blue"
        Me.mniBlue.Checked = False
        Me.mniBlue.DropDownItems = CType(resources.GetObject("mniBlue.DropDownItems"), System.Collections.ArrayList)
        Me.mniBlue.GroupIndex = 19
        Me.mniBlue.Hint = Nothing
        Me.mniBlue.Id = 127
        Me.mniBlue.Name = "mniBlue"
        Me.mniBlue.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniBlue.Tag = "Blue"
        Me.mniBlue.Text = "Blue"
        Me.mniBlue.Visible = True
        '
        'mniBlueprint
        '
        Me.mniBlueprint.AccessibleName = "mniBlueprint"
        Me.mniBlueprint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniBlueprint.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniBlueprint.Caption = "Blueprint"
        Me.mniBlueprint.Checked = False
        Me.mniBlueprint.DropDownItems = CType(resources.GetObject("mniBlueprint.DropDownItems"), System.Collections.ArrayList)
        Me.mniBlueprint.GroupIndex = 19
        Me.mniBlueprint.Hint = Nothing
        Me.mniBlueprint.Id = 129
        Me.mniBlueprint.Name = "mniBlueprint"
        Me.mniBlueprint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniBlueprint.Tag = "Blueprint"
        Me.mniBlueprint.Text = "Blueprint"
        Me.mniBlueprint.Visible = True
        '
        'mniCaramel
        '
        Me.mniCaramel.AccessibleName = "mniCaramel"
        Me.mniCaramel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniCaramel.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniCaramel.Caption = "Caramel"
        Me.mniCaramel.Checked = False
        Me.mniCaramel.DropDownItems = CType(resources.GetObject("mniCaramel.DropDownItems"), System.Collections.ArrayList)
        Me.mniCaramel.GroupIndex = 19
        Me.mniCaramel.Hint = Nothing
        Me.mniCaramel.Id = 117
        Me.mniCaramel.Name = "mniCaramel"
        Me.mniCaramel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniCaramel.Tag = "Caramel"
        Me.mniCaramel.Text = "Caramel"
        Me.mniCaramel.Visible = True
        '
        'mniDarkroom
        '
        Me.mniDarkroom.AccessibleName = "mniDarkroom"
        Me.mniDarkroom.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniDarkroom.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniDarkroom.Caption = "Darkroom"
        Me.mniDarkroom.Checked = False
        Me.mniDarkroom.DropDownItems = CType(resources.GetObject("mniDarkroom.DropDownItems"), System.Collections.ArrayList)
        Me.mniDarkroom.GroupIndex = 19
        Me.mniDarkroom.Hint = Nothing
        Me.mniDarkroom.Id = 128
        Me.mniDarkroom.Name = "mniDarkroom"
        Me.mniDarkroom.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniDarkroom.Tag = "Darkroom"
        Me.mniDarkroom.Text = "Darkroom"
        Me.mniDarkroom.Visible = True
        '
        'mniDark_Side
        '
        Me.mniDark_Side.AccessibleName = "mniDark_Side"
        Me.mniDark_Side.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniDark_Side.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniDark_Side.Caption = "Dark Side"
        Me.mniDark_Side.Checked = False
        Me.mniDark_Side.DropDownItems = CType(resources.GetObject("mniDark_Side.DropDownItems"), System.Collections.ArrayList)
        Me.mniDark_Side.GroupIndex = 19
        Me.mniDark_Side.Hint = Nothing
        Me.mniDark_Side.Id = 108
        Me.mniDark_Side.Name = "mniDark_Side"
        Me.mniDark_Side.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniDark_Side.Tag = "Dark Side"
        Me.mniDark_Side.Text = "Dark Side"
        Me.mniDark_Side.Visible = True
        '
        'mniFoggy
        '
        Me.mniFoggy.AccessibleName = "mniFoggy"
        Me.mniFoggy.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniFoggy.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniFoggy.Caption = "Foggy"
        Me.mniFoggy.Checked = False
        Me.mniFoggy.DropDownItems = CType(resources.GetObject("mniFoggy.DropDownItems"), System.Collections.ArrayList)
        Me.mniFoggy.GroupIndex = 19
        Me.mniFoggy.Hint = Nothing
        Me.mniFoggy.Id = 110
        Me.mniFoggy.Name = "mniFoggy"
        Me.mniFoggy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniFoggy.Tag = "Foggy"
        Me.mniFoggy.Text = "Foggy"
        Me.mniFoggy.Visible = True
        '
        'mniGlass_Oceans
        '
        Me.mniGlass_Oceans.AccessibleName = "mniGlass_Oceans"
        Me.mniGlass_Oceans.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniGlass_Oceans.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniGlass_Oceans.Caption = "Glass Oceans"
        Me.mniGlass_Oceans.Checked = False
        Me.mniGlass_Oceans.DropDownItems = CType(resources.GetObject("mniGlass_Oceans.DropDownItems"), System.Collections.ArrayList)
        Me.mniGlass_Oceans.GroupIndex = 19
        Me.mniGlass_Oceans.Hint = Nothing
        Me.mniGlass_Oceans.Id = 101
        Me.mniGlass_Oceans.Name = "mniGlass_Oceans"
        Me.mniGlass_Oceans.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniGlass_Oceans.Tag = "Glass Oceans"
        Me.mniGlass_Oceans.Text = "Glass Oceans"
        Me.mniGlass_Oceans.Visible = True
        '
        'mniiMaginary
        '
        Me.mniiMaginary.AccessibleName = "mniiMaginary"
        Me.mniiMaginary.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniiMaginary.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniiMaginary.Caption = "iMaginary"
        Me.mniiMaginary.Checked = False
        Me.mniiMaginary.DropDownItems = CType(resources.GetObject("mniiMaginary.DropDownItems"), System.Collections.ArrayList)
        Me.mniiMaginary.GroupIndex = 19
        Me.mniiMaginary.Hint = Nothing
        Me.mniiMaginary.Id = 120
        Me.mniiMaginary.Name = "mniiMaginary"
        Me.mniiMaginary.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniiMaginary.Tag = "iMaginary"
        Me.mniiMaginary.Text = "iMaginary"
        Me.mniiMaginary.Visible = True
        '
        'mniLilian
        '
        Me.mniLilian.AccessibleName = "mniLilian"
        Me.mniLilian.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniLilian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniLilian.Caption = "Lilian"
        Me.mniLilian.Checked = False
        Me.mniLilian.DropDownItems = CType(resources.GetObject("mniLilian.DropDownItems"), System.Collections.ArrayList)
        Me.mniLilian.GroupIndex = 19
        Me.mniLilian.Hint = Nothing
        Me.mniLilian.Id = 119
        Me.mniLilian.Name = "mniLilian"
        Me.mniLilian.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniLilian.Tag = "Lilian"
        Me.mniLilian.Text = "Lilian"
        Me.mniLilian.Visible = True
        '
        'mniLiquid_Sky
        '
        Me.mniLiquid_Sky.AccessibleName = "mniLiquid_Sky"
        Me.mniLiquid_Sky.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniLiquid_Sky.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniLiquid_Sky.Caption = "Liquid Sky"
        Me.mniLiquid_Sky.Checked = False
        Me.mniLiquid_Sky.DropDownItems = CType(resources.GetObject("mniLiquid_Sky.DropDownItems"), System.Collections.ArrayList)
        Me.mniLiquid_Sky.GroupIndex = 19
        Me.mniLiquid_Sky.Hint = Nothing
        Me.mniLiquid_Sky.Id = 99
        Me.mniLiquid_Sky.Name = "mniLiquid_Sky"
        Me.mniLiquid_Sky.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniLiquid_Sky.Tag = "Liquid Sky"
        Me.mniLiquid_Sky.Text = "Liquid Sky"
        Me.mniLiquid_Sky.Visible = True
        '
        'mniLondon_Liquid_Sky
        '
        Me.mniLondon_Liquid_Sky.AccessibleName = "mniLondon_Liquid_Sky"
        Me.mniLondon_Liquid_Sky.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniLondon_Liquid_Sky.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniLondon_Liquid_Sky.Caption = "London Liquid Sky"
        Me.mniLondon_Liquid_Sky.Checked = False
        Me.mniLondon_Liquid_Sky.DropDownItems = CType(resources.GetObject("mniLondon_Liquid_Sky.DropDownItems"), System.Collections.ArrayList)
        Me.mniLondon_Liquid_Sky.GroupIndex = 19
        Me.mniLondon_Liquid_Sky.Hint = Nothing
        Me.mniLondon_Liquid_Sky.Id = 100
        Me.mniLondon_Liquid_Sky.Name = "mniLondon_Liquid_Sky"
        Me.mniLondon_Liquid_Sky.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniLondon_Liquid_Sky.Tag = "London Liquid Sky"
        Me.mniLondon_Liquid_Sky.Text = "London Liquid Sky"
        Me.mniLondon_Liquid_Sky.Visible = True
        '
        'tsbMoneyTwins
        '
        Me.tsbMoneyTwins.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbMoneyTwins.Caption = "Money Twins"
        Me.tsbMoneyTwins.GroupIndex = 19
        Me.tsbMoneyTwins.Id = 361
        Me.tsbMoneyTwins.Name = "tsbMoneyTwins"
        Me.tsbMoneyTwins.Tag = "Money Twins"
        '
        'mniStardust
        '
        Me.mniStardust.AccessibleName = "mniStardust"
        Me.mniStardust.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniStardust.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniStardust.Caption = "Stardust"
        Me.mniStardust.Checked = False
        Me.mniStardust.DropDownItems = CType(resources.GetObject("mniStardust.DropDownItems"), System.Collections.ArrayList)
        Me.mniStardust.GroupIndex = 19
        Me.mniStardust.Hint = Nothing
        Me.mniStardust.Id = 102
        Me.mniStardust.Name = "mniStardust"
        Me.mniStardust.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniStardust.Tag = "Stardust"
        Me.mniStardust.Text = "Stardust"
        Me.mniStardust.Visible = True
        '
        'mniThe_Asphalt_World
        '
        Me.mniThe_Asphalt_World.AccessibleName = "mniThe_Asphalt_World"
        Me.mniThe_Asphalt_World.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniThe_Asphalt_World.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniThe_Asphalt_World.Caption = "The Asphalt World"
        Me.mniThe_Asphalt_World.Checked = False
        Me.mniThe_Asphalt_World.DropDownItems = CType(resources.GetObject("mniThe_Asphalt_World.DropDownItems"), System.Collections.ArrayList)
        Me.mniThe_Asphalt_World.GroupIndex = 19
        Me.mniThe_Asphalt_World.Hint = Nothing
        Me.mniThe_Asphalt_World.Id = 115
        Me.mniThe_Asphalt_World.Name = "mniThe_Asphalt_World"
        Me.mniThe_Asphalt_World.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniThe_Asphalt_World.Tag = "The Asphalt World"
        Me.mniThe_Asphalt_World.Text = "The Asphalt World"
        Me.mniThe_Asphalt_World.Visible = True
        '
        'mniWhiteprint
        '
        Me.mniWhiteprint.AccessibleName = "mniWhiteprint"
        Me.mniWhiteprint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniWhiteprint.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mniWhiteprint.Caption = "Whiteprint"
        Me.mniWhiteprint.Checked = False
        Me.mniWhiteprint.DropDownItems = CType(resources.GetObject("mniWhiteprint.DropDownItems"), System.Collections.ArrayList)
        Me.mniWhiteprint.GroupIndex = 19
        Me.mniWhiteprint.Hint = Nothing
        Me.mniWhiteprint.Id = 116
        Me.mniWhiteprint.Name = "mniWhiteprint"
        Me.mniWhiteprint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniWhiteprint.Tag = "Whiteprint"
        Me.mniWhiteprint.Text = "Whiteprint"
        Me.mniWhiteprint.Visible = True
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.AccessibleName = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RefreshToolStripMenuItem.Caption = "Refresh"
        Me.RefreshToolStripMenuItem.Checked = False
        Me.RefreshToolStripMenuItem.DropDownItems = CType(resources.GetObject("RefreshToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RefreshToolStripMenuItem.Hint = Nothing
        Me.RefreshToolStripMenuItem.Id = 132
        Me.RefreshToolStripMenuItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys))
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.RefreshToolStripMenuItem.ShowItemShortcut = DevExpress.Utils.DefaultBoolean.[True]
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        Me.RefreshToolStripMenuItem.Visible = True
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.AccessibleName = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.ActAsDropDown = True
        Me.AdminToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.AdminToolStripMenuItem.AllowDrawArrow = False
        Me.AdminToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.AdminToolStripMenuItem.Caption = "Admin"
        Me.AdminToolStripMenuItem.Checked = False
        Me.AdminToolStripMenuItem.DropDownControl = Me.AdminMenuPopup
        Me.AdminToolStripMenuItem.DropDownItems = CType(resources.GetObject("AdminToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.AdminToolStripMenuItem.Hint = Nothing
        Me.AdminToolStripMenuItem.Id = 142
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.AdminToolStripMenuItem.Text = "Admin"
        Me.AdminToolStripMenuItem.Visible = True
        '
        'AdminMenuPopup
        '
        Me.AdminMenuPopup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.UsersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.UserRolesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ManagementCompanyToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.APIConfigurationToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GlobalEmailSettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.barViewEmailBounceReport), New DevExpress.XtraBars.LinkPersistInfo(Me.ConfigureMasterReportListToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniAlternateStatuses), New DevExpress.XtraBars.LinkPersistInfo(Me.ManageDefaultMailMatrixToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiTaskAgentConfiguration)})
        Me.AdminMenuPopup.Manager = Me.BarManager1
        Me.AdminMenuPopup.Name = "AdminMenuPopup"
        '
        'UsersToolStripMenuItem
        '
        Me.UsersToolStripMenuItem.AccessibleName = "UsersToolStripMenuItem"
        Me.UsersToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.UsersToolStripMenuItem.Caption = "Users"
        Me.UsersToolStripMenuItem.Checked = False
        Me.UsersToolStripMenuItem.DropDownItems = CType(resources.GetObject("UsersToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.UsersToolStripMenuItem.Hint = Nothing
        Me.UsersToolStripMenuItem.Id = 134
        Me.UsersToolStripMenuItem.Name = "UsersToolStripMenuItem"
        Me.UsersToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.UsersToolStripMenuItem.Text = "Users"
        Me.UsersToolStripMenuItem.Visible = True
        '
        'UserRolesToolStripMenuItem
        '
        Me.UserRolesToolStripMenuItem.AccessibleName = "UserRolesToolStripMenuItem"
        Me.UserRolesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.UserRolesToolStripMenuItem.Caption = "User Roles"
        Me.UserRolesToolStripMenuItem.Checked = False
        Me.UserRolesToolStripMenuItem.DropDownItems = CType(resources.GetObject("UserRolesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.UserRolesToolStripMenuItem.Hint = Nothing
        Me.UserRolesToolStripMenuItem.Id = 135
        Me.UserRolesToolStripMenuItem.Name = "UserRolesToolStripMenuItem"
        Me.UserRolesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.UserRolesToolStripMenuItem.Text = "User Roles"
        Me.UserRolesToolStripMenuItem.Visible = True
        '
        'ManagementCompanyToolStripMenuItem
        '
        Me.ManagementCompanyToolStripMenuItem.AccessibleName = "ManagementCompanyToolStripMenuItem"
        Me.ManagementCompanyToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ManagementCompanyToolStripMenuItem.Caption = "Management Company"
        Me.ManagementCompanyToolStripMenuItem.Checked = False
        Me.ManagementCompanyToolStripMenuItem.DropDownItems = CType(resources.GetObject("ManagementCompanyToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ManagementCompanyToolStripMenuItem.Hint = Nothing
        Me.ManagementCompanyToolStripMenuItem.Id = 136
        Me.ManagementCompanyToolStripMenuItem.Name = "ManagementCompanyToolStripMenuItem"
        Me.ManagementCompanyToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ManagementCompanyToolStripMenuItem.Text = "Management Company"
        Me.ManagementCompanyToolStripMenuItem.Visible = True
        '
        'APIConfigurationToolStripMenuItem
        '
        Me.APIConfigurationToolStripMenuItem.AccessibleName = "APIConfigurationToolStripMenuItem"
        Me.APIConfigurationToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.APIConfigurationToolStripMenuItem.Caption = "API User Configuration"
        Me.APIConfigurationToolStripMenuItem.Checked = False
        Me.APIConfigurationToolStripMenuItem.DropDownItems = CType(resources.GetObject("APIConfigurationToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.APIConfigurationToolStripMenuItem.Hint = Nothing
        Me.APIConfigurationToolStripMenuItem.Id = 137
        Me.APIConfigurationToolStripMenuItem.Name = "APIConfigurationToolStripMenuItem"
        Me.APIConfigurationToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.APIConfigurationToolStripMenuItem.Text = "API User Configuration"
        Me.APIConfigurationToolStripMenuItem.Visible = True
        '
        'GlobalEmailSettingsToolStripMenuItem
        '
        Me.GlobalEmailSettingsToolStripMenuItem.AccessibleName = "GlobalEmailSettingsToolStripMenuItem"
        Me.GlobalEmailSettingsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.GlobalEmailSettingsToolStripMenuItem.Caption = "Global Email Settings"
        Me.GlobalEmailSettingsToolStripMenuItem.Checked = False
        Me.GlobalEmailSettingsToolStripMenuItem.DropDownItems = CType(resources.GetObject("GlobalEmailSettingsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.GlobalEmailSettingsToolStripMenuItem.Hint = Nothing
        Me.GlobalEmailSettingsToolStripMenuItem.Id = 138
        Me.GlobalEmailSettingsToolStripMenuItem.Name = "GlobalEmailSettingsToolStripMenuItem"
        Me.GlobalEmailSettingsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.GlobalEmailSettingsToolStripMenuItem.Text = "Global Email Settings"
        Me.GlobalEmailSettingsToolStripMenuItem.Visible = True
        '
        'barViewEmailBounceReport
        '
        Me.barViewEmailBounceReport.Caption = "View Email Failure Report"
        Me.barViewEmailBounceReport.Id = 448
        Me.barViewEmailBounceReport.ImageOptions.Image = CType(resources.GetObject("barViewEmailBounceReport.ImageOptions.Image"), System.Drawing.Image)
        Me.barViewEmailBounceReport.ImageOptions.LargeImage = CType(resources.GetObject("barViewEmailBounceReport.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barViewEmailBounceReport.Name = "barViewEmailBounceReport"
        '
        'ConfigureMasterReportListToolStripMenuItem
        '
        Me.ConfigureMasterReportListToolStripMenuItem.AccessibleName = "ConfigureMasterReportListToolStripMenuItem"
        Me.ConfigureMasterReportListToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ConfigureMasterReportListToolStripMenuItem.Caption = "Configure Master Report List"
        Me.ConfigureMasterReportListToolStripMenuItem.Checked = False
        Me.ConfigureMasterReportListToolStripMenuItem.DropDownItems = CType(resources.GetObject("ConfigureMasterReportListToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ConfigureMasterReportListToolStripMenuItem.Hint = Nothing
        Me.ConfigureMasterReportListToolStripMenuItem.Id = 139
        Me.ConfigureMasterReportListToolStripMenuItem.Name = "ConfigureMasterReportListToolStripMenuItem"
        Me.ConfigureMasterReportListToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ConfigureMasterReportListToolStripMenuItem.Text = "Configure Master Report List"
        Me.ConfigureMasterReportListToolStripMenuItem.Visible = True
        '
        'mniAlternateStatuses
        '
        Me.mniAlternateStatuses.AccessibleName = "mniAlternateStatuses"
        Me.mniAlternateStatuses.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniAlternateStatuses.Caption = "Manage Unit Account Alternate Statuses"
        Me.mniAlternateStatuses.Checked = False
        Me.mniAlternateStatuses.DropDownItems = CType(resources.GetObject("mniAlternateStatuses.DropDownItems"), System.Collections.ArrayList)
        Me.mniAlternateStatuses.Hint = Nothing
        Me.mniAlternateStatuses.Id = 140
        Me.mniAlternateStatuses.Name = "mniAlternateStatuses"
        Me.mniAlternateStatuses.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.mniAlternateStatuses.Text = "Manage Unit Account Alternate Statuses"
        Me.mniAlternateStatuses.Visible = True
        '
        'ManageDefaultMailMatrixToolStripMenuItem
        '
        Me.ManageDefaultMailMatrixToolStripMenuItem.AccessibleName = "ManageDefaultMailMatrixToolStripMenuItem"
        Me.ManageDefaultMailMatrixToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ManageDefaultMailMatrixToolStripMenuItem.Caption = "Manage Default Mail Matrix"
        Me.ManageDefaultMailMatrixToolStripMenuItem.Checked = False
        Me.ManageDefaultMailMatrixToolStripMenuItem.DropDownItems = CType(resources.GetObject("ManageDefaultMailMatrixToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ManageDefaultMailMatrixToolStripMenuItem.Hint = Nothing
        Me.ManageDefaultMailMatrixToolStripMenuItem.Id = 141
        Me.ManageDefaultMailMatrixToolStripMenuItem.Name = "ManageDefaultMailMatrixToolStripMenuItem"
        Me.ManageDefaultMailMatrixToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ManageDefaultMailMatrixToolStripMenuItem.Text = "Manage Default Mail Matrix"
        Me.ManageDefaultMailMatrixToolStripMenuItem.Visible = True
        '
        'bbiTaskAgentConfiguration
        '
        Me.bbiTaskAgentConfiguration.Caption = "Task Agent Configuration"
        Me.bbiTaskAgentConfiguration.Id = 459
        Me.bbiTaskAgentConfiguration.Name = "bbiTaskAgentConfiguration"
        Me.bbiTaskAgentConfiguration.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'AccountingMainToolStripMenuItem
        '
        Me.AccountingMainToolStripMenuItem.AccessibleName = "AccountingMainToolStripMenuItem"
        Me.AccountingMainToolStripMenuItem.ActAsDropDown = True
        Me.AccountingMainToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.AccountingMainToolStripMenuItem.AllowDrawArrow = False
        Me.AccountingMainToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.AccountingMainToolStripMenuItem.Caption = "Accounting"
        Me.AccountingMainToolStripMenuItem.Checked = False
        Me.AccountingMainToolStripMenuItem.DropDownControl = Me.AccountingMenuPopup
        Me.AccountingMainToolStripMenuItem.DropDownItems = CType(resources.GetObject("AccountingMainToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.AccountingMainToolStripMenuItem.Hint = Nothing
        Me.AccountingMainToolStripMenuItem.Id = 222
        Me.AccountingMainToolStripMenuItem.Name = "AccountingMainToolStripMenuItem"
        Me.AccountingMainToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.AccountingMainToolStripMenuItem.Text = "Accounting"
        Me.AccountingMainToolStripMenuItem.Visible = True
        '
        'AccountingMenuPopup
        '
        Me.AccountingMenuPopup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.MakeJournalEntriesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.RecurringJournalEntriesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.APToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ARToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ACHToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniDelinquency), New DevExpress.XtraBars.LinkPersistInfo(Me.InterestToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BatchViewerToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BudgetsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniClosePeriods), New DevExpress.XtraBars.LinkPersistInfo(Me.DepositSlipsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.OtherDepositsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.DepositEntryToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbJournalEntriesBatch), New DevExpress.XtraBars.LinkPersistInfo(Me.mniAccountingSetupToolStripMenuItem, True)})
        Me.AccountingMenuPopup.Manager = Me.BarManager1
        Me.AccountingMenuPopup.Name = "AccountingMenuPopup"
        '
        'MakeJournalEntriesToolStripMenuItem
        '
        Me.MakeJournalEntriesToolStripMenuItem.AccessibleName = "MakeJournalEntriesToolStripMenuItem"
        Me.MakeJournalEntriesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.MakeJournalEntriesToolStripMenuItem.Caption = "Make Journal Entries..."
        Me.MakeJournalEntriesToolStripMenuItem.Checked = False
        Me.MakeJournalEntriesToolStripMenuItem.DropDownItems = CType(resources.GetObject("MakeJournalEntriesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.MakeJournalEntriesToolStripMenuItem.Hint = Nothing
        Me.MakeJournalEntriesToolStripMenuItem.Id = 143
        Me.MakeJournalEntriesToolStripMenuItem.Name = "MakeJournalEntriesToolStripMenuItem"
        Me.MakeJournalEntriesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.MakeJournalEntriesToolStripMenuItem.Text = "Make Journal Entries..."
        Me.MakeJournalEntriesToolStripMenuItem.Visible = True
        '
        'RecurringJournalEntriesToolStripMenuItem
        '
        Me.RecurringJournalEntriesToolStripMenuItem.AccessibleName = "RecurringJournalEntriesToolStripMenuItem"
        Me.RecurringJournalEntriesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RecurringJournalEntriesToolStripMenuItem.Caption = "Memorized Journal Entries"
        Me.RecurringJournalEntriesToolStripMenuItem.Checked = False
        Me.RecurringJournalEntriesToolStripMenuItem.DropDownItems = CType(resources.GetObject("RecurringJournalEntriesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RecurringJournalEntriesToolStripMenuItem.Hint = Nothing
        Me.RecurringJournalEntriesToolStripMenuItem.Id = 144
        Me.RecurringJournalEntriesToolStripMenuItem.Name = "RecurringJournalEntriesToolStripMenuItem"
        Me.RecurringJournalEntriesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.RecurringJournalEntriesToolStripMenuItem.Text = "Memorized Journal Entries"
        Me.RecurringJournalEntriesToolStripMenuItem.Visible = True
        '
        'APToolStripMenuItem
        '
        Me.APToolStripMenuItem.AccessibleName = "APToolStripMenuItem"
        Me.APToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.APToolStripMenuItem.Caption = "AP"
        Me.APToolStripMenuItem.Checked = False
        Me.APToolStripMenuItem.DropDown = Nothing
        Me.APToolStripMenuItem.DropDownItems = CType(resources.GetObject("APToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.APToolStripMenuItem.Hint = Nothing
        Me.APToolStripMenuItem.Id = 145
        Me.APToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.NewInvoiceEntryToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ManageVendorsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.InvoiceViewerToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.RecurringInvoicesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.PaymentViewerToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.OutputToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.OutputToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ImportInvoicesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCentralDisbursing), New DevExpress.XtraBars.LinkPersistInfo(Me.PositivePayToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniRemitFundsToRental), New DevExpress.XtraBars.LinkPersistInfo(Me.NewNewInvoiceEntry), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNewAPTestViewer), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNewCentralDispersing), New DevExpress.XtraBars.LinkPersistInfo(Me.APAutomationBarButtonItem)})
        Me.APToolStripMenuItem.Name = "APToolStripMenuItem"
        Me.APToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.APToolStripMenuItem.Text = "AP"
        Me.APToolStripMenuItem.Visible = True
        '
        'NewInvoiceEntryToolStripMenuItem
        '
        Me.NewInvoiceEntryToolStripMenuItem.AccessibleName = "NewInvoiceEntryToolStripMenuItem"
        Me.NewInvoiceEntryToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.NewInvoiceEntryToolStripMenuItem.Caption = "New Invoice Entry"
        Me.NewInvoiceEntryToolStripMenuItem.Checked = False
        Me.NewInvoiceEntryToolStripMenuItem.DropDownItems = CType(resources.GetObject("NewInvoiceEntryToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.NewInvoiceEntryToolStripMenuItem.Hint = Nothing
        Me.NewInvoiceEntryToolStripMenuItem.Id = 146
        Me.NewInvoiceEntryToolStripMenuItem.Name = "NewInvoiceEntryToolStripMenuItem"
        Me.NewInvoiceEntryToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.NewInvoiceEntryToolStripMenuItem.Text = "New Invoice Entry"
        Me.NewInvoiceEntryToolStripMenuItem.Visible = True
        '
        'ManageVendorsToolStripMenuItem
        '
        Me.ManageVendorsToolStripMenuItem.AccessibleName = "ManageVendorsToolStripMenuItem"
        Me.ManageVendorsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ManageVendorsToolStripMenuItem.Caption = "Manage Vendors"
        Me.ManageVendorsToolStripMenuItem.Checked = False
        Me.ManageVendorsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ManageVendorsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ManageVendorsToolStripMenuItem.Hint = Nothing
        Me.ManageVendorsToolStripMenuItem.Id = 147
        Me.ManageVendorsToolStripMenuItem.Name = "ManageVendorsToolStripMenuItem"
        Me.ManageVendorsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ManageVendorsToolStripMenuItem.Text = "Manage Vendors"
        Me.ManageVendorsToolStripMenuItem.Visible = True
        '
        'InvoiceViewerToolStripMenuItem
        '
        Me.InvoiceViewerToolStripMenuItem.AccessibleName = "InvoiceViewerToolStripMenuItem"
        Me.InvoiceViewerToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.InvoiceViewerToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.InvoiceViewerToolStripMenuItem.Caption = "Invoice Viewer"
        Me.InvoiceViewerToolStripMenuItem.Checked = False
        Me.InvoiceViewerToolStripMenuItem.DropDownItems = CType(resources.GetObject("InvoiceViewerToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.InvoiceViewerToolStripMenuItem.Hint = Nothing
        Me.InvoiceViewerToolStripMenuItem.Id = 148
        Me.InvoiceViewerToolStripMenuItem.Name = "InvoiceViewerToolStripMenuItem"
        Me.InvoiceViewerToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.InvoiceViewerToolStripMenuItem.Text = "Invoice Viewer"
        Me.InvoiceViewerToolStripMenuItem.Visible = True
        '
        'RecurringInvoicesToolStripMenuItem
        '
        Me.RecurringInvoicesToolStripMenuItem.AccessibleName = "RecurringInvoicesToolStripMenuItem"
        Me.RecurringInvoicesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RecurringInvoicesToolStripMenuItem.Caption = "Memorized Invoices"
        Me.RecurringInvoicesToolStripMenuItem.Checked = False
        Me.RecurringInvoicesToolStripMenuItem.DropDownItems = CType(resources.GetObject("RecurringInvoicesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RecurringInvoicesToolStripMenuItem.Hint = Nothing
        Me.RecurringInvoicesToolStripMenuItem.Id = 149
        Me.RecurringInvoicesToolStripMenuItem.Name = "RecurringInvoicesToolStripMenuItem"
        Me.RecurringInvoicesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.RecurringInvoicesToolStripMenuItem.Text = "Memorized Invoices"
        Me.RecurringInvoicesToolStripMenuItem.Visible = True
        '
        'PaymentViewerToolStripMenuItem
        '
        Me.PaymentViewerToolStripMenuItem.AccessibleName = "PaymentViewerToolStripMenuItem"
        Me.PaymentViewerToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.PaymentViewerToolStripMenuItem.Caption = "Payment Viewer"
        Me.PaymentViewerToolStripMenuItem.Checked = False
        Me.PaymentViewerToolStripMenuItem.DropDownItems = CType(resources.GetObject("PaymentViewerToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.PaymentViewerToolStripMenuItem.Hint = Nothing
        Me.PaymentViewerToolStripMenuItem.Id = 150
        Me.PaymentViewerToolStripMenuItem.Name = "PaymentViewerToolStripMenuItem"
        Me.PaymentViewerToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.PaymentViewerToolStripMenuItem.Text = "Payment Viewer"
        Me.PaymentViewerToolStripMenuItem.Visible = True
        '
        'OutputToolStripMenuItem
        '
        Me.OutputToolStripMenuItem.AccessibleName = "OutputToolStripMenuItem"
        Me.OutputToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.OutputToolStripMenuItem.Caption = "1099 Output"
        Me.OutputToolStripMenuItem.Checked = False
        Me.OutputToolStripMenuItem.DropDown = Nothing
        Me.OutputToolStripMenuItem.DropDownItems = CType(resources.GetObject("OutputToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.OutputToolStripMenuItem.Hint = Nothing
        Me.OutputToolStripMenuItem.Id = 151
        Me.OutputToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.Configure1099PrintSettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.OutToolStripMenuItem)})
        Me.OutputToolStripMenuItem.Name = "OutputToolStripMenuItem"
        Me.OutputToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.OutputToolStripMenuItem.Text = "1099 Output"
        Me.OutputToolStripMenuItem.Visible = True
        '
        'Configure1099PrintSettingsToolStripMenuItem
        '
        Me.Configure1099PrintSettingsToolStripMenuItem.AccessibleName = "Configure1099PrintSettingsToolStripMenuItem"
        Me.Configure1099PrintSettingsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.Configure1099PrintSettingsToolStripMenuItem.Caption = "Configure 1099 Print Settings"
        Me.Configure1099PrintSettingsToolStripMenuItem.Checked = False
        Me.Configure1099PrintSettingsToolStripMenuItem.DropDownItems = CType(resources.GetObject("Configure1099PrintSettingsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.Configure1099PrintSettingsToolStripMenuItem.Hint = Nothing
        Me.Configure1099PrintSettingsToolStripMenuItem.Id = 152
        Me.Configure1099PrintSettingsToolStripMenuItem.Name = "Configure1099PrintSettingsToolStripMenuItem"
        Me.Configure1099PrintSettingsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.Configure1099PrintSettingsToolStripMenuItem.Text = "Configure 1099 Print Settings"
        Me.Configure1099PrintSettingsToolStripMenuItem.Visible = True
        '
        'OutToolStripMenuItem
        '
        Me.OutToolStripMenuItem.AccessibleName = "OutToolStripMenuItem"
        Me.OutToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.OutToolStripMenuItem.Caption = "Output 1099's"
        Me.OutToolStripMenuItem.Checked = False
        Me.OutToolStripMenuItem.DropDownItems = CType(resources.GetObject("OutToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.OutToolStripMenuItem.Hint = Nothing
        Me.OutToolStripMenuItem.Id = 153
        Me.OutToolStripMenuItem.Name = "OutToolStripMenuItem"
        Me.OutToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.OutToolStripMenuItem.Text = "Output 1099's"
        Me.OutToolStripMenuItem.Visible = True
        '
        'OutputToolStripMenuItem1
        '
        Me.OutputToolStripMenuItem1.AccessibleName = "OutputToolStripMenuItem1"
        Me.OutputToolStripMenuItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.OutputToolStripMenuItem1.Caption = "1096 Output"
        Me.OutputToolStripMenuItem1.Checked = False
        Me.OutputToolStripMenuItem1.DropDown = Nothing
        Me.OutputToolStripMenuItem1.DropDownItems = CType(resources.GetObject("OutputToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.OutputToolStripMenuItem1.Hint = Nothing
        Me.OutputToolStripMenuItem1.Id = 154
        Me.OutputToolStripMenuItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.Configure1096PrintSettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.Output1096sToolStripMenuItem)})
        Me.OutputToolStripMenuItem1.Name = "OutputToolStripMenuItem1"
        Me.OutputToolStripMenuItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.OutputToolStripMenuItem1.Text = "1096 Output"
        Me.OutputToolStripMenuItem1.Visible = True
        '
        'Configure1096PrintSettingsToolStripMenuItem
        '
        Me.Configure1096PrintSettingsToolStripMenuItem.AccessibleName = "Configure1096PrintSettingsToolStripMenuItem"
        Me.Configure1096PrintSettingsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.Configure1096PrintSettingsToolStripMenuItem.Caption = "Configure 1096 Print Settings"
        Me.Configure1096PrintSettingsToolStripMenuItem.Checked = False
        Me.Configure1096PrintSettingsToolStripMenuItem.DropDownItems = CType(resources.GetObject("Configure1096PrintSettingsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.Configure1096PrintSettingsToolStripMenuItem.Hint = Nothing
        Me.Configure1096PrintSettingsToolStripMenuItem.Id = 155
        Me.Configure1096PrintSettingsToolStripMenuItem.Name = "Configure1096PrintSettingsToolStripMenuItem"
        Me.Configure1096PrintSettingsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.Configure1096PrintSettingsToolStripMenuItem.Text = "Configure 1096 Print Settings"
        Me.Configure1096PrintSettingsToolStripMenuItem.Visible = True
        '
        'Output1096sToolStripMenuItem
        '
        Me.Output1096sToolStripMenuItem.AccessibleName = "Output1096sToolStripMenuItem"
        Me.Output1096sToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.Output1096sToolStripMenuItem.Caption = "Output 1096's"
        Me.Output1096sToolStripMenuItem.Checked = False
        Me.Output1096sToolStripMenuItem.DropDownItems = CType(resources.GetObject("Output1096sToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.Output1096sToolStripMenuItem.Hint = Nothing
        Me.Output1096sToolStripMenuItem.Id = 156
        Me.Output1096sToolStripMenuItem.Name = "Output1096sToolStripMenuItem"
        Me.Output1096sToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.Output1096sToolStripMenuItem.Text = "Output 1096's"
        Me.Output1096sToolStripMenuItem.Visible = True
        '
        'ImportInvoicesToolStripMenuItem
        '
        Me.ImportInvoicesToolStripMenuItem.AccessibleName = "ImportInvoicesToolStripMenuItem"
        Me.ImportInvoicesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ImportInvoicesToolStripMenuItem.Caption = "Import Invoices"
        Me.ImportInvoicesToolStripMenuItem.Checked = False
        Me.ImportInvoicesToolStripMenuItem.DropDown = Nothing
        Me.ImportInvoicesToolStripMenuItem.DropDownItems = CType(resources.GetObject("ImportInvoicesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ImportInvoicesToolStripMenuItem.Hint = Nothing
        Me.ImportInvoicesToolStripMenuItem.Id = 158
        Me.ImportInvoicesToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ImportNowToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowSpecificationToolStripMenuItem)})
        Me.ImportInvoicesToolStripMenuItem.Name = "ImportInvoicesToolStripMenuItem"
        Me.ImportInvoicesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ImportInvoicesToolStripMenuItem.Text = "Import Invoices"
        Me.ImportInvoicesToolStripMenuItem.Visible = True
        '
        'ImportNowToolStripMenuItem
        '
        Me.ImportNowToolStripMenuItem.AccessibleName = "ImportNowToolStripMenuItem"
        Me.ImportNowToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ImportNowToolStripMenuItem.Caption = "Import Now"
        Me.ImportNowToolStripMenuItem.Checked = False
        Me.ImportNowToolStripMenuItem.DropDownItems = CType(resources.GetObject("ImportNowToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ImportNowToolStripMenuItem.Hint = Nothing
        Me.ImportNowToolStripMenuItem.Id = 159
        Me.ImportNowToolStripMenuItem.Name = "ImportNowToolStripMenuItem"
        Me.ImportNowToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.ImportNowToolStripMenuItem.Text = "Import Now"
        Me.ImportNowToolStripMenuItem.Visible = True
        '
        'ShowSpecificationToolStripMenuItem
        '
        Me.ShowSpecificationToolStripMenuItem.AccessibleName = "ShowSpecificationToolStripMenuItem"
        Me.ShowSpecificationToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ShowSpecificationToolStripMenuItem.Caption = "Show Specification"
        Me.ShowSpecificationToolStripMenuItem.Checked = False
        Me.ShowSpecificationToolStripMenuItem.DropDown = Nothing
        Me.ShowSpecificationToolStripMenuItem.DropDownItems = CType(resources.GetObject("ShowSpecificationToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ShowSpecificationToolStripMenuItem.Hint = Nothing
        Me.ShowSpecificationToolStripMenuItem.Id = 160
        Me.ShowSpecificationToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.XSDToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.XMLToolStripMenuItem)})
        Me.ShowSpecificationToolStripMenuItem.Name = "ShowSpecificationToolStripMenuItem"
        Me.ShowSpecificationToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
    End Sub

End Class
