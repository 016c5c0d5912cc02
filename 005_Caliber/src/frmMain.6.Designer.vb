Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pbEmailDrop.Caption = resources.GetString("pbEmailDrop.Caption")
        Me.pbEmailDrop.Hint = resources.GetString("pbEmailDrop.Hint")
        Me.pbEmailDrop.Id = 353
        Me.pbEmailDrop.ImageOptions.Image = CType(resources.GetObject("pbEmailDrop.ImageOptions.Image"), System.Drawing.Image)
        Me.pbEmailDrop.ImageOptions.LargeImage = CType(resources.GetObject("pbEmailDrop.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.pbEmailDrop.Name = "pbEmailDrop"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 56)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 533)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 28)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 56)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 477)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 56)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 477)
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("database_16x16.png", "images/data/database_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/data/database_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "database_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("bolocalization_16x16.png", "images/business%20objects/bolocalization_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/business%20objects/bolocalization_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "bolocalization_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("delete_16x16.png", "images/edit/delete_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/edit/delete_16x16.png"), 2)
        Me.ImageCollection1.Images.SetKeyName(2, "delete_16x16.png")
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AccessibleName = "sbMainDEL"
        Me.BarStaticItem1.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.BarStaticItem1.Border = CType(0, DevExpress.XtraEditors.Controls.BorderStyles)
        Me.BarStaticItem1.Hint = Nothing
        Me.BarStaticItem1.Id = 0
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AccessibleName = "sbUserDEL"
        Me.BarStaticItem2.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.BarStaticItem2.Border = CType(0, DevExpress.XtraEditors.Controls.BorderStyles)
        Me.BarStaticItem2.Caption = "   Not Logged In"
        Me.BarStaticItem2.Hint = Nothing
        Me.BarStaticItem2.Id = 1
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'pbStatusBar
        '
        Me.pbStatusBar.AccessibleName = "pbMainDEL"
        Me.pbStatusBar.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.pbStatusBar.Edit = Me.RepositoryItemProgressBar1
        Me.pbStatusBar.EditValue = 0
        Me.pbStatusBar.Hint = Nothing
        Me.pbStatusBar.Id = 2
        Me.pbStatusBar.Name = "pbStatusBar"
        Me.pbStatusBar.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.pbStatusBar.Visibility = CType(1, DevExpress.XtraBars.BarItemVisibility)
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.AccessibleName = "ToolStripStatusLabel1"
        Me.BarStaticItem3.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.BarStaticItem3.Border = CType(0, DevExpress.XtraEditors.Controls.BorderStyles)
        Me.BarStaticItem3.Hint = "Connection Status"
        Me.BarStaticItem3.Id = 3
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarStaticItem4
        '
        Me.BarStaticItem4.AccessibleName = "sbConnImageDEL"
        Me.BarStaticItem4.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.BarStaticItem4.Border = CType(0, DevExpress.XtraEditors.Controls.BorderStyles)
        Me.BarStaticItem4.Caption = " "
        Me.BarStaticItem4.Hint = Nothing
        Me.BarStaticItem4.Id = 4
        Me.BarStaticItem4.Name = "BarStaticItem4"
        Me.BarStaticItem4.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'mniEnableSnapping
        '
        Me.mniEnableSnapping.AccessibleName = "mniEnableSnapping"
        Me.mniEnableSnapping.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.mniEnableSnapping.Caption = "Snap Toolboxes"
        Me.mniEnableSnapping.Checked = False
        Me.mniEnableSnapping.DropDownItems = CType(resources.GetObject("mniEnableSnapping.DropDownItems"), System.Collections.ArrayList)
        Me.mniEnableSnapping.Hint = Nothing
        Me.mniEnableSnapping.Id = 80
        Me.mniEnableSnapping.Name = "mniEnableSnapping"
        Me.mniEnableSnapping.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.mniEnableSnapping.Text = "Snap Toolboxes"
        Me.mniEnableSnapping.Visible = True
        '
        'VendorCreditsToolStripMenuItem
        '
        Me.VendorCreditsToolStripMenuItem.AccessibleName = "VendorCreditsToolStripMenuItem"
        Me.VendorCreditsToolStripMenuItem.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.VendorCreditsToolStripMenuItem.Caption = "Vendor Credits"
        Me.VendorCreditsToolStripMenuItem.Checked = False
        Me.VendorCreditsToolStripMenuItem.DropDownItems = CType(resources.GetObject("VendorCreditsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.VendorCreditsToolStripMenuItem.Hint = Nothing
        Me.VendorCreditsToolStripMenuItem.Id = 157
        Me.VendorCreditsToolStripMenuItem.Name = "VendorCreditsToolStripMenuItem"
        Me.VendorCreditsToolStripMenuItem.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.VendorCreditsToolStripMenuItem.Text = "Vendor Credits"
        Me.VendorCreditsToolStripMenuItem.Visible = True
        '
        'ImportIColligoChargesToolStripMenuItem
        '
        Me.ImportIColligoChargesToolStripMenuItem.AccessibleName = "ImportIColligoChargesToolStripMenuItem"
        Me.ImportIColligoChargesToolStripMenuItem.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.ImportIColligoChargesToolStripMenuItem.Caption = "Import iColligo Charges"
        Me.ImportIColligoChargesToolStripMenuItem.Checked = False
        Me.ImportIColligoChargesToolStripMenuItem.DropDownItems = CType(resources.GetObject("ImportIColligoChargesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ImportIColligoChargesToolStripMenuItem.Hint = Nothing
        Me.ImportIColligoChargesToolStripMenuItem.Id = 192
        Me.ImportIColligoChargesToolStripMenuItem.Name = "ImportIColligoChargesToolStripMenuItem"
        Me.ImportIColligoChargesToolStripMenuItem.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.ImportIColligoChargesToolStripMenuItem.Text = "Import iColligo Charges"
        Me.ImportIColligoChargesToolStripMenuItem.Visible = True
        '
        'TESTToolStripMenuItem
        '
        Me.TESTToolStripMenuItem.AccessibleName = "TESTToolStripMenuItem"
        Me.TESTToolStripMenuItem.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.TESTToolStripMenuItem.Caption = "TEST"
        Me.TESTToolStripMenuItem.Checked = False
        Me.TESTToolStripMenuItem.DropDownItems = CType(resources.GetObject("TESTToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.TESTToolStripMenuItem.Hint = Nothing
        Me.TESTToolStripMenuItem.Id = 196
        Me.TESTToolStripMenuItem.Name = "TESTToolStripMenuItem"
        Me.TESTToolStripMenuItem.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.TESTToolStripMenuItem.Text = "TEST"
        Me.TESTToolStripMenuItem.Visible = True
        '
        'EnterNewVersionToolStripMenuItem
        '
        Me.EnterNewVersionToolStripMenuItem.AccessibleName = "EnterNewVersionToolStripMenuItem"
        Me.EnterNewVersionToolStripMenuItem.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.EnterNewVersionToolStripMenuItem.Caption = "Enter New Version"
        Me.EnterNewVersionToolStripMenuItem.Checked = False
        Me.EnterNewVersionToolStripMenuItem.DropDownItems = CType(resources.GetObject("EnterNewVersionToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.EnterNewVersionToolStripMenuItem.Hint = Nothing
        Me.EnterNewVersionToolStripMenuItem.Id = 265
        Me.EnterNewVersionToolStripMenuItem.Name = "EnterNewVersionToolStripMenuItem"
        Me.EnterNewVersionToolStripMenuItem.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.EnterNewVersionToolStripMenuItem.Text = "Enter New Version"
        Me.EnterNewVersionToolStripMenuItem.Visible = True
        '
        'TestToolStripMenuItem1
        '
        Me.TestToolStripMenuItem1.AccessibleName = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.TestToolStripMenuItem1.Caption = "Test"
        Me.TestToolStripMenuItem1.Checked = False
        Me.TestToolStripMenuItem1.DropDownItems = CType(resources.GetObject("TestToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.TestToolStripMenuItem1.Hint = Nothing
        Me.TestToolStripMenuItem1.Id = 279
        Me.TestToolStripMenuItem1.Name = "TestToolStripMenuItem1"
        Me.TestToolStripMenuItem1.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.TestToolStripMenuItem1.Text = "Test"
        Me.TestToolStripMenuItem1.Visible = True
        '
        'SupportWebsiteHelpToolStripMenuItem
        '
        Me.SupportWebsiteHelpToolStripMenuItem.AccessibleName = "SupportWebsiteHelpToolStripMenuItem"
        Me.SupportWebsiteHelpToolStripMenuItem.Alignment = CType(1, DevExpress.XtraBars.BarItemLinkAlignment)
        Me.SupportWebsiteHelpToolStripMenuItem.Caption = "Support Website Help"
        Me.SupportWebsiteHelpToolStripMenuItem.Checked = False
        Me.SupportWebsiteHelpToolStripMenuItem.DropDownItems = CType(resources.GetObject("SupportWebsiteHelpToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.SupportWebsiteHelpToolStripMenuItem.Hint = Nothing
        Me.SupportWebsiteHelpToolStripMenuItem.Id = 283
        Me.SupportWebsiteHelpToolStripMenuItem.Name = "SupportWebsiteHelpToolStripMenuItem"
        Me.SupportWebsiteHelpToolStripMenuItem.PaintStyle = CType(1, DevExpress.XtraBars.BarItemPaintStyle)
        Me.SupportWebsiteHelpToolStripMenuItem.Text = "Support Website Help"
        Me.SupportWebsiteHelpToolStripMenuItem.Visible = True
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Seasonal"
        Me.BarButtonItem1.Id = 292
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'Seasonal
        '
        Me.Seasonal.ActAsDropDown = True
        Me.Seasonal.ButtonStyle = CType(1, DevExpress.XtraBars.BarButtonStyle)
        Me.Seasonal.Caption = "Seasonal"
        Me.Seasonal.Id = 293
        Me.Seasonal.Name = "Seasonal"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemButtonEdit1
        Me.BarEditItem1.Id = 354
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'BarLargeButtonItem1
        '
        Me.BarLargeButtonItem1.Caption = "BarLargeButtonItem1"
        Me.BarLargeButtonItem1.Id = 355
        Me.BarLargeButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarLargeButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarLargeButtonItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarLargeButtonItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Id = 386
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "Configure AP Default Payment Accounts"
        Me.BarSubItem8.Id = 396
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'BarToolbarsListItem1
        '
        Me.BarToolbarsListItem1.Caption = "Master AP Workflow"
        Me.BarToolbarsListItem1.Id = 420
        Me.BarToolbarsListItem1.Name = "BarToolbarsListItem1"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "AP Workflow Master"
        Me.BarSubItem9.Id = 421
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'BarHeaderItem1
        '
        Me.BarHeaderItem1.Caption = "BarHeaderItem1"
        Me.BarHeaderItem1.Id = 428
        Me.BarHeaderItem1.Name = "BarHeaderItem1"
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "Community Manager QR Code"
        Me.BarSubItem10.Id = 470
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'BarToolbarsListItem2
        '
        Me.BarToolbarsListItem2.Caption = "BarToolbarsListItem2"
        Me.BarToolbarsListItem2.Id = 471
        Me.BarToolbarsListItem2.Name = "BarToolbarsListItem2"
        '
        'mniCommunityManagerQRCode
        '
        Me.mniCommunityManagerQRCode.Caption = "Community Manager QR Code"
        Me.mniCommunityManagerQRCode.Id = 472
        Me.mniCommunityManagerQRCode.Name = "mniCommunityManagerQRCode"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 10000
        '
        'bbiMCBCClientList
        '
        Me.bbiMCBCClientList.ButtonStyle = CType(2, DevExpress.XtraBars.BarButtonStyle)
        Me.bbiMCBCClientList.Caption = "Client List"
        Me.bbiMCBCClientList.Checked = False
        Me.bbiMCBCClientList.DropDownItems = CType(resources.GetObject("bbiMCBCClientList.DropDownItems"), System.Collections.ArrayList)
        Me.bbiMCBCClientList.Id = 430
        Me.bbiMCBCClientList.Name = "bbiMCBCClientList"
        Me.bbiMCBCClientList.Text = "Client List"
        Me.bbiMCBCClientList.Visibility = CType(1, DevExpress.XtraBars.BarItemVisibility)
        Me.bbiMCBCClientList.Visible = False
        '
        'CompMgmtToolStripMenuItem1
        '
        Me.CompMgmtToolStripMenuItem1.Checked = False
        Me.CompMgmtToolStripMenuItem1.DropDownItems = CType(resources.GetObject("CompMgmtToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.CompMgmtToolStripMenuItem1.Name = "CompMgmtToolStripMenuItem1"
        Me.CompMgmtToolStripMenuItem1.Text = ""
        Me.CompMgmtToolStripMenuItem1.Visible = True
        '
        'SeparatorToolStripMenuItem1
        '
        Me.SeparatorToolStripMenuItem1.Name = "SeparatorToolStripMenuItem1"
        Me.SeparatorToolStripMenuItem1.Size = New System.Drawing.Size(6, 6)
        '
        'SeparatorToolStripSeparator2
        '
        Me.SeparatorToolStripSeparator2.Name = "SeparatorToolStripSeparator2"
        Me.SeparatorToolStripSeparator2.Size = New System.Drawing.Size(6, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(6, 6)
        '
        'SeparatorToolStripSeparator1
        '
        Me.SeparatorToolStripSeparator1.Name = "SeparatorToolStripSeparator1"
        Me.SeparatorToolStripSeparator1.Size = New System.Drawing.Size(6, 6)
        '
        'imglLocks
        '
        Me.imglLocks.ImageStream = CType(resources.GetObject("imglLocks.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglLocks.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.imglLocks.Images.SetKeyName(0, "Unlock.bmp")
        Me.imglLocks.Images.SetKeyName(1, "Lock.bmp")
        '
        'bwACH
        '
        Me.bwACH.WorkerReportsProgress = True
        Me.bwACH.WorkerSupportsCancellation = True
        '
        'bwWait
        '
        Me.bwWait.WorkerSupportsCancellation = True
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'bwOutgoingACH
        '
        Me.bwOutgoingACH.WorkerSupportsCancellation = True
        '
        'devAlert
        '
        Me.devAlert.AllowHotTrack = False
        Me.devAlert.AutoFormDelay = 15000
        Me.devAlert.AutoHeight = True
        Me.devAlert.FormMaxCount = 7
        Me.devAlert.FormShowingEffect = CType(6, DevExpress.XtraBars.Alerter.AlertFormShowingEffect)
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'PopupMenu2
        '
        Me.PopupMenu2.Manager = Me.BarManager1
        Me.PopupMenu2.Name = "PopupMenu2"
        '
        'bwInterest
        '
        Me.bwInterest.WorkerReportsProgress = True
        Me.bwInterest.WorkerSupportsCancellation = True
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmMain.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.LookAndFeel.SkinName = "Visual Studio 2013 Blue"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caliber v0.99.00"
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdminMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountingMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ManagementMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportGroupMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertsMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolsMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HelpMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
