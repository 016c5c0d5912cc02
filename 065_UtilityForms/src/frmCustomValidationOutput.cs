/*
 * Edits one custom output file definition: its name, file-name pattern, output type, extension,
 * delimiter, header and footer text, account-number rules, stop-file link and the ordered list of
 * columns it writes. The two constructors choose new or existing mode through mNewOutput. The
 * existing path fills the controls from mCF in loadForm, and the Load event then calls LoadSource,
 * which fills the source grid with the column list for the output type and, for an existing
 * output, moves the saved columns across through loadDest. Several control handlers write straight
 * into mCF. btnSave_Click copies every control into mCF, rebuilds its column settings in
 * destination-grid order, saves any queued deletions and then saves mCF. Stop files are edited or
 * created by opening a nested instance of this same form.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;
using CaliberData;
using UtilityClasses;
using AlmeVo;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace UtilityForms
{
    /// <summary>
    /// Callers read DialogResult: OK is set only after mCF.Save succeeds, and Cancel is set when
    /// the user leaves with no flagged moves or declines to save them.
    /// </summary>
    public class frmCustomValidationOutput : DevExpress.XtraEditors.XtraForm
    {
        #region Objects and variables

        /// <summary>
        /// Runs the column-list and column-settings stored procedures in LoadSource and loadDest;
        /// loadStopFiles builds its own instance from mCDP's connection values instead.
        /// </summary>
        Data mDT;
        /// <summary>
        /// Holds the connection string, service URL and connection type; it is handed to each
        /// CustomFile and column object, and nested stop-file forms are opened with its values.
        /// </summary>
        CaliberDataProperties mCDP;
        /// <summary>
        /// Columns still available for output, bound to dgSource; rows move between this table and
        /// mdest as value copies made through ItemArray.
        /// </summary>
        DataTable msource;
        /// <summary>
        /// Columns chosen for output, bound to dgDest; row order here is the output column order,
        /// and btnSave_Click numbers positions from it.
        /// </summary>
        DataTable mdest;
        /// <summary>
        /// The output being edited. Control handlers and btnSave_Click write into it, and a parent
        /// form reads this field on a nested instance to get the ID of the stop file saved there.
        /// </summary>
        CustomFile mCF;
        /// <summary>
        /// True only when the first constructor is used; the second leaves it false, so LoadSource
        /// calls loadDest and removals queue deletions.
        /// </summary>
        bool mNewOutput;
        /// <summary>
        /// Set only by moveColumnPosition; adding, removing or editing columns leaves it false, and
        /// btnCancel_Click asks about saving only when it is true.
        /// </summary>
        bool mChangesMade;
        /// <summary>
        /// Saved column settings that were removed from the output, to be deleted at save time; it
        /// stays null until the first removal on an existing output, so every reader checks for
        /// null.
        /// </summary>
        List<CustomFileColumnSetting> mDeleteList;
        /// <summary>
        /// Passed to every CustomFile, column and settings object this form creates.
        /// </summary>
        int mUserID;
        /// <summary>
        /// Rebuilt on each loadStopFiles call and used as the combo's item list.
        /// </summary>
        private List<CustomFile> mStopFiles;        

        private System.ComponentModel.IContainer components;
        private ControlsLib.BMDataGridView dgSource;
        private DevExpress.XtraGrid.Views.Grid.GridView gvSource;
        private ControlsLib.BMDataGridView dgDest;
        private DevExpress.XtraGrid.Views.Grid.GridView gvDest;
        private DevExpress.XtraEditors.SimpleButton btnAdd;
        private DevExpress.XtraEditors.SimpleButton btnRemove;
        private DevExpress.Utils.ImageCollection imgcoll;
        private DevExpress.XtraEditors.CheckEdit cbHeadersEnabled;
        private DevExpress.XtraEditors.CheckEdit cbFootersEnabled;
        private DevExpress.XtraEditors.CheckEdit cbLineReturnsEnabled;
        private DevExpress.XtraEditors.RadioGroup rgExtension;
        private DevExpress.XtraEditors.LabelControl lblExtensionType;
        private DevExpress.XtraEditors.TextEdit txtExtension;
        private DevExpress.XtraEditors.LabelControl lblCustomExtension;
        private DevExpress.XtraEditors.LabelControl lblDelimiter;
        private DevExpress.XtraEditors.TextEdit txtDelimiter;
        private DevExpress.XtraEditors.LabelControl lblOutputName;
        private DevExpress.XtraEditors.TextEdit txtOutputName;
        private DevExpress.XtraEditors.LabelControl lblFileName;
        private DevExpress.XtraEditors.TextEdit txtFileName;
        private DevExpress.XtraEditors.SimpleButton btnSave;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.LabelControl lblOutputType;
        private DevExpress.XtraEditors.RadioGroup rgOutputType;
        private DevExpress.XtraEditors.SimpleButton btnFileNameHelp;
        private DevExpress.XtraEditors.SimpleButton btnEditSelected;
        private DevExpress.XtraEditors.SimpleButton btnUp;
        private DevExpress.XtraEditors.SimpleButton btnDown;
        private DevExpress.XtraEditors.LabelControl lblSourceData;
        private DevExpress.XtraEditors.LabelControl lblOutputData;
        private DevExpress.XtraEditors.LabelControl lblAccountPanel;
        private DevExpress.XtraEditors.PanelControl pnlAccounts;
        private DevExpress.XtraEditors.CheckEdit cbUseOnlyDefault;
        private DevExpress.XtraEditors.LabelControl lblAccountType;
        private DevExpress.XtraEditors.CheckEdit cbIncludeBothOwners;
        private DevExpress.XtraEditors.PanelControl pnlHeaders;
        private DevExpress.XtraEditors.SimpleButton btnHeaderHelp;
        private DevExpress.XtraEditors.LabelControl lblHeaderString;
        private DevExpress.XtraEditors.TextEdit txtHeaderString;
        private DevExpress.XtraEditors.CheckEdit cbUseDefaultHeaders;
        private DevExpress.XtraEditors.PanelControl pnlFooters;
        private DevExpress.XtraEditors.SimpleButton btnFooterHelp;
        private DevExpress.XtraEditors.LabelControl lblFooterString;
        private DevExpress.XtraEditors.TextEdit txtFooterstring;
        private DevExpress.XtraEditors.CheckEdit cb10Digit;
        private DevExpress.XtraEditors.CheckEdit cb9DigitAccount;
        private DevExpress.XtraEditors.CheckEdit cbUseStopFile;
        private DevExpress.XtraEditors.SimpleButton btnEditStopFile;
        private DevExpress.XtraEditors.ComboBoxEdit cmbStopFiles;
        private DevExpress.XtraEditors.LabelControl lblStopFile;
        private DevExpress.XtraEditors.SimpleButton btnAddNewStopFile;
        private DevExpress.XtraEditors.CheckEdit cbVisibleToCustomer;
        private DevExpress.XtraEditors.CheckEdit cbIncludePriorOwners;

        /// <summary>
        /// Shown by both the header and footer help buttons; the file-name help in
        /// btnFileNameHelp_Click lists the same date tags without the row and unit count tags.
        /// </summary>
        private string helpMessage = "The following code tags can be used to create on the fly information in the header. " + Environment.NewLine +
                                     "These will be replaced upon file creation." + Environment.NewLine + Environment.NewLine +
                                     "[RowCount] returns the number of rows present in the file, minus the header and footer rows." + Environment.NewLine +
                                     "[UnitCount] returns the number of Units present in the file." + Environment.NewLine +
                                     Environment.NewLine +
                                     "[Date] Returns the date in MM_DD_YYYY Format" + Environment.NewLine +
                                     "[Year] returns 4 digit year (e.g. '2017')" + Environment.NewLine +
                                     "[YYYY] returns 4 digit year (e.g. ‘2017’)" + Environment.NewLine +
                                     "[YY] – returns 2 digit year(e.g. ‘17’)" + Environment.NewLine +
                                     Environment.NewLine +
                                     "[Month] – returns month name in proper case (e.g. ‘January’, ‘February’, ‘March’, etc.)" + Environment.NewLine +
                                     "[MONTH] – returns month name in upper case (e.g. ‘JANUARY’, ‘FEBRUARY’, ‘MARCH’, etc.)" + Environment.NewLine +
                                     "[Mon] – returns month abbreviation in proper case (e.g. ‘Jan’, ‘Feb’, ‘Mar’, etc.)" + Environment.NewLine +
                                     "[MON] – returns month abbreviation in upper case (e.g. ‘JAN’, ‘FEB’, ‘MAR’, etc.)" + Environment.NewLine +
                                     "[MM] – returns 2 digit month(e.g. ‘01’, ‘02’, ‘03’, etc.)" + Environment.NewLine +
                                     "[M] – returns 1 digit month without leading zero(e.g. ‘1’, ‘2’, ‘3’, etc.), " +
                                     "except Oct(10), Nov(11), Dec(12)" + Environment.NewLine +
                                     Environment.NewLine +
                                     "Any other text, number, or symbols will remain as is.";
        #endregion

        #region Constructors

        /// <summary>
        /// Starts a new output with no stored columns; loadForm is not called here, so the controls
        /// other than the stop file list keep their designer defaults.
        /// </summary>
        public frmCustomValidationOutput(string cnSTR, string wsURL, Enums.ConnectionTypes cnType, int userID)
        {
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;
            mDT = new Data(cnSTR, wsURL, cnType);
            mCDP = new CaliberDataProperties(cnSTR, wsURL, cnType);
            mCF = new CustomFile(userID, mCDP);
            mUserID = userID;
            mNewOutput = true;
            // loadStopFiles reads ChildFileID of the fresh CustomFile; when it is zero, the first
            // stop file is preselected but Use Stop File stays unchecked.
            loadStopFiles();
        }
        /// <summary>
        /// Opens a saved output, or the fresh CustomFile passed in by btnAddNewStopFile_Click; in
        /// both cases mNewOutput stays false, so loadForm fills the controls from it and LoadSource
        /// queries saved columns by its CustomFileID.
        /// </summary>
        public frmCustomValidationOutput(CustomFile CF, string cnSTR, string wsURL, Enums.ConnectionTypes cnType, int userID)
        {
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;
            mDT = new Data(cnSTR, wsURL, cnType);
            mCDP = new CaliberDataProperties(cnSTR, wsURL, cnType);
            mCF = CF;
            mUserID = userID;
            // Must come after InitializeComponent because it sets control values; the radio-group
            // changes it makes fire their handlers, which write back into mCF.
            loadForm();
        }
        #endregion

        #region Methods

        /// <summary>
        /// Loads stopfile combo box from database        
        /// </summary>
        private void loadStopFiles()
        {
            string errString = "";
            try
            {
                Data data = new Data(mCDP.ConnString, mCDP.wsURL, mCDP.ConnType);
                DataSet dSuns = new DataSet();
                // The list and combo are cleared first, so a second call, as after adding a stop
                // file, replaces the entries instead of appending duplicates.
                mStopFiles = new List<CustomFile>();
                mStopFiles.Clear();
                cmbStopFiles.Properties.Items.Clear();
                // The procedure runs without parameters and fills a table named StopFiles, which
                // the loop below reads by that name.
                if (!data.ExecuteSPFill("[LoadCustomStopFiles]", "StopFiles", ref dSuns, ref errString))
                {
                    XtraMessageBox.Show(errString, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                foreach (DataRow r in dSuns.Tables["StopFiles"].Rows)
                {
                    // Each row becomes a full CustomFile, so the combo items are the objects that
                    // btnSave_Click and btnEditStopFile_Click later cast back.
                    CustomFile stop = new CustomFile(r, mUserID, mCDP);
                    mStopFiles.Add(stop);
                }
                cmbStopFiles.Properties.Items.AddRange(mStopFiles);
                // A linked stop file checks Use Stop File and selects the item with the matching
                // ID; if no item matches, the selection is left as it was.
                if (mCF.ChildFileID != 0)
                {
                    cbUseStopFile.Checked = true;
                    foreach (CustomFile stop in cmbStopFiles.Properties.Items)
                    {
                        if (stop.CustomFileID == mCF.ChildFileID)
                        {
                            cmbStopFiles.SelectedItem = stop;
                            break;
                        }
                    }
                }
                else
                {
                    // With no link the first item is selected but the check box is left alone, so
                    // btnSave_Click stores ChildFileID 0 unless the user checks it.
                    cmbStopFiles.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                errString = ex.ToString();
                XtraMessageBox.Show(errString, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        /// <summary>
        /// Load form information.
        /// </summary>
        private void loadForm()
        {
            try
            {
                if (!mNewOutput)
                {
                    txtOutputName.EditValue = mCF.OutputName;
                    // Each FileType maps to a radio index in the order of the designer items. A
                    // changed index fires rgOutputType_SelectedIndexChanged, which writes the type
                    // back and enables the stop-file controls only for Validation. Types with no
                    // case here leave the group untouched.
                    switch (mCF.FileType)
                    {
                        case FileOutputType.Validation:
                            rgOutputType.SelectedIndex = 0;
                            break;
                        case FileOutputType.Coupon:
                            rgOutputType.SelectedIndex = 1;
                            break;
                        case FileOutputType.Statement:
                            rgOutputType.SelectedIndex = 2;
                            break;
                        case FileOutputType.StopFile:
                            rgOutputType.SelectedIndex = 3;
                            break;
                        default:
                            break;
                    }
                    txtFileName.EditValue = mCF.FileName;
                    txtDelimiter.EditValue = mCF.Delimiter;
                    cbIncludeBothOwners.Checked = mCF.includeBothOwners;
                    // Each account type sets both digit boxes. cb10Digit's handler fires when its
                    // value changes and sets whether cbUseOnlyDefault is enabled; the lines after
                    // it then fix Enabled and Checked explicitly. btnSave_Click reverses this
                    // mapping.
                    switch (mCF.AccountNumberType)
                    {
                        case AccountNumberTypes.NineDigit:
                            cb9DigitAccount.Checked = true;
                            cb10Digit.Checked = false;
                            cbUseOnlyDefault.Enabled = false;
                            cbUseOnlyDefault.Checked = false;
                            break;
                        case AccountNumberTypes.TenDigitDefaultOnly:
                            cb9DigitAccount.Checked = false;
                            cb10Digit.Checked = true;
                            cbUseOnlyDefault.Enabled = true;
                            cbUseOnlyDefault.Checked = true;
                            break;
                        case AccountNumberTypes.TenDigitAll:
                            cb9DigitAccount.Checked = false;
                            cb10Digit.Checked = true;
                            cbUseOnlyDefault.Enabled = true;
                            cbUseOnlyDefault.Checked = false;
                            break;
                        case AccountNumberTypes.NineAndTenDefaultOnly:
                            cb9DigitAccount.Checked = true;
                            cb10Digit.Checked = true;
                            cbUseOnlyDefault.Enabled = true;
                            cbUseOnlyDefault.Checked = true;
                            break;
                        case AccountNumberTypes.NineAndTenAll:
                            cb9DigitAccount.Checked = true;
                            cb10Digit.Checked = true;
                            cbUseOnlyDefault.Enabled = true;
                            cbUseOnlyDefault.Checked = false;
                            break;
                    }


                    // Headers Enabled is set first so its handler enables the header controls; the
                    // default-headers check below then disables the header text box, and swapping
                    // the order would undo that.
                    cbHeadersEnabled.Checked = mCF.HeadersEnabled;
                    cbUseDefaultHeaders.Checked = mCF.UseDefaultHeaders;
                    if (mCF.UseDefaultHeaders)
                    {
                        txtHeaderString.Enabled = false;
                    }
                    txtHeaderString.Text = mCF.HeaderString;
                    cbFootersEnabled.Checked = mCF.FootersEnabled;
                    txtFooterstring.Text = mCF.FooterString;
                    cbLineReturnsEnabled.Checked = mCF.LineReturnsEnabled;
                    // The index order follows the designer items .TXT, .CSV, .XLS, .PAN and
                    // Custom; a changed index fires rgExtension_SelectedIndexChanged, which
                    // rewrites ExtType and calls extensionCheck.
                    switch (mCF.ExtType)
                    {
                        case ExtensionType.txt:
                            rgExtension.SelectedIndex = 0;                  
                            break;
                        case ExtensionType.csv:
                            rgExtension.SelectedIndex = 1;                            
                            break;
                        case ExtensionType.xls:
                            rgExtension.SelectedIndex = 2;                            
                            break;
                        case ExtensionType.pan:
                            rgExtension.SelectedIndex = 3;                            
                            break;
                        case ExtensionType.custom:
                            rgExtension.SelectedIndex = 4;                            
                            break;
                        default:
                            break;
                    }
                    // The custom extension is loaded even when another extension is chosen;
                    // extensionCheck hides the box in that case, and btnSave_Click keeps the
                    // stored value.
                    txtExtension.EditValue = mCF.customExtension;

                    cbVisibleToCustomer.Checked = mCF.VisibleToCustomer;

                    cbIncludePriorOwners.Checked = mCF.IncludePriorOwners;
                }
                // Runs last, so it sees the saved ChildFileID and can check Use Stop File and
                // select that file.
                loadStopFiles();

            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }

       

        /// <summary>
        /// Loads source grid values
        /// </summary>
        private bool LoadSource()
        {
            try
            {
                DataSet dSource = new DataSet();
                string err = "";
                ArrayList val = new ArrayList();
                FileOutputType outputType = mCF.FileType;
                // Stop files take their column choices from the Validation list, so the procedure
                // is asked for Validation columns when the output is a stop file.
                if (mCF.FileType == FileOutputType.StopFile) { outputType = FileOutputType.Validation; }
                val.Add(BuildParam.BuildParam(OleDbType.Integer, outputType, "@OutputType", ParameterDirection.Input, 0));
                // @Defaults is always passed as true, and loadDest matches saved settings only
                // against the rows returned here, so a saved column missing from this list is not
                // shown.
                val.Add(BuildParam.BuildParam(OleDbType.Boolean, true, "@Defaults", ParameterDirection.Input, 0));
                OleDbParameter[] param = (OleDbParameter[])val.ToArray(typeof(OleDbParameter));
                if (!mDT.ExecuteSPFill("[LoadCustomFileColumns]", ref param, "cols", ref dSource, ref err))
                {
                    XtraMessageBox.Show(err, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return false;
                }
                msource = dSource.Tables["cols"];
                // props holds one CustomFileColumnSetting per row and config holds the gear icon;
                // neither column comes from the database.
                msource.Columns.Add("props", typeof(object));
                msource.Columns.Add("config", typeof(Image));
                dgSource.DataSource = msource;
                // Clone copies only the schema, so the destination grid starts empty with
                // identical columns, which lets rows move between the tables through ItemArray.
                mdest = msource.Clone();
                dgDest.DataSource = mdest;
                // The grid columns come from the bound table, so this loop must run after
                // DataSource is set. ID, position and object columns are hidden; every name except
                // props and config is compared case-insensitively.
                foreach (GridColumn col in gvSource.Columns)
                {
                    if (col.FieldName == "props" ||
                        col.FieldName == "config" ||
                        col.FieldName.ToLower() == "datacolumnname" ||
                        col.FieldName.ToLower() == "columnpositionid" ||
                        col.FieldName.ToLower() == "customcolumnid" ||
                      col.FieldName.ToLower() == "isdefault")
                    {
                        col.Visible = false;
                        continue;
                    }
                }
                // The destination grid hides the same columns but shows config as the first,
                // untitled column, which is the cell gvDest_RowCellClick treats as the edit
                // button.
                foreach (GridColumn col in gvDest.Columns)
                {
                    if (col.FieldName == "props" ||
                        col.FieldName.ToLower() == "datacolumnname" ||
                        col.FieldName.ToLower() == "columnpositionid" ||
                        col.FieldName.ToLower() == "customcolumnid" ||
                        col.FieldName.ToLower() == "isdefault")
                    {
                        col.Visible = false;
                        continue;
                    }
                    if (col.FieldName == "config")
                    {
                        col.VisibleIndex = 0;
                        col.Caption = "";
                    }
                }
                // Saved columns are moved across only for existing outputs, and only after both
                // tables and grids exist.
                if (!mNewOutput)
                {
                    loadDest();
                }
                dgSource.SetProperties(true, gvSource, false, false);
                dgDest.SetProperties(true, gvDest, false, false);
                gvSource.BestFitColumns();
                gvDest.BestFitColumns();
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }

            // Returns false after showing a load error; frmCustomValidationOutput_Load ignores the
            // result.
            return true;
        }
        /// <summary>
        /// Gets the properties for the saved columns and applies them to the 
        /// destination grids data
        /// </summary>
        private void loadDest()
        {
            try
            {
                DataSet dSource = new DataSet();
                string err = "";
                ArrayList val = new ArrayList();
                // @FileID is the output's CustomFileID; an ID with no saved settings returns no
                // rows and leaves both grids as LoadSource built them.
                val.Add(BuildParam.BuildParam(OleDbType.Integer, mCF.CustomFileID, "@FileID", ParameterDirection.Input, 0));
                OleDbParameter[] param = (OleDbParameter[])val.ToArray(typeof(OleDbParameter));
                if (!mDT.ExecuteSPFill("[LoadAllCustomFileColumnSettings]", ref param, "settings", ref dSource, ref err))
                {
                    XtraMessageBox.Show(err, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                if (dSource.Tables["settings"].Rows.Count > 0)
                {
                    // Settings are handled in the order the procedure returns them, and each match
                    // is appended to mdest, so that order becomes the column order shown.
                    foreach (DataRow r in dSource.Tables["settings"].Rows)
                    {
                        CustomFileColumnSetting set = new CustomFileColumnSetting(mCDP, r, mUserID);
                        // A fresh copy for each setting keeps its row indexes equal to msource's
                        // after earlier removals, so RemoveAt can use the copy's index while the
                        // loop walks the copy and not the table being changed. Example: source
                        // rows A, B, C; a setting for B finds index 1 in the copy and removes
                        // msource row 1, which is B.
                        DataTable copy = msource.Copy();
                        foreach (DataRow c in copy.Rows)
                        {
                            // IDs are compared as strings, so the type of the database value does
                            // not matter.
                            if (c["CustomColumnID"].ToString() == set.CustomColumnID.ToString())
                            {
                                c["config"] = imgcoll.Images[0];
                                c["props"] = set;
                                // Values are added through ItemArray because a DataRow cannot
                                // belong to two tables.
                                mdest.Rows.Add(c.ItemArray);
                                msource.Rows.RemoveAt(copy.Rows.IndexOf(c));
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        /// <summary>
        /// hides or shows custom extension textbox based on file extension type
        /// </summary>
        private void extensionCheck()
        {
            try
            {
                bool visible = false;
                // Reads mCF.ExtType, not the radio group, so rgExtension_SelectedIndexChanged must
                // update mCF before calling this.
                if (mCF.ExtType == ExtensionType.custom)
                {
                    visible = true;
                }
                txtExtension.Visible = visible;
                txtExtension.Enabled = visible;
                lblCustomExtension.Visible = visible;
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        /// <summary>
        /// Allows opening of the configure column form
        /// </summary>
        private void editColumn()
        {
            try
            {
                // Acts only when exactly one row is selected. The settings form opens for the
                // focused row, and the selected row's handle is kept so the edited row can go back
                // in the same place.
                if (gvDest.SelectedRowsCount == 1)
                {
                    int selectedRow = gvDest.GetSelectedRows()[0];

                    DataRow selRow = gvDest.GetFocusedDataRow();
                    CustomFileColumn col = new CustomFileColumn(mCDP, selRow, mCF.CustomFileID, mUserID);
                    // An empty props cell holds DBNull, not null, so it passes this test; the cast
                    // then throws, and the empty catch keeps whatever settings the column's
                    // constructor set.
                    if (selRow["props"] != null)
                    {
                        try
                        {
                            CustomFileColumnSetting prop = (CustomFileColumnSetting)selRow["props"];
                            col.ColumnSettings = prop;
                        }
                        catch
                        { }
                    }
                    // frmConfigColumn receives the current settings and, on OK, hands back the
                    // ones to store in props.
                    frmConfigColumn frm = new frmConfigColumn(mCDP, col.ColumnSettings, mUserID);
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        col.ColumnSettings = frm.ColumnSettings;

                        // The row is rebuilt instead of edited in place. Its values are copied to
                        // a new row before the old one is removed, because a removed row's values
                        // can no longer be read, and the new row goes in at the old data-source
                        // index so the column order is unchanged.
                        var i = gvDest.GetDataSourceRowIndex(selectedRow);
                        DataRow nRow = mdest.NewRow();
                        nRow.ItemArray = selRow.ItemArray;
                        nRow["props"] = col.ColumnSettings;
                        mdest.Rows.Remove(selRow);
                        mdest.Rows.InsertAt(nRow, i);
                        gvDest.SelectRow(gvDest.GetRowHandle(i));
                    }
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        /// <summary>
        /// Moves selected column position
        /// </summary>
        private void moveColumnPosition(bool up)
        {
            try
            {
                // The change flag is set even when a move is refused at either end of the list.
                mChangesMade = true;
                //Get the currently selected item index
                int loc;
                DataRow selectedRow = gvDest.GetFocusedDataRow();
                if (selectedRow != null)
                {
                    int selIndex = mdest.Rows.IndexOf(selectedRow);

                    //If it's the first item, and we're moving up return
                    if (selIndex == 0 && up == true)
                    { return; }
                    //If it's the last item, and we're moving down return
                    if (selIndex == mdest.Rows.Count - 1 && up == false)
                    { return; }
                    //swap code here
                    DataTable copy = mdest.Clone();
                    // newIndex is the row's index before removal; the row is reinserted at that
                    // index plus the offset, in the table shortened by one.
                    int newIndex = mdest.Rows.IndexOf(selectedRow);
                    // The values go into a one-row clone first because once the row is removed
                    // from mdest its data can no longer be read.
                    copy.Rows.Add(selectedRow.ItemArray);
                    //delete item
                    if (selectedRow != null)
                    {
                        mdest.Rows.Remove(selectedRow);
                    }

                    DataRow sR = mdest.NewRow();
                    sR.ItemArray = copy.Rows[0].ItemArray;
                    // Example with rows A, B, C and B selected: moving up removes B to leave A, C
                    // and inserts at 1 - 1 = 0, giving B, A, C; moving down inserts at 1 + 1 = 2,
                    // giving A, C, B.
                    int offset = -1;
                    if (!up)
                    {
                        offset = 1;
                    }
                    //insert item at the new index
                    mdest.Rows.InsertAt(sR, newIndex + offset);

                    copy.Dispose();
                    copy = null;

                    // Focus follows the moved row, so repeated clicks keep moving the same column.
                    loc = mdest.Rows.IndexOf(sR);
                    gvDest.FocusedRowHandle = gvDest.GetRowHandle(loc);
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }

        #endregion

        #region Events
        #region Form Events


        /// <summary>
        /// LoadSource runs here, after the constructor has set mCF's type, so the source list
        /// matches the output type; extensionCheck then sets the custom extension box from
        /// mCF.ExtType in case no radio change has done so.
        /// </summary>
        private void frmCustomValidationOutput_Load(object sender, EventArgs e)
        {
            LoadSource();
            extensionCheck();
        }
        private void btnAdd_Click(object sender, EventArgs e)
        {
            DataRow selRow = gvSource.GetFocusedDataRow();
            if (selRow != null)
            {
                // Adding back a column that was removed in this session takes its settings off the
                // delete list, so saving will not delete them.
                if (mDeleteList != null && selRow["props"] != DBNull.Value)
                {
                    mDeleteList.Remove((CustomFileColumnSetting)selRow["props"]);
                }
                // The gear icon is set on the source row before its values are copied, so the
                // destination row shows it.
                selRow["config"] = imgcoll.Images[0];
                // The new row goes to the end of mdest, which makes it the last output column.
                mdest.Rows.Add(selRow.ItemArray);
                msource.Rows.Remove(selRow);
            }
        }

        private void btnRemove_Click(object sender, EventArgs e)
        {
            DataRow selRow = gvDest.GetFocusedDataRow();
            if (selRow != null)
            {
                // Only existing outputs queue deletions, and only for settings with a nonzero
                // CustomColumnSettingsID; settings that were never saved are simply dropped with
                // the row.
                if (!mNewOutput)
                {
                    if (mDeleteList == null)
                    {
                        mDeleteList = new List<CustomFileColumnSetting>();
                    }
                    if (selRow["props"] != DBNull.Value)
                    {
                        CustomFileColumnSetting col = (CustomFileColumnSetting)selRow["props"];
                        if (col.CustomColumnSettingsID != 0)
                        {
                            mDeleteList.Add(col);
                        }
                    }
                }
                selRow["config"] = imgcoll.Images[0];
                // The row's values, props included, go back to the end of the source list, so
                // adding the column again restores its settings.
                msource.Rows.Add(selRow.ItemArray);
                mdest.Rows.Remove(selRow);
            }
        }
        private void gvDest_RowCellClick(object sender, RowCellClickEventArgs e)
        {
            // Negative handles do not map to data rows, so clicks on them are ignored.
            if (e.RowHandle < 0)
            {
                return;
            }
            if (e.Column.FieldName == "config")
            {
                editColumn();
            }
        }
        private void gvDest_RowClick(object sender, RowClickEventArgs e)
        {
            try
            {
                // Two clicks on a destination row open the column editor for that row.
                if (e.Clicks == 2)
                {
                    editColumn();
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        private void rgExtension_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // Indices 0 to 4 follow the designer's radio items; the two must stay in step if
                // an extension is added.
                switch (rgExtension.SelectedIndex)
                {
                    case 0:
                        mCF.ExtType = ExtensionType.txt;
                        break;
                    case 1:
                        mCF.ExtType = ExtensionType.csv;
                        break;
                    case 2:
                        mCF.ExtType = ExtensionType.xls;
                        break;
                    case 3:
                        mCF.ExtType = ExtensionType.pan;
                        break;
                    case 4:
                        mCF.ExtType = ExtensionType.custom;
                        break;
                    default:
                        break;
                }
                extensionCheck();
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            string errString = "";
            try
            {
                // Null editor values are saved as empty strings.
                if (txtOutputName.EditValue != null)
                {
                    mCF.OutputName = txtOutputName.EditValue.ToString();
                }
                else
                {
                    mCF.OutputName = "";
                }
                if (txtFileName.EditValue != null)
                {
                    mCF.FileName = txtFileName.EditValue.ToString();
                }
                else
                {
                    mCF.FileName = "";
                }
                if (txtDelimiter.EditValue != null)
                {
                    mCF.Delimiter = txtDelimiter.EditValue.ToString();
                }
                else
                {
                    mCF.Delimiter = "";
                }
                mCF.UseDefaultHeaders = cbUseDefaultHeaders.Checked;
                mCF.HeadersEnabled = cbHeadersEnabled.Checked;
                mCF.HeaderString = txtHeaderString.Text;
                mCF.FootersEnabled = cbFootersEnabled.Checked;
                mCF.FooterString = txtFooterstring.Text;
                mCF.LineReturnsEnabled = cbLineReturnsEnabled.Checked;
                // The custom extension is read from the box only when Custom is selected;
                // otherwise the stored value is kept, and a null value becomes empty.
                if (mCF.ExtType == ExtensionType.custom && txtExtension.EditValue != null)
                {
                    mCF.customExtension = txtExtension.EditValue.ToString();
                }
                if (mCF.customExtension == null)
                {
                    mCF.customExtension = "";
                }
                mCF.includeBothOwners = cbIncludeBothOwners.Checked;
                // Account type mapping: 9 only gives NineDigit; 10 only gives TenDigitDefaultOnly
                // or TenDigitAll, depending on the default box; both give NineAndTenDefaultOnly or
                // NineAndTenAll; neither falls back to NineDigit.
                if (cb9DigitAccount.Checked)
                {
                    if (cb10Digit.Checked)
                    {
                        if (cbUseOnlyDefault.Checked)
                        {
                            mCF.AccountNumberType = AccountNumberTypes.NineAndTenDefaultOnly;
                        }
                        else
                        {
                            mCF.AccountNumberType = AccountNumberTypes.NineAndTenAll;
                        }
                    }
                    else
                    {
                        mCF.AccountNumberType = AccountNumberTypes.NineDigit;
                    }
                }
                else if (cb10Digit.Checked)
                {
                    if (cbUseOnlyDefault.Checked)
                    {
                        mCF.AccountNumberType = AccountNumberTypes.TenDigitDefaultOnly;
                    }
                    else
                    {
                        mCF.AccountNumberType = AccountNumberTypes.TenDigitAll;
                    }
                }
                else
                {
                    mCF.AccountNumberType = AccountNumberTypes.NineDigit;
                }

                // With Use Stop File checked but no item selected, ChildFileID keeps its earlier
                // value; with the box unchecked it is always cleared to 0.
                if (cbUseStopFile.Checked)
                {

                    if (cmbStopFiles.SelectedItem != null)
                    {
                        CustomFile file = (CustomFile)cmbStopFiles.SelectedItem;

                        mCF.ChildFileID = file.CustomFileID;
                    }
                }
                else
                {
                    mCF.ChildFileID = 0;
                }

                mCF.VisibleToCustomer = cbVisibleToCustomer.Checked;

                mCF.IncludePriorOwners = cbIncludePriorOwners.Checked;

                // Columns are rebuilt from scratch in destination-grid order and numbered from 1;
                // for example, three rows get positions 1, 2 and 3.
                mCF.Columns.Clear();
                int pos = 1;
                foreach (DataRow r in mdest.Rows)
                {
                    CustomFileColumn col = new CustomFileColumn(mCDP, r, mCF.CustomFileID, mUserID);
                    // As in editColumn, a DBNull props cell passes this test and falls through to
                    // the empty catch.
                    if (r["props"] != null)
                    {
                        try
                        {
                            CustomFileColumnSetting prop = (CustomFileColumnSetting)r["props"];
                            col.ColumnSettings = prop;
                        }
                        catch (Exception)
                        { }
                    }
                    // A column left without settings gets a new settings object tied to its
                    // CustomColumnID.
                    if (col.ColumnSettings == null)
                    {
                        col.ColumnSettings = new CustomFileColumnSetting(mCDP, mUserID);
                        col.ColumnSettings.CustomColumnID = col.CustomColumnID;
                    }
                    col.ColumnSettings.FileID = mCF.CustomFileID;
                    col.ColumnSettings.Position = pos;
                    pos++;
                    mCF.Columns.Add(col.ColumnSettings);
                }
                // Queued deletions are saved before the file. The first failure shows its error
                // and returns, leaving the file itself unsaved.
                if (!mNewOutput)
                {

                    if (mDeleteList != null)
                    {
                        foreach (CustomFileColumnSetting del in mDeleteList)
                        {
                            del.IsDeleted = true;
                            if (!del.Save(ref errString))
                            {
                                XtraMessageBox.Show(errString, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                return;
                            }
                        }
                    }
                }
                if (!mCF.Save(ref errString))
                {
                    XtraMessageBox.Show(errString, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                XtraMessageBox.Show("Save successful.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Information);
                // Setting DialogResult closes the modal form and tells the caller that the save
                // succeeded; a parent form editing a stop file relies on this.
                this.DialogResult = DialogResult.OK;
            }
            catch (Exception ex)
            {

                errString = ex.ToString();
                XtraMessageBox.Show(errString, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        private void rgOutputType_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // Only index 0, shown as Lockbox and stored as Validation, enables the stop-file
                // controls.
                switch (rgOutputType.SelectedIndex)
                {
                    case 0:
                        mCF.FileType = FileOutputType.Validation;
                        stopFileSetUp(true);
                        break;
                    case 1:
                        mCF.FileType = FileOutputType.Coupon;
                        stopFileSetUp(false);
                        break;
                    case 2:
                        mCF.FileType = FileOutputType.Statement;
                        stopFileSetUp(false);
                        break;
                    case 3:
                        mCF.FileType = FileOutputType.StopFile;
                        stopFileSetUp(false);
                        break;
                    case 4:
                        mCF.FileType = FileOutputType.PositivePay;
                        stopFileSetUp(false);
                        break;
                    default:
                        break;
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        private void stopFileSetUp(bool activate)
        {
            try
            {
                // Toggles the stop-file check box, combo and label; the add and edit stop-file
                // buttons are not changed.
                cbUseStopFile.Enabled = activate;
                cmbStopFiles.Enabled = activate;
                lblStopFile.Enabled = activate;
                cmbStopFiles.Enabled = activate;
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        #endregion
        #region Button events
        private void btnFileNameHelp_Click(object sender, EventArgs e)
        {
            XtraMessageBox.Show("The following code tags can be used to create on the fly information in the file name. " + Environment.NewLine +
                                "These will be replaced upon file creation." + Environment.NewLine + Environment.NewLine +
                                "[Date] Returns the date in MM_DD_YYYY Format" + Environment.NewLine +
                                "[Year] returns 4 digit year (e.g. '2017')" + Environment.NewLine +
                                "[YYYY] returns 4 digit year (e.g. ‘2017’)" + Environment.NewLine +
                                "[YY] – returns 2 digit year(e.g. ‘17’)" + Environment.NewLine +
                                Environment.NewLine +
                                "[Month] – returns month name in proper case (e.g. ‘January’, ‘February’, ‘March’, etc.)" + Environment.NewLine +
                                "[MONTH] – returns month name in upper case (e.g. ‘JANUARY’, ‘FEBRUARY’, ‘MARCH’, etc.)" + Environment.NewLine +
                                "[Mon] – returns month abbreviation in proper case (e.g. ‘Jan’, ‘Feb’, ‘Mar’, etc.)" + Environment.NewLine +
                                "[MON] – returns month abbreviation in upper case (e.g. ‘JAN’, ‘FEB’, ‘MAR’, etc.)" + Environment.NewLine +
                                "[MM] – returns 2 digit month(e.g. ‘01’, ‘02’, ‘03’, etc.)" + Environment.NewLine +
                                "[M] – returns 1 digit month without leading zero(e.g. ‘1’, ‘2’, ‘3’, etc.), " +
                                "except Oct(10), Nov(11), Dec(12)" + Environment.NewLine +
                                Environment.NewLine +
                                "Any other text, number, or symbols will remain as is.", "Help", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
        private void btnEditSelected_Click(object sender, EventArgs e)
        {
            editColumn();
        }
        private void btnUp_Click(object sender, EventArgs e)
        {
            moveColumnPosition(true);
        }

        private void btnDown_Click(object sender, EventArgs e)
        {
            moveColumnPosition(false);
        }
        private void btnCancel_Click(object sender, EventArgs e)
        {
            // With no flagged moves the form closes as cancelled without a prompt.
            if (!mChangesMade)
            {
                this.DialogResult = DialogResult.Cancel;
                return;
            }
            DialogResult res = XtraMessageBox.Show("Do you wish to save changes you've made?", "Help", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
            if (res == DialogResult.Yes)
            {
                // Yes runs the save handler; if that save fails, DialogResult stays unset and the
                // form remains open. Choosing Cancel in the prompt also keeps the form open.
                btnSave.PerformClick();
            }
            if (res == DialogResult.No)
            {
                this.DialogResult = DialogResult.Cancel;
            }
        }
        #endregion
        #region Checkbox Events
        private void cbIncludeBothOwners_CheckedChanged(object sender, EventArgs e)
        {
            // Written straight into mCF; btnSave_Click copies the same box again, so both paths
            // store the same value.
            mCF.includeBothOwners = cbIncludeBothOwners.Checked;
        }
        private void cbHeadersEnabled_CheckedChanged(object sender, EventArgs e)
        {
            // Toggles all the header controls together; checking the box again enables the header
            // text even when Use Default Headers is checked.
            cbUseDefaultHeaders.Enabled = cbHeadersEnabled.Checked;
            txtHeaderString.Enabled = cbHeadersEnabled.Checked;
            btnHeaderHelp.Enabled = cbHeadersEnabled.Checked;
            lblHeaderString.Enabled = cbHeadersEnabled.Checked;
        }
        private void cbFootersEnabled_CheckedChanged(object sender, EventArgs e)
        {
            // The footer controls follow the check box and start disabled in the designer.
            btnFooterHelp.Enabled = cbFootersEnabled.Checked;
            txtFooterstring.Enabled = cbFootersEnabled.Checked;
            lblFooterString.Enabled = cbFootersEnabled.Checked;
        }
        #endregion
        #region Toolbar Button Events
        private void btnHeaderHelp_Click(object sender, EventArgs e)
        {
            XtraMessageBox.Show(helpMessage, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
        private void btnFooterHelp_Click(object sender, EventArgs e)
        {
            XtraMessageBox.Show(helpMessage, "Help", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
        private void cb10Digit_CheckedChanged(object sender, EventArgs e)
        {
            // Use Only Default can be used only while 10 Digit is checked, and unchecking 10 Digit
            // also clears it, so btnSave_Click cannot produce a default-only type without 10
            // Digit.
            if (cb10Digit.Checked)
            {
                cbUseOnlyDefault.Enabled = true;
            }
            else
            {
                cbUseOnlyDefault.Enabled = false;
                cbUseOnlyDefault.Checked = false;
            }
        }
        private void btnEditStopFile_Click(object sender, EventArgs e)
        {

            try
            {
                if (cmbStopFiles.SelectedItem != null)
                {
                    // Opens another instance of this form on the selected stop file through the
                    // existing-output constructor; that form's loadForm selects Stop File, which
                    // disables its own stop-file controls.
                    frmCustomValidationOutput frm = new frmCustomValidationOutput((CustomFile)cmbStopFiles.SelectedItem, mCDP.ConnString, mCDP.wsURL, mCDP.ConnType, mUserID);
                    frm.ShowDialog();
                    if (frm.DialogResult == DialogResult.OK)
                    {
                        // The nested form's private mCF is readable because it is the same class.
                        // The combo is not reloaded here, and btnSave_Click later recomputes
                        // ChildFileID from the check box and combo.
                        mCF.ChildFileID = frm.mCF.CustomFileID;
                    }
                    frm.Dispose();
                }
                else
                {
                    XtraMessageBox.Show("No stop file selected.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        private void btnAddNewStopFile_Click(object sender, EventArgs e)
        {
            try
            {
                // The new file is typed StopFile before the nested form opens, so its loadForm
                // selects Stop File and its LoadSource asks for Validation columns.
                CustomFile newSF = new CustomFile(mUserID, mCDP);
                newSF.FileType = FileOutputType.StopFile;
                frmCustomValidationOutput frm = new frmCustomValidationOutput(newSF, mCDP.ConnString, mCDP.wsURL, mCDP.ConnType, mUserID);
                frm.ShowDialog();
                if (frm.DialogResult == DialogResult.OK)
                {
                    mCF.ChildFileID = frm.mCF.CustomFileID;
                    // Reloading after the link is set makes loadStopFiles check Use Stop File and
                    // select the new file when its ID is in the fresh list.
                    loadStopFiles();
                }
                frm.Dispose();
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }


        }
        #endregion

        private void cbVisibleToCustomer_CheckedChanged(object sender, EventArgs e)
        {
            mCF.VisibleToCustomer = cbVisibleToCustomer.Checked;
        }

		private void cbIncludePriorOwners_CheckedChanged(object sender, EventArgs e)
		{
            mCF.IncludePriorOwners = cbIncludePriorOwners.Checked;
		}


		#endregion

        #region Designer

        /// <summary>
        /// Disposes the designer's component container, which owns imgcoll, before the base form
        /// cleans up its controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout. rgExtension lists .TXT, .CSV, .XLS, .PAN and Custom, and rgOutputType
        /// lists Lockbox, Coupon, Statement and Stop File, in the index order the switches above
        /// use; Coupon and Statement are created disabled. imgcoll index 0 is the config icon
        /// placed in each moved row. The header and footer controls start disabled until their
        /// check boxes turn them on. The grid click, button, check box and Load handlers are
        /// attached here.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCustomValidationOutput));
            this.dgSource = new ControlsLib.BMDataGridView();
            this.gvSource = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.dgDest = new ControlsLib.BMDataGridView();
            this.gvDest = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.btnAdd = new DevExpress.XtraEditors.SimpleButton();
            this.btnRemove = new DevExpress.XtraEditors.SimpleButton();
            this.imgcoll = new DevExpress.Utils.ImageCollection(this.components);
            this.cbHeadersEnabled = new DevExpress.XtraEditors.CheckEdit();
            this.cbFootersEnabled = new DevExpress.XtraEditors.CheckEdit();
            this.cbLineReturnsEnabled = new DevExpress.XtraEditors.CheckEdit();
            this.rgExtension = new DevExpress.XtraEditors.RadioGroup();
            this.lblExtensionType = new DevExpress.XtraEditors.LabelControl();
            this.txtExtension = new DevExpress.XtraEditors.TextEdit();
            this.lblCustomExtension = new DevExpress.XtraEditors.LabelControl();
            this.lblDelimiter = new DevExpress.XtraEditors.LabelControl();
            this.txtDelimiter = new DevExpress.XtraEditors.TextEdit();
            this.lblOutputName = new DevExpress.XtraEditors.LabelControl();
            this.txtOutputName = new DevExpress.XtraEditors.TextEdit();
            this.lblFileName = new DevExpress.XtraEditors.LabelControl();
            this.txtFileName = new DevExpress.XtraEditors.TextEdit();
            this.btnSave = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.lblOutputType = new DevExpress.XtraEditors.LabelControl();
            this.rgOutputType = new DevExpress.XtraEditors.RadioGroup();
            this.btnFileNameHelp = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditSelected = new DevExpress.XtraEditors.SimpleButton();
            this.btnUp = new DevExpress.XtraEditors.SimpleButton();
            this.btnDown = new DevExpress.XtraEditors.SimpleButton();
            this.lblSourceData = new DevExpress.XtraEditors.LabelControl();
            this.lblOutputData = new DevExpress.XtraEditors.LabelControl();
            this.lblAccountPanel = new DevExpress.XtraEditors.LabelControl();
            this.pnlAccounts = new DevExpress.XtraEditors.PanelControl();
            this.cb10Digit = new DevExpress.XtraEditors.CheckEdit();
            this.cb9DigitAccount = new DevExpress.XtraEditors.CheckEdit();
            this.cbUseOnlyDefault = new DevExpress.XtraEditors.CheckEdit();
            this.lblAccountType = new DevExpress.XtraEditors.LabelControl();
            this.cbIncludeBothOwners = new DevExpress.XtraEditors.CheckEdit();
            this.pnlHeaders = new DevExpress.XtraEditors.PanelControl();
            this.btnHeaderHelp = new DevExpress.XtraEditors.SimpleButton();
            this.lblHeaderString = new DevExpress.XtraEditors.LabelControl();
            this.txtHeaderString = new DevExpress.XtraEditors.TextEdit();
            this.cbUseDefaultHeaders = new DevExpress.XtraEditors.CheckEdit();
            this.pnlFooters = new DevExpress.XtraEditors.PanelControl();
            this.btnFooterHelp = new DevExpress.XtraEditors.SimpleButton();
            this.lblFooterString = new DevExpress.XtraEditors.LabelControl();
            this.txtFooterstring = new DevExpress.XtraEditors.TextEdit();
            this.cbUseStopFile = new DevExpress.XtraEditors.CheckEdit();
            this.btnEditStopFile = new DevExpress.XtraEditors.SimpleButton();
            this.cmbStopFiles = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblStopFile = new DevExpress.XtraEditors.LabelControl();
            this.btnAddNewStopFile = new DevExpress.XtraEditors.SimpleButton();
            this.cbVisibleToCustomer = new DevExpress.XtraEditors.CheckEdit();
            this.cbIncludePriorOwners = new DevExpress.XtraEditors.CheckEdit();
            ((System.ComponentModel.ISupportInitialize)(this.dgSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgDest)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvDest)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgcoll)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbHeadersEnabled.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbFootersEnabled.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbLineReturnsEnabled.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgExtension.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtExtension.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDelimiter.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOutputName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFileName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgOutputType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlAccounts)).BeginInit();
            this.pnlAccounts.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cb10Digit.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cb9DigitAccount.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbUseOnlyDefault.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbIncludeBothOwners.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlHeaders)).BeginInit();
            this.pnlHeaders.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtHeaderString.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbUseDefaultHeaders.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlFooters)).BeginInit();
            this.pnlFooters.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtFooterstring.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbUseStopFile.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbStopFiles.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVisibleToCustomer.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbIncludePriorOwners.Properties)).BeginInit();
            this.SuspendLayout();

            this.dgSource.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left;
            this.dgSource.ExtraViewSettingsString = "";
            this.dgSource.Location = new System.Drawing.Point(13, 268);
            this.dgSource.MainView = this.gvSource;
            this.dgSource.ManualLoading = false;
            this.dgSource.Name = "dgSource";
            this.dgSource.Size = new System.Drawing.Size(416, 446);
            this.dgSource.TabIndex = 0;
            this.dgSource.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gvSource });
            this.dgSource.ViewSettingsFolderName = "Caliber";

            this.gvSource.GridControl = this.dgSource;
            this.gvSource.Name = "gvSource";

            this.dgDest.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left;
            this.dgDest.ExtraViewSettingsString = "";
            this.dgDest.Location = new System.Drawing.Point(475, 268);
            this.dgDest.MainView = this.gvDest;
            this.dgDest.ManualLoading = false;
            this.dgDest.Name = "dgDest";
            this.dgDest.Size = new System.Drawing.Size(501, 446);
            this.dgDest.TabIndex = 1;
            this.dgDest.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gvDest });
            this.dgDest.ViewSettingsFolderName = "Caliber";

            this.gvDest.GridControl = this.dgDest;
            this.gvDest.Name = "gvDest";
            this.gvDest.RowClick += new DevExpress.XtraGrid.Views.Grid.RowClickEventHandler(this.gvDest_RowClick);
            this.gvDest.RowCellClick += new DevExpress.XtraGrid.Views.Grid.RowCellClickEventHandler(this.gvDest_RowCellClick);

            this.btnAdd.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("btnAdd.Appearance.Image")));
            this.btnAdd.Appearance.Options.UseImage = true;
            this.btnAdd.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnAdd.ImageOptions.Image")));
            this.btnAdd.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter;
            this.btnAdd.Location = new System.Drawing.Point(435, 268);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new System.Drawing.Size(34, 33);
            this.btnAdd.TabIndex = 14;
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);

            this.btnRemove.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("btnRemove.Appearance.Image")));
            this.btnRemove.Appearance.Options.UseImage = true;
            this.btnRemove.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnRemove.ImageOptions.Image")));
            this.btnRemove.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter;
            this.btnRemove.Location = new System.Drawing.Point(435, 307);
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.Size = new System.Drawing.Size(34, 33);
            this.btnRemove.TabIndex = 15;
            this.btnRemove.Click += new System.EventHandler(this.btnRemove_Click);

            this.imgcoll.ImageStream = ((DevExpress.Utils.ImageCollectionStreamer)(resources.GetObject("imgcoll.ImageStream")));
            this.imgcoll.InsertGalleryImage("config", "images/setup/pagesetup_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/setup/pagesetup_16x16.png"), 0);
            this.imgcoll.Images.SetKeyName(0, "config");
            this.imgcoll.InsertGalleryImage("valid", "images/content/checkbox_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/content/checkbox_16x16.png"), 1);
            this.imgcoll.Images.SetKeyName(1, "valid");

            this.cbHeadersEnabled.Location = new System.Drawing.Point(361, 10);
            this.cbHeadersEnabled.Name = "cbHeadersEnabled";
            this.cbHeadersEnabled.Properties.Caption = "Headers Enabled";
            this.cbHeadersEnabled.Size = new System.Drawing.Size(108, 19);
            this.cbHeadersEnabled.TabIndex = 6;
            this.cbHeadersEnabled.CheckedChanged += new System.EventHandler(this.cbHeadersEnabled_CheckedChanged);

            this.cbFootersEnabled.Location = new System.Drawing.Point(361, 134);
            this.cbFootersEnabled.Name = "cbFootersEnabled";
            this.cbFootersEnabled.Properties.Caption = "Footers Enabled";
            this.cbFootersEnabled.Size = new System.Drawing.Size(108, 19);
            this.cbFootersEnabled.TabIndex = 7;
            this.cbFootersEnabled.CheckedChanged += new System.EventHandler(this.cbFootersEnabled_CheckedChanged);

            this.cbLineReturnsEnabled.Location = new System.Drawing.Point(792, 39);
            this.cbLineReturnsEnabled.Name = "cbLineReturnsEnabled";
            this.cbLineReturnsEnabled.Properties.Caption = "Line Returns Enabled";
            this.cbLineReturnsEnabled.Size = new System.Drawing.Size(122, 19);
            this.cbLineReturnsEnabled.TabIndex = 9;

            this.rgExtension.Location = new System.Drawing.Point(10, 128);
            this.rgExtension.Name = "rgExtension";
            this.rgExtension.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, ".TXT"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, ".CSV"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, ".XLS"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, ".PAN"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Custom")});
            this.rgExtension.Size = new System.Drawing.Size(100, 96);
            this.rgExtension.TabIndex = 2;
            this.rgExtension.SelectedIndexChanged += new System.EventHandler(this.rgExtension_SelectedIndexChanged);

            this.lblExtensionType.Location = new System.Drawing.Point(10, 109);
            this.lblExtensionType.Name = "lblExtensionType";
            this.lblExtensionType.Size = new System.Drawing.Size(78, 13);
            this.lblExtensionType.TabIndex = 8;
            this.lblExtensionType.Text = "Extension Type:";

            this.txtExtension.Location = new System.Drawing.Point(117, 204);
            this.txtExtension.Name = "txtExtension";
            this.txtExtension.Size = new System.Drawing.Size(68, 20);
            this.txtExtension.TabIndex = 4;

            this.lblCustomExtension.Location = new System.Drawing.Point(116, 185);
            this.lblCustomExtension.Name = "lblCustomExtension";
            this.lblCustomExtension.Size = new System.Drawing.Size(90, 13);
            this.lblCustomExtension.TabIndex = 10;
            this.lblCustomExtension.Text = "Custom Extension:";

            this.lblDelimiter.Location = new System.Drawing.Point(117, 128);
            this.lblDelimiter.Name = "lblDelimiter";
            this.lblDelimiter.Size = new System.Drawing.Size(45, 13);
            this.lblDelimiter.TabIndex = 12;
            this.lblDelimiter.Text = "Delimiter:";

            this.txtDelimiter.Location = new System.Drawing.Point(116, 144);
            this.txtDelimiter.Name = "txtDelimiter";
            this.txtDelimiter.Size = new System.Drawing.Size(44, 20);
            this.txtDelimiter.TabIndex = 3;

            this.lblOutputName.Location = new System.Drawing.Point(11, 13);
            this.lblOutputName.Name = "lblOutputName";
            this.lblOutputName.Size = new System.Drawing.Size(68, 13);
            this.lblOutputName.TabIndex = 14;
            this.lblOutputName.Text = "Output Name:";

            this.txtOutputName.Location = new System.Drawing.Point(12, 32);
            this.txtOutputName.Name = "txtOutputName";
            this.txtOutputName.Size = new System.Drawing.Size(223, 20);
            this.txtOutputName.TabIndex = 0;

            this.lblFileName.Location = new System.Drawing.Point(10, 64);
            this.lblFileName.Name = "lblFileName";
            this.lblFileName.Size = new System.Drawing.Size(50, 13);
            this.lblFileName.TabIndex = 16;
            this.lblFileName.Text = "File Name:";

            this.txtFileName.Location = new System.Drawing.Point(12, 83);
            this.txtFileName.Name = "txtFileName";
            this.txtFileName.Size = new System.Drawing.Size(223, 20);
            this.txtFileName.TabIndex = 1;

            this.btnSave.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnSave.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnSave.ImageOptions.Image")));
            this.btnSave.Location = new System.Drawing.Point(855, 728);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(75, 23);
            this.btnSave.TabIndex = 19;
            this.btnSave.Text = "Save";
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);

            this.btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnCancel.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.ImageOptions.Image")));
            this.btnCancel.Location = new System.Drawing.Point(936, 728);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.TabIndex = 20;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);

            this.lblOutputType.Location = new System.Drawing.Point(247, 13);
            this.lblOutputType.Name = "lblOutputType";
            this.lblOutputType.Size = new System.Drawing.Size(65, 13);
            this.lblOutputType.TabIndex = 20;
            this.lblOutputType.Text = "Output Type:";

            this.rgOutputType.Location = new System.Drawing.Point(247, 32);
            this.rgOutputType.Name = "rgOutputType";
            this.rgOutputType.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Lockbox"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Coupon", false),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Statement", false),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Stop File")});
            this.rgOutputType.Size = new System.Drawing.Size(100, 71);
            this.rgOutputType.TabIndex = 5;
            this.rgOutputType.SelectedIndexChanged += new System.EventHandler(this.rgOutputType_SelectedIndexChanged);

            this.btnFileNameHelp.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnFileNameHelp.ImageOptions.Image")));
            this.btnFileNameHelp.Location = new System.Drawing.Point(66, 60);
            this.btnFileNameHelp.Name = "btnFileNameHelp";
            this.btnFileNameHelp.Size = new System.Drawing.Size(24, 21);
            this.btnFileNameHelp.TabIndex = 21;
            this.btnFileNameHelp.Click += new System.EventHandler(this.btnFileNameHelp_Click);

            this.btnEditSelected.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnEditSelected.ImageOptions.Image")));
            this.btnEditSelected.Location = new System.Drawing.Point(882, 244);
            this.btnEditSelected.Name = "btnEditSelected";
            this.btnEditSelected.Size = new System.Drawing.Size(94, 23);
            this.btnEditSelected.TabIndex = 16;
            this.btnEditSelected.Text = "Edit Selected";
            this.btnEditSelected.Click += new System.EventHandler(this.btnEditSelected_Click);

            this.btnUp.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("btnUp.Appearance.Image")));
            this.btnUp.Appearance.Options.UseImage = true;
            this.btnUp.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnUp.ImageOptions.Image")));
            this.btnUp.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter;
            this.btnUp.Location = new System.Drawing.Point(982, 268);
            this.btnUp.Name = "btnUp";
            this.btnUp.Size = new System.Drawing.Size(34, 33);
            this.btnUp.TabIndex = 17;
            this.btnUp.Click += new System.EventHandler(this.btnUp_Click);

            this.btnDown.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("btnDown.Appearance.Image")));
            this.btnDown.Appearance.Options.UseImage = true;
            this.btnDown.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnDown.ImageOptions.Image")));
            this.btnDown.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter;
            this.btnDown.Location = new System.Drawing.Point(982, 307);
            this.btnDown.Name = "btnDown";
            this.btnDown.Size = new System.Drawing.Size(34, 33);
            this.btnDown.TabIndex = 18;
            this.btnDown.Click += new System.EventHandler(this.btnDown_Click);

            this.lblSourceData.Location = new System.Drawing.Point(10, 249);
            this.lblSourceData.Name = "lblSourceData";
            this.lblSourceData.Size = new System.Drawing.Size(63, 13);
            this.lblSourceData.TabIndex = 25;
            this.lblSourceData.Text = "Source Data:";

            this.lblOutputData.Location = new System.Drawing.Point(475, 249);
            this.lblOutputData.Name = "lblOutputData";
            this.lblOutputData.Size = new System.Drawing.Size(64, 13);
            this.lblOutputData.TabIndex = 26;
            this.lblOutputData.Text = "Output Data:";

            this.lblAccountPanel.Location = new System.Drawing.Point(5, 5);
            this.lblAccountPanel.Name = "lblAccountPanel";
            this.lblAccountPanel.Size = new System.Drawing.Size(125, 13);
            this.lblAccountPanel.TabIndex = 27;
            this.lblAccountPanel.Text = "Account Number Settings:";

            this.pnlAccounts.Controls.Add(this.cb10Digit);
            this.pnlAccounts.Controls.Add(this.cb9DigitAccount);
            this.pnlAccounts.Controls.Add(this.cbUseOnlyDefault);
            this.pnlAccounts.Controls.Add(this.lblAccountType);
            this.pnlAccounts.Controls.Add(this.cbIncludeBothOwners);
            this.pnlAccounts.Controls.Add(this.lblAccountPanel);
            this.pnlAccounts.Location = new System.Drawing.Point(586, 13);
            this.pnlAccounts.Name = "pnlAccounts";
            this.pnlAccounts.Size = new System.Drawing.Size(200, 180);
            this.pnlAccounts.TabIndex = 28;

            this.cb10Digit.Location = new System.Drawing.Point(39, 90);
            this.cb10Digit.Name = "cb10Digit";
            this.cb10Digit.Properties.Caption = "10 Digit";
            this.cb10Digit.Size = new System.Drawing.Size(59, 19);
            this.cb10Digit.TabIndex = 2;
            this.cb10Digit.CheckedChanged += new System.EventHandler(this.cb10Digit_CheckedChanged);

            this.cb9DigitAccount.Location = new System.Drawing.Point(39, 68);
            this.cb9DigitAccount.Name = "cb9DigitAccount";
            this.cb9DigitAccount.Properties.Caption = "9 Digit";
            this.cb9DigitAccount.Size = new System.Drawing.Size(59, 19);
            this.cb9DigitAccount.TabIndex = 1;

            this.cbUseOnlyDefault.Location = new System.Drawing.Point(24, 123);
            this.cbUseOnlyDefault.Name = "cbUseOnlyDefault";
            this.cbUseOnlyDefault.Properties.Caption = "Use Only\r\nDefault Transaction Account";
            this.cbUseOnlyDefault.Size = new System.Drawing.Size(155, 30);
            this.cbUseOnlyDefault.TabIndex = 3;

            this.lblAccountType.Location = new System.Drawing.Point(24, 49);
            this.lblAccountType.Name = "lblAccountType";
            this.lblAccountType.Size = new System.Drawing.Size(116, 13);
            this.lblAccountType.TabIndex = 30;
            this.lblAccountType.Text = "Account Number to use:";

            this.cbIncludeBothOwners.Location = new System.Drawing.Point(24, 24);
            this.cbIncludeBothOwners.Name = "cbIncludeBothOwners";
            this.cbIncludeBothOwners.Properties.Caption = "Include Both Owners";
            this.cbIncludeBothOwners.Size = new System.Drawing.Size(139, 19);
            this.cbIncludeBothOwners.TabIndex = 0;
            this.cbIncludeBothOwners.CheckedChanged += new System.EventHandler(this.cbIncludeBothOwners_CheckedChanged);

            this.pnlHeaders.Controls.Add(this.btnHeaderHelp);
            this.pnlHeaders.Controls.Add(this.lblHeaderString);
            this.pnlHeaders.Controls.Add(this.txtHeaderString);
            this.pnlHeaders.Controls.Add(this.cbUseDefaultHeaders);
            this.pnlHeaders.Location = new System.Drawing.Point(369, 35);
            this.pnlHeaders.Name = "pnlHeaders";
            this.pnlHeaders.Size = new System.Drawing.Size(210, 94);
            this.pnlHeaders.TabIndex = 29;

            this.btnHeaderHelp.Enabled = false;
            this.btnHeaderHelp.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnHeaderHelp.ImageOptions.Image")));
            this.btnHeaderHelp.Location = new System.Drawing.Point(87, 28);
            this.btnHeaderHelp.Name = "btnHeaderHelp";
            this.btnHeaderHelp.Size = new System.Drawing.Size(26, 21);
            this.btnHeaderHelp.TabIndex = 1;
            this.btnHeaderHelp.Click += new System.EventHandler(this.btnHeaderHelp_Click);

            this.lblHeaderString.Enabled = false;
            this.lblHeaderString.Location = new System.Drawing.Point(12, 32);
            this.lblHeaderString.Name = "lblHeaderString";
            this.lblHeaderString.Size = new System.Drawing.Size(70, 13);
            this.lblHeaderString.TabIndex = 23;
            this.lblHeaderString.Text = "Header String:";

            this.txtHeaderString.Enabled = false;
            this.txtHeaderString.Location = new System.Drawing.Point(10, 51);
            this.txtHeaderString.Name = "txtHeaderString";
            this.txtHeaderString.Size = new System.Drawing.Size(196, 20);
            this.txtHeaderString.TabIndex = 2;

            this.cbUseDefaultHeaders.Enabled = false;
            this.cbUseDefaultHeaders.Location = new System.Drawing.Point(5, 5);
            this.cbUseDefaultHeaders.Name = "cbUseDefaultHeaders";
            this.cbUseDefaultHeaders.Properties.Caption = "Use Default Headers";
            this.cbUseDefaultHeaders.Size = new System.Drawing.Size(135, 19);
            this.cbUseDefaultHeaders.TabIndex = 0;

            this.pnlFooters.Controls.Add(this.btnFooterHelp);
            this.pnlFooters.Controls.Add(this.lblFooterString);
            this.pnlFooters.Controls.Add(this.txtFooterstring);
            this.pnlFooters.Location = new System.Drawing.Point(370, 159);
            this.pnlFooters.Name = "pnlFooters";
            this.pnlFooters.Size = new System.Drawing.Size(210, 51);
            this.pnlFooters.TabIndex = 30;

            this.btnFooterHelp.Enabled = false;
            this.btnFooterHelp.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnFooterHelp.ImageOptions.Image")));
            this.btnFooterHelp.Location = new System.Drawing.Point(80, 1);
            this.btnFooterHelp.Name = "btnFooterHelp";
            this.btnFooterHelp.Size = new System.Drawing.Size(26, 21);
            this.btnFooterHelp.TabIndex = 0;
            this.btnFooterHelp.Click += new System.EventHandler(this.btnFooterHelp_Click);

            this.lblFooterString.Enabled = false;
            this.lblFooterString.Location = new System.Drawing.Point(5, 5);
            this.lblFooterString.Name = "lblFooterString";
            this.lblFooterString.Size = new System.Drawing.Size(67, 13);
            this.lblFooterString.TabIndex = 23;
            this.lblFooterString.Text = "Footer String:";

            this.txtFooterstring.Enabled = false;
            this.txtFooterstring.Location = new System.Drawing.Point(3, 24);
            this.txtFooterstring.Name = "txtFooterstring";
            this.txtFooterstring.Size = new System.Drawing.Size(196, 20);
            this.txtFooterstring.TabIndex = 1;

            this.cbUseStopFile.Location = new System.Drawing.Point(792, 64);
            this.cbUseStopFile.Name = "cbUseStopFile";
            this.cbUseStopFile.Properties.Caption = "Use Stop File";
            this.cbUseStopFile.Size = new System.Drawing.Size(87, 19);
            this.cbUseStopFile.TabIndex = 10;

            this.btnEditStopFile.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnEditStopFile.ImageOptions.Image")));
            this.btnEditStopFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnEditStopFile.Location = new System.Drawing.Point(856, 128);
            this.btnEditStopFile.Name = "btnEditStopFile";
            this.btnEditStopFile.Size = new System.Drawing.Size(25, 25);
            this.btnEditStopFile.TabIndex = 13;
            this.btnEditStopFile.ToolTip = "Edit Stop File";
            this.btnEditStopFile.Click += new System.EventHandler(this.btnEditStopFile_Click);

            this.cmbStopFiles.Location = new System.Drawing.Point(814, 102);
            this.cmbStopFiles.Name = "cmbStopFiles";
            this.cmbStopFiles.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbStopFiles.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            this.cmbStopFiles.Size = new System.Drawing.Size(197, 20);
            this.cmbStopFiles.TabIndex = 11;

            this.lblStopFile.Location = new System.Drawing.Point(815, 83);
            this.lblStopFile.Name = "lblStopFile";
            this.lblStopFile.Size = new System.Drawing.Size(45, 13);
            this.lblStopFile.TabIndex = 34;
            this.lblStopFile.Text = "Stop File:";

            this.btnAddNewStopFile.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnAddNewStopFile.ImageOptions.Image")));
            this.btnAddNewStopFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnAddNewStopFile.Location = new System.Drawing.Point(825, 128);
            this.btnAddNewStopFile.Name = "btnAddNewStopFile";
            this.btnAddNewStopFile.Size = new System.Drawing.Size(25, 25);
            this.btnAddNewStopFile.TabIndex = 12;
            this.btnAddNewStopFile.ToolTip = "Add Stop File";
            this.btnAddNewStopFile.Click += new System.EventHandler(this.btnAddNewStopFile_Click);

            this.cbVisibleToCustomer.Location = new System.Drawing.Point(882, 10);
            this.cbVisibleToCustomer.Name = "cbVisibleToCustomer";
            this.cbVisibleToCustomer.Properties.Caption = "Visible To Customers";
            this.cbVisibleToCustomer.Size = new System.Drawing.Size(136, 19);
            this.cbVisibleToCustomer.TabIndex = 8;
            this.cbVisibleToCustomer.CheckedChanged += new System.EventHandler(this.cbVisibleToCustomer_CheckedChanged);

            this.cbIncludePriorOwners.Location = new System.Drawing.Point(586, 204);
            this.cbIncludePriorOwners.Name = "cbIncludePriorOwners";
            this.cbIncludePriorOwners.Properties.Caption = "Include Prior Owners (If non-zero balance)";
            this.cbIncludePriorOwners.Size = new System.Drawing.Size(230, 19);
            this.cbIncludePriorOwners.TabIndex = 35;
            this.cbIncludePriorOwners.CheckedChanged += new System.EventHandler(this.cbIncludePriorOwners_CheckedChanged);

            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1023, 763);
            this.Controls.Add(this.cbIncludePriorOwners);
            this.Controls.Add(this.cbVisibleToCustomer);
            this.Controls.Add(this.btnAddNewStopFile);
            this.Controls.Add(this.lblStopFile);
            this.Controls.Add(this.cmbStopFiles);
            this.Controls.Add(this.btnEditStopFile);
            this.Controls.Add(this.cbUseStopFile);
            this.Controls.Add(this.pnlFooters);
            this.Controls.Add(this.pnlHeaders);
            this.Controls.Add(this.pnlAccounts);
            this.Controls.Add(this.lblOutputData);
            this.Controls.Add(this.lblSourceData);
            this.Controls.Add(this.btnDown);
            this.Controls.Add(this.btnUp);
            this.Controls.Add(this.btnEditSelected);
            this.Controls.Add(this.btnFileNameHelp);
            this.Controls.Add(this.lblOutputType);
            this.Controls.Add(this.rgOutputType);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnSave);
            this.Controls.Add(this.lblFileName);
            this.Controls.Add(this.txtFileName);
            this.Controls.Add(this.lblOutputName);
            this.Controls.Add(this.txtOutputName);
            this.Controls.Add(this.lblDelimiter);
            this.Controls.Add(this.txtDelimiter);
            this.Controls.Add(this.lblCustomExtension);
            this.Controls.Add(this.txtExtension);
            this.Controls.Add(this.lblExtensionType);
            this.Controls.Add(this.rgExtension);
            this.Controls.Add(this.cbLineReturnsEnabled);
            this.Controls.Add(this.cbFootersEnabled);
            this.Controls.Add(this.cbHeadersEnabled);
            this.Controls.Add(this.btnRemove);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.dgDest);
            this.Controls.Add(this.dgSource);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(1000, 500);
            this.Name = "frmCustomValidationOutput";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Modify Custom Validation Output";
            this.Load += new System.EventHandler(this.frmCustomValidationOutput_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dgSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgDest)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvDest)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgcoll)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbHeadersEnabled.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbFootersEnabled.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbLineReturnsEnabled.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgExtension.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtExtension.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDelimiter.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOutputName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFileName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgOutputType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlAccounts)).EndInit();
            this.pnlAccounts.ResumeLayout(false);
            this.pnlAccounts.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cb10Digit.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cb9DigitAccount.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbUseOnlyDefault.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbIncludeBothOwners.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlHeaders)).EndInit();
            this.pnlHeaders.ResumeLayout(false);
            this.pnlHeaders.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtHeaderString.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbUseDefaultHeaders.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlFooters)).EndInit();
            this.pnlFooters.ResumeLayout(false);
            this.pnlFooters.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtFooterstring.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbUseStopFile.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbStopFiles.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVisibleToCustomer.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbIncludePriorOwners.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

	}
}
