/*
 * Dialog that edits five yes/no invoice-entry settings held in an options object supplied by the
 * caller. The constructor copies the object's values into the check boxes while _loading is set,
 * so the change handlers ignore those writes; after that, any toggle sets _ChangesMade. Save
 * copies the check box states back onto _Options, and the caller learns the outcome from
 * DialogResult: OK when Save ran, Cancel otherwise. Exit asks about saving only when _ChangesMade
 * is set.
 */
namespace APForms.Forms
{
  #region USINGS
  using System;
  using System.Drawing;
  using System.Windows.Forms;
  #endregion

  public partial class frmAPInvoiceOptions : DevExpress.XtraEditors.XtraForm
  {
    private int _userID;
    /// <summary>
    /// True only while the constructor fills the check boxes, so programmatic Checked writes are
    /// not counted as user edits.
    /// </summary>
    private bool _loading;
    /// <summary>
    /// Never reset, so checking a box and unchecking it again still counts as a change and makes
    /// Exit prompt.
    /// </summary>
    private bool _ChangesMade;

    #region PROPERTIES
    private Abstracts.AP.APInvoiceOptionsAbs _Options;
    public Abstracts.AP.APInvoiceOptionsAbs Options
    {
      get
      {
        return this._Options;
      }
      set
      {
        this._Options = value;
      }
    }

    #endregion // PROPERTIES

    public frmAPInvoiceOptions(Abstracts.AP.APInvoiceOptionsAbs oOptions, int iUserID)
    {
      this.InitializeComponent();

      this.Icon = SharedObjects.Globals.Favicon;

      // Must be set before LoadOptions runs; otherwise each Checked assignment fires
      // CheckedChanged and flags changes before the user touches anything.
      this._loading = true;
      this._Options = oOptions;
      this._userID = iUserID;

      this.LoadOptions();

      this._loading = false;
    }

    private void LoadOptions()
    {
      try
      {
        // With null options the boxes keep their designer state, unchecked, and Save later writes
        // nothing.
        if (this._Options != null)
        {
          this.chkEnterAsTab.Checked = this._Options.EnterKeyAsTab;
          this.chkVendorAddressDropDown.Checked = this._Options.VendorAddressInVendorDropDown;
          this.chkMemorizedPopup.Checked = this._Options.MemorizedPopup;
          this.chkHideVendorCodesBox.Checked = this._Options.HideVendorCodes;
          this.chkHideClientCodeBox.Checked = this._Options.HideClientCodes;
        }
      }
      catch (Exception ex)
      {
        // Failures are logged with the user ID and shown as a warning instead of being rethrown,
        // so the dialog still opens.
        new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.Other, 
          0, ex.Message, ex.StackTrace, "LoadOptions", this._userID);

        DevExpress.XtraEditors.XtraMessageBox.Show("Error loading options.",
          "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
      }
    }

    private void Save()
    {
      try
      {
        if (this._Options != null)
        {
          this._Options.EnterKeyAsTab = this.chkEnterAsTab.Checked;
          this._Options.VendorAddressInVendorDropDown = this.chkVendorAddressDropDown.Checked;
          this._Options.MemorizedPopup = this.chkMemorizedPopup.Checked;
          this._Options.HideVendorCodes = this.chkHideVendorCodesBox.Checked;
          this._Options.HideClientCodes = this.chkHideClientCodeBox.Checked;
        }
      }
      catch (Exception ex)
      {
        new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.Other,
          0, ex.Message, ex.StackTrace, "Save", this._userID);

        DevExpress.XtraEditors.XtraMessageBox.Show("Error saving options.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
      }
    }



    #region EVENTS
    private void frmAPInvoiceOptions_Load(object sender, EventArgs e)
    {
    }

    private void chkMemorizedPopup_CheckedChanged(object sender, EventArgs e)
    {
      if (this._loading)
        return;

      this._ChangesMade = true;
    }

    private void chkVendorAddressDropDown_CheckedChanged(object sender, EventArgs e)
    {
      if (this._loading)
        return;

      this._ChangesMade = true;
    }

    private void chkEnterAsTab_CheckedChanged(object sender, EventArgs e)
    {
      if (this._loading)
        return;

      this._ChangesMade = true;
    }

    private void chkHideClientCodeBox_CheckedChanged(object sender, EventArgs e)
    {
      if (this._loading)
        return;

      this._ChangesMade = true;
    }

    private void chkHideVendorCodesBox_CheckedChanged(object sender, EventArgs e)
    {
      if (this._loading)
        return;

      this._ChangesMade = true;
    }

    private void btnSave_Click(object sender, EventArgs e)
    {
      this.Save();

      // Setting DialogResult closes a modal dialog; OK is returned even when Save caught an error
      // and showed its warning.
      this.DialogResult = System.Windows.Forms.DialogResult.OK;
    }

    private void btnExit_Click(object sender, EventArgs e)
    {
      if (this._ChangesMade)
      {
        DialogResult dialogResult = DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to save your changes?", 
          "Caliber", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);

        // Yes saves and returns OK, Cancel leaves the dialog open, and No discards the edits and
        // returns Cancel.
        if (dialogResult == System.Windows.Forms.DialogResult.Yes)
        {
          this.Save();

          this.DialogResult = System.Windows.Forms.DialogResult.OK;
        }
        else if (dialogResult == System.Windows.Forms.DialogResult.Cancel)
          return;
        else
          this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      }
      else
        this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
    }
    #endregion //EVENTS
  }
}
