/*
 * Abstract base types for the AP workflow model: stages, stage parameters, processes and their
 * options, and invoice dates, plus plain data holders for test invoices, vendor code settings and
 * the old workflow definition. Stages, parameters, options, processes and invoice dates compare by
 * value, overriding Equals and GetHashCode field by field. Their Equals(object) takes the typed
 * path only for subclass instances. Equality nests: a process checks its stages with
 * List.Contains, which calls the stage Equals, and a stage does the same for its parameters and
 * pending actions. APStageAbs also judges completion by combining saved actions from an action
 * list with actions queued through AddApproval.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using static AlmeVo.Enums;
using APStatic;
using APStatic.Enums;
using Abstracts.General;

namespace Abstracts.AP
{
    /// <summary>
    /// A stage in a workflow process. Sorting uses only ApprovalOrder through CompareTo, while
    /// equality covers nearly every field. ValueChanged reports when CurrentValue differs from
    /// OGValue or when any action is queued in PendingActions. IsComplete counts queued and saved
    /// actions against ActionCount.
    /// </summary>
    [Serializable]
    public abstract class APStageAbs : ICloneable, IComparable<APStageAbs>, IEquatable<APStageAbs>
    {
        public abstract object Clone();
        public bool IsActive { get; set; }
        public int StageID { get; set; }
        public int ProcessID { get; set; }
        public string StageName { get; set; }
        public APEnums.WorkFlowTypes Type { get; set; }
        public bool Restricted { get; set; }
        public int ActionCount { get; set; }
        public APEnums.StageTypes StageType { get; set; }
        public int ApprovalOrder { get; set; }
        public bool RequiresPrevious { get; set; }
        public bool IsDeleted { get; set; }
        public List<APWFStageParameterAbs> Parameters { get; set; }
        public bool ReadOnly { get; set; }        
        public bool Overridden { get; set; }
        public bool ManuallyDisabled { get; set; }
        /// <summary>
        /// This class assigns the list only once, from the initializer, since the setter is
        /// private. ValueChanged, GetHashCode and IsComplete read its Count without a null check.
        /// Callers can still add to it directly as well as through AddApproval.
        /// </summary>
        public List<APInvoiceActionABS> PendingActions { get; private set; } = new List<APInvoiceActionABS>();
        public bool OGValue { get; set; }
        public bool CurrentValue { get; set; }
        /// <summary>
        /// Defaults to a fixed value rather than DateTime.MinValue. It takes part in both Equals
        /// and the hash, so two stages that differ only here are unequal.
        /// </summary>
        public DateTime LastActionTaken { get; set; } = new DateTime(2000,1,1);

        public override bool Equals(object obj)
        {
            // Only subclasses take the typed path. An instance of exactly this type cannot exist
            // because the class is abstract. A null obj returns false.
            if(obj != null && obj.GetType().IsSubclassOf(typeof(APStageAbs)))
            {
                return Equals(obj as APStageAbs);
            }
            else
            {
                // Any other type falls back to object reference equality, which gives false
                // because an object of an unrelated type cannot be this instance.
                return base.Equals(obj);
            }
        }
        /// <summary>
        /// Compares Parameters and PendingActions as unordered collections first, returning false
        /// early, then compares the scalar fields. A list match needs equal counts, and every item
        /// of the other stage's list must be found here through its own Equals, so order is
        /// ignored. With duplicates, lists such as {A, A, B} and {A, B, B} still match. For
        /// Parameters, a null list matches only another null list. PendingActions is checked only
        /// when both lists are non-null.
        /// </summary>
        public bool Equals(APStageAbs oStage)
        {
            if(oStage == null)
            {
                return false;
            }
            else
            {
                if (this.Parameters != null && oStage.Parameters != null)
                {
                    if (this.Parameters.Count != oStage.Parameters.Count)
                    {
                        return false;
                    }
                    if (oStage.Parameters != null)
                    {
                        foreach (APWFStageParameterAbs param in oStage.Parameters)
                        {
                            if (!this.Parameters.Contains(param))
                            {
                                return false;
                            }
                        }
                    }
                }
                else if((this.Parameters == null && oStage.Parameters != null) ||
                    (this.Parameters != null && oStage.Parameters == null))
                {
                    return false;
                }

                if (this.PendingActions != null && oStage.PendingActions != null)
                {
                    if (this.PendingActions.Count != oStage.PendingActions.Count)
                    {
                        return false;
                    }
                    else
                    {
                        foreach (APInvoiceActionABS action in oStage.PendingActions)
                        {
                            if (!this.PendingActions.Contains(action))
                            {
                                return false;
                            }

                        }
                    }
                }

                // ManuallyDisabled is left out here and in GetHashCode: the invoice entry recomputes
                // it from the stage thresholds after taking its snapshot at load.
                return (this.IsActive == oStage.IsActive &&
                    this.StageID == oStage.StageID &&
                    this.ProcessID == oStage.ProcessID &&
                    this.StageName == oStage.StageName &&
                    this.Type == oStage.Type &&
                    this.Restricted == oStage.Restricted &&
                    this.ActionCount == oStage.ActionCount &&
                    this.StageType == oStage.StageType &&
                    this.ApprovalOrder == oStage.ApprovalOrder &&
                    this.RequiresPrevious == oStage.RequiresPrevious &&
                    this.IsDeleted == oStage.IsDeleted &&
                    this.ReadOnly == oStage.ReadOnly &&
                    this.Overridden == oStage.Overridden &&
                    this.OGValue == oStage.OGValue &&
                    this.CurrentValue == oStage.CurrentValue &&
                    this.LastActionTaken == oStage.LastActionTaken);
            }
        }
        public override int GetHashCode()
        {
            // Field-by-field hash with the usual multiply-and-add mix, wrapped in unchecked so
            // overflow wraps around instead of throwing. The two lists contribute only their counts,
            // so equal stages hash alike whatever list instances they hold.
            return ((((((((((((((((((unchecked(708408337 * -1521134295)
                + this.IsActive.GetHashCode()) * -1521134295
                + this.StageID.GetHashCode()) * -1521134295
                + this.ProcessID.GetHashCode()) * -1521134295
                + EqualityComparer<string>.Default.GetHashCode(this.StageName)) * -1521134295
                + this.Type.GetHashCode()) * -1521134295
                + this.Restricted.GetHashCode()) * -1521134295
                + this.ActionCount.GetHashCode()) * -1521134295
                + this.StageType.GetHashCode()) * -1521134295
                + this.ApprovalOrder.GetHashCode()) * -1521134295
                + this.RequiresPrevious.GetHashCode()) * -1521134295
                + this.IsDeleted.GetHashCode()) * -1521134295
                + (this.Parameters == null ? 0 : this.Parameters.Count)) * -1521134295
                + this.ReadOnly.GetHashCode()) * -1521134295
                + this.Overridden.GetHashCode()) * -1521134295
                + this.OGValue.GetHashCode()) * -1521134295
                + this.CurrentValue.GetHashCode()) * -1521134295
                + this.PendingActions.Count) * -1521134295
                + this.LastActionTaken.GetHashCode()) * -1521134295
                + this.ValueChanged.GetHashCode();
        }

        /// <summary>
        /// True when CurrentValue differs from OGValue or any action is queued. For example,
        /// OGValue false, CurrentValue false and one queued action gives true even though the flag
        /// itself is unchanged.
        /// </summary>
        public bool ValueChanged
        {
            get
            {
                return ((this.CurrentValue != this.OGValue) || this.PendingActions.Count > 0);
            }
        }

        

        /// <summary>
        /// Sorts the WFStage on ApprovalOrder
        /// </summary>
        /// <param name="other"></param>
        /// <returns></returns>
        public int CompareTo(APStageAbs other)
        {
            // Orders ascending by ApprovalOrder alone. Stages sharing an order compare as 0 even
            // when Equals says they differ, and List.Sort may leave such stages in any order. A
            // null other throws NullReferenceException.
            return this.ApprovalOrder.CompareTo(other.ApprovalOrder);
        }
        /// <summary>
        /// Force-caclulates the work flow action type that represents the current value and type
        /// </summary>
        /// <returns></returns>
        public APEnums.WorkFlowActionTypes WorkFlowActionType()
        {
            // Uses CurrentValue as the action flag. A set flag gives the Toggle action for this
            // stage's Type, and a cleared one gives the NoAction action.
            return WorkFlowActionType(this.CurrentValue);
        }
        /// <summary>
        /// Calculates the WorkFlowActionType depending on whether or not you want an Action or NonAction
        /// </summary>
        /// <param name="bIsAction"></param>
        /// <returns></returns>
        public APEnums.WorkFlowActionTypes WorkFlowActionType(bool bIsAction)
        {
            // Each listed WorkFlowTypes case maps to a Toggle action when bIsAction is true and to
            // a NoAction action otherwise. For example, Received with true gives ReceivedToggle,
            // and with false gives ReceivedNoAction.
            switch (this.Type)
            {
                case APEnums.WorkFlowTypes.APApproveable:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.APToggle;
                    }
                    return APEnums.WorkFlowActionTypes.APNoAction;
                case APEnums.WorkFlowTypes.MgrApproveable:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.MgrToggle;
                    }
                    return APEnums.WorkFlowActionTypes.MgrNoAction;
                case APEnums.WorkFlowTypes.BoardApproveable:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.BoardToggle;
                    }
                    return APEnums.WorkFlowActionTypes.APNoAction;
                case APEnums.WorkFlowTypes.BoardApprovedW:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.BoardToggleW;
                    }
                    return APEnums.WorkFlowActionTypes.BoardNoActionW;
                case APEnums.WorkFlowTypes.Received:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.ReceivedToggle;
                    }
                    return APEnums.WorkFlowActionTypes.ReceivedNoAction;
                case APEnums.WorkFlowTypes.Validated:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.ValidatedToggle;
                    }
                    return APEnums.WorkFlowActionTypes.ValidatedNoAction;
                case APEnums.WorkFlowTypes.OnHold:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.OnHoldToggle;
                    }
                    return APEnums.WorkFlowActionTypes.OnHoldNoAction;
                case APEnums.WorkFlowTypes.PostedToGL:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.PostToGLToggle;
                    }
                    return APEnums.WorkFlowActionTypes.PostToGLNoAction;
                case APEnums.WorkFlowTypes.Rejected:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.RejectedToggle;
                    }
                    return APEnums.WorkFlowActionTypes.RejectedNoAction;
                case APEnums.WorkFlowTypes.ReadyToPay:
                    if (bIsAction)
                    {
                        return APEnums.WorkFlowActionTypes.ReadyToPayToggle;
                    }
                    return APEnums.WorkFlowActionTypes.ReadyToPayNoAction;
                // Any Type not listed above yields Undefined rather than throwing.
                default:
                    return APEnums.WorkFlowActionTypes.Undefined;
            }
        }

        /// <summary>
        /// Appends without checking for duplicates. Each added action makes ValueChanged true and
        /// changes the hash and the Equals result against an earlier snapshot. It also counts
        /// toward IsComplete unless its type is Reversed.
        /// </summary>
        public void AddApproval(APInvoiceActionABS oAction)
        {
            PendingActions.Add(oAction);
        }

        /// <summary>
        /// True only for a positive ActionCount; zero or a negative value means the stage needs no
        /// actions.
        /// </summary>
        public bool IsRequired()
        {
            return (this.ActionCount > 0);
        }

        /// <summary>
        /// True only for the three Approveable types. BoardApprovedW and status types such as
        /// Received do not count as approvals.
        /// </summary>
        public bool IsApproval()
        {
            return (this.Type == APEnums.WorkFlowTypes.APApproveable || this.Type == APEnums.WorkFlowTypes.MgrApproveable || this.Type == APEnums.WorkFlowTypes.BoardApproveable);
        }
        /// <summary>
        /// Counts completed actions for this stage from two sources, saved net actions in
        /// oActionList and queued PendingActions, then compares the total with ActionCount. A
        /// manually disabled stage is complete at once, and a Received stage needs only one
        /// completed action.
        /// </summary>
        public bool IsComplete(APInvoiceActionListABS oActionList)
        {
            if (this.ManuallyDisabled)
            {
                return true;
            }
            int iActionsCompleted = 0;
            // A null list skips the saved side, so only queued actions count.
            if (oActionList != null)
            {
                // A saved Cleared action among this stage's net actions counts as the full
                // ActionCount in one go.
                if (oActionList.NetActions(this.StageID).Any(x => x.ActionType == APEnums.WorkFlowActionTypes.Cleared))
                {
                    iActionsCompleted = this.ActionCount;
                    // A queued Reversed action cancels that saved clearance. For example,
                    // ActionCount 2, a saved Cleared action and the queued actions [Reversed, one
                    // other] give 0 here, then 0 + 1 = 1 below, which is short of 2.
                    if (PendingActions.Any(pa => pa.ActionType == APEnums.WorkFlowActionTypes.Reversed))
                    {
                        iActionsCompleted = 0;
                    }
                }
            }
            if (PendingActions.Count > 0)
            {
                // A pending Cleared action also completes the stage. Otherwise each pending action
                // other than Reversed adds one. For example, with ActionCount 3, one saved Cleared
                // action and two pending non-Cleared actions gives 3 + 2 = 5.
                if (PendingActions.Any(a => a.ActionType == APEnums.WorkFlowActionTypes.Cleared))
                {
                    iActionsCompleted = this.ActionCount;
                }
                else
                {
                    iActionsCompleted += this.PendingActions.Count(a => a.ActionType != APEnums.WorkFlowActionTypes.Reversed);
                }
            }

            // Received is complete after any single completed action, whatever ActionCount holds.
            if (this.Type == APEnums.WorkFlowTypes.Received)
            {
                return iActionsCompleted > 0;
            }
            // Otherwise the stage is complete once the count reaches ActionCount. With ActionCount
            // 0 and nothing done, 0 >= 0 makes it complete.
            return iActionsCompleted >= this.ActionCount;
        }
    }

   
    /// <summary>
    /// Flat display data for an invoice and its line items. It has no equality override, so
    /// instances compare by reference, and LineItems stays null until assigned.
    /// </summary>
    public abstract class APTestInvoiceDisplayObjectABS
    {
        public int InvoiceID { get; set; }
        public string ClientName { get; set; }
        public string InvoiceNumber { get; set; }
        public string PayeeName { get; set; }
        public string PONumber { get; set; }
        public string AcctTerms { get; set; }
        public DateTime ManualPaymentDate { get; set; }
        public int ManualCheckNumber { get; set; }
        public string CostCenter { get; set; }
        public string PaymentGLAccount { get; set; }
        public bool CombinePayments { get; set; }
        public string CreatedBy { get; set; }
        public DateTime InvoiceDate { get; set; }

        public List<APTestLineItemDisplayObjABS> LineItems { get; set; }
    }
    /// <summary>
    /// Display data for one invoice line. ToString returns ShortDesc, so anything that formats the
    /// item as a string shows the description. ShortDesc starts empty and Is1099Item starts true.
    /// </summary>
    [Serializable]
    public abstract class APTestLineItemDisplayObjABS : ICloneable
    {
        public abstract object Clone();
        public int InvoiceID { get; set; }
        public string ShortDesc { get; set; } = "";
        public AccountDisplayObjABS ExpenseGLAccount { get; set; }
        public decimal Amount { get; set; }
        public CostCenterDisplayObjABS CostCenter { get; set; }
        public bool Is1099Item { get; set; } = true;
        public bool VendorCredit { get; set; }
        public DateTime PostingDate { get; set; }
        public override string ToString()
        {
            return this.ShortDesc;
        }

    }
    /// <summary>
    /// Holds an expense GL account and a cost center for a vendor code, together with vendor,
    /// client and link IDs. Both strings start empty rather than null, and subclasses supply Clone.
    /// </summary>
    [Serializable]
    public abstract class APVendorCodeClientSettingAbs : ICloneable
    {
        public abstract object Clone();
        public int VendorCodeID { get; set; }
        public int VendorID { get; set; }
        public int ClientID { get; set; }
        public int LinkID { get; set; }
        public AccountDisplayObjABS ExpenseGLAccount { get; set; }
        public CostCenterDisplayObjABS CostCenter { get; set; }

        public string VendorCode { get; set; } = "";
        public string Description { get; set; } = "";

        
    }
    /// <summary>
    /// Extra switches for a workflow process. Equals and GetHashCode cover the same eight
    /// properties, so equal options hash alike, which keeps APWorkFlowProcessAbs consistent when it
    /// folds Options into its own hash.
    /// </summary>
    [Serializable]
    public abstract class APWFAdditionalOptionsAbs
    {
        public int ID { get; set; }
        public int ProcessID { get; set; }
        public bool AutoCheckPostToGL { get; set; }
        public bool AutoRTPOnFinalApproval { get; set; }
        public bool AllowBoardApprovalManual { get; set; }
        public bool AutoHomeownerRefundRTP { get; set; }
        public bool EnableRejected { get; set; }
        public bool EnableOnHold { get; set; }

        public override bool Equals(object obj)
        {
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APWFAdditionalOptionsAbs)))
            {
                return Equals(obj as APWFAdditionalOptionsAbs);
            }
            else
            {
                return base.Equals(obj);
            }
        }
        public bool Equals(APWFAdditionalOptionsAbs oOptions)
        {
            if (oOptions == null)
            {
                return false;
            }
            return (this.ID == oOptions.ID &&
                    this.ProcessID == oOptions.ProcessID &&
                    this.AutoCheckPostToGL == oOptions.AutoCheckPostToGL &&
                    this.AutoRTPOnFinalApproval == oOptions.AutoRTPOnFinalApproval &&
                    this.AllowBoardApprovalManual == oOptions.AllowBoardApprovalManual &&
                    this.AutoHomeownerRefundRTP == oOptions.AutoHomeownerRefundRTP &&
                    this.EnableRejected == oOptions.EnableRejected &&
                    this.EnableOnHold == oOptions.EnableOnHold);
        }
        public override int GetHashCode()
        {
            return (((((((unchecked(-359465642 * -1521134295)
                    + this.ID.GetHashCode()) * -1521134295
                    + this.ProcessID.GetHashCode()) * -1521134295
                    + this.AutoCheckPostToGL.GetHashCode()) * -1521134295
                    + this.AutoRTPOnFinalApproval.GetHashCode()) * -1521134295
                    + this.AllowBoardApprovalManual.GetHashCode()) * -1521134295
                    + this.AutoHomeownerRefundRTP.GetHashCode()) * -1521134295
                    + this.EnableRejected.GetHashCode()) * -1521134295
                    + this.EnableOnHold.GetHashCode();
        }

    }

    /// <summary>
    /// A threshold amount and account attached to a stage. Equality covers all five properties, and
    /// List.Contains uses it when APStageAbs.Equals compares parameter lists. Decimal comparison is
    /// by value, so a ThresholdAmount of 5.0 equals 5.00.
    /// </summary>
    [Serializable]
    public abstract class APWFStageParameterAbs : IEquatable<APWFStageParameterAbs>
    {
        public int ParameterID { get; set; }
        public int StageID { get; set; }
        public decimal ThresholdAmount { get; set; }
        public int AccountID { get; set; }
        public bool IsDeleted { get; set; }

        public override bool Equals(object obj)
        {
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APWFStageParameterAbs)))
            {
                return Equals(obj as APWFStageParameterAbs);
            }
            else
            {
                return base.Equals(obj);
            }
        }
        public bool Equals(APWFStageParameterAbs oParameter)
        {
            if(oParameter == null)
            {
                return false;
            }
            else
            {
                return (this.ParameterID == oParameter.ParameterID &&
                    this.StageID == oParameter.StageID &&
                    this.ThresholdAmount == oParameter.ThresholdAmount &&
                    this.AccountID == oParameter.AccountID &&
                    this.IsDeleted == oParameter.IsDeleted);
            }
        }
        public override int GetHashCode()
        {
            return (((((unchecked(-1850710052 * -1521134295)
                    + this.ParameterID.GetHashCode()) * -1521134295
                    + this.StageID.GetHashCode()) * -1521134295
                    + this.ThresholdAmount.GetHashCode()) * -1521134295
                    + this.AccountID.GetHashCode()) * -1521134295
                    + this.IsDeleted.GetHashCode());
        }

    }

    /// <summary>
    /// Flag-based workflow settings with no logic. The stage switches such as Received and
    /// ReadyToPay start true, the Comp flags start false, and each approval count starts at 1.
    /// Nothing here checks these values against each other.
    /// </summary>
    public abstract class APOldWorkflowDefinitionABS
    {
        public int WorkflowID { get; set; }
        public int ClientID { get; set; }
        public bool AllowBoardApprovedOverride { get; set; }

        public bool Received { get; set; } = true;
        public bool Validated { get; set; } = true;
        public bool OnHold { get; set; } = true;
        public bool PostedToGL { get; set; } = true;
        public bool APApproved { get; set; } = true;
        public bool MgrApproved { get; set; } = true;
        public bool BoardApproved { get; set; } = true;
        public bool ReadyToPay { get; set; } = true;
        public bool Rejected { get; set; } = true;

        public bool ValidatedComp { get; set; }
        public bool PostedToGLComp { get; set; }
        public bool AutoPostToGL { get; set; }
        public bool APApprovedComp { get; set; }
        public bool MgrApprovedComp { get; set; }
        public bool BoardApprovedComp { get; set; }
        public bool ReadyToPayComp { get; set; }

        public APOldBoardAdvancedOptionsABS BoardAdvancedOptions { get; set; }
        public bool AutoCheck { get; set; } = true;

        public bool RefundsToReadyToPay { get; set; } = true;

        public int APApprovedNum { get; set; } = 1;
        public int MgrApprovedNum { get; set; } = 1;
        public int BoardApprovedNum { get; set; } = 1;

        
        //workflow basis
        public AccountingBasis APBasis { get; set; }
    }
    /// <summary>
    /// A workflow process with its stages, options, clients and identity fields. Equals treats the
    /// other process's stages as a subset of these, compares ClientIDs as sets and compares Options
    /// by value.
    /// </summary>
    [Serializable]
    public abstract class APWorkFlowProcessAbs : ICloneable
    {
        public abstract object Clone();
        public int ProcessID { get; set; }
        public string DisplayName { get; set; }
        public bool IsCurrent { get; set; }
        public List<int> ClientIDs { get; set; }
        public bool IsDefault { get; set; }
        public bool IsDeleted { get; set; }
        public int ParentID { get; set; }

        public List<APStageAbs> Stages { get; set; }

        public APWFAdditionalOptionsAbs Options { get; set; }

        
        /// <summary>
        /// Left out of both Equals and GetHashCode, so changing it never changes process equality
        /// or the hash.
        /// </summary>
        public Dictionary<int,APStageAbs> MappedStages { get; set; }
        public override string ToString()
        {
            return this.DisplayName;
        }
        public override int GetHashCode()
        {
            // ClientIDs contributes its distinct count and Options its own value hash. Stages are
            // left out, since Equals lets this process hold stages the other lacks.
            return (((((((unchecked(-142932250 * -1521134295)
                + this.ProcessID.GetHashCode()) * -1521134295
                + EqualityComparer<string>.Default.GetHashCode(this.DisplayName)) * -1521134295
                + this.IsCurrent.GetHashCode()) * -1521134295
                + (this.ClientIDs == null ? 0 : this.ClientIDs.Distinct().Count())) * -1521134295
                + this.IsDefault.GetHashCode()) * -1521134295
                + this.IsDeleted.GetHashCode()) * -1521134295
                + this.ParentID.GetHashCode()) * -1521134295
                + EqualityComparer<APWFAdditionalOptionsAbs>.Default.GetHashCode(this.Options);
        }

        public override bool Equals(object obj)
        {
            if(obj != null && obj.GetType().IsSubclassOf(typeof(APWorkFlowProcessAbs)))
            {
                return Equals(obj as APWorkFlowProcessAbs);
            }
            else
            {
                return base.Equals(obj);
            }
        }
        public bool Equals(APWorkFlowProcessAbs oProcess)
        {
            if(oProcess == null)
            {
                return false;
            }
            else
            {
                // Checks only that every stage in the other process is also in this one. Extra
                // stages here do not make the processes unequal: the invoice entry drops stages
                // that do not apply (Post to GL on a cash-basis client) from the working copy and
                // compares it with the snapshot taken at load.
                if (this.Stages != null && oProcess.Stages != null)
                {
                    foreach (APStageAbs stage in oProcess.Stages)
                    {
                        // Contains calls APStageAbs.Equals, so a stage matches only when its
                        // fields, parameters and pending actions all agree.
                        if (!this.Stages.Contains(stage))
                        {
                            return false;
                        }
                    }
                }
                else if ((this.Stages == null && oProcess.Stages != null) || 
                    (this.Stages != null && oProcess.Stages == null))
                {
                    return false;
                }
                if (this.ClientIDs != null)
                {
                    // A set-style check in both directions. Each process's clients must appear in
                    // the other's list, and a null list on the other side yields false.
                    if (oProcess.ClientIDs == null || this.ClientIDs.Except(oProcess.ClientIDs).Any()
                        || oProcess.ClientIDs.Except(this.ClientIDs).Any())
                    {
                        return false;
                    }

                }
                else
                {
                    // This list is null here, so the processes match on clients only when the
                    // other list is null too.
                    if (this.ClientIDs == null && oProcess.ClientIDs != null)
                    {
                        return false;
                    }
                }
                if (this.Options != null)
                {
                    // Options.Equals(object) with a null argument falls back to reference equality
                    // and returns false, so a null Options on the other side fails.
                    if (!this.Options.Equals(oProcess.Options))
                    {
                        return false;
                    }
                }
                else
                {
                    // With this Options null, the check passes only when the other Options is null
                    // as well.
                    if (this.Options == null && oProcess.Options != null)
                    {
                        return false;
                    }
                }
                // Scalar fields are checked only after every collection and Options test has
                // passed.
                return (this.ProcessID == oProcess.ProcessID &&
                    this.DisplayName == oProcess.DisplayName &&
                    this.IsCurrent == oProcess.IsCurrent &&
                    this.IsDefault == oProcess.IsDefault &&
                    this.ParentID == oProcess.ParentID);
            }
        }
    }

    /// <summary>
    /// Invoice, due and posting dates, compared and hashed by value.
    /// </summary>
    [Serializable]
    public abstract class APInvoiceDatesAbs
    {
        public DateTime PostingDate { get; set; }
        private DateTime _InvoiceDate;
        public DateTime InvoiceDate
        {
            get
            {
                // Reads drop the time of day while the backing field keeps it. Values set at
                // different times on the same day therefore compare and hash alike.
                return _InvoiceDate.Date;
            }
            set
            {
                _InvoiceDate = value;
            }
        }
        private DateTime _DueDate;
        public DateTime DueDate
        {
            get
            {
                return _DueDate.Date;
            }
            set
            {
                _DueDate = value;
            }
        }
        public override bool Equals(object obj)
        {
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APInvoiceDatesAbs)))
            {
                return Equals(obj as APInvoiceDatesAbs);
            }
            else
            {
                return base.Equals(obj);
            }
        }
        public bool Equals(APInvoiceDatesAbs oDates)
        {
            if (oDates == null)
            {
                return false;
            }
            else
            {
                // PostingDate is not trimmed, so it is compared including its time of day.
                return (this.InvoiceDate == oDates.InvoiceDate &&
                        this.DueDate == oDates.DueDate &&
                        this.PostingDate == oDates.PostingDate);
                
            }
        }
        public override int GetHashCode()
        {
            // Reads the same trimmed getters as Equals, so the hash stays consistent with that
            // comparison.
            return ((unchecked(-1889048798 * -1521134295)
                + this.InvoiceDate.GetHashCode()) * -1521134295
                + this.DueDate.GetHashCode()) * -1521134295
                + this.PostingDate.GetHashCode();
        }
    }
}
