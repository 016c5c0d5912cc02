/*
 * Handles user edits in the AP invoice entry control. When a client is picked in either the name
 * combo or the code combo, the choice is copied into the other combo and the cost center, GL
 * account, payee and payment method lists are filtered to that client. Payee and payee type
 * changes show or hide vendor-only controls and 1099/insurance messages, and the status checkboxes
 * collect rejection or hold dates and reasons. The shared _ManualSetClient flag stops the two
 * client combos from re-triggering each other, and _IsLoading mutes edit notifications while data
 * is being loaded. Save copies editor values back into APInvoiceDetails and _invoiceDates, and
 * layout helpers swap the order of the name/code pairs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using APUtilities.Models;

namespace APForms.UserControls;

/// <summary>
/// The primary user control for AP invoice entry and edit.
/// </summary>
public partial class ucInvoiceInfo : DevExpress.XtraEditors.XtraUserControl, APUtilities.Interfaces.ISaveable
{
    #region Private Methods

    /// <summary>
    /// Clears the payment GL selection first, then keeps only accounts whose ClientID equals the
    /// selected client. With no client, or a client ID of zero or less, the selection is still
    /// cleared but the previous data source stays. The drop-down height is capped at 7 rows: 4
    /// matches gives 4 rows, 12 matches gives 7.
    /// </summary>
    private void FilterGLAccounts()
    {
        try
        {
            cbPaymentGLAccounts.EditValue = null;
            int? client = GetSelectedClient()?.ClientID;

            if ((client is not null) && (client > 0))
            {
                var results = _GLAccounts.FindAll(a => a.ClientID == client);
                cbPaymentGLAccounts.Properties.DataSource = results;

                if (results.Count < 7)
                { cbPaymentGLAccounts.Properties.DropDownRows = results.Count; }
                else
                { cbPaymentGLAccounts.Properties.DropDownRows = 7; }
            }
        }
        catch (Exception ex)
        {
            // Failures here are only logged; the user sees no message, unlike FilterPaymentMethods
            // and FilterVendorMessages.
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "FilterGLAccounts", UserID);
        }
    }

    /// <summary>
    /// Builds the cost center list for the selected client, then selects the entry with
    /// CostCenterID 0 as the default. The list is rebuilt from _CostCenters on each call, so
    /// earlier filtering never narrows later results.
    /// </summary>
    private void FilterCostCenters()
    {
        try
        {
            cbCostCenters.EditValue = null;
            int? client = GetSelectedClient()?.ClientID;

            if ((client is not null) && (client > 0))
            {
                var results = new List<Abstracts.General.CostCenterDisplayObjABS>();
                foreach (var cc in _CostCenters)
                {
                    // Entries with ID 0 or -1 are kept for every client, so they appear in every
                    // filtered list whatever their own ClientID is.
                    if ((cc.CostCenterID == 0) || (cc.CostCenterID == -1))
                    {
                        results.Add(cc);
                    }
                    else
                    {
                        if (cc.ClientID == client)
                        { results.Add(cc); }
                    }
                }

                cbCostCenters.Properties.DataSource = results;

                if (results.Count < 7)
                { cbCostCenters.Properties.DropDownRows = results.Count; }
                else
                { cbCostCenters.Properties.DropDownRows = 7; }
            }

            // This loop runs even when no client is selected. It searches the full _CostCenters
            // list and selects the first entry with ID 0; if there is none, EditValue stays null
            // from the clear above. Save ignores a cost center with ID 0, so this default stores
            // no cost center.
            foreach (var cc in _CostCenters)
            {
                if (cc.CostCenterID == 0)
                {
                    cbCostCenters.EditValue = cc;
                    break;
                }
            }
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "FilterCostCenters", UserID);
        }
    }

    /// <summary>
    /// Adds or removes the Central Disbursement entry in _PaymentTypes so the list matches the
    /// selected client. This only runs when the management company allows central disbursing.
    /// With no client selected, central disbursing is treated as not allowed.
    /// </summary>
    private void FilterPaymentMethods()
    {
        try
        {
            //If the management company does not allow central disbursment then we do not care
            if (_MgmtCoEnableCentralDisbursing == false) { return; }

            // enableCD stays false when no client is selected or when the client's main module is
            // ProviderInvoice. Otherwise it follows the client's EnableCentralDisbursing setting.
            bool enableCD = false;

            var client = GetSelectedClient();
            if ((client is null) || (client.MainModule == AlmeVo.Enums.CaliberMainModules.ProviderInvoice))
            { enableCD = false; }
            else
            {
                //Determine if it is allowed for this client
                if (client.EnableCentralDisbursing)
                { enableCD = true; }
                else
                { enableCD = false; }
            }

            //If enable CD is true, then we should add it to the list if it isn't there
            Boolean bIncludesCD = false;
            // The loop breaks right after Remove, so the list is never enumerated again after it
            // changes. As a result, at most one matching entry is removed per call.
            foreach (DisplayObj d in _PaymentTypes)
            {
                if (d.ID == (int)AlmeVo.Enums.PaymentTypes.CentralDisbursing)
                {
                    bIncludesCD = true;
                    //Remove it if Central Disbursement is no longer allowed
                    if (!enableCD)
                    {
                        _PaymentTypes.Remove(d);
                        break;
                    }
                }
            }

            if ((enableCD) && (!bIncludesCD))
            {
                // The entry is added with ID -3, but the check above looks for the
                // CentralDisbursing enum value. The two must stay equal, or the entry is added
                // again on every client change and never removed.
                DisplayObj disbursment = new(-3, GetEnumDescription(AlmeVo.Enums.PaymentTypes.CentralDisbursing));
                _PaymentTypes.Add(disbursment);
            }

            //Size the drop down of the comboBox
            if (_PaymentTypes.Count < 7)
            { cbPaymentMethods.Properties.DropDownRows = _PaymentTypes.Count; }
            else
            { cbPaymentMethods.Properties.DropDownRows = 7; }
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "FilterPaymentMethods", UserID);
            // A failure here is also shown to the user in a message box, not only logged.
            DevExpress.XtraEditors.XtraMessageBox.Show("Error occurred while filters Payment Methods.", "AP Invoice Info", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }

    /// <summary>
    /// Reads the selected payee. The vendor message group is shown when a Vendor payee either
    /// requires a 1099 or has an InsuranceStatus greater than 1, and each button appears only for
    /// its own condition. With no payee, or a payee that is not a Vendor, the group and both
    /// buttons are hidden.
    /// </summary>
    private void FilterVendorMessages()
    {
        try
        {
            bool b1099Vendor = false;
            bool bInsuranceVendor = false;

            if (cbPayees.EditValue is not null)
            {
                // This is a direct cast, so a non-null EditValue must be an APPayeeAbs.
                Abstracts.AP.APPayeeAbs payee = (Abstracts.AP.APPayeeAbs)cbPayees.EditValue;
                if (payee.PayeeType == AlmeVo.Enums.ObjectTypes.Vendor)
                {
                    if (payee.Requires1099)
                        b1099Vendor = true;
                    // Only values greater than 1 count; 0 and 1 leave the insurance button hidden.
                    if (payee.InsuranceStatus > 1)
                        bInsuranceVendor = true;
                }
            }

            if (b1099Vendor || bInsuranceVendor)
                lcg_VendorCodesMessages.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;

            else
                lcg_VendorCodesMessages.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;

            //Determine which visual controls to show/hide
            if (b1099Vendor)
                lci_btn1099.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            else
                lci_btn1099.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;

            if (bInsuranceVendor)
                lci_btnInsurance.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            else
                lci_btnInsurance.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "FilterVendorMessages", UserID);
            DevExpress.XtraEditors.XtraMessageBox.Show("Error occurred while filtering Vendor Messages.", "AP Invoice Info", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }

    /// <summary>
    /// Public wrapper so the host can refresh the 1099/insurance indicators on demand.
    /// </summary>
    public void UpdateVendorMessages()
    {
        FilterVendorMessages();
    }

    /// <summary>
    /// EditMade is raised only when not loading, so filling the control with code does not mark the
    /// invoice as edited. With no subscriber nothing happens.
    /// </summary>
    private void CallEditMade()
    {
        if (!_IsLoading)
            EditMade?.Invoke();
    }

    #endregion

    #region Events

    #region Client Changed

    private void ClientEditValueChanged(object sender, EventArgs e)
    {
        
    }

    /// <summary>
    /// The name and code combos mirror each other. Setting _ManualSetClient before assigning
    /// cbClientCodes.EditValue makes the cbClientCodes_EditValueChanged call that this triggers
    /// return at once, which avoids an endless loop. After that the form is validated and the four
    /// filters run.
    /// </summary>
    private void cbClients_EditValueChanged(object sender, EventArgs e)
    {
        //if we are manually changing the client then we do not want any events to factor in
        if (_ManualSetClient)
            return;

        try
        {
            _ManualSetClient = true;
            //this is a visual control. Always set the actual database selection
            //A client has been selected. Set the client codes control to match
            var selected = GetSelectedClient();
            // Both combos are given the same client object, so the code combo shows the same
            // client as the name combo.
            cbClientCodes.EditValue = selected;
            ValidateControls();
            FilterCostCenters();
            FilterGLAccounts();
            FilterPayees();
            FilterPaymentMethods();
        }
        finally
        {
            // The finally block runs even if a filter throws. _FirstLoad is cleared on every pass,
            // so SelectedClientChanged is raised from here only while _FirstLoad is still true.
            if (_FirstLoad)
                CallClientChanged();

            // Clearing the flag last turns both handlers back on. If it stayed true, every later
            // client selection would be ignored.
            _ManualSetClient = false;
            _FirstLoad = false;
        }
    }

    /// <summary>
    /// Same as cbClients_EditValueChanged with the two combos swapped. The cast requires EditValue
    /// to be an APClientDisplayAbs or null.
    /// </summary>
    private void cbClientCodes_EditValueChanged(object sender, EventArgs e)
    {
        //if we are manually changing the client then we do not want any events to factor in
        if (_ManualSetClient)
            return;

        try
        {
            _ManualSetClient = true;
            //this is a visual control. So always update the actual database value
            //A client has been selected. Set the client control to match the clicks
            var selected = (Abstracts.AP.APClientDisplayAbs)cbClientCodes.EditValue;
            cbClients.EditValue = selected;
            ValidateControls();
            FilterCostCenters();
            FilterGLAccounts();
            FilterPayees();
            FilterPaymentMethods();
        }
        finally
        {
            if (_FirstLoad)
                CallClientChanged();

            _ManualSetClient = false;
            _FirstLoad = false;
        }
    }

    /// <summary>
    /// Raises SelectedClientChanged when it has a subscriber, then reports an edit through
    /// CallEditMade, which does nothing while loading.
    /// </summary>
    private void CallClientChanged()
    {
        if (SelectedClientChanged != null)
            SelectedClientChanged();
        CallEditMade();
    }

    /// <summary>
    /// Stores the hide flags before reapplying the vendor and client layouts, because
    /// ShowOrHideCodes, reached through SetVendorControlsState, reads them. Passing false reapplies
    /// the saved order without toggling it. On an exception it returns false and sets erMsg.
    /// </summary>
    public bool LoadSettings(bool bHideVendorCodes, bool bHideClientCodes, ref string erMsg)
    {
        try
        {
            _HideClientCodes = bHideClientCodes;
            _HideVendorCodes = bHideVendorCodes;
            SetVendorControlsState(false);
            SetClientControlState(false);
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "LoadSettings", UserID);
            erMsg = "Error occurred while loading settings.";
            return false;
        }

        return true;
    }

    #endregion

    #region Payee Changed
    /// <summary>
    /// The placeholder item with PayeeID -1 and the text "&lt;new payee&gt;" starts AddNewPayee,
    /// and both values must match. The duplicate check then runs for any non-null selection while
    /// not loading.
    /// </summary>
    private void cbPayees_EditValueChanged(object sender, EventArgs e)
    {
        Abstracts.AP.APPayeeAbs? payee = (Abstracts.AP.APPayeeAbs)cbPayees.EditValue;
        if (payee is null) return;
        if ((payee.PayeeID == -1) && (payee.DisplayName == "<new payee>"))
        {
            //the user is trying to add a new payee. Launch the form
            AddNewPayee!();
        }

        if (!_IsLoading)
        {
            CheckInvoiceForDuplicates();
        }
    }

    private void cbPayeeCodes_EditValueChanged(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// The ! operator adds no check, so a handler must be attached to SelectedPayeeTypeChanged
    /// before this runs. EditMade follows.
    /// </summary>
    private void CallPayeeTypeChanged()
    {
        SelectedPayeeTypeChanged!();
        CallEditMade();
    }

    /// <summary>
    /// SelectedPayeeChanged must also have a handler attached before this runs, for the same
    /// reason.
    /// </summary>
    private void CallPayeeChanged()
    {
        SelectedPayeeChanged!();
        CallEditMade();
    }

    /// <summary>
    /// For the Vendor type, shows the payee code combo and the view-vendors button. It then
    /// relabels the payee field, reapplies the layout and reloads payees before raising the
    /// type-changed event, so listeners see the updated list. The cast needs a non-null EditValue.
    /// </summary>
    private void cbPayeeTypes_EditValueChanged(object sender, EventArgs e)
    {
        //Determine if we should display the vendorCode based on selected type
        if (((Abstracts.AP.APPayeeTypeDisplayObjABS)cbPayeeTypes.EditValue).PayeeType == AlmeVo.Enums.ObjectTypes.Vendor)
        {
            lci_cbPayeeCode.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            lci_btnViewVendors.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
        }
        else
        {
            lci_cbPayeeCode.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            lci_btnViewVendors.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
        }

        Abstracts.AP.APPayeeTypeDisplayObjABS d = (Abstracts.AP.APPayeeTypeDisplayObjABS)cbPayeeTypes.EditValue;   
        // The payee field caption becomes the selected type's display name.
        lci_cbPayees.Text = d.DisplayName;    

        //Show or hide the swapControls button
        SetVendorControlsState(false);

        //Load the correct payees
        FilterPayees();

        //Raise an event
        CallPayeeTypeChanged();
    }

    #endregion

    #region Payment Method Changed
    /// <summary>
    /// Revalidates the form, then reports an edit, which is skipped while loading.
    /// </summary>
    private void cbPaymentMethods_EditValueChanged(object sender, EventArgs e)
    {
        ValidateControls();
        CallEditMade();
    }


    #endregion
    #endregion

    #region Control Methods

    #region ucInvoiceInfo Methods
    private void ucInvoiceInfo_Load(object sender, EventArgs e)
    {

    }
    #endregion

    #region Client Change Controls Methods

    /// <summary>
    /// Marks the layout preference as changed and flips the order of the client name and code
    /// controls.
    /// </summary>
    private void btnSwapClientControls_Click(object sender, EventArgs e)
    {
        _SaveControlsSettings = true;
        SetClientControlState(true);
    }
    #endregion

    #region Vendor Change Controls Methods

    private void lbl_1099Required_Click(object sender, EventArgs e)
    {

    }

    /// <summary>
    /// Passes the selected payee's ID, or 0 when none is selected, to the shared event factory.
    /// DoEvents runs before and after so pending UI messages are handled around the raise.
    /// </summary>
    private void btnViewVendors_Click(object sender, EventArgs e)
    {
        try
        {
            System.Windows.Forms.Application.DoEvents();
            var id = 0;
            if (SelectedPayee != null) { id = SelectedPayee.PayeeID; }
            EventFactory.Factory.RaiseViewVendorEvent(id);
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "btnViewVendors_Click", UserID);
        }
        finally { System.Windows.Forms.Application.DoEvents(); }
    }

    /// <summary>
    /// Redraws both payee combos.
    /// </summary>
    private void UpdateVendorAssignments()
    {
        cbPayeeCodes.Refresh();
        cbPayees.Refresh();
    }



    /// <summary>
    /// Marks the layout preference as changed and flips the order of the vendor name and code
    /// controls.
    /// </summary>
    private void btn_SwapVendorControls_Click(object sender, EventArgs e)
    {
        _SaveControlsSettings = true;
        SetVendorControlsState(true);
    }

    /// <summary>
    /// With no payee type selected, the type is taken to be Vendor. For vendors it shows the view
    /// button, shows the swap button unless vendor codes are hidden, and applies _VendorOnLeft,
    /// flipping it first if asked. For other types it forces the default order and hides the
    /// vendor-only controls. ShowOrHideCodes runs last, so the hide settings override the
    /// visibility set here.
    /// </summary>
    private void SetVendorControlsState(bool bChangeUserSetting)
    {
        try
        {
            AlmeVo.Enums.ObjectTypes eType = AlmeVo.Enums.ObjectTypes.Vendor;
            if (cbPayeeTypes.EditValue != null)
            { eType = ((Abstracts.AP.APPayeeTypeDisplayObjABS)cbPayeeTypes.EditValue).PayeeType; }
            if (eType == AlmeVo.Enums.ObjectTypes.Vendor)
            {
                lci_btnViewVendors.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                if (!HideVendorCodes)
                { lci_btnSwapVendorControls.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always; }
                if (bChangeUserSetting)
                {
                    // Only the swap button passes true. LoadSettings and payee type changes pass
                    // false, so they reapply the saved order without toggling it.
                    _VendorOnLeft = !_VendorOnLeft;
                }
                SetVendorControlPositions(_VendorOnLeft);
            }
            else
            {
                // Non-vendor types always use the default order, but _VendorOnLeft is left
                // unchanged, so the user's choice returns when Vendor is selected again.
                SetVendorControlPositions(true);
                lci_btnViewVendors.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                lci_btnSwapVendorControls.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                
                //Hide the VendorCodesMessages
                lcg_VendorCodesMessages.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }
            ShowOrHideCodes();
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "SetVendorControlsState", UserID);
            DevExpress.XtraEditors.XtraMessageBox.Show("Error occurred while setting Vendor Control State.", "AP Invoice Info", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }

    /// <summary>
    /// Moves one layout item before the other and swaps tab indexes 5 and 6, so the tab order
    /// follows the visual order.
    /// </summary>
    private void SetVendorControlPositions(bool bVendorOnLeft)
    {
        if (bVendorOnLeft)
        {
            //Move the vendors back to the original position
            lci_cbPayees.Move(lci_cbPayeeCode, DevExpress.XtraLayout.Utils.InsertType.Before);
            cbPayeeCodes.TabIndex = 6;
            cbPayees.TabIndex = 5;
        }
        else
        {
            //Move the vendors to the right hand controls
            lci_cbPayeeCode.Move(lci_cbPayees, DevExpress.XtraLayout.Utils.InsertType.Before);
            cbPayeeCodes.TabIndex = 5;
            cbPayees.TabIndex = 6;
        }
    }

    #endregion

    #region Client Change Controls Methods

    /// <summary>
    /// Flips _ClientControlsDefaultLayout only when asked, then applies the current value.
    /// </summary>
    private void SetClientControlState(bool bChangeUserSetting)
    {
        if (bChangeUserSetting)
        {
            _ClientControlsDefaultLayout = !_ClientControlsDefaultLayout;
        }
        SetClientControlPositions(_ClientControlsDefaultLayout);
    }

    /// <summary>
    /// Sets tab indexes 0 and 1 so whichever client control is on the left comes first in tab
    /// order. When the code combo is placed first during loading, it also gets focus.
    /// </summary>
    private void SetClientControlPositions(bool bDefaultVersion)
    {
        if (bDefaultVersion)
        {
            lci_cbClients.Move(lci_cbClienCodes, DevExpress.XtraLayout.Utils.InsertType.Before);
            cbClients.TabIndex = 0;
            cbClientCodes.TabIndex = 1;
        }
        else
        {
            lci_cbClienCodes.Move(lci_cbClients, DevExpress.XtraLayout.Utils.InsertType.Before);
            cbClients.TabIndex = 1;
            cbClientCodes.TabIndex = 0;
            if (_IsLoading)
                cbClientCodes.Focus();
        }
    }

    /// <summary>
    /// Client codes and their swap button simply follow _HideClientCodes. Vendor codes are always
    /// hidden when _HideVendorCodes is set, but are shown only when a payee type is selected and it
    /// is Vendor. With no type selected, or a type that is not Vendor, vendor visibility is left as
    /// it was.
    /// </summary>
    public void ShowOrHideCodes()
    {
        //If the user has identified to not see the client codes then hide it
        if (_HideClientCodes == true)
        {
            lci_cbClienCodes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            lci_btnSwapClientControls.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
        }
        else
        {
            lci_cbClienCodes.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            lci_btnSwapClientControls.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
        }

        //If the user has identified to not see the vendor codes then hide it
        if (_HideVendorCodes == true)
        {
            lci_cbPayeeCode.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            lci_btnSwapVendorControls.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
        }
        else
        {
            // This initial Vendor value is always replaced by the selected type, or the method
            // returns.
            AlmeVo.Enums.ObjectTypes eType = AlmeVo.Enums.ObjectTypes.Vendor;
            if (cbPayeeTypes.EditValue != null)
            { eType = ((Abstracts.AP.APPayeeTypeDisplayObjABS)cbPayeeTypes.EditValue).PayeeType; }
            else
            { return; }

            if (eType == AlmeVo.Enums.ObjectTypes.Vendor)
            {
                lci_btnSwapVendorControls.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lci_cbPayeeCode.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            }
        }

    }

    #endregion

    #region Save
    /// <summary>
    /// Does nothing while loading. When APInvoiceDetails, _invoiceDates or Status is null, an empty
    /// one is created first. The payee, GL account, payment terms, payment method and cost center
    /// are written only when their editors hold a value, so empty editors keep the earlier values.
    /// </summary>
    public void Save()
    {
        if (_IsLoading) return;

        if (APInvoiceDetails == null)
        {
            //we have never set the APInvoiceDeails 
            APInvoiceDetails = GetEmptyDetails();
        }

        //Save invoice details
        APInvoiceDetails!.InvoiceNumber = GetTextEditText_THREADSAFE(txtInvoiceNumber);
        APInvoiceDetails.RefNum = GetTextEditText_THREADSAFE(txtRefNumber);
        APInvoiceDetails.PONumber = GetTextEditText_THREADSAFE(txtPONumber);

        var payee = (Abstracts.AP.APPayeeAbs)GetLookupEditSelectedValue_THREADSAFE(cbPayees);
        if (payee != null)
        {
            APInvoiceDetails.PayeeID = payee.PayeeID;
            APInvoiceDetails.Payee = payee;
            APInvoiceDetails.PayeeType = payee.PayeeType;
        }

        //update the GL Account (if have been)
        if (GetLookupEditSelectedValue_THREADSAFE(cbPaymentGLAccounts) is not null)
            APInvoiceDetails.PaymentGLAccount = (Abstracts.General.AccountDisplayObjABS)GetLookupEditSelectedValue_THREADSAFE(cbPaymentGLAccounts);

        //update the Payment Term (if have been)
        if (cbPaymentTerms.EditValue is not null)
            APInvoiceDetails.AcctTermID = ((DisplayObj)GetLookupEditSelectedValue_THREADSAFE(cbPaymentTerms)).ID;

        if (GetLookupEditSelectedValue_THREADSAFE(cbPaymentMethods) != null)
            APInvoiceDetails.PaymentType = (AlmeVo.Enums.PaymentTypes)((DisplayObj)GetLookupEditSelectedValue_THREADSAFE(cbPaymentMethods)).ID;

        // A manual payment date is stored only for Check and ACH. A check number is stored only
        // for Check. int.Parse throws on text that is not a whole number.
        if ((APInvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.Check) || (APInvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.ACH))
        {
            APInvoiceDetails.ManualPaymentDate = GetDateEditSelectedValue_THREADSAFE(dtpPaymentDate);

            // Checks both the raw EditValue and its text, so null or empty text leaves
            // ManualCheckNumber unchanged.
            if ((APInvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.Check) && (txtCheckNumber.EditValue != null) && (txtCheckNumber.EditValue.ToString() != ""))
            {
                APInvoiceDetails.ManualCheckNumber = int.Parse(GetTextEditText_THREADSAFE(txtCheckNumber));
            }
        }

        Abstracts.General.CostCenterDisplayObjABS? ccd = (Abstracts.General.CostCenterDisplayObjABS?)GetLookupEditSelectedValue_THREADSAFE(cbCostCenters);
        // The ID 0 default chosen by FilterCostCenters is not stored, so PaymentCostCenter keeps
        // its earlier value.
        if ((ccd is not null) && (ccd.CostCenterID != 0))
        {
            APInvoiceDetails.PaymentCostCenter = ccd;
        }

        APInvoiceDetails.CombineWithOtherPayments = GetCheckboxChecked_THREADSAFE(chkCombinePayments);

        // On the first save of a new invoice, _invoiceDates is created through the empty-class
        // factory.
        if (_invoiceDates == null)
        {
            //new invoice so create new class
            //use the functions EmptyClass - Functions
            APEmptyClasses.Functions.CreateEmptyClass ec = new APEmptyClasses.Functions.CreateEmptyClass();
            _invoiceDates = ec.GetEmptyInvoiceDates();
        }

        //Save Dates
        if (GetDateEditSelectedValue_THREADSAFE(dtpInvoiceDate) != new DateTime(2000, 1, 1))
        {
            _invoiceDates.InvoiceDate = GetDateEditSelectedValue_THREADSAFE(dtpInvoiceDate);
        }
        else
        {
            // Builds today's date with a midnight time.
            _invoiceDates.InvoiceDate = new DateTime(DateTime.Today.Year, DateTime.Today.Month, DateTime.Today.Day);
        }

        if (GetDateEditSelectedValue_THREADSAFE(dtpDueDate) != new DateTime(2000, 1, 1))
        {
            _invoiceDates.DueDate = GetDateEditSelectedValue_THREADSAFE(dtpDueDate);
        }
        else
        {
            _invoiceDates.DueDate = new DateTime(DateTime.Today.Year, DateTime.Today.Month, DateTime.Today.Day);
        }

        // An empty status is created when missing so that the flags below can be written.
        if (APInvoiceDetails.Status is null)
        {
            APEmptyClasses.Functions.CreateEmptyClass ec = new();
            APInvoiceDetails.Status = ec.GetEmptyInvoiceStatus();
        }

        //Save Statuses
        APInvoiceDetails.Status!.Rejected = chkRejected.Checked;
        // With a date in the picker, that date is used. Without one, a fixed placeholder date is
        // stored and RejectedByID becomes -1.
        if (dtpRejected.EditValue != null)
        {
            APInvoiceDetails.Status.RejectedDate = dtpRejected.DateTime;
        }
        else
        {
            APInvoiceDetails.Status.RejectedDate = new DateTime(1899, 12, 31);
            APInvoiceDetails.Status.RejectedByID = -1;  //Type is unknown
        }

        // For a rejected invoice, the reason and rejected-by type gathered by
        // chkRejected_CheckedChanged replace the -1 set above. This block must therefore come
        // after the date block.
        if (APInvoiceDetails.Status.Rejected)
        {
            APInvoiceDetails.Status.RejectedReason = _RejectionReason;
            APInvoiceDetails.Status.RejectedByID = (int)_RejectedByType;
        }

        // On-hold follows the same date pattern as rejected, but has no reason or rejected-by
        // value.
        APInvoiceDetails.Status.OnHold = chkOnHold.Checked;
        if (dtpOnHold.EditValue != null)
        {
            APInvoiceDetails.Status.OnHoldDate = dtpOnHold.DateTime;
        }
        else
        {
            APInvoiceDetails.Status.OnHoldDate = new DateTime(1899, 12, 31);
        }
    }

    /// <summary>
    /// Reads the checkbox directly rather than the saved status.
    /// </summary>
    public bool Rejected
    { get { return chkRejected.Checked; } }

    public bool OnHold
    { get { return chkOnHold.Checked; } }

    #endregion

    #region Insurance
    /// <summary>
    /// Reuses the view-vendors action by simulating a click, so the currently selected payee is
    /// opened.
    /// </summary>
    private void btnInsurance_Click(object sender, EventArgs e)
    {
        btnViewVendors.PerformClick();
    }
    #endregion

    #region Open/Close Selectors

    /// <summary>
    /// Same as the insurance button: opens the selected payee through the view-vendors action.
    /// </summary>
    private void btn1099_Click(object sender, EventArgs e)
    {
        btnViewVendors.PerformClick();
    }



    #endregion

    #region Dates
    /// <summary>
    /// Closes only the client drop-down.
    /// </summary>
    public void CloseSelectors()
    {
        cbClients.ClosePopup();
    }

    /// <summary>
    /// NullText only shows today's date, as two-digit month and day and a four-digit year, while
    /// the pickers are empty; it does not set a value.
    /// </summary>
    private void LoadDefaultDates()
    {
        dtpInvoiceDate.Properties.NullText = DateTime.Now.ToString("MM/dd/yyyy");
        dtpDueDate.Properties.NullText = DateTime.Now.ToString("MM/dd/yyyy");
    }

    /// <summary>
    /// Sets both pickers. iUserID is used only for error logging, and on failure the method returns
    /// false with erMsg set.
    /// </summary>
    public bool LoadDates(DateTime dtInvoiceDate, DateTime dtDueDate, int iUserID, ref string erMsg)
    {
        try
        {
            SetSelectedDateTime_THREADSAFE(dtpInvoiceDate, dtInvoiceDate);
            SetSelectedDateTime_THREADSAFE(dtpDueDate, dtDueDate);
        }
        catch (Exception ex)
        {
            new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.None, 0, ex.ToString(), ex.StackTrace, "LoadDates", iUserID);
            erMsg = "Error loading existing invoice information.";
            return false;
        }

        return true;
    }

    /// <summary>
    /// Unlike LoadDefaultDates, this sets real values that Save will read.
    /// </summary>
    private void SetDefaultValues()
    {
        dtpInvoiceDate.EditValue = DateTime.Today;
        dtpDueDate.EditValue = DateTime.Today;
    }

    #endregion

    #region Statuses
    /// <summary>
    /// Ignored when read-only. During loading it only unlocks the date picker, so loaded data does
    /// not open the prompt. When the user checks the box, the date defaults to today and a dialog
    /// asks for a reason and who rejected it. Unchecking clears the date. RejectedChanged and
    /// EditMade are raised afterwards.
    /// </summary>
    private void chkRejected_CheckedChanged(object sender, EventArgs e)
    {
        if (chkRejected.ReadOnly) { return; }

        if (_IsLoading)
        {
            dtpRejected.ReadOnly = false;
            return;
        }

        if (chkRejected.Checked)
        {
            dtpRejected.ReadOnly = false;
            if (dtpRejected.EditValue == null)
            { dtpRejected.EditValue = DateTime.Today; }

            // The dialog lists every RejectedBy value as a boxed object, and the chosen item is
            // cast back to the enum.
            Array values = Enum.GetValues(typeof(APStatic.Enums.APEnums.RejectedBy));

            var custom = values.OfType<object>().ToList();
            var frm = new Forms.frmTextAndDropDownInput("Rejection Reason: ", "Rejected By: ", custom);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                _RejectionReason = frm.TextInput;
                _RejectedByType = (APStatic.Enums.APEnums.RejectedBy)frm.DropDownSelection;
            }
            else
            {
                // Setting Checked to false runs this handler again. That nested call takes the
                // unchecked branch, clears the date and raises RejectedChanged and EditMade, and
                // then this outer call returns.
                chkRejected.Checked = false;
                dtpRejected.EditValue = null;
                return;
            }
        }
        else
        {
            dtpRejected.EditValue = null;
        }
        RejectedChanged();

        CallEditMade();
    }

    /// <summary>
    /// Ignored when read-only. During loading it only unlocks the picker. Checking the box fills an
    /// empty or placeholder date with today, unchecking clears the date, and then OnHoldChanged and
    /// EditMade are raised. No dialog is shown.
    /// </summary>
    private void chkOnHold_CheckedChanged(object sender, EventArgs e)
    {
        if (chkOnHold.ReadOnly) { return; }

        if (_IsLoading)
        {
            dtpOnHold.ReadOnly = false;
            return;
        }

        if (chkOnHold.Checked)
        {
            dtpOnHold.ReadOnly = false;
            // The cast requires a non-null EditValue to be a DateTime; the null test runs first
            // and short-circuits.
            if ((dtpOnHold.EditValue == null) || ((DateTime)dtpOnHold.EditValue == new DateTime(2000, 1, 1)))
            { dtpOnHold.EditValue = DateTime.Today; }
        }
        else
        {
            dtpOnHold.EditValue = null;
        }
        OnHoldChanged();

        CallEditMade();
    }

    /// <summary>
    /// Turns each checkbox on or off together with its date picker.
    /// </summary>
    public void EnableStatusControls(bool bRejected, bool bOnHold)
    {
        lciChkRejected.Enabled = bRejected;
        lciDTPRejected.Enabled = bRejected;
        lcichkOnHold.Enabled = bOnHold;
        lciDTPOnHold.Enabled = bOnHold;
    }
    #endregion
    #endregion


}
