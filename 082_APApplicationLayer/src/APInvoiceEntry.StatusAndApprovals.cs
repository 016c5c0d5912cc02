/*
 * Works out an accounts-payable invoice's status flags and how far its approvals have got, using
 * the invoice's workflow stages and recorded actions. It can also post one GL entry through the GL
 * save business object. InvoiceStatuses builds a fixed list of status objects through
 * CreateStatusObj. Its workflow flags come from IsThisActionTrue and IsInvoiceApprovalComplete,
 * and the latter relies on DoesProcessContainThisType and IsApprovalOverriden. Every method wraps
 * its body in the same MethodTimeLogger enter, fault and elapsed-time envelope, and 1 Jan 2000
 * serves throughout as the "no date" value.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using APStatic.Enums;
using Abstracts.AP;
using LoggingService;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        /// Saves one GL record and returns the positive integer that SaveGLRecord hands back
        /// through its ref argument. Any failure, whether a false result, a non-positive value or a
        /// validation error, surfaces as an exception after it has been logged.
        /// </summary>
        private int PostEntryToGL(Abstracts.GL.GLRecordABS oGLEntry, Abstracts.General.UserConnectionABS oUserConnection)
        {
const string methodName = nameof(PostEntryToGL);
// The method is private, so the reflection lookup needs NonPublic | Instance. Type.GetMethod(name,
// types) without binding flags only searches public methods and would return null here.
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { typeof(Abstracts.GL.GLRecordABS), typeof(Abstracts.General.UserConnectionABS) }, null), "AP.New Invoice Entry", new object[] { oGLEntry, oUserConnection }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
int theReturn = 0;
string theMessage = "";
var process = new GLFunctions.SaveFunctionsBusiness(oUserConnection.ConnectionString, oUserConnection.ConnectionType, oUserConnection.DisplayName, oUserConnection.Password, oUserConnection.UserID, oUserConnection.Username, oUserConnection.WebServiceUrl);
                if (oGLEntry == null) throw new ArgumentNullException(nameof(oGLEntry));
                if (oUserConnection == null) throw new ArgumentNullException(nameof(oUserConnection));
                // Account is dereferenced for AccountID in the save call, so it is checked up
                // front.
                if (oGLEntry.Account == null) throw new ArgumentException("Account is required when posting to the GL.");
                int iCostCenterID = 0;
                // A missing cost center is sent as ID 0 rather than rejected.
                if (oGLEntry.CostCenterDisplay != null) iCostCenterID = oGLEntry.CostCenterDisplay.CostCenterID;
                // SaveGLRecord reports through two channels. Its bool result comes with theMessage
                // for the exception text, and theReturn carries the saved value.
                if ((process.SaveGLRecord(oGLEntry.GLID, oGLEntry.ClientID, oGLEntry.TransactionID, oGLEntry.Account.AccountID, oGLEntry.PostingDate, oGLEntry.Source, oGLEntry.Debit,
                                               oGLEntry.Amount, iCostCenterID, oGLEntry.Description, oGLEntry.Reconciled, oGLEntry.ReconcileID, oGLEntry.LongDescription,
                                               false, ref theReturn, ref theMessage)) == false) throw new Exception(theMessage);
                // A call can return true yet leave theReturn at 0. That case is treated as a
                // failure so callers never receive a non-positive value.
                if (theReturn <= 0) throw new Exception("Error saving to the GL.");
                return theReturn;
}
catch (Exception ex)
{
// The fault is logged and then rethrown with a bare throw, which keeps the original stack trace.
// Callers still see the exception.
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { typeof(Abstracts.GL.GLRecordABS), typeof(Abstracts.General.UserConnectionABS) }, null), ex);
throw;
}
finally
{
// The finally block runs on every exit, including early returns and rethrown exceptions, so
// elapsed time is logged for each call.
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { typeof(Abstracts.GL.GLRecordABS), typeof(Abstracts.General.UserConnectionABS) }, null), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

        /// <summary>
        /// Returns an empty list when the invoice or its Status is null. Otherwise it returns
        /// exactly 18 entries in a fixed order, one per APStatus value used here, each carrying a
        /// true/false flag. Only HalfHold, Rejected and Void carry a real date, and only when set;
        /// all others carry 1 Jan 2000.
        /// </summary>
        public List<APInvoiceGenericStatusAbs> InvoiceStatuses(APInvoiceAbs oInvoice)
        {
const string methodName = nameof(InvoiceStatuses);
// The method is public, so the plain GetMethod(name, types) overload finds it.
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs) }), "AP.New Invoice Entry", new object[] { oInvoice }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
List<APInvoiceGenericStatusAbs> oReturn = new List<APInvoiceGenericStatusAbs>();
            if (oInvoice == null) return oReturn;
            if (oInvoice.InvoiceDetails.Status == null) return oReturn;

            // Unpaid is flagged only while AmountPaid is exactly zero. Any nonzero payment, even a
            // negative one, clears it.
            if (oInvoice.InvoiceDetails.AmountPaid == decimal.Zero) oReturn.Add(CreateStatusObj(APEnums.APStatus.Unpaid, new DateTime(2000, 1, 1), true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.Unpaid, new DateTime(2000, 1, 1), false));

            // Draft is flagged when InvoiceID is nonzero and not flagged when it is 0.
            if (oInvoice.InvoiceDetails.InvoiceID == 0) oReturn.Add(CreateStatusObj(APEnums.APStatus.Draft, new DateTime(2000, 1, 1), false));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.Draft, new DateTime(2000, 1, 1), true));

            // Each of these workflow flags is true while non-deleted actions of the forward type
            // outnumber those of its reversing type (see IsThisActionTrue).
            oReturn.Add(CreateStatusObj(APEnums.APStatus.PendingApproval, new DateTime(2000, 1, 1), IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.Routed, APEnums.WorkFlowActionTypes.ReverseRouted)));

            oReturn.Add(CreateStatusObj(APEnums.APStatus.ProcessStarted, new DateTime(2000, 1, 1), IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.ProcessStarted, APEnums.WorkFlowActionTypes.ReverseProcessStarted)));

            // The hold date is taken from the status only when OnHold is set. Otherwise the 1 Jan
            // 2000 placeholder is used.
            if (oInvoice.InvoiceDetails.Status.OnHold) oReturn.Add(CreateStatusObj(APEnums.APStatus.HalfHold, oInvoice.InvoiceDetails.Status.OnHoldDate, true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.HalfHold, new DateTime(2000, 1, 1), false));

            oReturn.Add(CreateStatusObj(APEnums.APStatus.AwaitingApproval, new DateTime(2000, 1, 1), IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.GrantedPermissionToRouteButPermissionIsStillRequired, APEnums.WorkFlowActionTypes.ReverseGrantedPermission)));

            // Each approval level adds a complementary pair, so exactly one of
            // Approved/NotApproved is true. A process with no stage of that type yields
            // NotApproved = true.
            if (IsInvoiceApprovalComplete(oInvoice, APEnums.WorkFlowTypes.Creator)) { oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovedByCreator, new DateTime(2000, 1, 1), true)); oReturn.Add(CreateStatusObj(APEnums.APStatus.NotApprovedByCreator, new DateTime(2000, 1, 1), false)); }
            else { oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovedByCreator, new DateTime(2000, 1, 1), false)); oReturn.Add(CreateStatusObj(APEnums.APStatus.NotApprovedByCreator, new DateTime(2000, 1, 1), true)); }

            if (IsInvoiceApprovalComplete(oInvoice, APEnums.WorkFlowTypes.Processor)) { oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovedByProcessor, new DateTime(2000, 1, 1), true)); oReturn.Add(CreateStatusObj(APEnums.APStatus.NotApprovedByProcessor, new DateTime(2000, 1, 1), false)); }
            else { oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovedByProcessor, new DateTime(2000, 1, 1), false)); oReturn.Add(CreateStatusObj(APEnums.APStatus.NotApprovedByProcessor, new DateTime(2000, 1, 1), true)); }

            // The Approver stage's completion drives ApprovalComplete versus
            // ApprovalCompletedDenied, in the same pairwise way as the creator and processor
            // levels.
            if (IsInvoiceApprovalComplete(oInvoice, APEnums.WorkFlowTypes.Approver)) { oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovalComplete, new DateTime(2000, 1, 1), true)); oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovalCompletedDenied, new DateTime(2000, 1, 1), false)); }
            else { oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovalComplete, new DateTime(2000, 1, 1), false)); oReturn.Add(CreateStatusObj(APEnums.APStatus.ApprovalCompletedDenied, new DateTime(2000, 1, 1), true)); }

            oReturn.Add(CreateStatusObj(APEnums.APStatus.Denied, new DateTime(2000, 1, 1), IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.Denied, APEnums.WorkFlowActionTypes.ReverseDenied)));

            if (oInvoice.InvoiceDetails.Status.Rejected) oReturn.Add(CreateStatusObj(APEnums.APStatus.Rejected, oInvoice.InvoiceDetails.Status.RejectedDate, true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.Rejected, new DateTime(2000, 1, 1), false));

            if (oInvoice.InvoiceDetails.Status.Voided) oReturn.Add(CreateStatusObj(APEnums.APStatus.Void, oInvoice.InvoiceDetails.Status.VoidDate, true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.Void, new DateTime(2000, 1, 1), false));

            // A zero Amount forces PartiallyPaid, FullyPaid and Overpaid all to false. Otherwise,
            // with Amount 100, paying 40 sets PartiallyPaid, paying 100 sets FullyPaid, and paying
            // 120 sets Overpaid.
            if (oInvoice.InvoiceDetails.Amount == decimal.Zero) oReturn.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), false));
            else if (oInvoice.InvoiceDetails.AmountPaid == decimal.Zero) oReturn.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), false));
            else if (oInvoice.InvoiceDetails.AmountPaid < oInvoice.InvoiceDetails.Amount) oReturn.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), false));

            // FullyPaid needs an exact decimal match between AmountPaid and Amount; being a cent
            // short leaves PartiallyPaid set instead.
            if (oInvoice.InvoiceDetails.Amount == decimal.Zero) oReturn.Add(CreateStatusObj(APEnums.APStatus.FullyPaid, new DateTime(2000, 1, 1), false));
            else if (oInvoice.InvoiceDetails.AmountPaid == oInvoice.InvoiceDetails.Amount) oReturn.Add(CreateStatusObj(APEnums.APStatus.FullyPaid, new DateTime(2000, 1, 1), true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.FullyPaid, new DateTime(2000, 1, 1), false));

            // Overpaid is the only payment flag that is true when AmountPaid exceeds Amount.
            if (oInvoice.InvoiceDetails.Amount == decimal.Zero) oReturn.Add(CreateStatusObj(APEnums.APStatus.Overpaid, new DateTime(2000, 1, 1), false));
            else if (oInvoice.InvoiceDetails.AmountPaid > oInvoice.InvoiceDetails.Amount) oReturn.Add(CreateStatusObj(APEnums.APStatus.Overpaid, new DateTime(2000, 1, 1), true));
            else oReturn.Add(CreateStatusObj(APEnums.APStatus.Overpaid, new DateTime(2000, 1, 1), false));

            return oReturn;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs) }), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs) }), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}//InvoiceStatuses

        /// <summary>
        /// Builds one status entry by taking a fresh object from the empty-class factory and
        /// setting its type, flag and date.
        /// </summary>
        private APInvoiceGenericStatusAbs CreateStatusObj(APEnums.APStatus eStatusType, DateTime dStatusDate, bool bStatusIsTrue)
        {
const string methodName = nameof(CreateStatusObj);
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { typeof(APEnums.APStatus), typeof(DateTime), typeof(bool) }, null), "AP.New Invoice Entry", new object[] { eStatusType, dStatusDate, bStatusIsTrue }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
var oReturn = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyInvoiceGenericStatus();
            oReturn.StatusType = eStatusType;
            oReturn.StatusIsTrue = bStatusIsTrue;
            oReturn.StatusDate = dStatusDate;
            return oReturn;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { typeof(APEnums.APStatus), typeof(DateTime), typeof(bool) }, null), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { typeof(APEnums.APStatus), typeof(DateTime), typeof(bool) }, null), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

        /// <summary>
        /// Decides whether an action currently stands by counting non-deleted actions of both
        /// types; reversed actions are not looked at. For example, Routed twice and ReverseRouted
        /// once gives 2 &gt; 1, so true, while one of each gives false. A null invoice or null
        /// Actions also gives false.
        /// </summary>
        public bool IsThisActionTrue(APInvoiceAbs oInvoice, APEnums.WorkFlowActionTypes eActionType, APEnums.WorkFlowActionTypes eReversingType)
        {
const string methodName = nameof(IsThisActionTrue);
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowActionTypes), typeof(APEnums.WorkFlowActionTypes) }), "AP.New Invoice Entry", new object[] { oInvoice, eActionType, eReversingType }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
var iActionTypeCount = 0;
            var iActionTypeHabCount = 0;
            APEnums.WorkFlowActionTypes eActionTyp = eActionType;
            APEnums.WorkFlowActionTypes eActionReversalType = eReversingType;
            if (oInvoice == null) return false;
            if (oInvoice.Actions == null) return false;
            // The parameters are copied into locals first, and the lambdas compare against these
            // copies.
            iActionTypeCount = oInvoice.Actions.Where(a => a.ActionType == eActionTyp && a.IsDeleted == false).Count();
            iActionTypeHabCount = oInvoice.Actions.Where(a => a.ActionType == eActionReversalType && a.IsDeleted == false).Count();
            if (iActionTypeCount > iActionTypeHabCount) return true;
            return false;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowActionTypes), typeof(APEnums.WorkFlowActionTypes) }), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowActionTypes), typeof(APEnums.WorkFlowActionTypes) }), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

        /// <summary>
        /// Returns true when at least one stage in the process has the given type. A null process
        /// or null Stages gives false, so callers can use this as a guard before reading stages.
        /// </summary>
        public bool DoesProcessContainThisType(APWorkFlowProcessAbs oProcess, APEnums.WorkFlowTypes eType)
        {
const string methodName = nameof(DoesProcessContainThisType);
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APWorkFlowProcessAbs), typeof(APEnums.WorkFlowTypes) }), "AP.New Invoice Entry", new object[] { oProcess, eType }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
APEnums.WorkFlowTypes eObjType = eType;
            if (oProcess == null || oProcess.Stages == null) return false;
            return oProcess.Stages.Where(s => s.Type == eObjType).Count() > 0;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APWorkFlowProcessAbs), typeof(APEnums.WorkFlowTypes) }), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APWorkFlowProcessAbs), typeof(APEnums.WorkFlowTypes) }), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

        /// <summary>
        /// Decides whether the given approval level is complete. The invoice must be non-null,
        /// since its Process is read before any check.
        /// </summary>
        public bool IsInvoiceApprovalComplete(APInvoiceAbs oInvoice, APEnums.WorkFlowTypes eApprovalType)
        {
const string methodName = nameof(IsInvoiceApprovalComplete);
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), "AP.New Invoice Entry", new object[] { oInvoice, eApprovalType }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
APEnums.WorkFlowTypes eApprovalTyp = eApprovalType;
            // This guard also guarantees that a matching stage exists for the [0] index below and
            // for IsApprovalOverriden.
            if (DoesProcessContainThisType(oInvoice.Process, eApprovalTyp) == false) return false;
            // An override completes the level no matter how many approvals were recorded, and it
            // even applies when the stage's ActionCount is 0.
            if (IsApprovalOverriden(oInvoice, eApprovalTyp)) return true;
            APEnums.WorkFlowActionTypes eActionType = APEnums.WorkFlowActionTypes.Approved;
            APEnums.WorkFlowActionTypes eReversalType = APEnums.WorkFlowActionTypes.ReverseApproved;
            // Creator and any other type keep the Approved/ReverseApproved pair. Processor counts
            // ProcessType1 actions and Approver counts ProcessType2 actions.
            if (eApprovalTyp == APEnums.WorkFlowTypes.Processor)
            {
                eActionType = APEnums.WorkFlowActionTypes.ProcessType1Approved;
                eReversalType = APEnums.WorkFlowActionTypes.ReverseProcessType1;
            }
            if (eApprovalTyp == APEnums.WorkFlowTypes.Approver)
            {
                eActionType = APEnums.WorkFlowActionTypes.ProcessType2Approved;
                eReversalType = APEnums.WorkFlowActionTypes.ReverseProcessType2;
            }
            // The required count comes from the first stage of this type only, even if the process
            // holds several stages of that type.
            int iTotalNeeded = oInvoice.Process.Stages.Where(s => s.Type == eApprovalTyp).ToList()[0].ActionCount;
            int iActionTypeCount = oInvoice.Actions.Where(a => a.ActionType == eActionType && a.IsDeleted == false).Count();
            int iActionTypeHabCount = oInvoice.Actions.Where(a => a.ActionType == eReversalType && a.IsDeleted == false).Count();
            // Net approvals must reach the stage's ActionCount. For example, with 2 needed, 3
            // approvals and 1 reversal give 3 - 1 = 2 >= 2, so true. A stage needing 0 never
            // completes this way.
            if ((iActionTypeCount - iActionTypeHabCount) >= iTotalNeeded && iTotalNeeded != 0) return true;
            return false;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

        /// <summary>
        /// Treats a stage as overridden when the stage itself is flagged Overridden, or when a
        /// non-reversed Overridden action exists for its StageID. This check goes by the Reversed
        /// flag, not IsDeleted.
        /// </summary>
        public bool IsApprovalOverriden(APInvoiceAbs oInvoice, APEnums.WorkFlowTypes eApprovalType)
        {
const string methodName = nameof(IsApprovalOverriden);
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), "AP.New Invoice Entry", new object[] { oInvoice, eApprovalType }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
APEnums.WorkFlowTypes eApprovalTyp = eApprovalType;
            // Only the first stage of the requested type is examined. When none exists the result
            // is false.
            APStageAbs oStage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == eApprovalTyp);
            if (oStage != null)
            {
                if (oStage.Overridden) return true;
                // Actions are matched by StageID, so an override recorded against a different
                // stage of the same type is not counted.
                if (oInvoice.Actions.Any(a => a.StageID == oStage.StageID && a.ActionType == APEnums.WorkFlowActionTypes.Overridden && a.Reversed == false)) return true;
            }
            return false;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

        /// <summary>
        /// Returns when the given stage was last acted on. It prefers the stage's own
        /// LastActionTaken and falls back to the first non-reversed matching action's
        /// ActionTakenDate. The invoice and its Process.Stages must be non-null.
        /// </summary>
        public DateTime ActionDate(APInvoiceAbs oInvoice, APEnums.WorkFlowTypes eApprovalType)
        {
const string methodName = nameof(ActionDate);
MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), "AP.New Invoice Entry", new object[] { oInvoice, eApprovalType }, false);
var watch = System.Diagnostics.Stopwatch.StartNew();
try
{
APEnums.WorkFlowTypes eApprovalTyp = eApprovalType;
            // 1 Jan 2000 doubles as the "no date" return value and as the marker that
            // LastActionTaken was never set.
            DateTime dReturn = new DateTime(2000, 1, 1);
            var selectedStage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == eApprovalTyp);
            if (selectedStage != null)
            {
                // Only a stage still holding the sentinel date triggers the search of the action
                // list. Any other date is returned directly.
                if (selectedStage.LastActionTaken == dReturn)
                {
                    if (eApprovalTyp == APEnums.WorkFlowTypes.FinalApprover)
                    {
                        // FinalApprover stages match actions against WorkFlowActionType(true), and
                        // every other type uses the parameterless overload. Any() runs before
                        // FirstOrDefault() so that .ActionTakenDate is never read from a null.
                        if (oInvoice.Actions.Any(a => a.ActionType == selectedStage.WorkFlowActionType(true) && a.Reversed == false) == true) return oInvoice.Actions.FirstOrDefault(a => a.ActionType == selectedStage.WorkFlowActionType(true) && a.Reversed == false).ActionTakenDate;
                    }
                    else
                    {
                        if (oInvoice.Actions.Any(a => a.ActionType == selectedStage.WorkFlowActionType() && a.Reversed == false) == true) return oInvoice.Actions.FirstOrDefault(a => a.ActionType == selectedStage.WorkFlowActionType() && a.Reversed == false).ActionTakenDate;
                    }
                }
                else return selectedStage.LastActionTaken;
            }
            // Reached when no stage of the type exists or no non-reversed matching action was
            // found. Callers receive the 1 Jan 2000 sentinel.
            return dReturn;
}
catch (Exception ex)
{
MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), ex);
throw;
}
finally
{
watch.Stop();
MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod(methodName, new[] { typeof(APInvoiceAbs), typeof(APEnums.WorkFlowTypes) }), watch.ElapsedMilliseconds, "AP.New Invoice Entry");
}
}

    }
}
