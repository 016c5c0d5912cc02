/*
 * Keeps an in-memory list of Document records belonging to one owner record (an object type plus a
 * reference id) and shows them in a DevExpress grid whose filter hides rows marked Deleted.
 * Documents come in from a file dialog, drag and drop, the clipboard or Outlook drag data, and
 * every route ends in AddDocument, which stamps the owner and user details. Edits and deletes only
 * change each record's State, and nothing reaches the database until Save sends every changed
 * record to SaveFunctionsData and then drops the deleted ones from the list. Opening a document
 * writes its bytes to a scratch folder and launches the file through the shell. Call LoadControl
 * or LoadDocuments before adding files, because AddDocument reads user details from the connection
 * they store.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Abstracts.General;
using APData;
using CaliberData;
using CommonClasses;
using Caliber.Desktop.Controls.Classes;
using ControlsLib;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using StaticObjects;
using StaticObjects.Classes;

namespace Caliber.Desktop.Controls.DX
{
    public partial class Documents : XtraUserControl
    {
        /// <summary>
        /// Owner type kept as an int; AddDocument(Document) converts it back to the enum, and
        /// AddDocument(string) casts it.
        /// </summary>
        private int _objectType;
        private int _refId;
        /// <summary>
        /// Supplies the connection for loading and saving, plus the display name and user id
        /// stamped on newly added files.
        /// </summary>
        private UserConnectionABS _appConn;
        /// <summary>
        /// Bound as the grid's data source; deleted rows stay here with State Deleted, hidden by
        /// the view filter, until Save removes them.
        /// </summary>
        private readonly List<Document> _documents = new List<Document>();
        /// <summary>
        /// Lets PopulateGridView re-invoke itself on the grid's UI thread.
        /// </summary>
        private delegate void LoadGridControlDelegate();
        public delegate void EditMadeEventHandler();
        /// <summary>
        /// Raised only after a title edit, carrying the edited document.
        /// </summary>
        public event EventHandler<DocumentsAddedEventArgs> DocumentsEdited;
        /// <summary>
        /// Raised through CallEditMade for any user change, and suppressed while _loading is set.
        /// </summary>
        public event EditMadeEventHandler EditMade;
        private bool _loading;

        public Documents()
        {
            InitializeComponent();
            // Makes the add, edit, delete and paste menu the right-click menu of the whole
            // control.
            barManager.SetPopupContextMenu(this, popupMenu);
            // PopulateGridView clears this again and calls SetProperties once the columns have
            // been arranged.
            gcDocuments.ManualLoading = true;
        }

        public void LoadControl(AlmeVo.Enums.ObjectTypes oObjectType, int iRefID, UserConnectionABS oAppConn)
        {
           LoadControl((int)oObjectType, iRefID, oAppConn);
        }
        public void LoadControl(int iObjectType, int iRefID, UserConnectionABS oAppConn)
        {
            // CallEditMade checks this flag, so any change notification raised during the load is
            // swallowed.
            _loading = true;
            _objectType = iObjectType;
            _refId = iRefID;
            _appConn = oAppConn;
            var oLoadData = new LoadFunctionsData(_appConn);

            LoadDocuments(iObjectType, _refId, _appConn);
            PopulateGridView();
            UpdateDocumentCount();
            _loading = false;
        }
        /// <summary>
        /// Binds and formats the grid over whatever _documents already holds, without querying the
        /// data layer.
        /// </summary>
        public void LoadControl_NoData()
        {
            PopulateGridView();
            UpdateDocumentCount();
        }

        /// <summary>
        /// Replaces the list contents with the documents for iRefID; the object type is stored but
        /// not used by the query. If the query throws, the message is shown and the list is left
        /// empty, because Clear already ran.
        /// </summary>
        public void LoadDocuments(int iObjectType, int iRefID, UserConnectionABS oAppCon)
        {
            _objectType = iObjectType;
            _refId = iRefID;
            _appConn = oAppCon;
            var oLoadData = new LoadFunctionsData(_appConn);

            try
            {
                _documents.Clear();
                _documents.AddRange(oLoadData.GetInvoiceDocuments(iRefID));
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// Sends each non-NoChange document to Save(ref) so the data layer also sees Deleted
        /// records, then removes the deleted ones after the loop, because removing inside the
        /// indexed loop would shift later items. Example: [A NoChange, B Modified, C Deleted] saves
        /// B and C and leaves [A, B].
        /// </summary>
        public void Save()
        {
            var deleteList = new List<Document>();
            for (var i = 0; i < _documents.Count; i++)
            {
                if (_documents[i].State == AlmeVo.Enums.ObjectStates.NoChange) continue;
                var currDoc = _documents[i];
                if (_documents[i].State == AlmeVo.Enums.ObjectStates.Deleted) deleteList.Add(currDoc);
                Save(ref currDoc);
            }
            foreach (var d in deleteList) _documents.Remove(d);
            gvDocuments.RefreshData();
        }

        /// <summary>
        /// Same as Save(), but first points every changed document at itemid and itemtype, for
        /// example once a new owner record has received its id; unchanged documents keep their old
        /// link.
        /// </summary>
        public void Save(int itemid, AlmeVo.Enums.ObjectTypes itemtype)
        {
            var deleteList = new List<Document>();
            for (var i = 0; i < _documents.Count; i++)
            {
                if (_documents[i].State == AlmeVo.Enums.ObjectStates.NoChange) continue;
                var currDoc = _documents[i];
                currDoc.ItemID = itemid;
                currDoc.ItemType = itemtype;
                if (_documents[i].State == AlmeVo.Enums.ObjectStates.Deleted) deleteList.Add(currDoc);
                Save(ref currDoc);
            }
            foreach (var d in deleteList) _documents.Remove(d);
            gvDocuments.RefreshData();
        }

        public void Save(ref Document oDoc)
        {
            // A Statement document with no owner id is skipped without any message.
            if (oDoc.ItemID == 0 && oDoc.ItemType == AlmeVo.Enums.ObjectTypes.Statement) return;
            var oSaveData = new SaveFunctionsData(_appConn);

            // Failures are shown, not rethrown, so the calling loops continue with the next
            // document, and a deleted document is still removed from the list even if its save
            // failed.
            try
            {
                oSaveData.SaveDocument(ref oDoc);
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            gvDocuments.RefreshData();
        }

        public void SaveViewSettings()
        {
            gcDocuments.SaveViewSettings();
        }

        /// <summary>
        /// Counts only rows not marked Deleted; for three documents with one deleted the caption
        /// reads 2. RowCountChanged also calls this.
        /// </summary>
        private void UpdateDocumentCount()
        {
            bsiDocCount.Caption = _documents.Where(d => d.State != AlmeVo.Enums.ObjectStates.Deleted).Count().ToString() + " Documents(s)";
        }

        /// <summary>
        /// Returns the in-memory bytes of files added in this session; otherwise downloads the
        /// blob, choosing the Statements table and its columns for Statement documents and the
        /// Documents table for all others.
        /// </summary>
        private byte[] GetBytes(Document oDoc)
        {
            if (oDoc.Bin != null) return oDoc.Bin;
            var oData = new Data();

            byte[] bytes = null;
            var id = oDoc.ID;
            var unique = "";
            var tableName = "Documents";
            var idName = "DocumentID";
            var fieldName = "DocBLOB";
            if (oDoc.ItemType == AlmeVo.Enums.ObjectTypes.Statement)
            {
                tableName = "Statements";
                idName = "StatementID";
                fieldName = "StatementBLOB";
            }
            oData.DownloadObject(ref bytes, tableName, idName, fieldName, ref id, ref unique);

            return bytes;
        }

        /// <summary>
        /// Re-points every document, unchanged ones included, but leaves State alone, so NoChange
        /// documents are still skipped by Save.
        /// </summary>
        public void UpdateDocumentLinks(AlmeVo.Enums.ObjectTypes eObjectType, int iRefID)
        {
            foreach (var d in _documents)
            {
                d.ItemID = iRefID;
                d.ItemType = eObjectType;          
            }
        }

        /// <summary>
        /// Builds a New document from a local path and reads the file into Bin, so it can be opened
        /// before it is saved. The owner link is set only when a nonzero reference id is loaded;
        /// otherwise it waits for Save(itemid, itemtype) or UpdateDocumentLinks. A missing file
        /// only shows a message and adds nothing.
        /// </summary>
        public void AddDocument(string filename)
        {
            var newdoc = new Document
            {
                State = AlmeVo.Enums.ObjectStates.New,
                DocPath = filename,
                DocTitle = Path.GetFileName(filename),
                Extension = Path.GetExtension(filename)
            };
            newdoc.UniqueName = newdoc.CreateUniqueName(Path.GetFileName(newdoc.DocPath));
            newdoc.AddedBy = _appConn.DisplayName;
            newdoc.CreatedBy = _appConn.UserID;
            if (_refId != 0)
            {
                newdoc.ItemType = (AlmeVo.Enums.ObjectTypes)_objectType;
                newdoc.ItemID = _refId;
            }
            if (File.Exists(newdoc.DocPath))
            {
                newdoc.Bin = File.ReadAllBytes(newdoc.DocPath);
                newdoc.UploadDate = DateTime.Now;
                _documents.Add(newdoc);
                gvDocuments.RefreshData();
                UpdateDocumentCount();
                CallEditMade();
            }
            else
            {
                XtraMessageBox.Show("Problem pasting file: " + newdoc.DocPath, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            
        }

        public void AddDocument(Document document)
        {
            AlmeVo.Enums.ObjectTypes ot;
            // Converts the stored int back to the enum so it can be assigned to the document.
            if (!Enum.TryParse(_objectType.ToString(), out ot))
                throw new InvalidCastException($"Unable to cast {_objectType} from int to Enums.ObjectTypes.");

            // Only a document with no owner type yet is attached to the current owner; one that
            // already has a type keeps its link.
            if (document.ItemType == default(AlmeVo.Enums.ObjectTypes))
            {
                document.ItemID = _refId;
                document.ItemType = ot;
            }
            // An upload date equal to the date built here is treated as unset and replaced with
            // the current time.
            if(DateTime.Equals(new DateTime(2000, 1, 1), document.UploadDate))
                document.UploadDate = DateTime.Now;

            _documents.Add(document);
            gvDocuments.RefreshData();
            UpdateDocumentCount();
            CallEditMade();
        }

        /// <summary>
        /// Pairs the i-th name from the Outlook descriptor with the i-th content stream, writes
        /// each to a temp subfolder of the user settings path and then adds it like a dropped file.
        /// File.Create overwrites an earlier file with the same name, and each stream is disposed
        /// after writing.
        /// </summary>
        public void AddDocumentsFromOutlookData(IDataObject dataObj)
        {
            var doj = new OutlookDataObject(dataObj);
            
            var fileNames = (string[])doj.GetData("FileGroupDescriptorW");
            var fileContents = (MemoryStream[])doj.GetData("FileContents");

            var folder = UnifiedUserSettingsPath.gUnifiedUserSettingsPath;
            if (!Directory.Exists(folder + "temp")) Directory.CreateDirectory(folder + "temp");

            for (var i = 0; i < fileNames.Count(); i++)
            {
                var fileName = Path.GetFileName(fileNames[i]);
                var filePath = folder + @"temp\" + fileName;

                using (var fileContent = fileContents[i])
                {
                    using (var filestream = File.Create(filePath))
                    {
                        fileContent.WriteTo(filestream);
                        filestream.Close();
                    }
                }
                AddDocument(filePath);
            }
        }

        /// <summary>
        /// Empties the Documents scratch folder of earlier downloads, writes this document's bytes
        /// under a fresh random name with the original extension, and opens it with the shell's
        /// default application. When no bytes are found it returns before launching, leaving an
        /// empty file.
        /// </summary>
        private void Download(Document oDoc)
        {

            var di = new DirectoryInfo(Path.Combine(UnifiedUserSettingsPath.gUnifiedUserSettingsPath, "Documents"));
            var path = "";

            if (!di.Exists) di.Create();
            var files = di.GetFiles();
            foreach (var f in files)
            {
                try
                {
                    f.Delete();
                }
                catch
                {
                    // empty because it could be open
                }
            }

            // Retries until a random name is found that no existing file uses.
            while (path == "")
            {
                try
                {
                    path = Path.Combine(di.FullName, Path.GetRandomFileName()) + Path.GetExtension(oDoc.DocPath);
                    if (File.Exists(path)) path = "";
                }
                catch
                {
                    path = "";
                }
            }

            using (var filestream = File.Create(path))
            {
                var bytes = GetBytes(oDoc);
                if (bytes == null)
                {
                    return;
                }
                filestream.Write(bytes, 0, bytes.Length);
                filestream.Flush();
            }

            Process.Start(new ProcessStartInfo { FileName = path, UseShellExecute = true });

        }

        /// <summary>
        /// Binds the list, hides Deleted rows with a non-column filter and hides the filter panel
        /// so the user cannot clear it. It then orders four data columns at indexes 0 to 3 and
        /// appends three unbound button columns, Edit, Open and Delete, at 4 to 6.
        /// </summary>
        private void PopulateGridView()
        {
            // InvokeRequired required compares the thread ID of the
            // calling thread to the thread ID of the creating thread.
            // If these threads are different, it returns true.
            if (gcDocuments.InvokeRequired)
            {
                var MyDelegate = new LoadGridControlDelegate(PopulateGridView);
                gcDocuments.Invoke(MyDelegate);
                return;
            }

            gcDocuments.DataSource = _documents;
            gvDocuments.ActiveFilter.NonColumnFilter = "[State] != 'Deleted'";
            gvDocuments.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never;

            // With no columns generated yet, it returns here, before ManualLoading is cleared.
            if (gvDocuments.Columns == null || gvDocuments.Columns.Count == 0) return;
            gvDocuments.Columns["UploadDate"].VisibleIndex = 0;
            gvDocuments.Columns["UploadDate"].Caption = "Upload Date";
            gvDocuments.Columns["UploadDate"].OptionsColumn.ReadOnly = true;
            gvDocuments.Columns["UploadDate"].OptionsColumn.AllowEdit = false;
            gvDocuments.Columns["UploadDate"].MinWidth = 90;
            gvDocuments.Columns["UploadDate"].MaxWidth = 90;

            gvDocuments.Columns["DocTitle"].VisibleIndex = 1;
            gvDocuments.Columns["DocTitle"].Caption = "Document Name";
            gvDocuments.Columns["DocTitle"].OptionsColumn.ReadOnly = true;
            gvDocuments.Columns["DocTitle"].OptionsColumn.AllowEdit = false;

            gvDocuments.Columns["DocType"].VisibleIndex = 2;
            gvDocuments.Columns["DocType"].Caption = "Type";
            gvDocuments.Columns["DocType"].OptionsColumn.ReadOnly = true;
            gvDocuments.Columns["DocType"].OptionsColumn.AllowEdit = false;

            gvDocuments.Columns["AddedBy"].VisibleIndex = 3;
            gvDocuments.Columns["AddedBy"].Caption = "Uploaded By";
            gvDocuments.Columns["AddedBy"].OptionsColumn.ReadOnly = true;
            gvDocuments.Columns["AddedBy"].OptionsColumn.AllowEdit = false;

            // Starts at the last data column; the loop increments before use, so the buttons land
            // at 4, 5 and 6.
            var index = 3;

            var viewButtons = new[]
            {
                new EditorButton(),
                new EditorButton(),
                new EditorButton()
            };

            viewButtons[0].ImageOptions.ImageUri.Uri = "Edit";
            viewButtons[0].Click += this.GridViewLineItemEditButton_Click;
            viewButtons[0].ToolTip = "Edit Document Name";
            viewButtons[0].Tag = "Edit";

            viewButtons[1].ImageOptions.ImageUri.Uri = "Find";
            viewButtons[1].Click += this.GridViewLineItemOpenDocButton_Click;
            viewButtons[1].ToolTip = "View Document";
            viewButtons[1].Tag = "Open";

            viewButtons[2].ImageOptions.ImageUri.Uri = "Delete";
            viewButtons[2].Click += this.GridViewLineItemDeleteButton_Click;
            viewButtons[2].ToolTip = "Delete Document";
            viewButtons[2].Tag = "Delete";

            foreach (var btn in viewButtons)
            {
                index += 1;
                // The field name is taken before the size suffix is appended below, giving names
                // such as EditButtonsColumn.
                var fldName = btn.ImageOptions.ImageUri.Uri + "ButtonsColumn";
                btn.Kind = ButtonPredefines.Glyph;
                btn.ImageOptions.ImageUri.Uri += ";Size16x16";

                var defaultButtonColumn = new GridColumn { FieldName = fldName };

                var defaultInputBtn = new RepositoryItemButtonEdit
                {
                    TextEditStyle = TextEditStyles.DisableTextEditor
                };
                defaultInputBtn.Buttons.Clear();
                defaultInputBtn.Buttons.Add(btn);
                defaultInputBtn.LookAndFeel.UseDefaultLookAndFeel = false;
                defaultInputBtn.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin;
                defaultInputBtn.LookAndFeel.SkinName = "DevExpress Style";
                defaultButtonColumn.ColumnEdit = defaultInputBtn;
                defaultButtonColumn.MinWidth = 50;
                defaultButtonColumn.MaxWidth = 50;
                defaultButtonColumn.OptionsFilter.AllowAutoFilter = false;
                defaultButtonColumn.OptionsFilter.AllowFilter = false;
                defaultButtonColumn.OptionsColumn.AllowMove = false;
                gvDocuments.Columns.Add(defaultButtonColumn);
                // Captions come from the Tag values: Edit, Open and Delete.
                gvDocuments.Columns[fldName].Caption = (btn.Tag ?? "").ToString();
                gvDocuments.Columns[fldName].VisibleIndex = index;
            }

            foreach (GridColumn column in gvDocuments.Columns)
                if (column.VisibleIndex > index) column.Visible = false;

            // The title column takes up the spare width.
            gvDocuments.AutoFillColumn = gvDocuments.Columns["DocTitle"];
            gcDocuments.ManualLoading = false;
            gcDocuments.SetProperties();
        }

        private void CallEditMade()
        {
            if (!_loading)
                EditMade?.Invoke();
        }

        /// <summary>
        /// Opens every selected row; double-click and the Find button both land here.
        /// </summary>
        private void GridViewLineItemOpenDocButton_Click(object sender, EventArgs e)
        {
            var items = gvDocuments.GetSelectedRows();
            foreach (var item in items)
            {
                Download((Document)gvDocuments.GetRow(item));
            }
        }

        private void GridViewLineItemAddNewButton_Click(object sender, EventArgs e)
        {
            var ofd = new OpenFileDialog
            {
                Title = @"Please Select One or More Files",
                InitialDirectory = @"C:\",
                Multiselect = true
            };
            if (ofd.ShowDialog() == DialogResult.OK)
            {
                for (int i = 0; i < ofd.FileNames.Length; i++)
                    AddDocument(ofd.FileNames[i]);
            }
            gvDocuments.RefreshData();
        }

        private void GvDocuments_RowCountChanged(object sender, EventArgs e)
        {
            UpdateDocumentCount();
        }
        
        /// <summary>
        /// After a Yes, marks the focused document Deleted. The row handle is mapped to the list
        /// index because the filter hides deleted rows: with [A Deleted, B], B is shown as row 0
        /// but sits at index 1.
        /// </summary>
        private void GridViewLineItemDeleteButton_Click(object sender, EventArgs e)
        {
            if (XtraMessageBox.Show("Are you sure you want to delete this document?", "Confirm Delete",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            _documents[gvDocuments.ViewRowHandleToDataSourceIndex(gvDocuments.FocusedRowHandle)].State = AlmeVo.Enums.ObjectStates.Deleted;

            gvDocuments.RefreshData();
            CallEditMade();
        }

        /// <summary>
        /// An empty or null answer keeps the old title, yet the document is still marked Modified,
        /// and both EditMade and DocumentsEdited are raised.
        /// </summary>
        private void GridViewLineItemEditButton_Click(object sender, EventArgs e)
        {
            var docIndex = gvDocuments.ViewRowHandleToDataSourceIndex(gvDocuments.FocusedRowHandle);
            var name = XtraInputBox.Show("Enter a Title", "Change Title", _documents[docIndex].DocTitle);

            if (String.IsNullOrEmpty(name))
                name = _documents[docIndex].DocTitle;

            _documents[docIndex].DocTitle = name;
            _documents[docIndex].State = AlmeVo.Enums.ObjectStates.Modified;

            gvDocuments.RefreshData();
            CallEditMade();
            var eventArgs = new DocumentsAddedEventArgs();
            eventArgs.Documents.Add(_documents[docIndex]);
            DocumentsEdited?.Invoke(this, eventArgs);
        }

        private void GridViewLineItemPasteButton_Click(object sender, ItemClickEventArgs e)
        {
            PasteFromClipboard();
        }

        /// <summary>
        /// Adds Outlook items first and then any file drop list, so both can add documents in one
        /// paste. EditMade is raised here as well as by each AddDocument, even when nothing was
        /// pasted.
        /// </summary>
        private void PasteFromClipboard()
        {
            if (Clipboard.GetDataObject().GetDataPresent("FileGroupDescriptor"))
            {
                var iData = Clipboard.GetDataObject();
                AddDocumentsFromOutlookData(iData);
            }

            List<string> sourceFiles = new List<string>();
            foreach (string f in Clipboard.GetFileDropList())
                sourceFiles.Add(f);

            foreach (var sourceFile in sourceFiles)
                AddDocument(sourceFile);

            gvDocuments.RefreshData();
            CallEditMade();
        }
        
        private void simpleButton1_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Only file drops and Outlook descriptors get the Copy effect; other data keeps the
        /// default effect and cannot be dropped.
        /// </summary>
        private void Documents_DragEnter(object sender, DragEventArgs e)
        {
            if (e.Data.GetDataPresent(DataFormats.FileDrop) || e.Data.GetDataPresent("FileGroupDescriptor"))
                e.Effect = DragDropEffects.Copy;
        }

        /// <summary>
        /// Both checks run, so one drop that carries both formats adds from each.
        /// </summary>
        private void Documents_DragDrop(object sender, DragEventArgs e)
        {
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                string[] filenames = (string[])e.Data.GetData(DataFormats.FileDrop);
                for (int i = 0; i < filenames.Length; i++)
                    AddDocument(filenames[i]);
            }
            if (e.Data.GetDataPresent("FileGroupDescriptor"))
                AddDocumentsFromOutlookData(e.Data);
        }

        /// <summary>
        /// Paste is enabled only when the clipboard holds files or an Outlook descriptor; Edit and
        /// Delete are disabled when the click hits the empty area below the rows.
        /// </summary>
        private void gvDocuments_PopupMenuShowing(object sender, PopupMenuShowingEventArgs e)
        {
            if (Clipboard.ContainsFileDropList() || Clipboard.GetDataObject().GetDataPresent("FileGroupDescriptor") )
                barManager.Items["bbiPaste"].Enabled = true;
            else
                barManager.Items["bbiPaste"].Enabled = false;


            if (e.HitInfo.HitTest != GridHitTest.EmptyRow)
            {
                barManager.Items["bbiEdit"].Enabled= true;
                barManager.Items["bbiDelete"].Enabled = true;
            }
            else
            {
                barManager.Items["bbiEdit"].Enabled = false;
                barManager.Items["bbiDelete"].Enabled = false;
            }
        }
        
        private void bbiAddNew_ItemClick(object sender, ItemClickEventArgs e)
        {
            var ofd = new OpenFileDialog
            {
                Title = @"Please Select One or More Files",
                InitialDirectory = @"C:\",
                Multiselect = true
            };
            if (ofd.ShowDialog() == DialogResult.OK)
            {
                for (int i = 0; i < ofd.FileNames.Length; i++)
                    AddDocument(ofd.FileNames[i]);
            }
            gvDocuments.RefreshData();
        }

        private void bbiEdit_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Reuses the grid button handler, so the menu acts on the focused row.
            GridViewLineItemEditButton_Click(sender, e);
        }

        private void bbiDelete_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridViewLineItemDeleteButton_Click(sender, e);
        }

        private void bsiPaste_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridViewLineItemPasteButton_Click(sender, e);
        }

        /// <summary>
        /// Ctrl+V inside the grid pastes documents.
        /// </summary>
        private void gcDocuments_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control && e.KeyCode == Keys.V)
                PasteFromClipboard();
        }
    }
}
