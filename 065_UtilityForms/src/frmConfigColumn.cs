/*
 * Edits one CustomFileColumnSetting in a modal DevExpress form. The settings cover the field
 * length mode (any, max, or fixed with a fill character and side), one data transformation (none,
 * regex parse, date format, numeric decimal insertion, or boolean true/false text), and the
 * double-quote and special-character flags. The constructor that takes existing settings calls
 * loadForm to copy them into the controls. Some handlers write straight into mSettings as the user
 * clicks: the field-size group sets FieldLengthType, the transform radios go through
 * disableRadioButtons to set TransformType, and the special-chars box sets AllowSpecialChars. Save
 * copies the remaining control values back, turns null strings into empty ones, and then either
 * persists the object itself or returns DialogResult.OK so the caller can read ColumnSettings.
 */
using System;
using System.Windows.Forms;
using ControlsLib;
using UtilityClasses;
using DevExpress.XtraEditors;

namespace UtilityForms
{
    public class frmConfigColumn : XtraForm
    {
        /// <summary>
        /// The object being edited, shared by reference with the caller when passed to the second
        /// constructor. Handlers change it before Save runs, so values written that way stay on it
        /// even if the user then clicks Cancel.
        /// </summary>
        private CustomFileColumnSetting mSettings;
        /// <summary>
        /// Re-entrancy guard for disableRadioButtons. That method sets Checked on other radio
        /// buttons, which raises their CheckedChanged handlers, which call it again. While the flag
        /// is true those nested calls return at once.
        /// </summary>
        private bool loadingRadioControlsGoAway;
        private int mUserID;
        private CaliberDataProperties mCDP;

        /// <summary>
        /// Designer component container, disposed in Dispose when not null.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private DJNumericUpDown seMaxLen;
        private RadioGroup rgFieldSize;
        private LabelControl labelControl1;
        private TextEdit txtFillChar;
        private LabelControl labelControl2;
        private LabelControl lblMaxLen;
        private LabelControl lblFixedLen;
        private DJNumericUpDown seFixedLen;
        private RadioGroup rdoFillLeftRight;
        private System.Windows.Forms.Panel pnlFixedLen;
        private CheckEdit chkEncloseDblQuote;
        internal DJNumericUpDown ndDecimalPlaces;
        internal TGCheckBox chkAddDecimals;
        internal System.Windows.Forms.RadioButton rdoDate;
        internal System.Windows.Forms.Label Label7;
        internal DJTextBox txtOutput;
        internal System.Windows.Forms.Label Label6;
        internal DJTextBox txtRegEx;
        internal DJTextBox txtDate;
        internal System.Windows.Forms.RadioButton rdoFormatNumericData;
        private SimpleButton btnHelpDate;
        private SimpleButton btnCancel;
        private SimpleButton btnSave;
        internal System.Windows.Forms.RadioButton rdoSplitAsRegex;
        internal System.Windows.Forms.RadioButton rdoDoNotTransform;
        private CheckEdit chkAllowSpecialChars;
        private LabelControl lblTransformations;
        private LabelControl lblMisc;
        internal System.Windows.Forms.Label label1;
        internal DJTextBox txtFalseValue;
        internal System.Windows.Forms.Label label2;
        internal DJTextBox txtTrueValue;
        internal System.Windows.Forms.RadioButton rdoBoolData;

        /// <summary>
        /// The setter only swaps the reference; it does not call loadForm, so the controls keep
        /// showing the old values.
        /// </summary>
        public CustomFileColumnSetting ColumnSettings
        {
            get { return mSettings; }
            set { mSettings = value; }
        }

        /// <summary>
        /// Constructor for a column with no settings yet: builds fresh settings from the data
        /// properties and user id, and loads no transform selection into the radio buttons.
        /// </summary>
        public frmConfigColumn(CaliberDataProperties cdp, int userID)
        {
            InitializeComponent();
            // Assigned after InitializeComponent, so it replaces the icon the designer loaded from
            // resources.
            this.Icon = SharedObjects.Globals.Favicon;

            mCDP = cdp;
            mUserID = userID;

            mSettings = new CustomFileColumnSetting(mCDP, mUserID);

            // When the index actually changes, this raises radioGroup1_SelectedIndexChanged, which
            // records FieldLengthTypes.Any on the new settings and leaves both length editors
            // disabled.
            this.rgFieldSize.SelectedIndex = 0;

        }

        /// <summary>
        /// Constructor for an existing column. ccp may be null; loadForm then shows an error and
        /// leaves the controls at their designer defaults.
        /// </summary>
        public frmConfigColumn(CaliberDataProperties cdp, CustomFileColumnSetting ccp, int userID)
        {
            InitializeComponent();

            this.Icon = SharedObjects.Globals.Favicon;

            mCDP = cdp;
            mUserID = userID;
            mSettings = ccp;

            this.loadForm();
        }

        /// <summary>
        /// Copies mSettings into the controls: field length first, then the transform, then the two
        /// flags. Any exception stops the copy where it happened and is shown in a message box, so
        /// later controls keep their previous values.
        /// </summary>
        private void loadForm()
        {
            try
            {
                if (mSettings == null)
                {
                    XtraMessageBox.Show("Error loading column settings.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }


                if (mSettings.ColumnName != null)
                {
                    this.Text = "Configure Column: " + mSettings.ColumnName;
                }


                // Setting rgFieldSize.SelectedIndex raises the field-size handler. That handler
                // enables seMaxLen or pnlFixedLen and writes the same FieldLengthType back to
                // mSettings. A FieldLengthType outside these three cases leaves the group
                // untouched.
                switch (mSettings.FieldLengthType)
                {
                    case FieldLengthTypes.Any:
                        this.rgFieldSize.SelectedIndex = 0;
                        break;
                    case FieldLengthTypes.Max:
                        this.rgFieldSize.SelectedIndex = 1;
                        this.seMaxLen.EditValue = mSettings.FieldLength;

                        break;
                    case FieldLengthTypes.Fixed:
                        this.rgFieldSize.SelectedIndex = 2;
                        this.seFixedLen.EditValue = mSettings.FieldLength;
                        this.txtFillChar.EditValue = mSettings.FillChar;

                        // Every FillType other than Left shows as the second option, "Fill Right".
                        if (mSettings.FillType == FillTypes.Left)
                        {
                            this.rdoFillLeftRight.SelectedIndex = 0;
                        }
                        else
                        {
                            this.rdoFillLeftRight.SelectedIndex = 1;
                        }

                        break;
                }


                // ParsingExpression and FormattedOutput are reused per transform. Regex uses them
                // for the expression and the output format. Date puts its format in
                // FormattedOutput. Numeric puts the decimal count in FormattedOutput. Boolean puts
                // the true text in ParsingExpression and the false text in FormattedOutput.
                switch (mSettings.TransformType)
                {
                    case TransFormTypes.None:
                        // Setting Checked raises this button's CheckedChanged handler, which
                        // already calls disableRadioButtons with the same type. The explicit call
                        // that follows writes the same values again.
                        this.rdoDoNotTransform.Checked = true;
                        this.disableRadioButtons(this.rdoDoNotTransform, TransFormTypes.None);
                        break;
                    case TransFormTypes.ParseRx:
                        this.rdoSplitAsRegex.Checked = true;

                        this.txtRegEx.EditValue = mSettings.ParsingExpression;
                        this.txtOutput.EditValue = mSettings.FormattedOutput;

                        this.disableRadioButtons(this.rdoSplitAsRegex, TransFormTypes.ParseRx);
                        break;
                    case TransFormTypes.DateParse:
                        this.rdoDate.Checked = true;

                        this.txtDate.EditValue = mSettings.FormattedOutput;

                        this.disableRadioButtons(this.rdoDate, TransFormTypes.DateParse);
                        break;
                    case TransFormTypes.NumericParse:
                        this.rdoFormatNumericData.Checked = true;

                        this.chkAddDecimals.Checked = mSettings.InsertDecimal;

                        // The decimal count is restored only when insertion is on, so
                        // ndDecimalPlaces keeps its designer default of 1 otherwise.
                        if (mSettings.InsertDecimal)
                            this.ndDecimalPlaces.EditValue = mSettings.FormattedOutput;

                        this.disableRadioButtons(this.rdoFormatNumericData, TransFormTypes.NumericParse);

                        break;
                    case TransFormTypes.Boolean:
                        this.rdoBoolData.Checked = true;

                        // ToString is called directly on both strings, so a null value here throws
                        // and lands in the catch block below.
                        this.txtTrueValue.EditValue = mSettings.ParsingExpression.ToString();
                        this.txtFalseValue.EditValue = mSettings.FormattedOutput.ToString();
                        this.disableRadioButtons(this.rdoBoolData, TransFormTypes.Boolean);

                        break;

                }


                // These setters raise the checkboxes' CheckedChanged handlers when the value
                // changes. For AllowSpecialChars that only writes the same value back to
                // mSettings.
                this.chkEncloseDblQuote.Checked = mSettings.DblQuote;
                this.chkAllowSpecialChars.Checked = mSettings.AllowSpecialChars;

            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }


        /// <summary>
        /// Writes the control values that are not already written by handlers into mSettings, then
        /// persists or hands the object back. TransformType, FieldLengthType and AllowSpecialChars
        /// are already current from the click handlers, so they are not read here.
        /// </summary>
        private void Save()
        {
            string retError = "";

            try
            {
                if (mSettings == null)
                {
                    XtraMessageBox.Show("Error saving." + Environment.NewLine + "Null settings.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }

                // With FieldLengthTypes.Any nothing is written, so FieldLength, FillChar and
                // FillType keep whatever values they had before. Example: a column switched from
                // Fixed 10 to Any still carries FieldLength 10.
                switch (mSettings.FieldLengthType)
                {
                    case FieldLengthTypes.Fixed:
                        mSettings.FieldLength = Convert.ToInt32(this.seFixedLen.EditValue);
                        // The fill character is taken as the editor's full text, so a user-typed
                        // "ab" is stored as "ab".
                        mSettings.FillChar = this.txtFillChar.EditValue.ToString();

                        if (this.rdoFillLeftRight.SelectedIndex == 0)
                        {
                            mSettings.FillType = FillTypes.Left;
                        }
                        else
                        {
                            mSettings.FillType = FillTypes.Right;
                        }

                        break;
                    case FieldLengthTypes.Max:
                        mSettings.FieldLength = Convert.ToInt32(this.seMaxLen.EditValue);
                        break;
                }


                mSettings.DblQuote = this.chkEncloseDblQuote.Checked;



                switch (mSettings.TransformType)
                {
                    case TransFormTypes.DateParse:
                        mSettings.FormattedOutput = this.txtDate.Text;
                        break;
                    case TransFormTypes.NumericParse:
                        // If the box is unchecked, InsertDecimal and FormattedOutput are left as
                        // they were; neither is reset to false or empty.
                        if (this.chkAddDecimals.Checked)
                        {
                            mSettings.InsertDecimal = true;
                            // Stores the spinner's display text, e.g. "2" for two decimal places;
                            // loadForm later feeds this string back into EditValue.
                            mSettings.FormattedOutput = this.ndDecimalPlaces.Text;

                        }

                        break;
                    case TransFormTypes.ParseRx:
                        mSettings.ParsingExpression = this.txtRegEx.Text;
                        mSettings.FormattedOutput = this.txtOutput.Text;
                        break;
                    case TransFormTypes.Boolean:
                        mSettings.ParsingExpression = this.txtTrueValue.EditValue.ToString();
                        // The true value is read without a null check, while an empty false value
                        // is stored as "".
                        if (this.txtFalseValue.EditValue != null)
                        {
                            mSettings.FormattedOutput = this.txtFalseValue.EditValue.ToString();
                        }
                        else
                        {
                            mSettings.FormattedOutput = "";
                        }
                        break;

                }


                // After these three checks, FillChar, ParsingExpression and FormattedOutput are
                // never null when the settings are saved or returned.
                if (mSettings.FillChar == null)
                    mSettings.FillChar = "";

                if (mSettings.ParsingExpression == null)
                    mSettings.ParsingExpression = "";

                if (mSettings.FormattedOutput == null)
                    mSettings.FormattedOutput = "";



                // A nonzero FileID means the column belongs to a stored file, so the object saves
                // itself and reports failures through retError. On failure the form stays open.
                // When FileID is 0, nothing is persisted here and DialogResult.OK closes a modally
                // shown form so the caller can collect ColumnSettings. On the nonzero path
                // DialogResult is not set.
                if (mSettings.FileID != 0)
                {

                    if (mSettings.Save(ref retError) == false)
                    {
                        XtraMessageBox.Show("Error saving." + Environment.NewLine + retError, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        return;
                    }
                }
                else
                {
                    this.DialogResult = DialogResult.OK;
                }


            }
            catch (Exception ex)
            {
                // Any exception during the copy or save is shown as text. Some fields of mSettings
                // may already have been overwritten by then.
                retError = ex.ToString();
                MessageBox.Show(retError, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }

        }


        /// <summary>
        /// Records the chosen transform in mSettings, then checks that transform's radio button and
        /// enables only its editors. It unchecks and disables the others: date enables txtDate,
        /// numeric enables chkAddDecimals and ndDecimalPlaces, regex enables txtRegEx and
        /// txtOutput, boolean enables the true/false boxes, and None enables none.
        /// </summary>
        private void disableRadioButtons(RadioButton selBtn, TransFormTypes newType)
        {

            // Returns when called from inside its own control changes; see
            // loadingRadioControlsGoAway.
            if (this.loadingRadioControlsGoAway)
                return;

            try
            {
                this.loadingRadioControlsGoAway = true;


                // Written before any control is touched, so the setting reflects the choice even
                // if a later step throws and is swallowed.
                mSettings.TransformType = newType;


                switch (newType)
                {
                    case TransFormTypes.None:
                        this.rdoDate.Checked = false;
                        this.txtDate.Enabled = false;

                        this.rdoFormatNumericData.Checked = false;
                        this.chkAddDecimals.Enabled = false;
                        this.ndDecimalPlaces.Enabled = false;

                        this.rdoSplitAsRegex.Checked = false;
                        this.txtRegEx.Enabled = false;
                        this.txtOutput.Enabled = false;

                        this.txtTrueValue.Enabled = false;
                        this.txtFalseValue.Enabled = false;

                        break;


                    case TransFormTypes.DateParse:
                        this.rdoDate.Checked = true;
                        this.txtDate.Enabled = true;

                        this.rdoFormatNumericData.Checked = false;
                        this.chkAddDecimals.Enabled = false;
                        this.ndDecimalPlaces.Enabled = false;

                        this.rdoSplitAsRegex.Checked = false;
                        this.txtRegEx.Enabled = false;
                        this.txtOutput.Enabled = false;

                        this.rdoDoNotTransform.Checked = false;

                        this.txtTrueValue.Enabled = false;
                        this.txtFalseValue.Enabled = false;

                        break;
                    case TransFormTypes.NumericParse:
                        this.rdoDate.Checked = false;
                        this.txtDate.Enabled = false;

                        this.rdoFormatNumericData.Checked = true;
                        this.chkAddDecimals.Enabled = true;
                        this.ndDecimalPlaces.Enabled = true;

                        this.rdoSplitAsRegex.Checked = false;
                        this.txtRegEx.Enabled = false;
                        this.txtOutput.Enabled = false;

                        this.rdoDoNotTransform.Checked = false;


                        this.txtTrueValue.Enabled = false;
                        this.txtFalseValue.Enabled = false;
                        break;

                    case TransFormTypes.ParseRx:
                        this.rdoDate.Checked = false;
                        this.txtDate.Enabled = false;

                        this.rdoFormatNumericData.Checked = false;
                        this.chkAddDecimals.Enabled = false;
                        this.ndDecimalPlaces.Enabled = false;

                        this.rdoSplitAsRegex.Checked = true;
                        this.txtRegEx.Enabled = true;
                        this.txtOutput.Enabled = true;

                        this.rdoDoNotTransform.Checked = false;


                        this.txtTrueValue.Enabled = false;
                        this.txtFalseValue.Enabled = false;

                        break;

                    case TransFormTypes.Boolean:
                        this.rdoDate.Checked = false;
                        this.txtDate.Enabled = false;

                        this.rdoFormatNumericData.Checked = false;
                        this.chkAddDecimals.Enabled = false;
                        this.ndDecimalPlaces.Enabled = false;

                        this.rdoSplitAsRegex.Checked = false;
                        this.txtRegEx.Enabled = false;
                        this.txtOutput.Enabled = false;

                        this.rdoDoNotTransform.Checked = false;

                        this.rdoBoolData.Checked = true;
                        this.txtTrueValue.Enabled = true;
                        this.txtFalseValue.Enabled = true;
                        break;

                }

            }
            catch (Exception)
            {
            }
            finally
            {
                // Cleared in finally so an exception cannot leave every later radio click ignored.
                this.loadingRadioControlsGoAway = false;
            }
        }


        /// <summary>
        /// Handler for the field-size group. It disables both length editors first, then enables
        /// only the one that belongs to the selected index. An index outside 0 to 2 (for example -1
        /// when nothing is selected) leaves both disabled and FieldLengthType unchanged.
        /// </summary>
        private void radioGroup1_SelectedIndexChanged(object sender, EventArgs e)
        {
            this.pnlFixedLen.Enabled = false;

            this.lblMaxLen.Enabled = false;
            this.seMaxLen.Enabled = false;

            // Creates the settings on demand, so a field-size click still has an object to write
            // to when the second constructor received null.
            if (mSettings == null)
            {
                mSettings = new CustomFileColumnSetting(mCDP, mUserID);
            }


            switch (this.rgFieldSize.SelectedIndex)
            {
                case 0:
                    mSettings.FieldLengthType = FieldLengthTypes.Any;
                    break;
                case 1:
                    mSettings.FieldLengthType = FieldLengthTypes.Max;
                    this.seMaxLen.Enabled = true;

                    break;
                case 2:
                    mSettings.FieldLengthType = FieldLengthTypes.Fixed;
                    // The panel holds the fixed length, fill character and fill side, so enabling
                    // it enables all three together.
                    this.pnlFixedLen.Enabled = true;
                    break;
            }

        }

        private void panel1_Paint(object sender, PaintEventArgs e)
        {

        }

        private void btnHelpDate_Click(object sender, EventArgs e)
        {
            // Shows the date format tokens in a message form; the text is only help and is not
            // checked against txtDate.
            frmMessage fMessage = new frmMessage("Format date output by using: \n/t - YY - 2 Digit Year\n/t - YYYY - 4 Digit Year\n/t - MM - 2 Digit Month\n/t - M - Month\n/t - DD - 2 Digit Day\n/t - D - Day\n");
            fMessage.ShowDialog();
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            this.Save();
        }

        /// <summary>
        /// Each CheckedChanged handler runs for both check and uncheck and always passes its own
        /// type, so any programmatic uncheck of a button outside the guard would also select that
        /// button's type.
        /// </summary>
        private void rdoDoNotTransform_CheckedChanged(object sender, EventArgs e)
        {
            this.disableRadioButtons(this.rdoDoNotTransform, TransFormTypes.None);
        }

        private void rdoSplitAsRegex_CheckedChanged(object sender, EventArgs e)
        {
            this.disableRadioButtons(this.rdoSplitAsRegex, TransFormTypes.ParseRx);
        }

        private void rdoDate_CheckedChanged(object sender, EventArgs e)
        {
            this.disableRadioButtons(this.rdoDate, TransFormTypes.DateParse);
        }

        private void rdoFormatNumericData_CheckedChanged(object sender, EventArgs e)
        {
            this.disableRadioButtons(this.rdoFormatNumericData, TransFormTypes.NumericParse);
        }

        /// <summary>
        /// Writes straight into mSettings, unlike the other checkbox, whose value is read only in
        /// Save.
        /// </summary>
        private void chkAllowSpecialChars_CheckedChanged(object sender, EventArgs e)
        {
            mSettings.AllowSpecialChars = this.chkAllowSpecialChars.Checked;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Keeps the decimal count editable only while insertion is ticked; disableRadioButtons
        /// sets the same Enabled state when the transform changes.
        /// </summary>
        private void chkAddDecimals_CheckedChanged(object sender, EventArgs e)
        {
            this.ndDecimalPlaces.Enabled = this.chkAddDecimals.Checked;
        }

        private void frmConfigColumn_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Wired to rdoBoolData in InitializeComponent; selects the boolean transform.
        /// </summary>
        private void radioButton1_CheckedChanged(object sender, EventArgs e)
        {
            this.disableRadioButtons(this.rdoBoolData, TransFormTypes.Boolean);
        }

        /// <summary>
        /// Disposes the designer components before the base form releases its own resources.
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
        /// Designer layout. Both constructors must call it before touching any control. It wires
        /// every event handler the form relies on. It also starts seMaxLen, pnlFixedLen and the
        /// transform editors disabled, so only the handlers above enable them, and it limits both
        /// length spinners to the range 0 to 1,000,000.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConfigColumn));
            this.seMaxLen = new ControlsLib.DJNumericUpDown();
            this.rgFieldSize = new DevExpress.XtraEditors.RadioGroup();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.txtFillChar = new DevExpress.XtraEditors.TextEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.lblMaxLen = new DevExpress.XtraEditors.LabelControl();
            this.lblFixedLen = new DevExpress.XtraEditors.LabelControl();
            this.seFixedLen = new ControlsLib.DJNumericUpDown();
            this.rdoFillLeftRight = new DevExpress.XtraEditors.RadioGroup();
            this.pnlFixedLen = new System.Windows.Forms.Panel();
            this.chkEncloseDblQuote = new DevExpress.XtraEditors.CheckEdit();
            this.ndDecimalPlaces = new ControlsLib.DJNumericUpDown();
            this.chkAddDecimals = new ControlsLib.TGCheckBox();
            this.rdoDate = new System.Windows.Forms.RadioButton();
            this.Label7 = new System.Windows.Forms.Label();
            this.txtOutput = new ControlsLib.DJTextBox();
            this.Label6 = new System.Windows.Forms.Label();
            this.txtRegEx = new ControlsLib.DJTextBox();
            this.txtDate = new ControlsLib.DJTextBox();
            this.rdoFormatNumericData = new System.Windows.Forms.RadioButton();
            this.btnHelpDate = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.btnSave = new DevExpress.XtraEditors.SimpleButton();
            this.rdoSplitAsRegex = new System.Windows.Forms.RadioButton();
            this.rdoDoNotTransform = new System.Windows.Forms.RadioButton();
            this.chkAllowSpecialChars = new DevExpress.XtraEditors.CheckEdit();
            this.lblTransformations = new DevExpress.XtraEditors.LabelControl();
            this.lblMisc = new DevExpress.XtraEditors.LabelControl();
            this.label1 = new System.Windows.Forms.Label();
            this.txtFalseValue = new ControlsLib.DJTextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.txtTrueValue = new ControlsLib.DJTextBox();
            this.rdoBoolData = new System.Windows.Forms.RadioButton();
            ((System.ComponentModel.ISupportInitialize)(this.seMaxLen)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.seMaxLen.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgFieldSize.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFillChar.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.seFixedLen)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.seFixedLen.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdoFillLeftRight.Properties)).BeginInit();
            this.pnlFixedLen.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkEncloseDblQuote.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ndDecimalPlaces)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ndDecimalPlaces.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddDecimals)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddDecimals.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOutput.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRegEx.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllowSpecialChars.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFalseValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTrueValue.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // seMaxLen
            // 
            this.seMaxLen.DecimalPlaces = 0;
            this.seMaxLen.EditValue = new decimal(new int[] { 0, 0, 0, 0 });
            this.seMaxLen.Enabled = false;
            this.seMaxLen.Increment = new decimal(new int[] { 1, 0, 0, 0 });
            this.seMaxLen.Location = new System.Drawing.Point(213, 57);
            this.seMaxLen.Maximum = new decimal(new int[] { 1000000, 0, 0, 0 });
            this.seMaxLen.Minimum = new decimal(new int[] { 0, 0, 0, 0 });
            this.seMaxLen.Name = "seMaxLen";
            this.seMaxLen.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.seMaxLen.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.seMaxLen.Properties.IsFloatValue = false;
            this.seMaxLen.Properties.Mask.EditMask = "N00";
            this.seMaxLen.Properties.MaxValue = new decimal(new int[] { 1000000, 0, 0, 0 });
            this.seMaxLen.Size = new System.Drawing.Size(68, 20);
            this.seMaxLen.TabIndex = 1;
            this.seMaxLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.seMaxLen.ThousandsSeparator = ",";
            // 
            // rgFieldSize
            // 
            this.rgFieldSize.Location = new System.Drawing.Point(12, 30);
            this.rgFieldSize.Name = "rgFieldSize";
            this.rgFieldSize.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.rgFieldSize.Properties.Appearance.Options.UseBackColor = true;
            this.rgFieldSize.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rgFieldSize.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(0)), "Any Length"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(1)), "Field has Max Length"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(2)), "Field is Fixed Length")});
            this.rgFieldSize.Size = new System.Drawing.Size(161, 76);
            this.rgFieldSize.TabIndex = 0;
            this.rgFieldSize.SelectedIndexChanged += new System.EventHandler(this.radioGroup1_SelectedIndexChanged);
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(12, 11);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(48, 13);
            this.labelControl1.TabIndex = 2;
            this.labelControl1.Text = "Field Size:";
            // 
            // txtFillChar
            // 
            this.txtFillChar.Location = new System.Drawing.Point(78, 27);
            this.txtFillChar.Name = "txtFillChar";
            this.txtFillChar.Size = new System.Drawing.Size(68, 20);
            this.txtFillChar.TabIndex = 1;
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(8, 30);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(67, 13);
            this.labelControl2.TabIndex = 5;
            this.labelControl2.Text = "Fill Character:";
            // 
            // lblMaxLen
            // 
            this.lblMaxLen.Location = new System.Drawing.Point(144, 60);
            this.lblMaxLen.Name = "lblMaxLen";
            this.lblMaxLen.Size = new System.Drawing.Size(60, 13);
            this.lblMaxLen.TabIndex = 6;
            this.lblMaxLen.Text = "Max Length:";
            // 
            // lblFixedLen
            // 
            this.lblFixedLen.Location = new System.Drawing.Point(9, 6);
            this.lblFixedLen.Name = "lblFixedLen";
            this.lblFixedLen.Size = new System.Drawing.Size(66, 13);
            this.lblFixedLen.TabIndex = 8;
            this.lblFixedLen.Text = "Fixed Length:";
            // 
            // seFixedLen
            // 
            this.seFixedLen.DecimalPlaces = 0;
            this.seFixedLen.EditValue = new decimal(new int[] { 0, 0, 0, 0 });
            this.seFixedLen.Increment = new decimal(new int[] { 1, 0, 0, 0 });
            this.seFixedLen.Location = new System.Drawing.Point(78, 3);
            this.seFixedLen.Maximum = new decimal(new int[] { 1000000, 0, 0, 0 });
            this.seFixedLen.Minimum = new decimal(new int[] { 0, 0, 0, 0 });
            this.seFixedLen.Name = "seFixedLen";
            this.seFixedLen.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.seFixedLen.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.seFixedLen.Properties.IsFloatValue = false;
            this.seFixedLen.Properties.Mask.EditMask = "N00";
            this.seFixedLen.Properties.MaxValue = new decimal(new int[] { 1000000, 0, 0, 0 });
            this.seFixedLen.Size = new System.Drawing.Size(68, 20);
            this.seFixedLen.TabIndex = 0;
            this.seFixedLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.seFixedLen.ThousandsSeparator = ",";
            // 
            // rdoFillLeftRight
            // 
            this.rdoFillLeftRight.Location = new System.Drawing.Point(78, 50);
            this.rdoFillLeftRight.Name = "rdoFillLeftRight";
            this.rdoFillLeftRight.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.rdoFillLeftRight.Properties.Appearance.Options.UseBackColor = true;
            this.rdoFillLeftRight.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rdoFillLeftRight.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(0)), "Fill Left"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(((short)(1)), "Fill Right")});
            this.rdoFillLeftRight.Size = new System.Drawing.Size(76, 47);
            this.rdoFillLeftRight.TabIndex = 2;
            // 
            // pnlFixedLen
            // 
            this.pnlFixedLen.BackColor = System.Drawing.Color.Transparent;
            this.pnlFixedLen.Controls.Add(this.labelControl2);
            this.pnlFixedLen.Controls.Add(this.rdoFillLeftRight);
            this.pnlFixedLen.Controls.Add(this.txtFillChar);
            this.pnlFixedLen.Controls.Add(this.lblFixedLen);
            this.pnlFixedLen.Controls.Add(this.seFixedLen);
            this.pnlFixedLen.Enabled = false;
            this.pnlFixedLen.Location = new System.Drawing.Point(135, 78);
            this.pnlFixedLen.Name = "pnlFixedLen";
            this.pnlFixedLen.Size = new System.Drawing.Size(174, 100);
            this.pnlFixedLen.TabIndex = 10;
            this.pnlFixedLen.Paint += new System.Windows.Forms.PaintEventHandler(this.panel1_Paint);
            // 
            // chkEncloseDblQuote
            // 
            this.chkEncloseDblQuote.Location = new System.Drawing.Point(26, 500);
            this.chkEncloseDblQuote.Name = "chkEncloseDblQuote";
            this.chkEncloseDblQuote.Properties.Caption = "Enclose with Double Quotes";
            this.chkEncloseDblQuote.Size = new System.Drawing.Size(192, 19);
            this.chkEncloseDblQuote.TabIndex = 15;
            // 
            // ndDecimalPlaces
            // 
            this.ndDecimalPlaces.DecimalPlaces = 0;
            this.ndDecimalPlaces.EditValue = new decimal(new int[] { 1, 0, 0, 0 });
            this.ndDecimalPlaces.Enabled = false;
            this.ndDecimalPlaces.Increment = new decimal(new int[] { 1, 0, 0, 0 });
            this.ndDecimalPlaces.Location = new System.Drawing.Point(189, 366);
            this.ndDecimalPlaces.Maximum = new decimal(new int[] { 1000000, 0, 0, 0 });
            this.ndDecimalPlaces.Minimum = new decimal(new int[] { 0, 0, 0, 0 });
            this.ndDecimalPlaces.Name = "ndDecimalPlaces";
            this.ndDecimalPlaces.Properties.MaxValue = new decimal(new int[] { 1000000, 0, 0, 0 });
            this.ndDecimalPlaces.Size = new System.Drawing.Size(54, 20);
            this.ndDecimalPlaces.TabIndex = 11;
            this.ndDecimalPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.ndDecimalPlaces.ThousandsSeparator = ",";
            this.ndDecimalPlaces.Visible = false;
            // 
            // chkAddDecimals
            // 
            this.chkAddDecimals.AutoCheck = false;
            this.chkAddDecimals.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.chkAddDecimals.Enabled = false;
            this.chkAddDecimals.Location = new System.Drawing.Point(26, 369);
            this.chkAddDecimals.Name = "chkAddDecimals";
            this.chkAddDecimals.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.chkAddDecimals.Properties.Appearance.Options.UseBackColor = true;
            this.chkAddDecimals.Properties.Appearance.Options.UseTextOptions = true;
            this.chkAddDecimals.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center;
            this.chkAddDecimals.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            this.chkAddDecimals.Properties.AutoHeight = false;
            this.chkAddDecimals.Properties.Caption = "Insert a decimal into result";
            this.chkAddDecimals.Size = new System.Drawing.Size(162, 17);
            this.chkAddDecimals.TabIndex = 10;
            this.chkAddDecimals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.chkAddDecimals.UseVisualStyleBackColor = false;
            this.chkAddDecimals.CheckedChanged += new System.EventHandler(this.chkAddDecimals_CheckedChanged);
            // 
            // rdoDate
            // 
            this.rdoDate.AutoSize = true;
            this.rdoDate.BackColor = System.Drawing.Color.Transparent;
            this.rdoDate.Location = new System.Drawing.Point(20, 297);
            this.rdoDate.Name = "rdoDate";
            this.rdoDate.Size = new System.Drawing.Size(126, 17);
            this.rdoDate.TabIndex = 6;
            this.rdoDate.Text = "Transform Date Data";
            this.rdoDate.UseVisualStyleBackColor = false;
            this.rdoDate.CheckedChanged += new System.EventHandler(this.rdoDate_CheckedChanged);
            // 
            // Label7
            // 
            this.Label7.AutoSize = true;
            this.Label7.BackColor = System.Drawing.Color.Transparent;
            this.Label7.Location = new System.Drawing.Point(43, 269);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(95, 13);
            this.Label7.TabIndex = 43;
            this.Label7.Text = "Format of Output:";
            // 
            // txtOutput
            // 
            this.txtOutput.AcceptsReturn = false;
            this.txtOutput.AutoCompleteCustomSource = null;
            this.txtOutput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None;
            this.txtOutput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None;
            this.txtOutput.Enabled = false;
            this.txtOutput.Location = new System.Drawing.Point(153, 266);
            this.txtOutput.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtOutput.Name = "txtOutput";
            this.txtOutput.PasswordChar = "";
            this.txtOutput.ShortCutsEnabled = false;
            this.txtOutput.Size = new System.Drawing.Size(276, 20);
            this.txtOutput.TabIndex = 5;
            this.txtOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.BackColor = System.Drawing.Color.Transparent;
            this.Label6.Location = new System.Drawing.Point(43, 243);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(101, 13);
            this.Label6.TabIndex = 42;
            this.Label6.Text = "Parsing Expression:";
            // 
            // txtRegEx
            // 
            this.txtRegEx.AcceptsReturn = false;
            this.txtRegEx.AutoCompleteCustomSource = null;
            this.txtRegEx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None;
            this.txtRegEx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None;
            this.txtRegEx.Enabled = false;
            this.txtRegEx.Location = new System.Drawing.Point(153, 240);
            this.txtRegEx.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtRegEx.Name = "txtRegEx";
            this.txtRegEx.PasswordChar = "";
            this.txtRegEx.ShortCutsEnabled = false;
            this.txtRegEx.Size = new System.Drawing.Size(276, 20);
            this.txtRegEx.TabIndex = 4;
            this.txtRegEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            // 
            // txtDate
            // 
            this.txtDate.AcceptsReturn = false;
            this.txtDate.AutoCompleteCustomSource = null;
            this.txtDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None;
            this.txtDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None;
            this.txtDate.Enabled = false;
            this.txtDate.Location = new System.Drawing.Point(46, 320);
            this.txtDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtDate.Name = "txtDate";
            this.txtDate.PasswordChar = "";
            this.txtDate.ShortCutsEnabled = false;
            this.txtDate.Size = new System.Drawing.Size(276, 20);
            this.txtDate.TabIndex = 7;
            this.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            // 
            // rdoFormatNumericData
            // 
            this.rdoFormatNumericData.AutoSize = true;
            this.rdoFormatNumericData.BackColor = System.Drawing.Color.Transparent;
            this.rdoFormatNumericData.Location = new System.Drawing.Point(20, 346);
            this.rdoFormatNumericData.Name = "rdoFormatNumericData";
            this.rdoFormatNumericData.Size = new System.Drawing.Size(141, 17);
            this.rdoFormatNumericData.TabIndex = 9;
            this.rdoFormatNumericData.Text = "Transform Numeric Data";
            this.rdoFormatNumericData.UseVisualStyleBackColor = false;
            this.rdoFormatNumericData.CheckedChanged += new System.EventHandler(this.rdoFormatNumericData_CheckedChanged);
            // 
            // btnHelpDate
            // 
            this.btnHelpDate.Image = ((System.Drawing.Image)(resources.GetObject("btnHelpDate.Image")));
            this.btnHelpDate.Location = new System.Drawing.Point(328, 318);
            this.btnHelpDate.Name = "btnHelpDate";
            this.btnHelpDate.Size = new System.Drawing.Size(23, 23);
            this.btnHelpDate.TabIndex = 8;
            this.btnHelpDate.Click += new System.EventHandler(this.btnHelpDate_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.Image")));
            this.btnCancel.Location = new System.Drawing.Point(376, 529);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(69, 23);
            this.btnCancel.TabIndex = 18;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnSave
            // 
            this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSave.Image = ((System.Drawing.Image)(resources.GetObject("btnSave.Image")));
            this.btnSave.Location = new System.Drawing.Point(301, 529);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(69, 23);
            this.btnSave.TabIndex = 17;
            this.btnSave.Text = "Save";
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // rdoSplitAsRegex
            // 
            this.rdoSplitAsRegex.AutoSize = true;
            this.rdoSplitAsRegex.BackColor = System.Drawing.Color.Transparent;
            this.rdoSplitAsRegex.Location = new System.Drawing.Point(20, 217);
            this.rdoSplitAsRegex.Name = "rdoSplitAsRegex";
            this.rdoSplitAsRegex.Size = new System.Drawing.Size(100, 17);
            this.rdoSplitAsRegex.TabIndex = 3;
            this.rdoSplitAsRegex.Text = "Transform Data";
            this.rdoSplitAsRegex.UseVisualStyleBackColor = false;
            this.rdoSplitAsRegex.CheckedChanged += new System.EventHandler(this.rdoSplitAsRegex_CheckedChanged);
            // 
            // rdoDoNotTransform
            // 
            this.rdoDoNotTransform.AutoSize = true;
            this.rdoDoNotTransform.BackColor = System.Drawing.Color.Transparent;
            this.rdoDoNotTransform.Location = new System.Drawing.Point(20, 194);
            this.rdoDoNotTransform.Name = "rdoDoNotTransform";
            this.rdoDoNotTransform.Size = new System.Drawing.Size(136, 17);
            this.rdoDoNotTransform.TabIndex = 2;
            this.rdoDoNotTransform.Text = "Do Not Transform Data";
            this.rdoDoNotTransform.UseVisualStyleBackColor = false;
            this.rdoDoNotTransform.CheckedChanged += new System.EventHandler(this.rdoDoNotTransform_CheckedChanged);
            // 
            // chkAllowSpecialChars
            // 
            this.chkAllowSpecialChars.Location = new System.Drawing.Point(26, 525);
            this.chkAllowSpecialChars.Name = "chkAllowSpecialChars";
            this.chkAllowSpecialChars.Properties.Caption = "Allow Special Chars";
            this.chkAllowSpecialChars.Size = new System.Drawing.Size(192, 19);
            this.chkAllowSpecialChars.TabIndex = 16;
            this.chkAllowSpecialChars.CheckedChanged += new System.EventHandler(this.chkAllowSpecialChars_CheckedChanged);
            // 
            // lblTransformations
            // 
            this.lblTransformations.Location = new System.Drawing.Point(12, 175);
            this.lblTransformations.Name = "lblTransformations";
            this.lblTransformations.Size = new System.Drawing.Size(108, 13);
            this.lblTransformations.TabIndex = 61;
            this.lblTransformations.Text = "Data Transformations:";
            // 
            // lblMisc
            // 
            this.lblMisc.Location = new System.Drawing.Point(20, 481);
            this.lblMisc.Name = "lblMisc";
            this.lblMisc.Size = new System.Drawing.Size(69, 13);
            this.lblMisc.TabIndex = 62;
            this.lblMisc.Text = "Miscellaneous:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.BackColor = System.Drawing.Color.Transparent;
            this.label1.Location = new System.Drawing.Point(43, 455);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(65, 13);
            this.label1.TabIndex = 67;
            this.label1.Text = "False Value:";
            // 
            // txtFalseValue
            // 
            this.txtFalseValue.AcceptsReturn = false;
            this.txtFalseValue.AutoCompleteCustomSource = null;
            this.txtFalseValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None;
            this.txtFalseValue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None;
            this.txtFalseValue.Enabled = false;
            this.txtFalseValue.Location = new System.Drawing.Point(111, 452);
            this.txtFalseValue.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtFalseValue.Name = "txtFalseValue";
            this.txtFalseValue.PasswordChar = "";
            this.txtFalseValue.ShortCutsEnabled = false;
            this.txtFalseValue.Size = new System.Drawing.Size(276, 20);
            this.txtFalseValue.TabIndex = 14;
            this.txtFalseValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.BackColor = System.Drawing.Color.Transparent;
            this.label2.Location = new System.Drawing.Point(43, 429);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(62, 13);
            this.label2.TabIndex = 66;
            this.label2.Text = "True Value:";
            // 
            // txtTrueValue
            // 
            this.txtTrueValue.AcceptsReturn = false;
            this.txtTrueValue.AutoCompleteCustomSource = null;
            this.txtTrueValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None;
            this.txtTrueValue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None;
            this.txtTrueValue.Enabled = false;
            this.txtTrueValue.Location = new System.Drawing.Point(111, 426);
            this.txtTrueValue.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtTrueValue.Name = "txtTrueValue";
            this.txtTrueValue.PasswordChar = "";
            this.txtTrueValue.ShortCutsEnabled = false;
            this.txtTrueValue.Size = new System.Drawing.Size(276, 20);
            this.txtTrueValue.TabIndex = 13;
            this.txtTrueValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            // 
            // rdoBoolData
            // 
            this.rdoBoolData.AutoSize = true;
            this.rdoBoolData.BackColor = System.Drawing.Color.Transparent;
            this.rdoBoolData.Location = new System.Drawing.Point(20, 403);
            this.rdoBoolData.Name = "rdoBoolData";
            this.rdoBoolData.Size = new System.Drawing.Size(141, 17);
            this.rdoBoolData.TabIndex = 12;
            this.rdoBoolData.Text = "Transform Boolean Data";
            this.rdoBoolData.UseVisualStyleBackColor = false;
            this.rdoBoolData.CheckedChanged += new System.EventHandler(this.radioButton1_CheckedChanged);
            // 
            // frmConfigColumn
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(457, 564);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.txtFalseValue);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.txtTrueValue);
            this.Controls.Add(this.rdoBoolData);
            this.Controls.Add(this.lblMisc);
            this.Controls.Add(this.lblTransformations);
            this.Controls.Add(this.chkAllowSpecialChars);
            this.Controls.Add(this.btnSave);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnHelpDate);
            this.Controls.Add(this.rdoFormatNumericData);
            this.Controls.Add(this.txtDate);
            this.Controls.Add(this.rdoDoNotTransform);
            this.Controls.Add(this.ndDecimalPlaces);
            this.Controls.Add(this.chkAddDecimals);
            this.Controls.Add(this.rdoDate);
            this.Controls.Add(this.Label7);
            this.Controls.Add(this.txtOutput);
            this.Controls.Add(this.Label6);
            this.Controls.Add(this.txtRegEx);
            this.Controls.Add(this.rdoSplitAsRegex);
            this.Controls.Add(this.chkEncloseDblQuote);
            this.Controls.Add(this.pnlFixedLen);
            this.Controls.Add(this.lblMaxLen);
            this.Controls.Add(this.labelControl1);
            this.Controls.Add(this.rgFieldSize);
            this.Controls.Add(this.seMaxLen);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmConfigColumn";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Configure Column";
            this.Load += new System.EventHandler(this.frmConfigColumn_Load);
            ((System.ComponentModel.ISupportInitialize)(this.seMaxLen.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.seMaxLen)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgFieldSize.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFillChar.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.seFixedLen.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.seFixedLen)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rdoFillLeftRight.Properties)).EndInit();
            this.pnlFixedLen.ResumeLayout(false);
            this.pnlFixedLen.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkEncloseDblQuote.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ndDecimalPlaces.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ndDecimalPlaces)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddDecimals.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddDecimals)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOutput.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRegEx.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllowSpecialChars.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFalseValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTrueValue.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
