namespace EmailFormsLibrary.Controls
{
    partial class ucAttachment
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ucAttachment));
            this.imgMain = new DevExpress.XtraEditors.PictureEdit();
            this.btnMenu = new DevExpress.XtraEditors.SimpleButton();
            this.lblFilename = new DevExpress.XtraEditors.LabelControl();
            this.lblSize = new DevExpress.XtraEditors.LabelControl();
            this.components = new System.ComponentModel.Container();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.barOpenAttachment = new DevExpress.XtraBars.BarButtonItem();
            this.barRemoveAttachment = new DevExpress.XtraBars.BarButtonItem();
            this.barRename = new DevExpress.XtraBars.BarButtonItem();
            this.cmnuAttachment = new DevExpress.XtraBars.PopupMenu(this.components);
            this.fileImageList = new DevExpress.Utils.ImageCollection(this.components);
            this.dpiAwareImageCollection1 = new DevExpress.Utils.DPIAwareImageCollection(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.imgMain.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmnuAttachment)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.fileImageList)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dpiAwareImageCollection1)).BeginInit();
            this.SuspendLayout();
            // 
            // imgMain
            // 
            this.imgMain.Dock = System.Windows.Forms.DockStyle.Left;
            this.imgMain.Location = new System.Drawing.Point(0, 0);
            this.imgMain.Name = "imgMain";
            this.imgMain.Properties.AllowFocused = false;
            this.imgMain.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.imgMain.Properties.Appearance.Options.UseBackColor = true;
            this.imgMain.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.imgMain.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto;
            this.imgMain.Size = new System.Drawing.Size(40, 40);
            this.imgMain.TabIndex = 0;
            this.imgMain.DoubleClick += new System.EventHandler(this.ucAttachment_DoubleClick);
            this.imgMain.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ucAttachment_MouseClick);
            // 
            // btnMenu
            // 
            this.btnMenu.AllowFocus = false;
            this.btnMenu.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.btnMenu.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnMenu.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnMenu.ImageOptions.Image")));
            this.btnMenu.Location = new System.Drawing.Point(179, 0);
            this.btnMenu.Name = "btnMenu";
            this.btnMenu.Size = new System.Drawing.Size(21, 40);
            this.btnMenu.TabIndex = 1;
            this.btnMenu.Click += new System.EventHandler(this.btnMenu_Click);
            this.btnMenu.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ucAttachment_MouseClick);
            // 
            // lblFilename
            // 
            this.lblFilename.AutoEllipsis = true;
            this.lblFilename.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblFilename.Location = new System.Drawing.Point(43, 4);
            this.lblFilename.Name = "lblFilename";
            this.lblFilename.Size = new System.Drawing.Size(130, 13);
            this.lblFilename.TabIndex = 2;
            this.lblFilename.Text = "lblFilename";
            this.lblFilename.DoubleClick += new System.EventHandler(this.ucAttachment_DoubleClick);
            this.lblFilename.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ucAttachment_MouseClick);
            // 
            // lblSize
            // 
            this.lblSize.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblSize.Location = new System.Drawing.Point(43, 21);
            this.lblSize.Name = "lblSize";
            this.lblSize.Size = new System.Drawing.Size(130, 13);
            this.lblSize.TabIndex = 3;
            this.lblSize.Text = "lblSize";
            this.lblSize.DoubleClick += new System.EventHandler(this.ucAttachment_DoubleClick);
            this.lblSize.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ucAttachment_MouseClick);
            // 
            // imageList1
            // 
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.imageList1.ImageSize = new System.Drawing.Size(32, 32);
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // barManager1
            // 
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.barOpenAttachment,
            this.barRemoveAttachment,
            this.barRename});
            this.barManager1.MaxItemId = 3;
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barManager1;
            this.barDockControlTop.Size = new System.Drawing.Size(200, 0);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 40);
            this.barDockControlBottom.Manager = this.barManager1;
            this.barDockControlBottom.Size = new System.Drawing.Size(200, 0);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 0);
            this.barDockControlLeft.Manager = this.barManager1;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 40);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(200, 0);
            this.barDockControlRight.Manager = this.barManager1;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 40);
            // 
            // barOpenAttachment
            // 
            this.barOpenAttachment.Caption = "Open";
            this.barOpenAttachment.Id = 0;
            this.barOpenAttachment.ItemAppearance.Normal.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
            this.barOpenAttachment.ItemAppearance.Normal.Options.UseFont = true;
            this.barOpenAttachment.Name = "barOpenAttachment";
            this.barOpenAttachment.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barOpenAttachment_ItemClick);
            // 
            // barRemoveAttachment
            // 
            this.barRemoveAttachment.Caption = "Remove Attachment";
            this.barRemoveAttachment.Id = 1;
            this.barRemoveAttachment.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barRemoveAttachment.ImageOptions.Image")));
            this.barRemoveAttachment.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("barRemoveAttachment.ImageOptions.LargeImage")));
            this.barRemoveAttachment.Name = "barRemoveAttachment";
            this.barRemoveAttachment.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barRemoveAttachment_ItemClick);
            // 
            // barRename
            // 
            this.barRename.Caption = "Rename";
            this.barRename.Id = 2;
            this.barRename.Name = "barRename";
            this.barRename.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barRename_ItemClick);
            // 
            // cmnuAttachment
            // 
            this.cmnuAttachment.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.barOpenAttachment),
            new DevExpress.XtraBars.LinkPersistInfo(this.barRemoveAttachment),
            new DevExpress.XtraBars.LinkPersistInfo(this.barRename)});
            this.cmnuAttachment.Manager = this.barManager1;
            this.cmnuAttachment.Name = "cmnuAttachment";
            // 
            // fileImageList
            // 
            this.fileImageList.ImageSize = new System.Drawing.Size(32, 32);
            this.fileImageList.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("fileImageList.ImageStream")));
            this.fileImageList.Images.SetKeyName(0, "Unknown.png");
            this.fileImageList.Images.SetKeyName(1, "PDF.png");
            this.fileImageList.Images.SetKeyName(2, "Text.png");
            this.fileImageList.Images.SetKeyName(3, "Word.png");
            this.fileImageList.Images.SetKeyName(4, "Excel.png");
            this.fileImageList.Images.SetKeyName(5, "Powerpoint.png");
            this.fileImageList.Images.SetKeyName(6, "Image.png");
            this.fileImageList.Images.SetKeyName(7, "Zip.png");
            this.fileImageList.Images.SetKeyName(8, "Video.png");
            this.fileImageList.Images.SetKeyName(9, "Config.png");
            // 
            // dpiAwareImageCollection1
            // 
            this.dpiAwareImageCollection1.Stream = ((DevExpress.Utils.DPIAwareImageCollectionStreamer)(resources.GetObject("dpiAwareImageCollection1.Stream")));
            // 
            // ucAttachment
            // 
            this.Appearance.BackColor = System.Drawing.Color.White;
            this.Appearance.BorderColor = System.Drawing.Color.Red;
            this.Appearance.Options.UseBackColor = true;
            this.Appearance.Options.UseBorderColor = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Controls.Add(this.lblSize);
            this.Controls.Add(this.lblFilename);
            this.Controls.Add(this.btnMenu);
            this.Controls.Add(this.imgMain);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "ucAttachment";
            this.Size = new System.Drawing.Size(200, 40);
            this.DoubleClick += new System.EventHandler(this.ucAttachment_DoubleClick);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ucAttachment_KeyDown);
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.ucAttachment_KeyUp);
            this.MouseClick += new System.Windows.Forms.MouseEventHandler(this.ucAttachment_MouseClick);
            ((System.ComponentModel.ISupportInitialize)(this.imgMain.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmnuAttachment)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.fileImageList)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dpiAwareImageCollection1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraEditors.PictureEdit imgMain;
        private DevExpress.XtraEditors.SimpleButton btnMenu;
        private DevExpress.XtraEditors.LabelControl lblFilename;
        private DevExpress.XtraEditors.LabelControl lblSize;
        private System.Windows.Forms.ImageList imageList1;
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.BarButtonItem barOpenAttachment;
        private DevExpress.XtraBars.BarButtonItem barRemoveAttachment;
        private DevExpress.XtraBars.PopupMenu cmnuAttachment;
        private DevExpress.XtraBars.BarButtonItem barRename;
        private DevExpress.Utils.ImageCollection fileImageList;
        private DevExpress.Utils.DPIAwareImageCollection dpiAwareImageCollection1;
    }
}
