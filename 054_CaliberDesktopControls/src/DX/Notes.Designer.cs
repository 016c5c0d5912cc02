namespace Caliber.Desktop.Controls.DX
{
    partial class Notes
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            this.gcNotes = new ControlsLib.BMDataGridView();
            this.gvNotes = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.layoutViewCard1 = new DevExpress.XtraGrid.Views.Layout.LayoutViewCard();
            this.barManager1 = new DevExpress.XtraBars.BarManager(components);
            this.bar3 = new DevExpress.XtraBars.Bar();
            this.bsiNoteCount = new DevExpress.XtraBars.BarStaticItem();
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.bbiNew = new DevExpress.XtraBars.BarButtonItem();
            this.barHeaderItem1 = new DevExpress.XtraBars.BarHeaderItem();
            this.bbiEdit = new DevExpress.XtraBars.BarButtonItem();
            this.bbiView = new DevExpress.XtraBars.BarButtonItem();
            this.bbiDelete = new DevExpress.XtraBars.BarButtonItem();
            this.bar1 = new DevExpress.XtraBars.Bar();
            this.popupMenu = new DevExpress.XtraBars.PopupMenu(components);
            this.btnAddNote = new DevExpress.XtraEditors.SimpleButton();
            this.lcNotes = new DevExpress.XtraLayout.LayoutControl();
            this.lblNotesHeader = new DevExpress.XtraEditors.LabelControl();
            this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblNotesHeaderitem = new DevExpress.XtraLayout.LayoutControlItem();
            this.btnAddNoteitem = new DevExpress.XtraLayout.LayoutControlItem();
            this.gcNotesitem = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            ((System.ComponentModel.ISupportInitialize)(this.gcNotes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvNotes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutViewCard1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcNotes)).BeginInit();
            this.lcNotes.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNotesHeaderitem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAddNoteitem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcNotesitem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            this.SuspendLayout();
            // 
            // gcNotes
            // 
            this.gcNotes.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gcNotes.ExtraViewSettingsString = "";
            this.gcNotes.Location = new System.Drawing.Point(0, 30);
            this.gcNotes.MainView = this.gvNotes;
            this.gcNotes.ManualLoading = false;
            this.gcNotes.Margin = new System.Windows.Forms.Padding(0);
            this.gcNotes.Name = "gcNotes";
            this.gcNotes.Size = new System.Drawing.Size(731, 211);
            this.gcNotes.TabIndex = 4;
            this.gcNotes.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvNotes});
            this.gcNotes.ViewSettingsFolderName = "Caliber";
            this.gcNotes.DoubleClick += new System.EventHandler(this.gcNotes_DoubleClick);
            // 
            // gvNotes
            // 
            this.gvNotes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            this.gvNotes.GridControl = this.gcNotes;
            this.gvNotes.Name = "gvNotes";
            this.gvNotes.OptionsCustomization.AllowQuickHideColumns = false;
            this.gvNotes.OptionsDetail.EnableMasterViewMode = false;
            this.gvNotes.OptionsMenu.EnableColumnMenu = false;
            this.gvNotes.OptionsMenu.EnableGroupPanelMenu = false;
            this.gvNotes.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvNotes.OptionsSelection.UseIndicatorForSelection = false;
            this.gvNotes.OptionsView.ShowGroupPanel = false;
            this.gvNotes.PopupMenuShowing += new DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventHandler(this.gvNotes_PopupMenuShowing);
            this.gvNotes.DoubleClick += new System.EventHandler(this.gcNotes_DoubleClick);
            // 
            // layoutViewCard1
            // 
            this.layoutViewCard1.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText;
            this.layoutViewCard1.Name = "layoutViewCard1";
            // 
            // barManager1
            // 
            this.barManager1.AllowCustomization = false;
            this.barManager1.AllowQuickCustomization = false;
            this.barManager1.AllowShowToolbarsPopup = false;
            this.barManager1.Bars.AddRange(new DevExpress.XtraBars.Bar[] {
            this.bar3});
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.bbiNew,
            this.bsiNoteCount,
            this.barHeaderItem1,
            this.bbiEdit,
            this.bbiView,
            this.bbiDelete});
            this.barManager1.MaxItemId = 18;
            this.barManager1.StatusBar = this.bar3;
            // 
            // bar3
            // 
            this.bar3.BarName = "Status bar";
            this.bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom;
            this.bar3.DockCol = 0;
            this.bar3.DockRow = 0;
            this.bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom;
            this.bar3.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bsiNoteCount)});
            this.bar3.OptionsBar.AllowQuickCustomization = false;
            this.bar3.OptionsBar.DrawDragBorder = false;
            this.bar3.OptionsBar.UseWholeRow = true;
            this.bar3.Text = "Status bar";
            // 
            // bsiNoteCount
            // 
            this.bsiNoteCount.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
            this.bsiNoteCount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.bsiNoteCount.Caption = "0 Notes";
            this.bsiNoteCount.Id = 10;
            this.bsiNoteCount.Name = "bsiNoteCount";
            this.bsiNoteCount.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption;
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barManager1;
            this.barDockControlTop.Size = new System.Drawing.Size(731, 0);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 241);
            this.barDockControlBottom.Manager = this.barManager1;
            this.barDockControlBottom.Size = new System.Drawing.Size(731, 25);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 0);
            this.barDockControlLeft.Manager = this.barManager1;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 241);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(731, 0);
            this.barDockControlRight.Manager = this.barManager1;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 241);
            // 
            // bbiNew
            // 
            this.bbiNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
            this.bbiNew.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.bbiNew.Caption = "Add Note";
            this.bbiNew.Id = 7;
            this.bbiNew.ImageOptions.ImageUri.Uri = "AddItem";
            this.bbiNew.Name = "bbiNew";
            this.bbiNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph;
            this.bbiNew.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiNew_ItemClick);
            // 
            // barHeaderItem1
            // 
            this.barHeaderItem1.Caption = "Notes:";
            this.barHeaderItem1.Id = 14;
            this.barHeaderItem1.Name = "barHeaderItem1";
            // 
            // bbiEdit
            // 
            this.bbiEdit.Caption = "Edit Note";
            this.bbiEdit.Id = 15;
            this.bbiEdit.ImageOptions.ImageUri.Uri = "Edit";
            this.bbiEdit.Name = "bbiEdit";
            this.bbiEdit.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiEdit_ItemClick);
            // 
            // bbiView
            // 
            this.bbiView.Caption = "View Note";
            this.bbiView.Id = 16;
            this.bbiView.ImageOptions.ImageUri.Uri = "Find";
            this.bbiView.Name = "bbiView";
            this.bbiView.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiView_ItemClick);
            // 
            // bbiDelete
            // 
            this.bbiDelete.Caption = "Delete Note";
            this.bbiDelete.Id = 17;
            this.bbiDelete.ImageOptions.ImageUri.Uri = "Delete";
            this.bbiDelete.Name = "bbiDelete";
            this.bbiDelete.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiDelete_ItemClick);
            // 
            // bar1
            // 
            this.bar1.BarName = "Tools";
            this.bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top;
            this.bar1.DockCol = 0;
            this.bar1.DockRow = 0;
            this.bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top;
            this.bar1.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiNew)});
            this.bar1.OptionsBar.AllowQuickCustomization = false;
            this.bar1.OptionsBar.DisableClose = true;
            this.bar1.OptionsBar.DisableCustomization = true;
            this.bar1.OptionsBar.DrawDragBorder = false;
            this.bar1.OptionsBar.UseWholeRow = true;
            this.bar1.Text = "Tools";
            // 
            // popupMenu
            // 
            this.popupMenu.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiNew),
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiEdit),
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiView),
            new DevExpress.XtraBars.LinkPersistInfo(this.bbiDelete)});
            this.popupMenu.Manager = this.barManager1;
            this.popupMenu.Name = "popupMenu";
            // 
            // btnAddNote
            // 
            this.btnAddNote.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnAddNote.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnAddNote.ImageOptions.ImageUri.Uri = "Add;Size16x16";
            this.btnAddNote.Location = new System.Drawing.Point(604, 2);
            this.btnAddNote.MaximumSize = new System.Drawing.Size(125, 26);
            this.btnAddNote.MinimumSize = new System.Drawing.Size(125, 26);
            this.btnAddNote.Name = "btnAddNote";
            this.btnAddNote.Size = new System.Drawing.Size(125, 26);
            this.btnAddNote.StyleController = this.lcNotes;
            this.btnAddNote.TabIndex = 9;
            this.btnAddNote.Text = "Add Note";
            this.btnAddNote.Click += new System.EventHandler(this.btnAddNote_Click);
            // 
            // lcNotes
            // 
            this.lcNotes.Controls.Add(this.lblNotesHeader);
            this.lcNotes.Controls.Add(this.btnAddNote);
            this.lcNotes.Controls.Add(this.gcNotes);
            this.lcNotes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcNotes.Location = new System.Drawing.Point(0, 0);
            this.lcNotes.Name = "lcNotes";
            this.lcNotes.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(777, 0, 650, 400);
            this.lcNotes.Root = this.layoutControlGroup1;
            this.lcNotes.Size = new System.Drawing.Size(731, 241);
            this.lcNotes.TabIndex = 15;
            // 
            // lblNotesHeader
            // 
            this.lblNotesHeader.Appearance.Font = new System.Drawing.Font("Tahoma", 11F);
            this.lblNotesHeader.Appearance.Options.UseFont = true;
            this.lblNotesHeader.Location = new System.Drawing.Point(2, 2);
            this.lblNotesHeader.Name = "lblNotesHeader";
            this.lblNotesHeader.Size = new System.Drawing.Size(38, 18);
            this.lblNotesHeader.StyleController = this.lcNotes;
            this.lblNotesHeader.TabIndex = 10;
            this.lblNotesHeader.Text = "Notes";
            // 
            // layoutControlGroup1
            // 
            this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup1.GroupBordersVisible = false;
            this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblNotesHeaderitem,
            this.btnAddNoteitem,
            this.gcNotesitem,
            this.emptySpaceItem1});
            this.layoutControlGroup1.Name = "Root";
            this.layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlGroup1.Size = new System.Drawing.Size(731, 241);
            this.layoutControlGroup1.TextVisible = false;
            // 
            // lblNotesHeaderitem
            // 
            this.lblNotesHeaderitem.Control = this.lblNotesHeader;
            this.lblNotesHeaderitem.Location = new System.Drawing.Point(0, 0);
            this.lblNotesHeaderitem.Name = "lblNotesHeaderitem";
            this.lblNotesHeaderitem.Size = new System.Drawing.Size(42, 30);
            this.lblNotesHeaderitem.TextSize = new System.Drawing.Size(0, 0);
            this.lblNotesHeaderitem.TextVisible = false;
            // 
            // btnAddNoteitem
            // 
            this.btnAddNoteitem.Control = this.btnAddNote;
            this.btnAddNoteitem.Location = new System.Drawing.Point(602, 0);
            this.btnAddNoteitem.Name = "btnAddNoteitem";
            this.btnAddNoteitem.Size = new System.Drawing.Size(129, 30);
            this.btnAddNoteitem.TextSize = new System.Drawing.Size(0, 0);
            this.btnAddNoteitem.TextVisible = false;
            // 
            // gcNotesitem
            // 
            this.gcNotesitem.Control = this.gcNotes;
            this.gcNotesitem.Location = new System.Drawing.Point(0, 30);
            this.gcNotesitem.Name = "gcNotesitem";
            this.gcNotesitem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.gcNotesitem.Size = new System.Drawing.Size(731, 211);
            this.gcNotesitem.TextSize = new System.Drawing.Size(0, 0);
            this.gcNotesitem.TextVisible = false;
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(42, 0);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(560, 30);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // Notes
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSize = true;
            this.Controls.Add(this.lcNotes);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "Notes";
            this.Size = new System.Drawing.Size(731, 266);
            ((System.ComponentModel.ISupportInitialize)(this.gcNotes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvNotes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutViewCard1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcNotes)).EndInit();
            this.lcNotes.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNotesHeaderitem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAddNoteitem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcNotesitem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private DevExpress.XtraGrid.Views.Layout.LayoutViewCard layoutViewCard1;
        private ControlsLib.BMDataGridView gcNotes;
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.Bar bar3;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.Bar bar1;
        private DevExpress.XtraBars.BarButtonItem bbiNew;
        private DevExpress.XtraBars.BarStaticItem bsiNoteCount;
        private DevExpress.XtraGrid.Views.Grid.GridView gvNotes;
        private DevExpress.XtraEditors.LabelControl lblNotesHeader;
        private DevExpress.XtraEditors.SimpleButton btnAddNote;
        private DevExpress.XtraLayout.LayoutControl lcNotes;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem lblNotesHeaderitem;
        private DevExpress.XtraLayout.LayoutControlItem btnAddNoteitem;
        private DevExpress.XtraLayout.LayoutControlItem gcNotesitem;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
        private DevExpress.XtraBars.BarHeaderItem barHeaderItem1;
        private DevExpress.XtraBars.PopupMenu popupMenu;
        private DevExpress.XtraBars.BarButtonItem bbiEdit;
        private DevExpress.XtraBars.BarButtonItem bbiView;
        private DevExpress.XtraBars.BarButtonItem bbiDelete;
    }
}
