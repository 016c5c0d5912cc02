/*
 * Holds the state of one accounts-payable invoice editing session: the invoice being edited, a
 * snapshot to detect changes, and lookup lists such as accounts, cost centers, payment terms,
 * clients and payees. The constructors prepare the connection's role properties and a blank
 * invoice. LoadInvoice or GetInvoice bring in a stored invoice and match its cost center, GL
 * account and payee to entries in the cached lookup lists, loading those lists when they are
 * empty. GatherData fills the lookup lists in a fixed order and stops at the first step the error
 * helper reports as failed. Every method logs entry and elapsed time through MethodTimeLogger, and
 * logs any exception before rethrowing it.
 */
#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using System.Reflection;

using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.AR;
using Abstracts.GL;
using Abstracts.General;

using APBusiness;
using APEmptyClasses.Functions;
using APFunctions;
using APUtilities.Models;
using CommonClasses;
using Caliber.Exceptions;
using Caliber.Models;
using Caliber.Models.General;

using GLEmtpyClasses;
using GLFunctions;
using LoadFunctionsBusiness = APFunctions.LoadFunctionsBusiness;

using static AlmeVo.Enums;

using LoggingService;

using CreateEmptyClass = APEmptyClasses.Functions.CreateEmptyClass;
#endregion

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        #region Public Fields

        /// <summary>
        /// Connection shared by every LoadFunctionsBusiness this class creates; its RoleProperties
        /// are filled in by LoadRoleProperties during construction.
        /// </summary>
        public UserConnectionABS APConn;
        #endregion

        #region Public Properties

        public List<APClientDisplayAbs> Clients { get; set; }
        public List<APPayeeAbs> Payees { get; set; }
        public List<AccountDisplayObjABS> PaymentGLAccounts { get; set; }
        /// <summary>
        /// Line-item accounts, filled only by LoadGLAccounts; GetInvoice refills PaymentGLAccounts
        /// but not this list.
        /// </summary>
        public List<AccountDisplayObjABS> LineItemAccounts { get; set; }
        /// <summary>
        /// Header cost center choices: clones of the loaded cost centers, preceded by a "NONE"
        /// entry and a "Use Line Item Cost Center" entry with ID -1 when filled by LoadCostCenters.
        /// GetInvoice may instead fill it with the raw loaded list, which lacks both entries.
        /// </summary>
        public List<CostCenterDisplayObjABS> CostCenters { get; set; }
        /// <summary>
        /// Line-item cost center choices: the loaded objects themselves, preceded by the same
        /// "NONE" instance that CostCenters holds.
        /// </summary>
        public List<CostCenterDisplayObjABS> LineItemCostCenters { get; set; }
        public List<DisplayObj> PaymentTerms { get; set; }
        public List<DisplayObj> PaymentTypes { get; set; }
        public APInvoiceOptionsAbs InvoiceFormOptions { get; set; }
        public List<Document> InvoiceDocuments { get; set; }
        public List<PaymentABS> Payments { get; set; }
        public List<APVendorCodeClientSettingAbs> VendorLineItemCodes { get; set; }

        /// <summary>
        /// Not set anywhere in this class; GatherData raises CurrentLoadValue by one after each of
        /// its five steps that succeeds.
        /// </summary>
        public int MaxLoadValue { get; set; }
        public int CurrentLoadValue { get; set; }
        public bool Loading { get; set; }
        /// <summary>
        /// Write-only from outside; Reset reads it to clear the pending actions of each stage.
        /// </summary>
        public APWorkFlowProcessAbs Process { private get; set; }

        public ManagementCompanyABS ManagementCompanySettings { get; private set; }

        #endregion

        #region Invoice

        public APInvoiceAbs Invoice { get; set; }

        /// <summary>
        /// Baseline compared with Invoice by HasInvoiceChanged; set by LoadEmptyInvoice,
        /// LoadInvoice and OverrideInvoiceChanges.
        /// </summary>
        private APInvoiceAbs OldInvoice { get; set; }

        public bool HasInvoiceChanged()
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                // Relies on the invoice type's Equals. OldInvoice must not be null here, so after
                // OverrideInvoiceChanges runs with a null Invoice this line throws, and the
                // exception is logged and rethrown.
                return !OldInvoice.Equals(Invoice);
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion

        #region Data Change

        /// <summary>
        /// Neither log is read in this class. After LoadGLAccounts, LoadCostCenters, LoadClients or
        /// LoadPayees runs, _dataLoadLog maps "Accounts", "CostCenters", "Clients" or "Payees" to
        /// the UTC time of the latest load.
        /// </summary>
        private Dictionary<string, DateTime> _dataChangeLog = new Dictionary<string, DateTime>();
        private Dictionary<string, DateTime> _dataLoadLog = new Dictionary<string, DateTime>();

        #endregion

        //client settings
        private Dictionary<int, ClientClosingSettingABS> _clientClosingSettings = new Dictionary<int, ClientClosingSettingABS>();

        //budget settings
        private Dictionary<int, APAccountBudgetInfoABS> _accountBudgets = new Dictionary<int, APAccountBudgetInfoABS>();

        // Reclass Transactions
        public List<GLTransactionABS> ReclassTransactionsToPost = new List<GLTransactionABS>();

        public List<RentalInvoicePostingCodeAbs> RentalPostingCodes = new List<RentalInvoicePostingCodeAbs>();
        public List<RentalOwnerAPAbs> RentalOwners = new List<RentalOwnerAPAbs>();


        #region Constructors

        /// <summary>
        /// Builds a new connection from the credentials, then runs the same three setup steps as
        /// the other constructor, in the same order.
        /// </summary>
        public APInvoiceEntry(string sConnectionString, string sWSURL, int iConnType, int iUserID, string sUsername, string sPassword, string sDisplayName)
        {
            APConn = new UserConnection(sConnectionString, sWSURL, iConnType, iUserID, sUsername, sPassword, sDisplayName);

            // Runs before any invoice exists so the connection carries the user's role properties
            // for the later loads.
            LoadRoleProperties();
            LoadEmptyInvoice();
            LoadManagementCompanySettings();
        }

        /// <summary>
        /// Reuses the caller's connection, so role properties already loaded on it are kept rather
        /// than fetched again.
        /// </summary>
        public APInvoiceEntry(UserConnectionABS oAppConn)
        {
            APConn = oAppConn;

            LoadRoleProperties();
            LoadEmptyInvoice();
            LoadManagementCompanySettings();
        }

        #endregion

        #region Load Methods

        /// <summary>
        /// Gives the session a new blank invoice and baseline, then empties the pending action list
        /// of each workflow stage when a process with stages has been supplied. The cached lookup
        /// lists are left as they are.
        /// </summary>
        public void Reset()
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                LoadEmptyInvoice();

                if (Process != null && Process.Stages != null)
                {
                    for (var i = 0; i < Process.Stages.Count; i++)
                    {
                        // Clearing each stage's list in place keeps the stage objects that Process
                        // holds, removing only their queued actions.
                        Process.Stages[i].PendingActions.Clear();
                    }
                }
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void LoadEmptyInvoice()
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                // Two separate GetEmptyInvoice calls fill Invoice and OldInvoice, so the two
                // fields do not share one reference and edits to Invoice leave the baseline
                // untouched.
                var oEmptyClass = new CreateEmptyClass();

                Invoice = oEmptyClass.GetEmptyInvoice();
                OldInvoice = oEmptyClass.GetEmptyInvoice();
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Makes sure APConn.RoleProperties ends up non-null, and loads it for the connection's
        /// user only when it is empty.
        /// </summary>
        private void LoadRoleProperties()
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                var oLoadFunctionsBusiness = new LoadFunctionsBusiness(APConn);
                // Replacing null with an empty collection lets the Count check below run, so a
                // null value also leads to a load by user ID.
                if (APConn.RoleProperties == null)
                {
                    APConn.RoleProperties = Caliber.Models.CreateEmptyClass.GetRolePropertyCollection();
                }
                // A non-empty collection, for example one already set on a shared connection, is
                // left as it is and no query runs.
                if (APConn.RoleProperties.Count == 0)
                {
                    APConn.RoleProperties = oLoadFunctionsBusiness.LoadRolePropertiesByUserID(APConn.UserID);
                }
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Invoice keeps the caller's reference, so later edits to that object show up in Invoice.
        /// OldInvoice is a clone taken now and serves as the baseline HasInvoiceChanged compares
        /// against.
        /// </summary>
        public void LoadInvoice(APInvoiceAbs oInvoice)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { oInvoice }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                Invoice = oInvoice;
                OldInvoice = (APInvoiceAbs)Invoice.Clone();
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Resolves the ID through GetInvoice and then applies it through LoadInvoice. An ID of
        /// zero or less therefore yields a blank invoice from APFactory, with a cloned baseline.
        /// </summary>
        public void LoadInvoice(int iInvoiceID)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iInvoiceID }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                try
                {
                    LoadInvoice(GetInvoice(iInvoiceID));
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// For an ID above zero, loads the stored invoice and swaps its payment cost center,
        /// payment GL account and payee for matching entries from this instance's lookup lists. Any
        /// of the three that cannot be matched causes an exception. For an ID of zero or less,
        /// returns a blank invoice without any lookup. As a side effect, an empty CostCenters,
        /// PaymentGLAccounts or Payees list gets filled here.
        /// </summary>
        public APInvoiceAbs GetInvoice(int iInvoiceID)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iInvoiceID }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                var oLoadFunctions = new LoadFunctionsBusiness(APConn);
                APInvoiceAbs oInvoice = null;
                try
                {
                    if (iInvoiceID > 0)
                    {
                        // Collects problems reported by the lookup loads below; it is checked
                        // once, after all three lookups finish.
                        var oErrorHelper = new CreateEmptyClass().GetEmptyErrorHelper();
                        oInvoice = oLoadFunctions.LoadInvoiceByID(iInvoiceID);

                        if (oInvoice == null)
                        {
                            throw new Exception(string.Format("Unable to load invoice for ID ({0}).", iInvoiceID));
                        }

                        // A null reference or an ID of 0 means the invoice has no payment cost
                        // center, and the object is left as loaded.
                        if (oInvoice.InvoiceDetails.PaymentCostCenter != null &&
                            oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID != 0)
                        {
                            // Records that the list was freshly loaded by this call, so a miss is
                            // not retried against the same data.
                            var bCheckCostCenters = false;
                            var iCostCenterID = oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID;

                            // This fill uses the loaded list without the "NONE" and ID -1 entries
                            // that LoadCostCenters adds.
                            if (CostCenters == null || CostCenters.Count == 0)
                            {
                                CostCenters = oLoadFunctions.LoadCostCenters(oErrorHelper);
                                bCheckCostCenters = true;
                            }

                            // Replaces the loaded object with the cached instance, which makes the
                            // invoice reference the same object the lookup list holds.
                            oInvoice.InvoiceDetails.PaymentCostCenter = CostCenters.FirstOrDefault(c => c.CostCenterID == iCostCenterID);

                            // When the cache was already in place and lacks the ID, the list is
                            // loaded once more and searched. That fresh list is used only for this
                            // search and does not replace CostCenters. Example: ID 12 is missing
                            // from a cached list, so 12 is looked up in the newly loaded list.
                            if (oInvoice.InvoiceDetails.PaymentCostCenter == null && !bCheckCostCenters)
                            {
                                oInvoice.InvoiceDetails.PaymentCostCenter =
                                    oLoadFunctions.LoadCostCenters(oErrorHelper).FirstOrDefault(c => c.CostCenterID == iCostCenterID);
                            }

                            // An ID of -1 that matches nothing leaves PaymentCostCenter null
                            // without an error. This happens when CostCenters came from the raw
                            // load above and so lacks the -1 entry. Any other ID that is still
                            // unmatched is treated as bad data.
                            if (oInvoice.InvoiceDetails.PaymentCostCenter == null && iCostCenterID != -1)
                            {
                                throw new InvalidDataException(string.Format("Error loading cost center for invoice ID {0}", iInvoiceID));
                            }
                        }

                        // Follows the same steps as the cost center block: fill the cache if it is
                        // empty, match by ID, reload once if the cache was stale, and then throw.
                        // Unlike the cost center block, no ID is exempt from the final error.
                        if (oInvoice.InvoiceDetails.PaymentGLAccount != null &&
                            oInvoice.InvoiceDetails.PaymentGLAccount.AccountID != 0)
                        {
                            var bCheckGLAccounts = false;
                            var iAccountID = oInvoice.InvoiceDetails.PaymentGLAccount.AccountID;

                            if (PaymentGLAccounts == null || PaymentGLAccounts.Count == 0)
                            {
                                PaymentGLAccounts = oLoadFunctions.LoadPaymentGLAccounts(oErrorHelper);
                                bCheckGLAccounts = true;
                            }

                            oInvoice.InvoiceDetails.PaymentGLAccount = PaymentGLAccounts.FirstOrDefault(a => a.AccountID == iAccountID);

                            if (oInvoice.InvoiceDetails.PaymentGLAccount == null && !bCheckGLAccounts)
                            {
                                oInvoice.InvoiceDetails.PaymentGLAccount =
                                    oLoadFunctions.LoadPaymentGLAccounts(oErrorHelper).FirstOrDefault(a => a.AccountID == iAccountID);
                            }

                            if (oInvoice.InvoiceDetails.PaymentGLAccount == null)
                            {
                                throw new InvalidDataException(string.Format("Error loading payment GL account for invoice ID {0}", iInvoiceID));
                            }
                        }

                        // Payees are matched on both PayeeID and PayeeType, so two payees that
                        // share an ID but differ in type stay distinct.
                        if (oInvoice.InvoiceDetails.Payee != null && oInvoice.InvoiceDetails.Payee.PayeeID != 0)
                        {
                            var bCheckPayees = false;

                            if (Payees == null || Payees.Count == 0)
                            {
                                // Loaded with vendor addresses included. When Payees is empty,
                                // that setting applies to the cache it fills for the session.
                                Payees = oLoadFunctions.LoadAPInvoicePayees(true, oErrorHelper);
                                bCheckPayees = true;
                            }

                            var iPayeeID = oInvoice.InvoiceDetails.Payee.PayeeID;
                            // ID and type are copied to locals before the assignment below
                            // replaces the Payee object they were read from.
                            var oPayeeType = oInvoice.InvoiceDetails.Payee.PayeeType;

                            oInvoice.InvoiceDetails.Payee = Payees.FirstOrDefault(p => p.PayeeID == iPayeeID && p.PayeeType == oPayeeType);

                            if (oInvoice.InvoiceDetails.Payee == null && !bCheckPayees)
                            {
                                oInvoice.InvoiceDetails.Payee =
                                    oLoadFunctions.LoadAPInvoicePayees(true, oErrorHelper)
                                                  .FirstOrDefault(p => p.PayeeID == iPayeeID && p.PayeeType == oPayeeType);
                            }

                            if (oInvoice.InvoiceDetails.Payee == null)
                            {
                                throw new InvalidDataException(string.Format("Error loading payee for invoice ID {0}", iInvoiceID));
                            }
                        }

                        // Errors that the lookup loads record in the helper without throwing still
                        // stop the load here, with the helper's message.
                        if (oErrorHelper.SomethingWrong)
                        {
                            throw new Exception(oErrorHelper.Message);
                        }

                        // This check comes after oInvoice has already been dereferenced above. If
                        // LoadInvoiceByID returned null, the check right after the load would
                        // already have thrown.
                        if (oInvoice == null)
                        {
                            throw new Exception(string.Format("Unable to load invoice for ID ({0}).", iInvoiceID));
                        }
                    } else
                    {
                        // IDs of zero or less are treated as a request for a new, unsaved invoice.
                        oInvoice = APFactory.GetEmptyInvoice();
                    }
                }
                catch
                {
                    throw;
                }
                return oInvoice;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion

        /// <summary>
        /// Takes a fresh clone of Invoice as the new baseline, so HasInvoiceChanged compares
        /// against the current state and pending edits are accepted. OldInvoice becomes null when
        /// Invoice is null.
        /// </summary>
        public void OverrideInvoiceChanges()
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                OldInvoice = null;
                if (Invoice != null)
                {
                    OldInvoice = (APInvoiceAbs)Invoice.Clone();
                }
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #region Load Data

        /// <summary>
        /// Loads the lookup lists in the fixed order accounts, cost centers, payment terms,
        /// clients, payees. CurrentLoadValue goes up by one after each step that passes
        /// ValidateHelper, and the method returns at the first step that fails. Example: if payment
        /// terms fail, CurrentLoadValue stays at 2, and clients and payees are not loaded.
        /// </summary>
        public void GatherData(ErrorHelperABS helper, bool bIncludeVendorAddress)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper, bIncludeVendorAddress }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                // Reset to 0 so progress from an earlier call does not carry over.
                CurrentLoadValue = 0;

                LoadGLAccounts(helper);

                // An early return leaves the lists filled so far in place and later lists at their
                // earlier values, and it does not throw.
                if (!ValidateHelper(helper))
                {
                    return;
                }

                CurrentLoadValue += 1;

                LoadCostCenters(helper);

                if (!ValidateHelper(helper))
                {
                    return;
                }

                CurrentLoadValue += 1;

                LoadPaymentTerms(helper);

                if (!ValidateHelper(helper))
                {
                    return;
                }

                CurrentLoadValue += 1;

                LoadClients(helper);

                if (!ValidateHelper(helper))
                {
                    return;
                }

                CurrentLoadValue += 1;

                LoadPayees(helper, bIncludeVendorAddress);

                if (!ValidateHelper(helper))
                {
                    return;
                }

                // After all five steps succeed, CurrentLoadValue is 5.
                CurrentLoadValue += 1;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Refills both account lists from the same connection and records the load time under
        /// "Accounts".
        /// </summary>
        public void LoadGLAccounts(ErrorHelperABS helper)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                var oLoadFunctions = new LoadFunctionsBusiness(APConn);
                PaymentGLAccounts = oLoadFunctions.LoadPaymentGLAccounts(helper);
                LineItemAccounts = oLoadFunctions.LoadLineItemGLAccounts(helper);

                // After this block the key holds the current UTC time, whether or not the key
                // existed before.
                if (!_dataLoadLog.ContainsKey("Accounts"))
                {
                    _dataLoadLog.Add("Accounts", DateTime.UtcNow);
                }

                _dataLoadLog["Accounts"] = DateTime.UtcNow;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds two lists from one load. CostCenters gets cloned entries led by "NONE" and then
        /// the ID -1 "Use Line Item Cost Center" entry. LineItemCostCenters gets the original
        /// objects led by "NONE" only. Both lists hold the same "NONE" instance.
        /// </summary>
        public void LoadCostCenters(ErrorHelperABS helper)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                var oLoadFunctions = new LoadFunctionsBusiness(APConn);

                var lBackUp = oLoadFunctions.LoadCostCenters(helper);

                var lCostCenter = new List<CostCenterDisplayObjABS>();

                // Cloning keeps CostCenters' entries separate from the originals that end up in
                // LineItemCostCenters.
                foreach (CostCenterDisplayObjABS costCenterDisplayObj in lBackUp)
                {
                    CostCenterDisplayObjABS clonedCostCenter = (CostCenterDisplayObjABS)costCenterDisplayObj.Clone();
                    lCostCenter.Add(clonedCostCenter);
                }

                var oEmptyClass = new APBusiness.Functions.CreateEmtpyClass();

                var oFirstCostCenterDisplayObj = oEmptyClass.GetEmptyAPCostCenterDisplayObj();
                // Apart from its name, this entry keeps the defaults of the empty object.
                oFirstCostCenterDisplayObj.Name = "NONE";

                var oSecondCostCenterDisplayObj = oEmptyClass.GetEmptyAPCostCenterDisplayObj();
                // ID -1 is the value GetInvoice exempts from its missing cost center error.
                oSecondCostCenterDisplayObj.CostCenterID = -1;
                oSecondCostCenterDisplayObj.Name = "Use Line Item Cost Center";

                lBackUp.Insert(0, oFirstCostCenterDisplayObj);

                // Both entries are inserted at index 0, so the one inserted last ends up first:
                // "NONE" at index 0 and ID -1 at index 1.
                lCostCenter.Insert(0, oSecondCostCenterDisplayObj);
                lCostCenter.Insert(0, oFirstCostCenterDisplayObj);

                if (!_dataLoadLog.ContainsKey("CostCenters"))
                {
                    _dataLoadLog.Add("CostCenters", DateTime.UtcNow);
                }

                _dataLoadLog["CostCenters"] = DateTime.UtcNow;

                // Both properties are assigned only after the load time is logged, so an exception
                // earlier in the method leaves the previous lists in place.
                CostCenters = lCostCenter;
                LineItemCostCenters = lBackUp;

            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Replaces PaymentTerms with the loaded list. Unlike the other list loads, it writes no
        /// entry to _dataLoadLog.
        /// </summary>
        public void LoadPaymentTerms(ErrorHelperABS helper)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                List<DisplayObj> lReturn = null;

                var oLoadFunctions = new LoadFunctionsBusiness(APConn);
                lReturn = oLoadFunctions.LoadPaymentTerms(helper);

                PaymentTerms = lReturn;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Replaces Clients with the full client list and records the load time under "Clients".
        /// </summary>
        public void LoadClients(ErrorHelperABS helper)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                List<APClientDisplayAbs> lReturn = null;

                var oLoadFunctions = new LoadFunctionsBusiness(APConn);
                lReturn = oLoadFunctions.LoadAPInvoiceClients(helper);

                if (!_dataLoadLog.ContainsKey("Clients"))
                {
                    _dataLoadLog.Add("Clients", DateTime.UtcNow);
                }

                _dataLoadLog["Clients"] = DateTime.UtcNow;

                Clients = lReturn;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Replaces the whole Clients list with the result loaded for one client ID. It writes no
        /// entry to _dataLoadLog, so the "Clients" time still refers to the last full load.
        /// </summary>
        public void LoadClient(int clientid, ErrorHelperABS helper)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { clientid, helper }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                List<APClientDisplayAbs> lReturn = null;

                var oLoadFunctions = new LoadFunctionsBusiness(APConn);
                lReturn = oLoadFunctions.LoadAPInvoiceClient(clientid, helper);
                Clients = lReturn;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// The flag is passed through to the payee load, and the resulting list becomes the
        /// session's Payees cache that GetInvoice matches against.
        /// </summary>
        public void LoadPayees(ErrorHelperABS helper, bool bIncludeVendorAddress)
        {
            var oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper, bIncludeVendorAddress }, false);
            var oStopwatch = Stopwatch.StartNew();
            try
            {
                List<APPayeeAbs> lReturn = null;

                var oLoadFunctions = new LoadFunctionsBusiness(APConn);
                lReturn = oLoadFunctions.LoadAPInvoicePayees(bIncludeVendorAddress, helper);

                if (!_dataLoadLog.ContainsKey("Payees"))
                {
                    _dataLoadLog.Add("Payees", DateTime.UtcNow);
                }

                _dataLoadLog["Payees"] = DateTime.UtcNow;

                // Assigned last, after the load time is recorded under "Payees".
                Payees = lReturn;
            }
            catch (Exception oEx)
            {
                MethodTimeLogger.Fault(oMethod, oEx);
                throw;
            }
            finally
            {
                oStopwatch.Stop();
                MethodTimeLogger.Log(oMethod, oStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion
    }
}
