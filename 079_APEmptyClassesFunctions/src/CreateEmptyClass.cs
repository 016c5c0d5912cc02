/*
 * Builds blank or default accounts-payable objects. Each method creates a concrete instance and
 * returns it as its abstract base type, so callers depend only on the abstractions. Some builders
 * compose others: GetEmptyInvoice fills in details and dates through GetEmptyInvoiceDetails and
 * GetEmptyInvoiceDates, and GetEmptyOldWorkflowDefinition uses GetEmptyOldBoardAdvancedOptions.
 * Invoice actions and action lists come from a new APAFactory on each call, and account display
 * objects come from CreateEmptyClasses. The class holds no fields, so calls do not depend on each
 * other's order.
 */
using System;
using Abstracts.Alerts;
using Abstracts.AP;
using Abstracts.General;
using APBusiness.Models;
using APBusiness.Models.InvoiceActions;
using APBusiness.Models.Payments;
using static APStatic.Enums.APEnums;
using Caliber.Models.Alerts;
using Caliber.Models.General;
using GLEmtpyClasses;
using ObjectTypes = AlmeVo.Enums.ObjectTypes;

namespace APEmptyClasses.Functions
{
    public class CreateEmptyClass
    {
        /// <summary>
        /// Returns a process already marked current, holding exactly one Hold stage named "New
        /// Stage", with its options built for process ID 0.
        /// </summary>
        public APWorkFlowProcessAbs GetEmptyProcess()
        {
            var oProcess = new APWorkFlowProcess
            {
                DisplayName = "New Process",
                Stages = new System.Collections.Generic.List<APStageAbs>(),
                IsCurrent = true,
                Options = new APWFAdditionalOptions(0)
            };
            // Unlike GetEmptyStage, this stage leaves IsActive and Type at their constructor
            // defaults.
            var oStage = new APWorkFlowStage
            {
                StageType = StageTypes.Hold,
                StageName = "New Stage"
            };
            // Works only because the initializer above created the Stages list; without it, Add
            // would hit a null list.
            oProcess.Stages.Add(oStage);
            return oProcess;
        }

        public APOldWorkflowDefinitionABS GetEmptyOldWorkflowDefinition()
        {
            // The board options come from GetEmptyOldBoardAdvancedOptions, so the definition
            // starts with a non-null, empty SelectedAccounts list.
            return new APOldWorkflowDefinition() { BoardAdvancedOptions = GetEmptyOldBoardAdvancedOptions() };
        }

        public APOldBoardAdvancedOptionsABS GetEmptyOldBoardAdvancedOptions()
        {
            return new APOldBoardAdvancedOptions() { SelectedAccounts = new System.Collections.Generic.List<string>() };
        }

        public APStageAbs GetEmptyStage()
        {
            // A standalone stage is active, of type Hold, and uses the WorkFlowTypes value
            // NA_DO_NOT_EXECUTE_ACTION, with no name set.
            return new APWorkFlowStage
            {
                StageType = StageTypes.Hold,
                IsActive = true,
                Type = WorkFlowTypes.NA_DO_NOT_EXECUTE_ACTION,
            };
        }

        public APWFAdditionalOptionsAbs GetNewAPWFAdditionalOptions(int iProcessID)
        {
            return new APWFAdditionalOptions(iProcessID);
        }

        public APWFStageParameterAbs GetNewAPWorkFlowStageParameter(int iStageID)
        {
            return new APWorkFlowStageParameter(iStageID);
        }

        public APInvoiceActionABS CreateInvoiceAction(int iInvoiceID, APStageAbs oStage,
            WorkFlowActionTypes eActionType, int iUserID, string sUsername, System.DateTime dtRelevantDate)
        {
            // A new APAFactory is created per call, and all six arguments are passed through
            // unchanged.
            return new APAFactory().CreateAction(iInvoiceID, oStage, eActionType, iUserID, sUsername, dtRelevantDate);
        }

        public APInvoiceActionListABS CreateInvoiceActionList()
        {
            return new APAFactory().CreateInvoiceActionList();
        }

        public APInvoiceActionListABS CreateInvoiceActionList(System.Collections.Generic.IEnumerable<APInvoiceActionABS> actions)
        {
            // This overload seeds the list from the given actions, while the parameterless
            // overload asks the factory for an empty list.
            return new APAFactory().CreateInvoiceActionList(actions);
        }

        public APInvoiceAbs GetEmptyInvoice()
        {
            var oInvoice = new APInvoice
            {
                InvoiceID = 0,
                ClientID = 0,
                InvoiceDetails = GetEmptyInvoiceDetails(),
                InvoiceDates = GetEmptyInvoiceDates(),
                LineItems = new System.Collections.Generic.List<APInvoiceLineItemAbs>(),
                GLTransactions = new System.Collections.Generic.List<Abstracts.GL.GLTransactionABS>()
            };
            // GetEmptyInvoiceDetails does not set Status, so one is attached here. It is a plainly
            // constructed APInvoiceStatus, not GetEmptyInvoiceStatus, so its fields keep the
            // type's own defaults instead of the fixed dates and the "N/A" rejecter.
            oInvoice.InvoiceDetails.Status = new APInvoiceStatus();
            return oInvoice;
        }

        public APPayeeTypeDisplayObjABS CreateNewPayeeTypeDisplayObj(ObjectTypes eType, string sDisplayName)
        {
            return new APPayeeTypeDisplayObj(eType, sDisplayName);
        }

        public APInvoiceDetailsAbs GetEmptyInvoiceDetails()
        {
            // Details are constructed with argument 0 and PayeeType None.
            return new APInvoiceDetails(0) { PayeeType = ObjectTypes.None };
        }

        public APInvoiceDatesAbs GetEmptyInvoiceDates()
        {
            // All three dates share one fixed date, rather than default(DateTime) or the current
            // date.
            return new APInvoiceDates
            {
                InvoiceDate = new System.DateTime(2000, 01, 01),
                DueDate = new System.DateTime(2000, 01, 01),
                PostingDate = new System.DateTime(2000, 01, 01)
            };
        }

        public APInvoiceStatusAbs GetEmptyInvoiceStatus()
        {
            // Neither on hold nor rejected. The rejecter ID is 0, the rejecter name is "N/A", and
            // both dates use the same fixed date as the invoice dates.
            return new APInvoiceStatus
            {
                OnHold = false,
                OnHoldDate = new System.DateTime(2000, 01, 01),
                Rejected = false,
                RejectedByID = 0,
                RejectedBy = "N/A",
                RejectedDate = new System.DateTime(2000, 01, 01)
            };
        }

        public APInvoiceOptionsAbs GetDefaultInvoiceOptions()
        {
            return new APInvoiceOptions
            {
                EnterKeyAsTab = true,
                VendorAddressInVendorDropDown = true,
                MemorizedPopup = true
            };
        }

        public ErrorHelperABS GetEmptyErrorHelper()
        {
            return new APErrorHelper();
        }

        public APInvoiceLineItemAbs GetEmptyInvoiceLineItem()
        {
            return new APInvoiceLineItem();
        }

        public AccountDisplayObjABS GetAccountDisplayObj()
        {
            // Delegates to the CreateEmptyClasses builder from the GLEmtpyClasses namespace.
            return new CreateEmptyClasses().GetAccountObj();
        }

        public APAccountBudgetInfoABS GetEmptyBudgetInfo()
        {
            return new APAccountBudgetInfo();
        }

        public UserConnectionABS CreateEmptyUserConnection()
        {
            return new UserConnection();
        }

        public UserConnectionABS CreateNewUserConnection(string sConnectionString, string sWSURL, int iConnType,
            int iUserID, string sUsername, string sPassword, string sDisplayName)
        {
            // The seven values go to the constructor in the same order they are received.
            return new UserConnection(sConnectionString, sWSURL, iConnType, iUserID, sUsername, sPassword, sDisplayName);
        }

        public AlertABS CreateEmptyAlert()
        {
            return new Alert();
        }

        public AlertMessageErrorABS CreateEmptyAlertMessageError()
        {
            return new AlertMessageError();
        }

        public AlertExecuteParameterABS CreateEmptyAlertParemeter()
        {
            return new AlertExecuteParameter();
        }

        public AddressABS CreateEmptyAddress()
        {
            return new Address();
        }

        public APInvoiceGenericStatusAbs GetEmptyInvoiceGenericStatus()
        {
            // Uses status type OnHold with StatusIsTrue false, so the record says the invoice is
            // not on hold.
            return new APInvoiceGenericStatus
            {
                StatusType = APStatus.OnHold,
                StatusIsTrue = false,
                StatusDate = new System.DateTime(2000, 01, 01)
            };
        }

        public Abstracts.AP.Payments.PaymentABS GetEmptyPayment()
        {
            return new Payment();
        }

        public APPayeeAbs GetEmptyPayee()
        {
            return new APPayee();
        }

        public APPayeeAbs GetNewOtherPayee()
        {
            // Unlike GetEmptyPayee, this payee gets PayeeID -1, the display text "<new payee>" and
            // PayeeType None, so it can be told apart from a plainly constructed payee.
            return new APPayee
            {
                PayeeID = -1,
                DisplayName = "<new payee>",
                PayeeType = ObjectTypes.None
            };
        }
    }
}
