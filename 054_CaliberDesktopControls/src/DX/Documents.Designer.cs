namespace Caliber.Desktop.Controls.DX
{
    partial class Documents
    {
        private System.ComponentModel.IContainer components;
        private ControlsLib.BMDataGridView gcDocuments;
        private DevExpress.XtraGrid.Views.Grid.GridView gvDocuments;
        private DevExpress.XtraEditors.SimpleButton btnAddNewDocument;
        private DevExpress.XtraBars.BarManager barManager;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.PopupMenu popupMenu;
        private DevExpress.XtraBars.Bar bar2;
        private DevExpress.XtraBars.BarStaticItem bsiDocCount;
        private DevExpress.XtraBars.BarButtonItem bbiAddNew;
        private DevExpress.XtraBars.BarButtonItem bbiEdit;
        private DevExpress.XtraBars.BarButtonItem bbiDelete;
        private DevExpress.XtraBars.BarButtonItem bbiPaste;
        private DevExpress.XtraEditors.LabelControl lblDocumentHeader;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            DevExpress.XtraGrid.GridLevelNode gridLevelNode1 = new DevExpress.XtraGrid.GridLevelNode();
            this.gcDocuments = new ControlsLib.BMDataGridView();
            this.gvDocuments = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.btnAddNewDocument = new DevExpress.XtraEditors.SimpleButton();
            this.barManager = new DevExpress.XtraBars.BarManager(this.components);
            this.bar2 = new DevExpress.XtraBars.Bar();
            this.bsiDocCount = new DevExpress.XtraBars.BarStaticItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.bbiAddNew = new DevExpress.XtraBars.BarButtonItem();
            this.bbiEdit = new DevExpress.XtraBars.BarButtonItem();
            this.bbiDelete = new DevExpress.XtraBars.BarButtonItem();
            this.bbiPaste = new DevExpress.XtraBars.BarButtonItem();
            this.popupMenu = new DevExpress.XtraBars.PopupMenu(this.components);
            this.lblDocumentHeader = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.gcDocuments)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvDocuments)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu)).BeginInit();
            this.SuspendLayout();
            // 
            // gcDocuments
            // 
            this.gcDocuments.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcDocuments.ExtraViewSettingsString = "";
            gridLevelNode1.RelationName = "Level1";
            this.gcDocuments.LevelTree.Nodes.AddRange(new DevExpress.XtraGrid.GridLevelNode[] {
            gridLevelNode1});
            this.gcDocuments.Location = new System.Drawing.Point(0, 33);
            this.gcDocuments.MainView = this.gvDocuments;
            this.gcDocuments.ManualLoading = false;
            this.gcDocuments.Name = "gcDocuments";
            this.gcDocuments.Size = new System.Drawing.Size(767, 217);
            this.gcDocuments.TabIndex = 0;
            this.gcDocuments.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvDocuments});
            this.gcDocuments.ViewSettingsFolderName = "Caliber";
            this.gcDocuments.KeyDown += new System.Windows.Forms.KeyEventHandler(this.gcDocuments_KeyDown);
            // 
            // gvDocuments
            // 
            this.gvDocuments.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            this.gvDocuments.GridControl = this.gcDocuments;
            this.gvDocuments.Name = "gvDocuments";
            this.gvDocuments.OptionsClipboard.PasteMode = DevExpress.Export.PasteMode.Append;
            this.gvDocuments.OptionsCustomization.AllowQuickHideColumns = false;
            this.gvDocuments.OptionsCustomization.CustomizationFormSnapMode = DevExpress.Utils.Controls.SnapMode.OwnerControl;
            this.gvDocuments.OptionsMenu.EnableColumnMenu = false;
            this.gvDocuments.OptionsMenu.EnableGroupPanelMenu = false;
            this.gvDocuments.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvDocuments.OptionsView.ShowGroupPanel = false;
            this.gvDocuments.PopupMenuShowing += new DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventHandler(this.gvDocuments_PopupMenuShowing);
            this.gvDocuments.DoubleClick += new System.EventHandler(this.GridViewLineItemOpenDocButton_Click);
            this.gvDocuments.RowCountChanged += new System.EventHandler(this.GvDocuments_RowCountChanged);
            // 
            // btnAddNewDocument
            // 
            this.btnAddNewDocument.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnAddNewDocument.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnAddNewDocument.ImageOptions.ImageUri.Uri = "Add;Size16x16";
            this.btnAddNewDocument.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnAddNewDocument.Location = new System.Drawing.Point(642, 3);
            this.btnAddNewDocument.Name = "btnAddNewDocument";
            this.btnAddNewDocument.Size = new System.Drawing.Size(125, 26);
            this.btnAddNewDocument.TabIndex = 7;
            this.btnAddNewDocument.Text = "Add Document";
            this.btnAddNewDocument.Click += new System.EventHandler(this.GridViewLineItemAddNewButton_Click);
            // 
            // barManager
            // 
            this.barManager.AllowShowToolbarsPopup = false;
            this.barManager.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.bar2});
            this.barManager.DockControls.Add(this.barDockControlTop);
            this.barManager.DockControls.Add(this.barDockControlBottom);
            this.barManager.DockControls.Add(this.barDockControlLeft);
            this.barManager.DockControls.Add(this.barDockControlRight);
            this.barManager.Form = this;
            this.barManager.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.bsiDocCount,
            this.bbiAddNew,
            this.bbiEdit,
            this.bbiDelete,
            this.bbiPaste});
            this.barManager.MaxItemId = 7;
            this.barManager.StatusBar = this.bar2;
            // 
            // bar2
            // 
            this.bar2.BarName = "StatusBar";
            this.bar2.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom;
            this.bar2.DockCol = 0;
            this.bar2.DockRow = 0;
            this.bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom;
            this.bar2.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bsiDocCount)});
            this.bar2.OptionsBar.AllowQuickCustomization = false;
            this.bar2.OptionsBar.DrawDragBorder = false;
            this.bar2.OptionsBar.UseWholeRow = true;
            this.bar2.Text = "StatusBar";
            // 
            // bsiDocCount
            // 
            this.bsiDocCount.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
            this.bsiDocCount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.bsiDocCount.Caption = "0 Document(s)";
            this.bsiDocCount.Id = 2;
            this.bsiDocCount.Name = "bsiDocCount";
            this.bsiDocCount.TextAlignment = System.Drawing.StringAlignment.Far;
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barManager;
            this.barDockControlTop.Size = new System.Drawing.Size(767, 0);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 254);
            this.barDockControlBottom.Manager = this.barManager;
            this.barDockControlBottom.Size = new System.Drawing.Size(767, 25);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 0);
            this.barDockControlLeft.Manager = this.barManager;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 254);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(767, 0);
            this.barDockControlRight.Manager = this.barManager;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 254);
            // 
            // bbiAddNew
            // 
            this.bbiAddNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
            this.bbiAddNew.AllowRightClickInMenu = false;
            this.bbiAddNew.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.bbiAddNew.Caption = "Add Document";
            this.bbiAddNew.Id = 3;
            this.bbiAddNew.ImageOptions.ImageUri.Uri = "AddItem";
            this.bbiAddNew.Name = "bbiAddNew";
            this.bbiAddNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph;
            this.bbiAddNew.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiAddNew_ItemClick);
            // 
            // bbiEdit
            // 
            this.bbiEdit.Caption = "Edit Document";
            this.bbiEdit.Id = 4;
            this.bbiEdit.ImageOptions.ImageUri.Uri = "Edit";
            this.bbiEdit.Name = "bbiEdit";
            this.bbiEdit.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiEdit_ItemClick);
            // 
            // bbiDelete
            // 
            this.bbiDelete.Caption = "Delete Document";
            this.bbiDelete.Id = 5;
            this.bbiDelete.ImageOptions.ImageUri.Uri = "Delete";
            this.bbiDelete.Name = "bbiDelete";
            this.bbiDelete.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiDelete_ItemClick);
            // 
            // bbiPaste
            // 
            this.bbiPaste.Caption = "Paste";
            this.bbiPaste.Id = 6;
            this.bbiPaste.ImageOptions.ImageUri.Uri = "Paste";
            this.bbiPaste.Name = "bbiPaste";
            this.bbiPaste.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bsiPaste_ItemClick);
            // 
            // popupMenu
            // 
            this.popupMenu.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiAddNew),
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiEdit),
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiDelete),
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiPaste, true)});
            this.popupMenu.Manager = this.barManager;
            this.popupMenu.Name = "popupMenu";
            // 
            // lblDocumentHeader
            // 
            this.lblDocumentHeader.Appearance.Font = new System.Drawing.Font("Tahoma", 11F);
            this.lblDocumentHeader.Appearance.Options.UseFont = true;
            this.lblDocumentHeader.Location = new System.Drawing.Point(0, 9);
            this.lblDocumentHeader.Name = "lblDocumentHeader";
            this.lblDocumentHeader.Size = new System.Drawing.Size(74, 18);
            this.lblDocumentHeader.TabIndex = 12;
            this.lblDocumentHeader.Text = "Documents";
            // 
            // Documents
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lblDocumentHeader);
            this.Controls.Add(this.btnAddNewDocument);
            this.Controls.Add(this.gcDocuments);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "Documents";
            this.Size = new System.Drawing.Size(767, 279);
            this.DragDrop += new System.Windows.Forms.DragEventHandler(this.Documents_DragDrop);
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.Documents_DragEnter);
            ((System.ComponentModel.ISupportInitialize)(this.gcDocuments)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvDocuments)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
