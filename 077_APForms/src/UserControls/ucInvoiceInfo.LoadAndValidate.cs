using System;
using System.Collections.Generic;

namespace APForms.UserControls
{
    public partial class ucInvoiceInfo : DevExpress.XtraEditors.XtraUserControl, APUtilities.Interfaces.ISaveable
    {

		/// <summary>
		/// Matches a cost center by ID in the dropdown's current list; an ID that is not in the
		/// list leaves the existing selection unchanged.
		/// </summary>
		private void SelectCostCenter_THREADSAFE(int iCostCenterID)
		{
			//since this function modifies the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (cbCostCenters.InvokeRequired)
			{
				SetLUEEditValueDelegate d = new SetLUEEditValueDelegate(SelectCostCenter_THREADSAFE);
				cbCostCenters.Invoke(d, new object[] { iCostCenterID });
			}
			else
			{
				//find the Cost Center by its ID
				Abstracts.General.CostCenterDisplayObjABS oCostCenter = ((List<Abstracts.General.CostCenterDisplayObjABS>)cbCostCenters.Properties.DataSource).Find(
					delegate (Abstracts.General.CostCenterDisplayObjABS a)
					{
						return (a.CostCenterID == iCostCenterID);
					}
				);

				//if we found the Cost Center, then set it as selected
				if (oCostCenter != null)
				{
					cbCostCenters.EditValue = oCostCenter;
				}
			}
		}

		private void SelectCombineWithPaymentsValue_THREADSAFE(bool bChecked)
		{
			//since this function modifies the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (chkCombinePayments.InvokeRequired)
			{
				SetBoolValueDelegate d = new SetBoolValueDelegate(SelectCombineWithPaymentsValue_THREADSAFE);
				chkCombinePayments.Invoke(d, new object[] { bChecked });
			}
			else
			{
				chkCombinePayments.Checked = bChecked;
			}
		}
		private void SetComboBoxVisibleDropDownRows_THREADSAFE(DevExpress.XtraEditors.LookUpEdit lue, int iCount)
		{
			//since this function modifies the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (lue.InvokeRequired)
			{
				SetLookupEditVisibleDropDownRowsDelegate d = new SetLookupEditVisibleDropDownRowsDelegate(SetComboBoxVisibleDropDownRows_THREADSAFE);
				lue.Invoke(d, new object[] { lue, iCount });
			}
			else
			{
				// Dropdowns show at most 7 rows; a count of 4 shows 4, a count of 20 shows 7.
				int visibleRows = 7;
				if (iCount < 7)
				{
					visibleRows = iCount;
				}

				lue.Properties.DropDownRows = visibleRows;
			}
		}
		private string GetTextEditText_THREADSAFE(DevExpress.XtraEditors.TextEdit te)
		{
			//since this function accesses the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (te.InvokeRequired)
			{
				GetTextBoxTextDelegate d = new GetTextBoxTextDelegate(GetTextEditText_THREADSAFE);
				return ((string)te.Invoke(d, new object[] { te }));
			}
			else
			{
				return te.Text;
			}
		}

		private object GetLookupEditSelectedValue_THREADSAFE(DevExpress.XtraEditors.LookUpEdit lue)
		{
			//since this function accesses the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (lue.InvokeRequired)
			{
				GetLookupEditSelectedValueDelegate d = new GetLookupEditSelectedValueDelegate(GetLookupEditSelectedValue_THREADSAFE);
				return (lue.Invoke(d, new object[] { lue }));
			}
			else
			{
				return lue.EditValue;
			}
		}
		private DateTime GetDateEditSelectedValue_THREADSAFE(DevExpress.XtraEditors.DateEdit de)
		{
			//since this function accesses the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (de.InvokeRequired)
			{
				GetDateEditSelectedValueDelegate d = new GetDateEditSelectedValueDelegate(GetDateEditSelectedValue_THREADSAFE);
				return ((DateTime)de.Invoke(d, new object[] { de }));
			}
			else
			{
				// An empty date editor gives back the editor's NullDate instead of throwing on the
				// cast.
				if (de.EditValue != null)
				{
					return (DateTime)de.EditValue;
				}
				else
				{
					return (DateTime)de.Properties.NullDate;
				}
			}
		}

		private bool GetCheckboxChecked_THREADSAFE(DevExpress.XtraEditors.CheckEdit ce)
		{
			//since this function accesses the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (ce.InvokeRequired)
			{
				GetCheckboxCheckedDelegate d = new GetCheckboxCheckedDelegate(GetCheckboxChecked_THREADSAFE);
				return ((bool)ce.Invoke(d, new object[] { ce }));
			}
			else
			{
				return (ce.Checked);
			}
		}
		private void ManuallyOpenPopup_THREADSAFE(DevExpress.XtraEditors.LookUpEdit lue)
		{
			//since this function modifies the UI of the form, we check to see if this thread can access the UI, if it can't we use the delegate we created to create an "Invoke" call for this function using the proper thread, this function will then re-run on the form's thread, because of the "Invoke"
			if (lue.InvokeRequired)
			{
				ManuallyOpenPopupDelegate d = new ManuallyOpenPopupDelegate(ManuallyOpenPopup_THREADSAFE);
				lue.Invoke(d, new object[] { lue });
			}
			else
			{
				//don't open the popup if the control is disabled
				if (!lue.Enabled)
				{
					return;
				}

				if (lue.IsPopupOpen == false)
				{
					//attempt to open popup
					lue.ShowPopup();

					//check again to see if the popup is open
					if (lue.IsPopupOpen == true)
					{
						//bring the popup to front
						lue.GetPopupEditForm().Activate();
					}
				}
			}
		}

		public bool LoadPayeeTypes(ref string erMsg)
		{
			try
			{
				// Payee types are fixed here; "Other Payee" is the UserList object type, which
				// FilterPayees matches by client ID or shared ID 0.
				List<Abstracts.AP.APPayeeTypeDisplayObjABS> lPayeeTypes = new List<Abstracts.AP.APPayeeTypeDisplayObjABS>();

				//Vendor Payee
				Abstracts.AP.APPayeeTypeDisplayObjABS oVendorPayeeType = new APEmptyClasses.Functions.CreateEmptyClass().CreateNewPayeeTypeDisplayObj(AlmeVo.Enums.ObjectTypes.Vendor, "Vendor");
				lPayeeTypes.Add(oVendorPayeeType);

				//Employee Payee
				Abstracts.AP.APPayeeTypeDisplayObjABS oEmployeePayeeType = new APEmptyClasses.Functions.CreateEmptyClass().CreateNewPayeeTypeDisplayObj(AlmeVo.Enums.ObjectTypes.Employee, "Employee");
				lPayeeTypes.Add(oEmployeePayeeType);

				//Owner Payee
				Abstracts.AP.APPayeeTypeDisplayObjABS oOwnerPayeeType = new APEmptyClasses.Functions.CreateEmptyClass().CreateNewPayeeTypeDisplayObj(AlmeVo.Enums.ObjectTypes.Owner, "Owner");
				lPayeeTypes.Add(oOwnerPayeeType);

				//Other Payee
				Abstracts.AP.APPayeeTypeDisplayObjABS oOtherPayeeType = new APEmptyClasses.Functions.CreateEmptyClass().CreateNewPayeeTypeDisplayObj(AlmeVo.Enums.ObjectTypes.None, "Other Payee");
				lPayeeTypes.Add(oOtherPayeeType);

				SetComboBoxEditDataSource_THREADSAFE(cbPayeeTypes, lPayeeTypes);

				// Runs after the data source is set so the default has entries to pick from.
				SetDefaultPaymentType_THREADSAFE();

                return true;
			}
			catch (Exception ee)
			{
				erMsg = ee.ToString();
				return false;
			}
		}

		public bool LoadPaymentGLAccounts(List<Abstracts.General.AccountDisplayObjABS> lAccounts, ref string erMsg)
		{
			try
			{
				_GLAccounts = lAccounts;

				SetComboBoxEditDataSource_THREADSAFE(cbPaymentGLAccounts, _GLAccounts);
				return true;
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "LoadPaymentGLAccounts", UserID);
				erMsg = "Error loading GL Accounts into drop down menu.";
				return false;
			}
		}

		public bool SelectControlValues(Abstracts.AP.APInvoiceAbs oInvoice, ref string erMsg)
		{
            try
            {
                _IsLoading = true;
                DateTime minDate = new DateTime(1900, 1, 1);

                _invoiceDates = oInvoice.InvoiceDates;

                // The client must be selected before the filters run, because every filter reads
                // the client from cbClients or cbClientCodes.
                SelectClient_THREADSAFE(oInvoice.ClientID);
                SelectClientCode_THREADSAFE(oInvoice.ClientID);

                // oInvoice has already been dereferenced above, so a null invoice throws before
                // this check and lands in the general catch.
                if (oInvoice != null)
                {
                    // Filtering and client-change handling run only for a saved invoice (ID above
                    // 0) or a recurring one; a new invoice keeps the unfiltered lists until the
                    // user picks a client.
                    if (oInvoice.InvoiceID > 0 || oInvoice.Recurring)
                    {
                        ValidateControls();
                        FilterCostCenters();
                        FilterGLAccounts();
                        FilterPayees();
                        FilterPaymentMethods();
                        CallClientChanged();
                    }
                }

                // Payee selection has to come after FilterPayees, which clears the payee fields;
                // selecting earlier would be wiped out.
                SelectInvoiceNumber_THREADSAFE(oInvoice.InvoiceDetails.InvoiceNumber);
                SelectRefNumber_THREADSAFE(oInvoice.InvoiceDetails.RefNum);
                SelectPONumber_THREADSAFE(oInvoice.InvoiceDetails.PONumber);
                SelectPayee_THREADSAFE(oInvoice.InvoiceDetails.PayeeID, oInvoice.InvoiceDetails.PayeeType);
                SelectPayeeCode_THREADSAFE(oInvoice.InvoiceDetails.PayeeID, oInvoice.InvoiceDetails.PayeeType);

                if (oInvoice != null)
                {
                    // Payee-dependent steps repeat the saved-or-recurring rule, now that the payee
                    // is in place so payment methods and terms can be enabled.
                    if (oInvoice.InvoiceID > 0 || oInvoice.Recurring)
                    {
                        FilterVendorMessages();
                        ValidateControls();
                        CallPayeeChanged();
                    }
                }

                // PaymentGLAccount is dereferenced without a null check, so invoice details must
                // always carry one or loading fails with the generic error.
                SelectPaymentGLAccount_THREADSAFE(oInvoice.InvoiceDetails.PaymentGLAccount.AccountID);
                SelectPaymentMethod_THREADSAFE(oInvoice.InvoiceDetails.PaymentType);
                SelectPaymentTerms_THREADSAFE(oInvoice.InvoiceDetails.AcctTermID);
                SelectPaymentDate_THREADSAFE(oInvoice.InvoiceDetails.ManualPaymentDate);
                SelectCheckNumber_THREADSAFE(oInvoice.InvoiceDetails.ManualCheckNumber.ToString());

                // Unlike the GL account, a missing payment cost center is allowed and simply
                // leaves the cost center unselected.
                if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
                {
                    SelectCostCenter_THREADSAFE(oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID);
                }

                SelectCombineWithPaymentsValue_THREADSAFE(oInvoice.InvoiceDetails.CombineWithOtherPayments);

                //if we have a valid date, then set
                if (oInvoice.InvoiceDates.InvoiceDate > minDate)
                {
                    SetSelectedDateTime_THREADSAFE(dtpInvoiceDate, oInvoice.InvoiceDates.InvoiceDate);
                }

                if (oInvoice.InvoiceDates.DueDate > minDate)
                {
                    SetSelectedDateTime_THREADSAFE(dtpDueDate, oInvoice.InvoiceDates.DueDate);
                }

                // The hold flag is only applied together with its date; a hold flag without a date
                // later than 1900-01-01 is not shown.
                if (oInvoice.InvoiceDetails.Status.OnHoldDate > minDate)
                {
                    SetSelectedCheckValue_THREADSAFE(chkOnHold, oInvoice.InvoiceDetails.Status.OnHold);
                    SetSelectedDateTime_THREADSAFE(dtpOnHold, oInvoice.InvoiceDetails.Status.OnHoldDate);
                }

                if (oInvoice.InvoiceDetails.Status.RejectedDate > minDate)
                {
                    SetSelectedCheckValue_THREADSAFE(chkRejected, oInvoice.InvoiceDetails.Status.Rejected);
                    SetSelectedDateTime_THREADSAFE(dtpRejected, oInvoice.InvoiceDetails.Status.RejectedDate);
                }

                //set the visibility of the controls
                ValidateControls();

                _homeownerRefund = oInvoice.Refund;

                // Both catches also reset this, so ValidateControls keeps clearing dependent
                // fields after a failed load.
                _IsLoading = false;

                return (true);
            }
            catch (Caliber.Exceptions.ConfigurationException ee)
            {
                ErrorReporting.Functions ef = new ErrorReporting.Functions();
                ef.LogError(ee, "SelectControlValues", UserID);
                _IsLoading = false;
                erMsg = ee.Message;
                return false;
            }
            catch (Exception ee)
            {
                ErrorReporting.Functions ef = new ErrorReporting.Functions();
                ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "SelectControlValues", UserID);
                _IsLoading = false;
                erMsg = "Error loading existing invoice information.";
                return false;
            }
		}

		public void ReselectVendor(Abstracts.AP.APPayeeAbs oVendor)
		{
			if (oVendor != null)
			{
				SelectPayee_THREADSAFE(oVendor.PayeeID, oVendor.PayeeType);
			}
		}

		public void SelectPaymentGLAccountThreadsafeForPrepopSelection(int iPaymentGLAccountID)
		{
			try
			{
				SelectPaymentGLAccount_THREADSAFE(iPaymentGLAccountID);
			}
			catch (Exception ee)
			{
				new ErrorReporting.Functions().LogError(ee, "SelectPaymentGLAccountThreadsafeForPrepopSelection", UserID);
				DevExpress.XtraEditors.XtraMessageBox.Show(ee.Message, "Error Loading Payment GL Account", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
			}
		}

		public bool LoadCostCenters(List<Abstracts.General.CostCenterDisplayObjABS> lCostCenters, ref string erMsg)
		{
			try
			{
				_CostCenters = lCostCenters;
				SetComboBoxEditDataSource_THREADSAFE(cbCostCenters, _CostCenters);
				return true;
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "LoadCostCenters", UserID);
				erMsg = "Error loading Cost Centers into drop down menu.";
				return false;
			}
		}
		public bool LoadPaymentTerms(List<APUtilities.Models.DisplayObj> lPaymentTerms, ref string erMsg)
		{
			try
			{
				_PaymentTerms = lPaymentTerms;

				SetComboBoxEditDataSource_THREADSAFE(cbPaymentTerms, _PaymentTerms);
				// Called after the data source is set so the row count matches the list just
				// loaded.
				SetComboBoxVisibleDropDownRows_THREADSAFE(cbPaymentTerms, _PaymentTerms.Count);

				return true;
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "LoadPaymentTerms", UserID);
				erMsg = "Error loading Payment Terms into drop down menu.";
				return false;
			}
		}

		public bool LoadClients(List<Abstracts.AP.APClientDisplayAbs> lClients, ref string erMsg)
		{
			try
			{
				_Clients = lClients;
				SetComboBoxEditDataSource_THREADSAFE(cbClients, _Clients);
				SetComboBoxEditDataSource_THREADSAFE(cbClientCodes, _Clients);

				SetComboBoxVisibleDropDownRows_THREADSAFE(cbClients, _Clients.Count);
				SetComboBoxVisibleDropDownRows_THREADSAFE(cbClientCodes, _Clients.Count);

				return true;
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "LoadClients", UserID);
				erMsg = "Error loading Clients into drop down menu.";
				return false;
			}
		}


		public bool LoadPayees(List<Abstracts.AP.APPayeeAbs> lPayees, ref string erMsg)
		{
			try
			{
				_Payees = lPayees;

                // A placeholder payee is put at index 0 once; the DisplayName check keeps
                // reloading the same list from stacking extra placeholders. An empty list gets no
                // placeholder.
                if (_Payees.Count > 0 && _Payees[0].DisplayName != "<new payee>")
                {
                    Abstracts.AP.APPayeeAbs BlankObj = new APEmptyClasses.Functions.CreateEmptyClass().GetNewOtherPayee();
                    // This inserts into the caller's list, since _Payees holds the same reference,
                    // so the caller sees the placeholder too.
                    _Payees.Insert(0, BlankObj);
                }

                SetComboBoxEditDataSource_THREADSAFE(cbPayees, _Payees);
				SetComboBoxEditDataSource_THREADSAFE(cbPayeeCodes, _Payees);

				// Filtering right away means the full payee list is never shown unfiltered while a
				// client is selected.
				FilterPayees();

				return true;
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "LoadPayees", UserID);
				erMsg = "Error loading Payees into drop down menu.";
				return false;
			}
		}


		public bool LoadPaymentTypes(List<APUtilities.Models.DisplayObj> lPaymentTypes, ref string erMsg)
		{
			try
			{
				_PaymentTypes = lPaymentTypes;

				SetComboBoxEditDataSource_THREADSAFE(cbPaymentMethods, _PaymentTypes);

				return true;
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "LoadPaymentTypes", UserID);
				erMsg = "Error loading Payment Types into drop down menu.";
				return false;
			}
		}

		private string GetEnumDescription(AlmeVo.Enums.PaymentTypes value)
		{
			try
			{
				//get the Custom Description attribute for the enumeration
				object[] attributes = typeof(AlmeVo.Enums.PaymentTypes).GetMember(value.ToString())[0].GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false);

				string sReturn = "";
				if (attributes.Length > 0)
				{
					sReturn = ((System.ComponentModel.DescriptionAttribute)attributes[0]).Description;
				}
				else
				{
					sReturn = value.ToString();
				}
				return sReturn;
			}
			catch
			{
				return "ERROR";
			}
		}


		public void FinalizeControls()
		{
		}

		private Abstracts.AP.APInvoiceDetailsAbs GetEmptyDetails()
		{
			return new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyInvoiceDetails();
		}

		private Abstracts.AP.APClientDisplayAbs GetSelectedClient()
		{
			try
			{
				// The client name dropdown wins over the client code dropdown; the code is used
				// only when no name is selected.
				if (cbClients.EditValue != null)
				{
					return ((Abstracts.AP.APClientDisplayAbs)cbClients.EditValue);
				}
				else if (cbClientCodes.EditValue != null)
				{
					return ((Abstracts.AP.APClientDisplayAbs)cbClientCodes.EditValue);
				}
				else
				{
					return (null);
				}
			}
			catch (Exception)
			{
				return (null);
			}
		}

		private bool TestPaymentType(AlmeVo.Enums.PaymentTypes eType, int iMgmtCoAllowedTypes, int iPayeeAllowedTypes)
		{
			APFunctions.InvoiceFunctions oFunction = new APFunctions.InvoiceFunctions();
			//test if this payment type is allowed
			return (oFunction.AllowThisAPPaymentType(eType, iMgmtCoAllowedTypes) && (iPayeeAllowedTypes <= 0 || oFunction.AllowThisAPPaymentType(eType, iPayeeAllowedTypes)));
		}

		public void LoadInvoiceDetails(Abstracts.AP.APInvoiceDetailsAbs oInvoiceDetails)
		{
			try
			{
				// With no details given, the current details are reset to an empty details
				// object.
				if (oInvoiceDetails == null)
				{
					APInvoiceDetails = GetEmptyDetails();
					return;
				}

				APInvoiceDetails = oInvoiceDetails;
			}
			finally
			{
				// Runs whether or not details were given, and always ends the loading state.
				ValidateControls();
				_IsLoading = false;
			}
		}

		public void SetStatusControlsReadOnly(bool bReadOnly)
		{
			_statusReadOnly = bReadOnly;
			chkRejected.ReadOnly = bReadOnly;
			chkOnHold.ReadOnly = bReadOnly;
		}

		private void SetControlReadOnly(bool bReadOnly)
		{
			//disable editing of the following fields if this is set
			cbClients.ReadOnly = bReadOnly;
			cbClientCodes.ReadOnly = bReadOnly;
			cbPayeeTypes.ReadOnly = bReadOnly;

			//if it's a homeowner restitution, force a custom behavior for the payee type: field is greyed out & set as "Owner"
			cbPayeeTypes.ReadOnly = bReadOnly || _homeownerRefund;

			//if it's a homeowner restitution, then disable both the payee name and payee code fields, otherwise, set it to the default readonly behavior
			if (_homeownerRefund == true)
			{
				cbPayees.ReadOnly = true;
				cbPayeeCodes.ReadOnly = true;
			}
			else
			{
				cbPayees.ReadOnly = bReadOnly;
				cbPayeeCodes.ReadOnly = bReadOnly;
			}

			cbPaymentGLAccounts.ReadOnly = bReadOnly;
			cbPaymentMethods.ReadOnly = bReadOnly;
			cbPaymentTerms.ReadOnly = bReadOnly;
			dtpPaymentDate.ReadOnly = bReadOnly;
			txtCheckNumber.ReadOnly = bReadOnly;
			cbCostCenters.ReadOnly = bReadOnly;
			chkCombinePayments.ReadOnly = bReadOnly;
			// ValidateControls sets this button again from the client selection, so the last of
			// the two calls decides.
			btnViewVendors.Enabled = !bReadOnly;

			dtpInvoiceDate.ReadOnly = bReadOnly;
			dtpDueDate.ReadOnly = bReadOnly;
		}

		public void ValidateControls()
		{
			try
			{
				//enable Payee and Payee Type dropdown if a Client is selected
				bool bClientSelected = false;
				if (cbClients.EditValue != null)
				{
					bClientSelected = true;
				}

				cbPayees.Enabled = bClientSelected;
				cbPayeeCodes.Enabled = bClientSelected;
				cbPayeeTypes.Enabled = bClientSelected;
				btnViewVendors.Enabled = bClientSelected;
				cbPaymentGLAccounts.Enabled = bClientSelected;
				cbCostCenters.Enabled = bClientSelected;
				chkCombinePayments.Enabled = bClientSelected;

				//also, wipe out the existing selections for these too, so nothing can be selected that conflicts with the new client selection
				if (!_IsLoading && bClientSelected == false)
				{
					cbPayees.EditValue = null;
					cbPayeeCodes.EditValue = null;
					cbPaymentGLAccounts.EditValue = null;
					cbCostCenters.EditValue = null;
				}

				//statuses can be set only when a Client is selected
				lcgStatusChecks.Enabled = bClientSelected;
				chkOnHold.ReadOnly = !bClientSelected;
				chkRejected.ReadOnly = !bClientSelected;

				// Status checkboxes are writable only when a client is selected and the caller has
				// not locked them through SetStatusControlsReadOnly.
				if (chkOnHold.ReadOnly == false)
				{
					chkOnHold.ReadOnly = _statusReadOnly;
				}
				if (chkRejected.ReadOnly == false)
				{
					chkRejected.ReadOnly = _statusReadOnly;
				}

				//enable payment fields if a Payee is selected
				bool bPayeeSelected = false;
				if (cbPayees.EditValue != null)
				{
					bPayeeSelected = true;
				}

				cbPaymentMethods.Enabled = bPayeeSelected;
				cbPaymentTerms.Enabled = bPayeeSelected;

				//if the payment method field is enabled and the value is nothing, set it to manual
				if (cbPaymentMethods.Enabled == true && cbPaymentMethods.EditValue == null)
				{
					SelectPaymentMethod_THREADSAFE(AlmeVo.Enums.PaymentTypes.ManualCheck);
				}

				//show the manual payment date field if the payment type is manual
				bool bPaymentTypeSelected = false;

				if (cbPaymentMethods.EditValue != null)
				{
					bPaymentTypeSelected = true;
				}

				//show determine if we show the method-specific fields; date & check number
				if (bPaymentTypeSelected == false)
				{
					lci_dtpPaymentDate.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
					lci_txtCheckNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
					return;
				}

				// Both method-specific fields are hidden first and re-shown only for the matching
				// type, so switching methods never leaves a stale field visible.
				lci_dtpPaymentDate.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
				lci_txtCheckNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;

				//if we're doing a Manual or EFT payment
				AlmeVo.Enums.PaymentTypes eSelectedType = (AlmeVo.Enums.PaymentTypes)((APUtilities.Models.DisplayObj)cbPaymentMethods.EditValue).ID;
				if (eSelectedType == AlmeVo.Enums.PaymentTypes.ManualCheck || eSelectedType == AlmeVo.Enums.PaymentTypes.ACH)
				{
					//show the date
					lci_dtpPaymentDate.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;

					//if there we no value set, automatically default to today
					if (dtpPaymentDate.EditValue == null)
					{
						dtpPaymentDate.EditValue = DateTime.Today;
					}
					//fix - sometimes the default date value is set to the stupid 1899/12/30 veresion of 'No Date'
					else if (((DateTime)dtpPaymentDate.EditValue) == new DateTime(1899, 12, 30))
					{
						dtpPaymentDate.EditValue = DateTime.Today;
					}
				}

				//if we're doing a manual payment
				if (eSelectedType == AlmeVo.Enums.PaymentTypes.ManualCheck)
				{
					//show the check number field
					lci_txtCheckNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
				}
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "ValidateControls", UserID);
				DevExpress.XtraEditors.XtraMessageBox.Show("Error validating form controls.", "AP Invoice Info", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
			}
		}

		public bool ValidateControls(ref string erMsg)
		{
			// Checks run in a fixed order and stop at the first missing field, so the user sees
			// one message at a time.
			if (cbClients.EditValue == null)
			{
				erMsg = "No Client selected. Please select a Client to proceed.";
				return false;
			}
			else if (cbPayees.EditValue == null)
			{
				erMsg = "No Payee selected. Please select a Payee to proceed.";
				return false;
			}
			else if (cbPaymentGLAccounts.EditValue == null)
			{
				erMsg = "No payment GL Account selected. Please select a payment GL Account to proceed.";
				return false;
			}
			else if (cbPaymentMethods.EditValue == null)
			{
				erMsg = "No payment method selected. Please select a payment method to proceed.";
				return false;
			}

			//determine the payment method selected
			AlmeVo.Enums.PaymentTypes eSelectedType = (AlmeVo.Enums.PaymentTypes)((APUtilities.Models.DisplayObj)cbPaymentMethods.EditValue).ID;

			//run checks if we're set to manual or EFT
			if (eSelectedType == AlmeVo.Enums.PaymentTypes.ManualCheck || eSelectedType == AlmeVo.Enums.PaymentTypes.ACH)
			{
				// Manual and EFT both need a payment date; only Manual also needs a check number.
				if (dtpPaymentDate.EditValue == null)
				{
					erMsg = "No manual payment date set. Please select a manual payment date to proceed.";
					return false;
				}

				if (eSelectedType == AlmeVo.Enums.PaymentTypes.ManualCheck)
				{
					if (string.IsNullOrEmpty(txtCheckNumber.Text))
					{
						erMsg = "No manual check number set. Please enter a manual check number to proceed.";
						return false;
					}
				}
			}

            if (cbCostCenters.EditValue == null)
            {
                erMsg = "No Cost Center selected. Please select a Cost Center to proceed.";
                return false;
            }
            else
            {
                // With ForceCostCenters set, a cost center with ID 0 ("None") is rejected even
                // though a value is selected.
                if (((Abstracts.AP.APClientDisplayAbs)cbClients.EditValue).ForceCostCenters && ((Abstracts.General.CostCenterDisplayObjABS)cbCostCenters.EditValue).CostCenterID == 0)
                {
                    erMsg = "Selected Client is set up to force use of Cost Centers. Please select a Cost Center other than None.";
                    return false;
                }
            }

            return true;
		}

		private void FilterPayees()
		{
			try
			{
				//remove the Payee selection while we're doing the filtering
				cbPayees.EditValue = null;
				cbPayeeCodes.EditValue = null;
				int? iMgmtCoID = GetSelectedClient()?.ClientID;

				//make sure we have a valid Client selected
				if (iMgmtCoID != null && iMgmtCoID > 0)
				{
					//determine the selected Payee type
					AlmeVo.Enums.ObjectTypes eSelectedPayeeType = AlmeVo.Enums.ObjectTypes.Vendor;
					// Stays null unless the chosen payee type is Vendor, so a vendor-type filter
					// with no client vendor list yields an empty payee list rather than every
					// vendor.
					List<int> VendorID = null;
					Abstracts.AP.APPayeeTypeDisplayObjABS oPayeeType = ((Abstracts.AP.APPayeeTypeDisplayObjABS)cbPayeeTypes.EditValue);

					if (oPayeeType != null)
					{
						if (oPayeeType.PayeeType == AlmeVo.Enums.ObjectTypes.Vendor)
						{
							VendorID = GetSelectedClient().VendorIDs;
						}

						eSelectedPayeeType = oPayeeType.PayeeType;
					}

					//get filtered list of Payees
					List<Abstracts.AP.APPayeeAbs> lFilteredPayees = new List<Abstracts.AP.APPayeeAbs>();
					foreach (Abstracts.AP.APPayeeAbs oPayee in _Payees)
					{
						if (oPayee.PayeeType == eSelectedPayeeType)
						{
							if (eSelectedPayeeType == AlmeVo.Enums.ObjectTypes.Vendor)
							{
								if (VendorID != null && VendorID.Contains(oPayee.PayeeID))
								{
									lFilteredPayees.Add(oPayee);
								}
							}
							else if (eSelectedPayeeType == AlmeVo.Enums.ObjectTypes.Owner)
							{
								if (oPayee.ClientID == iMgmtCoID)
								{
									lFilteredPayees.Add(oPayee);
								}
							}
							else if (eSelectedPayeeType == AlmeVo.Enums.ObjectTypes.None)
							{
								// Other payees with ClientID 0 are shared across clients, so they
								// are offered for every client alongside the ones tied to the
								// selected client.
								if (oPayee.ClientID == iMgmtCoID || oPayee.ClientID == 0)
								{
									lFilteredPayees.Add(oPayee);
								}
							}
							else
							{
								lFilteredPayees.Add(oPayee);
							}
						}
					}

					//sort filtered payees
					lFilteredPayees.Sort();

					//update the Payees dropdown
					cbPayees.Properties.DataSource = lFilteredPayees;

					//also update the Payee code dropdown, but only if we're dealing with Vendors
					if (eSelectedPayeeType == AlmeVo.Enums.ObjectTypes.Vendor)
					{
						cbPayeeCodes.Properties.DataSource = lFilteredPayees;
					}

					//resize dropdowns if necessary
					if (lFilteredPayees.Count < 7)
					{
						cbPayeeCodes.Properties.DropDownRows = lFilteredPayees.Count;
						cbPayees.Properties.DropDownRows = lFilteredPayees.Count;
					}
					else
					{
						cbPayeeCodes.Properties.DropDownRows = 7;
						cbPayees.Properties.DropDownRows = 7;
					}
				}
			}
			catch (Exception ee)
			{
				ErrorReporting.Functions ef = new ErrorReporting.Functions();
				ef.LogError(AlmeVo.Enums.ObjectTypes.None, 0, ee.ToString(), ee.StackTrace, "FilterPayees", UserID);
				DevExpress.XtraEditors.XtraMessageBox.Show("Error occurred while filtering Payees.", "AP Invoice Info", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
			}
		}
    }
}
