/*
 * Shows the notes attached to one referenced object in a DevExpress grid, and lets the user add,
 * edit, view and delete them through dialogs before writing the changes back on request.
 * LoadControl stores the reference values. LoadNotes then fills the shared _notes list from stored
 * procedures, PopulateGridView binds that list and builds the columns, and UpdateNoteCount
 * refreshes the status bar. All edits stay in memory until Save runs: adding appends a note,
 * editing replaces the list entry, and deleting only marks a note Deleted, which the grid filter
 * hides. Save later walks _notes and acts on each note's state, while EditMade and DocumentsAdded
 * tell the host about changes outside a load.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Windows.Forms;
using ControlsLib;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using Notes;
using Enums = AlmeVo.Enums;
using CommonClasses;
using Caliber.Desktop.Controls.Classes;

namespace Caliber.Desktop.Controls.DX
{
    public partial class Notes : DevExpress.XtraEditors.XtraUserControl
    {
        /// <summary>
        /// The designer builds the controls first, then the popup menu becomes the right-click menu
        /// for the whole control. ManualLoading is set to true here, and PopulateGridView clears it
        /// and calls SetProperties once the columns are configured.
        /// </summary>
        public Notes()
        {
            InitializeComponent();
            barManager1.SetPopupContextMenu(this, popupMenu);
            this.gcNotes.ManualLoading = true;
        }

        /// <summary>
        /// This is the one list behind the grid, NoteItems and Save. It is readonly, so the
        /// instance bound as the grid's DataSource never changes and LoadNotes clears and refills
        /// it. Deleted notes stay in it, marked Deleted, and Save is what acts on them.
        /// </summary>
        private readonly List<Note> _notes = new List<Note>();
        /// <summary>
        /// The reference values in these fields are set by LoadControl or PrepControl_NoData.
        /// LoadNotes sends them as query parameters, and AddNote stamps them on each new note.
        /// </summary>
        private Enums.ObjectTypes _refType;
        private Enums.NoteTypes _noteType;
        private int _refId;
        private int _userId;
        private string _username;
        /// <summary>
        /// This flag is true only while LoadNotes runs, and CallEditMade checks it so that filling
        /// the list raises no EditMade.
        /// </summary>
        private bool _loading;
        /// <summary>
        /// AddNote raises this with every document of a newly added note. EditNote raises it with
        /// only the documents whose state is New.
        /// </summary>
        public event EventHandler<DocumentsAddedEventArgs> DocumentsAdded;
        public delegate void EditMadeEventHandler();
        /// <summary>
        /// Raised through CallEditMade after an add, an edit or a delete.
        /// </summary>
        public event EditMadeEventHandler EditMade;
        /// <summary>
        /// Passed to every frmNote dialog this control opens. Nothing else in this control reads
        /// it.
        /// </summary>
        public bool IsRental { get; set; }
        /// <summary>
        /// Exposes the notes held by the control.
        /// </summary>
        public List<Note> NoteItems
        {
            // Returns the live list itself, including notes marked Deleted, so callers see and
            // change the same objects the grid shows.
            get { return _notes; }
        }

        #region LoadingControl
        /// <summary>
        /// Loads the control with the items.
        /// </summary>
        /// <param name="oRefType">The Referenced Type value for the table (e.g. Lead, QuotedItem).</param>
        /// <param name="iRefID">The RefID for the reference object.</param>
        /// <param name="oNoteType">The note Type.</param>
        public void LoadControl(Enums.ObjectTypes oRefType, int iRefID, Enums.NoteTypes oNoteType, int iUserID, string sUsername = "")
        {
            // The fields must be set before LoadNotes, because it builds its query parameters from
            // them. The grid is then bound to the filled list, so the note count reflects the
            // loaded notes.
            _refType = oRefType;
            _noteType = oNoteType;
            _refId = iRefID;
            _userId = iUserID;
            _username = sUsername;

            LoadNotes();
            PopulateGridView();
            UpdateNoteCount();
            gcNotes.SetProperties();
        }

        /// <summary>
        /// Stores the reference values without loading any notes.
        /// </summary>
        public void PrepControl_NoData(Enums.ObjectTypes oRefType, int iRefID, Enums.NoteTypes oNoteType, int iUserID, string sUsername = "")
        {
            // Only stores the reference values, without any query. A later LoadNotes,
            // LoadControl_NoData or AddNote then uses them.
            _refType = oRefType;
            _noteType = oNoteType;
            _refId = iRefID;
            _userId = iUserID;
            _username = sUsername;
        }

        /// <summary>
        /// Configures the grid and its columns without loading notes.
        /// </summary>
        public void LoadControl_NoData()
        {
            // Binds whatever _notes holds, which is empty unless something filled it, builds the
            // columns and shows the count. Unlike LoadControl, it calls SetProperties before
            // PopulateGridView.
            this.gcNotes.SetProperties();
            this.PopulateGridView();
            this.UpdateNoteCount();
        }
        #endregion

        #region Save
        /// <summary>
        /// Saves the notes.
        /// </summary>
        public void Save(int refId, int iClientID)
        {
            // Each note gets refId before its state picks the action, so notes added before the
            // owner had an id receive the one passed here. Deleted notes go to Delete, Dirty and
            // New notes go to Save with the client id, and Clean notes count as done without a
            // call. This method itself does not remove deleted notes from _notes.
            foreach (Note n in _notes)
            {
                String sMessage = null;
                bool bSaved = false;

                n.RefID = refId;

                switch (n.State)
                {
                    case Enums.ObjectStates.Deleted:
                        bSaved = n.Delete(ref sMessage);
                        break;
                    case Enums.ObjectStates.Dirty:
                        bSaved = n.Save(ref sMessage, iClientID);
                        break;
                    case Enums.ObjectStates.New:
                        bSaved = n.Save(ref sMessage, iClientID);
                        break;
                    case Enums.ObjectStates.Clean:
                        bSaved = true;
                        break;
                    // Any other state leaves bSaved false, so the message built here is logged and
                    // shown below.
                    default:
                        sMessage = String.Format("Note is in an unsupported state ({0}).", n.State);
                        break;
                }

                // A failure is logged and shown for that one note, and the loop goes on to the
                // remaining notes.
                if (!bSaved)
                {
                    ErrorReporting.Functions er = new ErrorReporting.Functions();
                    er.LogError(Enums.ObjectTypes.None, 0, sMessage, "DXNotesControl", "Method Name: Save()", _userId);
                    XtraMessageBox.Show(sMessage);
                }
            }
        }
        #endregion

        #region ButtonState
        private void UpdateNoteCount()
        {
            // Counts only notes not marked Deleted, so the caption matches the rows left visible
            // by the grid filter. For example, five notes with two deleted give "3 Note(s)".
            bsiNoteCount.Caption = _notes.FindAll(n => n.State != Enums.ObjectStates.Deleted).Count + " Note(s)";
        }
        #endregion

        #region LoadData
        public void LoadNotes()
        {
            // _loading stops CallEditMade from raising EditMade while the notes are filled. If the
            // load throws, for example from LoadDocuments, the flag is still cleared.
            _loading = true;
            try
            {
                // Clearing rather than replacing keeps the list instance the grid is bound to, and
                // the rows are rebuilt only from the query result.
                _notes.Clear();
                DataSet dsNotes = new DataSet();
                OleDbParameter[] oParams = new OleDbParameter[3];
                // The three input parameters come from the stored fields, with the enum values
                // sent as integers.
                oParams[0] = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, _refType, "@RefType", ParameterDirection.Input, 0);
                oParams[1] = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, _refId, "@RefID", ParameterDirection.Input, 0);
                oParams[2] = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, _noteType, "@NoteType", ParameterDirection.Input, 0);

                CaliberData.Data db = new CaliberData.Data();
                string sMessage = null;
                // These connection parameters, with a fresh Usr, go into every Note built from a
                // row below.
                CaliberData.ConnectionParameters conParams = new CaliberData.ConnectionParameters(db.ConnectionString, db.URL, db.ConnectionType, new SharedObjects.Usr());
                // If the note query fails, the list stays empty and the error is logged and shown. A failed
                // document query throws from LoadDocuments instead.
                if (db.ExecuteSPFill("[LoadNotes]", ref oParams, "Notes", ref dsNotes, ref sMessage))
                {
                    // Each row becomes a Note, and its documents come from a second stored
                    // procedure call. Loading n notes therefore takes n + 1 calls.
                    foreach (DataRow dr in dsNotes.Tables[0].Rows)
                    {
                        Note n = new Note(conParams, dr);
                        n.Documents.AddRange(this.LoadDocuments(n.NoteID, Enums.ObjectTypes.Note));
                        _notes.Add(n);
                    }
                }
                else
                {
                    ErrorReporting.Functions er = new ErrorReporting.Functions();
                    er.LogError(Enums.ObjectTypes.None, 0, sMessage, "DXNotesControl", "Method Name: LoadNotes()", _userId);
                    XtraMessageBox.Show(sMessage);
                }
            }
            finally
            {
                _loading = false;
            }
        }

        /// <summary>
        /// Returns the documents stored for one item, read from the result table named "Documents".
        /// No rows gives an empty array. A failed query throws with the returned message, so the
        /// error surfaces in the caller rather than being logged here as LoadNotes does.
        /// </summary>
        private Document[] LoadDocuments(int iRefID, Enums.ObjectTypes eObjectType)
        {
            List<Document> oResults = new List<Document>();

            DataSet dsDocuments = new DataSet();
            OleDbParameter[] oParams = new OleDbParameter[2];
            oParams[0] = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, eObjectType, "@ItemType", ParameterDirection.Input, 0);
            oParams[1] = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ItemID", ParameterDirection.Input, 0);

            CaliberData.Data db = new CaliberData.Data();
            string sMessage = null;
            CaliberData.ConnectionParameters conParams = new CaliberData.ConnectionParameters(db.ConnectionString, db.URL, db.ConnectionType, new SharedObjects.Usr());
            if (db.ExecuteSPFill("[LoadDocuments]", ref oParams, "Documents", ref dsDocuments, ref sMessage))
            {
                foreach (DataRow dr in dsDocuments.Tables["Documents"].Rows)
                {
                    oResults.Add(new Document(dr));
                }
            }
            else
            {
                throw new Exception(sMessage);
            }

            return oResults.ToArray();

        }
        #endregion

        #region EditNote
        /// <summary>
        /// Opens frmNote on a clone of the focused note, so a cancelled dialog leaves the list
        /// entry untouched. The guard checks that iRowNumber lies within _notes, while the note
        /// itself is taken from the focused row through GetDataSourceRowIndex, which maps a grid
        /// row handle to its position in _notes.
        /// </summary>
        private void EditNote(int iRowNumber, bool bReadOnly = false)
        {
            if (_notes.Count >= iRowNumber + 1)
            {
                Note n = _notes[gvNotes.GetDataSourceRowIndex(gvNotes.FocusedRowHandle)];
                Note noteToEdit = n.Clone();
                using (frmNote dlgNotes = new frmNote(ref noteToEdit, !bReadOnly, noteToEdit.Type, IsRental))
                if (dlgNotes.ShowDialog() == DialogResult.OK)
                {
                    n = dlgNotes.Note;
                    // A Clean note becomes Dirty so that Save writes the edit, while a New note
                    // stays New here.
                    if (n.State == Enums.ObjectStates.Clean)
                    {
                        n.State = Enums.ObjectStates.Dirty;
                    }

                    // Each document still in New state gets its bytes read from DocPath if Bin is
                    // empty. It is then tied to this note's NoteID with item type Note and
                    // collected for DocumentsAdded.
                    if (n.Documents.Any(d => d.State == Enums.ObjectStates.New))
                    {
                        n.State = Enums.ObjectStates.Dirty;
                        DocumentsAddedEventArgs e = new DocumentsAddedEventArgs();
                        foreach (Document doc in n.Documents.Where(d => d.State == Enums.ObjectStates.New))
                        {
                            if (doc.Bin == null)
                            {
                                try
                                {
                                    // If the file cannot be read, the exception leaves EditNote
                                    // before the list entry is replaced and before any event is
                                    // raised.
                                    doc.Bin = System.IO.File.ReadAllBytes(doc.DocPath);
                                }
                                catch
                                {
                                    throw;
                                }
                            }
                            doc.ItemID = n.NoteID;
                            doc.ItemType = Enums.ObjectTypes.Note;

                            e.Documents.Add(doc);
                        }
                        if (DocumentsAdded != null)
                        {
                            DocumentsAdded(this, e);
                        }
                    }

                    // The edited note replaces the entry at the focused row's data source index.
                    // The grid is then rebound and its columns set up again.
                    _notes[gvNotes.GetDataSourceRowIndex(gvNotes.FocusedRowHandle)] = n;
                    PopulateGridView();
                    CallEditMade();
                }
            }
        }
        #endregion

        #region DeleteNote
        /// <summary>
        /// Only marks the note Deleted, after a Yes to the confirmation, and a null note is
        /// ignored. RefreshData reapplies the grid filter so the row disappears, and the stored
        /// note is removed only when Save runs.
        /// </summary>
        private void DeleteNote(Note oNote)
        {
            if (oNote != null)
            {
                if (XtraMessageBox.Show("Are you sure you want to delete this note?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                {
                    oNote.State = Enums.ObjectStates.Deleted;
                    gvNotes.RefreshData();
                    UpdateNoteCount();
                    CallEditMade();
                }
            }
        }
        #endregion

        #region AddNote
        /// <summary>
        /// Creates a note whose connection carries the current user as an Employee. The note gets
        /// the control's note type, the current time, BoardMembersOK false and InternalViewOnly
        /// true before the dialog opens.
        /// </summary>
        private void AddNote()
        {
            CaliberData.Data db = new CaliberData.Data();
            SharedObjects.Usr usr = new SharedObjects.Usr(_userId, Enums.UserTypes.Employee);
            Note newNote = new Note(new CaliberData.ConnectionParameters(db.ConnectionString, db.URL, db.ConnectionType, usr));
            newNote.Type = _noteType;
            newNote.NoteDate = DateTime.Now;
            newNote.BoardMembersOK = false;
            newNote.InternalViewOnly = true;
            using (frmNote dlgNote = new frmNote(ref newNote, true, newNote.Type, IsRental))
            if (dlgNote.ShowDialog() == DialogResult.OK)
            {
                newNote = dlgNote.Note;
                // The reference and author fields are stamped after the dialog closes, so they
                // come from the control's stored values.
                newNote.RefID = _refId;
                newNote.RefType = _refType;
                newNote.AuthorID = _userId;
                newNote.Author = _username;
                newNote.Documents = dlgNote.Note.Documents;
                // Every attached document gets its bytes from DocPath when Bin is empty, and its
                // item type is set to Note. A file that cannot be read throws here before the note
                // is added.
                foreach (Document doc in newNote.Documents)
                {
                    if (doc.Bin == null)
                    {
                        doc.Bin = System.IO.File.ReadAllBytes(doc.DocPath);
                    }
                    doc.ItemType = Enums.ObjectTypes.Note;
                }
                _notes.Add(newNote);
            }
            else
            {
                // A cancelled dialog returns here, so no note is added, nothing is refreshed and
                // no event is raised.
                return;
            }
            // This refresh and EditMade run only after a note has been added.
            gvNotes.RefreshData();
            UpdateNoteCount();
            // DocumentsAdded receives every document of the new note, and only when it has at
            // least one.
            if (newNote.Documents != null && newNote.Documents.Count > 0)
            {
                DocumentsAddedEventArgs e = new DocumentsAddedEventArgs();
                e.Documents.AddRange(newNote.Documents);
                if (DocumentsAdded != null)
                {
                    DocumentsAdded(this, e);
                }
            }
            CallEditMade();
        }
        #endregion

        #region CallEditMade
        /// <summary>
        /// Raises EditMade only when a host has subscribed and no load is running.
        /// </summary>
        private void CallEditMade()
        {
            if (!_loading)
            {
                if (EditMade != null)
                {
                    EditMade();
                }
            }
        }
        #endregion

        #region Event Handlers

        /// <summary>
        /// The row buttons built in PopulateGridView call these handlers. View opens the dialog
        /// read-only, and the focused row handle is what EditNote compares against the note count.
        /// </summary>
        private void LineItemView_Click(object sender, EventArgs e)
        {
            this.EditNote(gvNotes.FocusedRowHandle, true);
        }

        private void LineItemDelete_Click(object sender, EventArgs e)
        {
            if (gvNotes.FocusedRowHandle >= 0)
            {
                this.DeleteNote((Note)gvNotes.GetRow(gvNotes.FocusedRowHandle));
            }
        }

        private void bbiNew_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            AddNote();
        }

        private void LineItemEdit_Click(object sender, EventArgs e)
        {
            this.EditNote(gvNotes.FocusedRowHandle);
        }

        /// <summary>
        /// The designer wires this handler to both the grid control and its view. Negative handles,
        /// which belong to no data row, are skipped. The mouse event is then marked handled.
        /// </summary>
        private void gcNotes_DoubleClick(object sender, EventArgs e)
        {
            if (gvNotes.FocusedRowHandle >= 0)
            {
                this.EditNote(gvNotes.FocusedRowHandle);
            }
            DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(gcNotes, e).Handled = true;
        }
        /// <summary>
        /// The shared popup menu enables Edit, View and Delete only when the right-click is not on
        /// the empty area below the rows. Add stays enabled in both cases. The items are looked up
        /// by their names.
        /// </summary>
        private void gvNotes_PopupMenuShowing(object sender, PopupMenuShowingEventArgs e)
        {
            if (e.HitInfo.HitTest != DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.EmptyRow)
            {
                barManager1.Items["bbiEdit"].Enabled = true;
                barManager1.Items["bbiView"].Enabled = true;
                barManager1.Items["bbiDelete"].Enabled = true;
            }
            else
            {
                barManager1.Items["bbiEdit"].Enabled = false;
                barManager1.Items["bbiView"].Enabled = false;
                barManager1.Items["bbiDelete"].Enabled = false;
            }
        }
        private void bbiEdit_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (gvNotes.FocusedRowHandle >= 0)
            {
                this.EditNote(gvNotes.FocusedRowHandle);
            }
        }
        private void bbiView_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (gvNotes.FocusedRowHandle >= 0)
            {
                this.EditNote(gvNotes.FocusedRowHandle, true);
            }
        }
        private void bbiDelete_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (gvNotes.FocusedRowHandle >= 0)
            {
                this.DeleteNote((Note)gvNotes.GetRow(gvNotes.FocusedRowHandle));
            }
        }
        #endregion

        #region GridView_Population
        /// <summary>
        /// Used to send PopulateGridView back to the grid's UI thread.
        /// </summary>
        private delegate void LoadGridViewDelegate();
        /// <summary>
        /// Loaded on a background thread.
        /// </summary>
        private void PopulateGridView()
        {
            // A call from another thread re-runs this method on the grid's thread through Invoke,
            // which waits until it finishes.
            if (gcNotes.InvokeRequired)
            {
                var d = new LoadGridViewDelegate(this.PopulateGridView);
                gcNotes.Invoke(d);
            }
            else
            {
                // Binds the list and filters on State so notes marked Deleted stay hidden. The
                // filter panel is turned off, so the user cannot see or clear that filter.
                this.gcNotes.DataSource = _notes;
                this.gvNotes.ActiveFilter.NonColumnFilter = "[State] != 'Deleted'";
                this.gvNotes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
                // Column setup runs only once binding has produced columns. Only in that case is
                // ManualLoading cleared and SetProperties called.
                if (this.gvNotes.Columns != null && this.gvNotes.Columns.Count > 0)
                {
                    this.gvNotes.Columns["NoteDate"].VisibleIndex = 0;
                    this.gvNotes.Columns["NoteDate"].Caption = "Date";
                    this.gvNotes.Columns["NoteDate"].MinWidth = 90;
                    this.gvNotes.Columns["NoteDate"].MaxWidth = 90;
                    this.gvNotes.Columns["NoteText"].VisibleIndex = 1;
                    this.gvNotes.Columns["NoteText"].Caption = "Note";
                    this.gvNotes.Columns["Author"].VisibleIndex = 2;
                    this.gvNotes.Columns["Type"].VisibleIndex = 3;
                    this.gvNotes.Columns["Type"].Caption = "Type";
                    // The value starts at 3, the slot of the last data column, and each button
                    // column takes the next slot, so the buttons land at 4, 5 and 6.
                    int iColumnIndex = 3;
                    DevExpress.XtraEditors.Controls.EditorButton[] buttonCollection = new DevExpress.XtraEditors.Controls.EditorButton[3];
                    // Create the buttons.
                    for (int buttonIndex = 0; buttonIndex < buttonCollection.Length; buttonIndex++)
                    {
                        buttonCollection[buttonIndex] = new DevExpress.XtraEditors.Controls.EditorButton();
                    }
                    // First button definition.
                    buttonCollection[0].ImageOptions.ImageUri.Uri = "Edit";
                    buttonCollection[0].Click += new EventHandler(this.LineItemEdit_Click);
                    buttonCollection[0].ToolTip = "Edit Note";
                    buttonCollection[0].Tag = "Edit";
                    // Second button definition.
                    buttonCollection[1].ImageOptions.ImageUri.Uri = "Find";
                    buttonCollection[1].Click += new EventHandler(this.LineItemView_Click);
                    buttonCollection[1].ToolTip = "View Note";
                    buttonCollection[1].Tag = "View";
                    // Third button definition.
                    buttonCollection[2].ImageOptions.ImageUri.Uri = "Delete";
                    buttonCollection[2].Click += new EventHandler(this.LineItemDelete_Click);
                    buttonCollection[2].ToolTip = "Delete Note";
                    buttonCollection[2].Tag = "Delete";

                    // Columns with a button editor are skipped, so only the data columns
                    // become read-only. The button columns stay editable so their glyph buttons
                    // can be clicked.
                    foreach (GridColumn column in gvNotes.Columns)
                    {
                        if (!(column.ColumnEdit is RepositoryItemButtonEdit))
                            column.OptionsColumn.AllowEdit = false;
                    }
                    foreach (DevExpress.XtraEditors.Controls.EditorButton button in buttonCollection)
                    {
                        iColumnIndex = iColumnIndex + 1;
                        // The field name is built before the size suffix is appended, giving
                        // "EditButtonsColumn", "FindButtonsColumn" and "DeleteButtonsColumn". The
                        // captions come from each Tag: Edit, View and Delete.
                        String fieldName = button.ImageOptions.ImageUri.Uri + "ButtonsColumn";
                        button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph;
                        button.ImageOptions.ImageUri.Uri = button.ImageOptions.ImageUri.Uri + ";Size16x16";
                        GridColumn buttonColumn = new DevExpress.XtraGrid.Columns.GridColumn();
                        buttonColumn.FieldName = fieldName;
                        // Create a repository button with custom buttons.
                        RepositoryItemButtonEdit repositoryItemButtonEdit1 = new RepositoryItemButtonEdit();
                        // Hiding the text editor leaves only the glyph button visible in the cell.
                        repositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
                        repositoryItemButtonEdit1.Buttons.Clear();
                        repositoryItemButtonEdit1.Buttons.Add(button);
                        // Define the edit's skin parameters.
                        repositoryItemButtonEdit1.LookAndFeel.UseDefaultLookAndFeel = false;
                        repositoryItemButtonEdit1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin;
                        repositoryItemButtonEdit1.LookAndFeel.SkinName = "DevExpress Style";
                        buttonColumn.ColumnEdit = repositoryItemButtonEdit1;
                        buttonColumn.MinWidth = 50;
                        buttonColumn.MaxWidth = 50;
                        buttonColumn.OptionsFilter.AllowAutoFilter = false;
                        buttonColumn.OptionsFilter.AllowFilter = false;
                        buttonColumn.OptionsColumn.AllowMove = false;
                        this.gvNotes.Columns.Add(buttonColumn);
                        this.gvNotes.Columns[fieldName].Caption = button.Tag.ToString();
                        this.gvNotes.Columns[fieldName].VisibleIndex = iColumnIndex;
                    }
                    // After the loop iColumnIndex is 6, so every column placed beyond the three
                    // button columns is hidden.
                    foreach (GridColumn hiddenColumn in this.gvNotes.Columns)
                    {
                        if (hiddenColumn.VisibleIndex > iColumnIndex)
                        {
                            hiddenColumn.Visible = false;
                        }
                    }
                    // The Note column takes up whatever width the fixed-width columns leave.
                    this.gvNotes.AutoFillColumn = this.gvNotes.Columns["NoteText"];

                    gcNotes.ManualLoading = false;
                    gcNotes.SetProperties();
                }
            }
        }
        #endregion

        /// <summary>
        /// Does the same as the Add Note bar item.
        /// </summary>
        private void btnAddNote_Click(object sender, EventArgs e)
        {
            this.AddNote();
        }

        /// <summary>
        /// Lets the host save the grid's view settings through the grid itself.
        /// </summary>
        public void SaveViewSettings()
        {
            this.gcNotes.SaveViewSettings();
        }
    }
}
