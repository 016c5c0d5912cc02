Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClient))
        Me.tpSecurity.Appearance.PageClient.Options.UseBackColor = True
        Me.tpSecurity.Controls.Add(Me.llOneWayEncryption)
        Me.tpSecurity.Controls.Add(Me.Label9)
        Me.tpSecurity.Controls.Add(Me.Label8)
        Me.tpSecurity.Controls.Add(Me.btnOverwritePasswords)
        Me.tpSecurity.Controls.Add(Me.Label1)
        Me.tpSecurity.Controls.Add(Me.btnGenerateUIDPWD)
        Me.tpSecurity.Controls.Add(Me.Label58)
        Me.tpSecurity.Name = "tpSecurity"
        Me.tpSecurity.Size = New System.Drawing.Size(754, 443)
        Me.tpSecurity.Text = "Username && Passwords"
        '
        'llOneWayEncryption
        '
        Me.llOneWayEncryption.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llOneWayEncryption.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llOneWayEncryption.LinkColor = System.Drawing.Color.Empty
        Me.llOneWayEncryption.Location = New System.Drawing.Point(92, 130)
        Me.llOneWayEncryption.Name = "llOneWayEncryption"
        Me.llOneWayEncryption.Size = New System.Drawing.Size(44, 13)
        Me.llOneWayEncryption.TabIndex = 29
        Me.llOneWayEncryption.TabStop = True
        Me.llOneWayEncryption.Text = "click here"
        Me.llOneWayEncryption.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.DarkRed
        Me.Label9.Location = New System.Drawing.Point(8, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(425, 129)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.DarkRed
        Me.Label8.Location = New System.Drawing.Point(11, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(422, 16)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "*** NOTE ***"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnOverwritePasswords
        '
        Me.btnOverwritePasswords.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnOverwritePasswords.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOverwritePasswords.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.ImageKey = ""
        Me.btnOverwritePasswords.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOverwritePasswords.Location = New System.Drawing.Point(466, 383)
        Me.btnOverwritePasswords.Name = "btnOverwritePasswords"
        Me.btnOverwritePasswords.Size = New System.Drawing.Size(207, 23)
        Me.btnOverwritePasswords.TabIndex = 7
        Me.btnOverwritePasswords.Text = "Overwrite Passwords Only"
        Me.btnOverwritePasswords.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverwritePasswords.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOverwritePasswords.UseVisualStyleBackColor = False
        Me.btnOverwritePasswords.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(463, 248)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 82)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.Visible = False
        '
        'btnGenerateUIDPWD
        '
        Me.btnGenerateUIDPWD.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnGenerateUIDPWD.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerateUIDPWD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.ImageKey = ""
        Me.btnGenerateUIDPWD.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnGenerateUIDPWD.Location = New System.Drawing.Point(466, 333)
        Me.btnGenerateUIDPWD.Name = "btnGenerateUIDPWD"
        Me.btnGenerateUIDPWD.Size = New System.Drawing.Size(207, 27)
        Me.btnGenerateUIDPWD.TabIndex = 4
        Me.btnGenerateUIDPWD.Text = "Generate Usernames and Passwords"
        Me.btnGenerateUIDPWD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateUIDPWD.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGenerateUIDPWD.UseVisualStyleBackColor = False
        Me.btnGenerateUIDPWD.Visible = False
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(463, 248)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(269, 82)
        Me.Label58.TabIndex = 5
        Me.Label58.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.btnEnableCheckbox)
        Me.Panel3.Controls.Add(Me.chkUseCaliberWeb2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(958, 32)
        Me.Panel3.TabIndex = 6
        '
        'btnEnableCheckbox
        '
        Me.btnEnableCheckbox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnableCheckbox.Enabled = False
        Me.btnEnableCheckbox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnableCheckbox.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnableCheckbox.ImageKey = ""
        Me.btnEnableCheckbox.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEnableCheckbox.Location = New System.Drawing.Point(290, 5)
        Me.btnEnableCheckbox.Name = "btnEnableCheckbox"
        Me.btnEnableCheckbox.Size = New System.Drawing.Size(205, 23)
        Me.btnEnableCheckbox.TabIndex = 1
        Me.btnEnableCheckbox.Text = "Enable Turning Caliber Portal On/Off"
        Me.btnEnableCheckbox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnableCheckbox.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnableCheckbox.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEnableCheckbox.UseVisualStyleBackColor = False
        '
        'chkUseCaliberWeb2
        '
        Me.chkUseCaliberWeb2.AutoCheck = False
        Me.chkUseCaliberWeb2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCaliberWeb2.Enabled = False
        Me.chkUseCaliberWeb2.Location = New System.Drawing.Point(4, 9)
        Me.chkUseCaliberWeb2.Name = "chkUseCaliberWeb2"
        Me.chkUseCaliberWeb2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseCaliberWeb2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCaliberWeb2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUseCaliberWeb2.Properties.AutoHeight = False
        Me.chkUseCaliberWeb2.Properties.Caption = "This client is using Caliber Portal (charges may apply)"
        Me.chkUseCaliberWeb2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCaliberWeb2.Size = New System.Drawing.Size(273, 19)
        Me.chkUseCaliberWeb2.TabIndex = 0
        Me.chkUseCaliberWeb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCaliberWeb2.UseVisualStyleBackColor = False
        '
        'frmCaliberWebClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 636)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("frmCaliberWebClient.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(960, 668)
        Me.Name = "frmCaliberWebClient"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Caliber Portal Client Settings"
        Me.cmnuLinks.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.cmnuURL.ResumeLayout(False)
        Me.cmnuFiles.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpSettings.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.btnOpenWizard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUseGlobalEmailSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEmail.ResumeLayout(False)
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailOther.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstContactGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlC.ResumeLayout(False)
        Me.pnlC.PerformLayout()
        CType(Me.chkArcNotifyMgmtCo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArcNotifyMgmtCo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHAllowManual.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHAllowManual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHAllowDistribution.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHAllowDistribution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCNotifications.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCNotifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCArchitectural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCArchitectural, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCProfileDisplayName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCProfileDisplayName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCServiceRequest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCServiceRequest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtACHNotice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuACHNotice.ResumeLayout(False)
        CType(Me.chkCProfileMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCProfileMailingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCWebLinks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCWebLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCMaintenance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCDocuments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCompliance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCompliance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCAccounting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCACHSetup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCACHSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCC.ResumeLayout(False)
        CType(Me.chkCCNotifications.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCNotifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCArchitectural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCArchitectural, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnInvoiceSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCServiceRequest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCServiceRequest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCWebLinks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCWebLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCMaintenance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCInvoices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCDocuments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCDelinquency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCDelinquency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCCompliance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCCompliance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPaymentOptions.ResumeLayout(False)
        Me.tpPaymentOptions.PerformLayout()
        Me.tpDocuments.ResumeLayout(False)
        Me.tpDocuments.PerformLayout()
        CType(Me.SplitContainerControl1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerControl1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.tlDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDocs.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLinks.ResumeLayout(False)
        Me.tpLinks.PerformLayout()
        CType(Me.SplitContainerControl2.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerControl2.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.tlLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDirectoryListing.ResumeLayout(False)
        Me.tpDirectoryListing.PerformLayout()
        Me.scDirectory.Panel1.ResumeLayout(False)
        Me.scDirectory.Panel2.ResumeLayout(False)
        CType(Me.scDirectory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scDirectory.ResumeLayout(False)
        Me.pnlDLCC.ResumeLayout(False)
        Me.pnlDLCC.PerformLayout()
        CType(Me.chkDLCCOwnersCanView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCOwnersCanView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCWLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCWLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDLContactGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDLContactGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCCOrderBy3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCCOrderBy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCCOrderBy2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCCOrderBy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCCOrderBy1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCCOrderBy1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCCDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCCUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDateRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstDLCCOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCPhoto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLCCAddress.ResumeLayout(False)
        CType(Me.chkDLCCOneLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCOneLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCZipCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCZipCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCLotNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCLotNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCUnitNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCAddress2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCAddress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDesc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDesc3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDesc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDesc2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDesc1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCDesc1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLC.ResumeLayout(False)
        Me.pnlDLC.PerformLayout()
        CType(Me.cboCOrderBy3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstDLCOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLCPeople.ResumeLayout(False)
        CType(Me.chkDLCSplitSpouse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCSplitSpouse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCThirdParties.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCThirdParties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCAllOtherOccupants.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCAllOtherOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCPrimaryOccupant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCPrimaryOccupant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCAllOtherOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCAllOtherOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCPrimaryOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCPrimaryOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCPhone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.chkDLCName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLCMailingAddress.ResumeLayout(False)
        CType(Me.chkDLCMailingOneLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingOneLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingZipCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingZipCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingUnitNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLCUnitAddress.ResumeLayout(False)
        CType(Me.chkDLCUnitOneLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitOneLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitZipCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitZipCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitLotNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitLotNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitUnitNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitAddress2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitAddress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCUnitAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCDesc3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCDesc3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCDesc2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCDesc2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCDesc1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCDesc1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCOwnersCanView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCOwnersCanView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSecurity.ResumeLayout(False)
        Me.tpSecurity.PerformLayout()
        CType(Me.btnOverwritePasswords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenerateUIDPWD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.btnEnableCheckbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCaliberWeb2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCaliberWeb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
