Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebMaster))
        Me.chkDLCDesc3.TabIndex = 46
        Me.chkDLCDesc3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc3.UseVisualStyleBackColor = False
        Me.chkDLCDesc3.Visible = False
        '
        'chkDLCDesc2
        '
        Me.chkDLCDesc2.AutoCheck = False
        Me.chkDLCDesc2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc2.Location = New System.Drawing.Point(429, 366)
        Me.chkDLCDesc2.Name = "chkDLCDesc2"
        Me.chkDLCDesc2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCDesc2.Properties.Appearance.Options.UseFont = True
        Me.chkDLCDesc2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCDesc2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCDesc2.Properties.AutoHeight = False
        Me.chkDLCDesc2.Properties.Caption = "DESC"
        Me.chkDLCDesc2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc2.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCDesc2.TabIndex = 45
        Me.chkDLCDesc2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc2.UseVisualStyleBackColor = False
        Me.chkDLCDesc2.Visible = False
        '
        'chkDLCDesc1
        '
        Me.chkDLCDesc1.AutoCheck = False
        Me.chkDLCDesc1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc1.Location = New System.Drawing.Point(429, 321)
        Me.chkDLCDesc1.Name = "chkDLCDesc1"
        Me.chkDLCDesc1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCDesc1.Properties.Appearance.Options.UseFont = True
        Me.chkDLCDesc1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCDesc1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCDesc1.Properties.AutoHeight = False
        Me.chkDLCDesc1.Properties.Caption = "DESC"
        Me.chkDLCDesc1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc1.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCDesc1.TabIndex = 44
        Me.chkDLCDesc1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc1.UseVisualStyleBackColor = False
        '
        'chkDLC
        '
        Me.chkDLC.AutoCheck = False
        Me.chkDLC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLC.Location = New System.Drawing.Point(3, 3)
        Me.chkDLC.Name = "chkDLC"
        Me.chkDLC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLC.Properties.AutoHeight = False
        Me.chkDLC.Properties.Caption = "Contacts (displays OWNER/CONTACT directory in Board area)"
        Me.chkDLC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLC.Size = New System.Drawing.Size(427, 19)
        Me.chkDLC.TabIndex = 1
        Me.chkDLC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLC.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "page_white_database.png")
        Me.ImageList1.Images.SetKeyName(1, "folder.png")
        Me.ImageList1.Images.SetKeyName(2, "ZoomHS.png")
        '
        'colLinkType
        '
        Me.colLinkType.HeaderText = "Link Type"
        Me.colLinkType.MinimumWidth = 70
        Me.colLinkType.Name = "colLinkType"
        Me.colLinkType.ReadOnly = True
        Me.colLinkType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLinkType.Width = 70
        '
        'colLinkText
        '
        Me.colLinkText.HeaderText = "Text"
        Me.colLinkText.Name = "colLinkText"
        Me.colLinkText.ReadOnly = True
        Me.colLinkText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLinkText.Width = 35
        '
        'colLinkURL
        '
        Me.colLinkURL.HeaderText = "URL"
        Me.colLinkURL.Name = "colLinkURL"
        Me.colLinkURL.ReadOnly = True
        Me.colLinkURL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLinkURL.Width = 32
        '
        'colLinkID
        '
        Me.colLinkID.HeaderText = ""
        Me.colLinkID.Name = "colLinkID"
        Me.colLinkID.ReadOnly = True
        Me.colLinkID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLinkID.Visible = False
        Me.colLinkID.Width = 5
        '
        'colDocTitle
        '
        Me.colDocTitle.HeaderText = "Document Name"
        Me.colDocTitle.MinimumWidth = 110
        Me.colDocTitle.Name = "colDocTitle"
        Me.colDocTitle.ReadOnly = True
        Me.colDocTitle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDocTitle.Width = 110
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 37
        '
        'colDocSize
        '
        Me.colDocSize.HeaderText = "Size"
        Me.colDocSize.Name = "colDocSize"
        Me.colDocSize.ReadOnly = True
        Me.colDocSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDocSize.Width = 32
        '
        'Column1
        '
        Me.Column1.HeaderText = "Upload Date"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 72
        '
        'Column2
        '
        Me.Column2.HeaderText = "Uploaded By"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 73
        '
        'colWeb
        '
        Me.colWeb.HeaderText = "Web"
        Me.colWeb.MinimumWidth = 25
        Me.colWeb.Name = "colWeb"
        Me.colWeb.ReadOnly = True
        Me.colWeb.Width = 35
        '
        'colResale
        '
        Me.colResale.HeaderText = "Resale"
        Me.colResale.MinimumWidth = 25
        Me.colResale.Name = "colResale"
        Me.colResale.ReadOnly = True
        Me.colResale.Width = 45
        '
        'colWebDocID
        '
        Me.colWebDocID.HeaderText = ""
        Me.colWebDocID.Name = "colWebDocID"
        Me.colWebDocID.ReadOnly = True
        Me.colWebDocID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWebDocID.Visible = False
        Me.colWebDocID.Width = 5
        '
        'ofd1
        '
        Me.ofd1.Filter = "All files (*.*)|*.*"
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 30
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 30
        '
        'frmCaliberWebMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 601)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(886, 640)
        Me.Name = "frmCaliberWebMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Caliber Portal Master Configuration"
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpClients.ResumeLayout(False)
        CType(Me.dgClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.tpSettings.ResumeLayout(False)
        Me.tpSettings.PerformLayout()
        CType(Me.pnlC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlC.ResumeLayout(False)
        Me.pnlC.PerformLayout()
        CType(Me.chkNotifyMgmtCo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotifyMgmtCo, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkCACHSetup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCACHSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCompliance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCompliance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCAccounting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEmail.ResumeLayout(False)
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailOther.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEmailOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFullScreen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFullScreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCC.ResumeLayout(False)
        CType(Me.chkCCNotifications.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCNotifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCArchitectural.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCCArchitectural, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkAllowAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPaymentOptions.ResumeLayout(False)
        Me.tpPaymentOptions.PerformLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.pnlProviders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDocuments.ResumeLayout(False)
        Me.tpDocuments.PerformLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.tlDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDocs.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuFiles.ResumeLayout(False)
        CType(Me.gvDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.chkAlphaOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlphaOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.tpLinks.ResumeLayout(False)
        Me.tpLinks.PerformLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.tlLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLinks.ResumeLayout(False)
        CType(Me.gcLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuURL.ResumeLayout(False)
        CType(Me.gvLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tpDirectoryListing.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.pnlDLCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLCC.ResumeLayout(False)
        Me.pnlDLCC.PerformLayout()
        CType(Me.chkDLCCOwnersCanView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCCOwnersCanView, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.pnlDLCCAddress, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.pnlDLC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDLC.ResumeLayout(False)
        Me.pnlDLC.PerformLayout()
        CType(Me.chkDLCOwnersCanView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCOwnersCanView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCOrderBy1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstDLCOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlDLCPeople, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.Panel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.chkDLCName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlDLCMailingAddress, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkDLCMailingLotNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingLotNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingUnitNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLCMailingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlDLCUnitAddress, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkDLC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDLC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
