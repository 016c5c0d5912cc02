/*
 * Tests the rules for invoice workflow actions. Each action type pairs with its reversal, and only
 * void-related types post to the GL. APAFactory builds actions from a stage or from a data row,
 * APInvoiceActionList drops reversed pairs, and an APWorkFlowStage counts as complete only once it
 * has enough actions. The aliases A and W shorten the action-type and workflow-type enums. The
 * shared Review stage, with id 5, gives the stage name quoted in action texts and the StageID that
 * built actions carry.
 */
using System;
using System.Data;
using System.Linq;
using Abstracts.AP;
using APBusiness;
using APBusiness.Models;
using APBusiness.Models.InvoiceActions;
using Xunit;
using A = APStatic.Enums.APEnums.WorkFlowActionTypes;
using W = APStatic.Enums.APEnums.WorkFlowTypes;

namespace APBusiness.Tests
{
    public class InvoiceActionRuleTests
    {
        static readonly APWorkFlowStage Review = new APWorkFlowStage { StageID = 5, StageName = "Review" };

        [Theory]
        [InlineData(A.Approved, A.reverseApprove)]
        [InlineData(A.FastTrackApproval, A.reverseFastTrackApproval)]
        [InlineData(A.Void, A.reverseVoid)]
        [InlineData(A.Error, A.reserveError)]
        [InlineData(A.Batch, A.reserveBatch)]
        [InlineData(A.PartialAdvancedApprove, A.reversePartialAdvancedApprove)]
        public void EachActionPairsWithItsReversal(A action, A reversal)
        {
            // OppositeType works in both directions, so applying it twice gives back the original
            // type. IsReversalType is true only for the second member of each pair.
            Assert.Equal(reversal, APInvoiceActionABS.OppositeType(action));
            Assert.Equal(action, APInvoiceActionABS.OppositeType(reversal));
            Assert.True(APInvoiceActionABS.IsReversalType(reversal));
            Assert.False(APInvoiceActionABS.IsReversalType(action));
        }

        [Theory]
        [InlineData(A.Void, true, false)]
        [InlineData(A.reverseVoid, true, true)]
        [InlineData(A.Approved, false, false)]
        public void OnlyVoidsPostToTheGL(A type, bool posts, bool postsReversal)
        {
            // Void posts to the GL and reverseVoid posts a reversal, while Approved posts neither.
            var a = new APAGeneric { ActionType = type };
            Assert.Equal(posts, a.ShouldPostToGL());
            Assert.Equal(postsReversal, a.ShouldPostReversalToGL());
            // A type with no counterpart, such as Created, maps to Invalid.
            Assert.Equal(A.Invalid, APInvoiceActionABS.OppositeType(A.Created));
        }

        /// <summary>
        /// Each type maps to its own action class. Hold, denied and rejected types read "performed
        /// by" and the employee name. The FUTURE received types read "cleared by". A removed line
        /// item has its own wording, and the support type uses a fixed support name in place of the
        /// employee.
        /// </summary>
        [Theory]
        [InlineData(A.HOLD_ON, typeof(APAOnHold), "'Review' performed by Ann")]
        [InlineData(A.FUTURE_HOLD_ON_RECEIVED, typeof(APAOnHold), "'Review' cleared by Ann")]
        [InlineData(A.DENIED_PROCESS, typeof(APAApproval), "'Review' performed by Ann")]
        [InlineData(A.FUTURE_APPROVAL_RECEIVED, typeof(APAApproval), "'Review' cleared by Ann")]
        [InlineData(A.REJECTED, typeof(APARejected), "'Review' performed by Ann")]
        [InlineData(A.INVOICE_LINE_ITEM_DELETED, typeof(APALineItemRemoved), "'Review' - Line Item Removed By: Ann")]
        [InlineData(A.CALIBER_DEV_SUPPORT, typeof(APACaliberSupport), "'Review' performed by Caliber Support ")]
        public void FactoryBuildsTheActionForItsType(A type, Type kind, string text)
        {
            var date = new DateTime(2024, 5, 6);
            // Invoice 9 and the Review stage come back on the action as InvoiceID 9 and StageID 5,
            // along with the given date.
            var a = new APAFactory().CreateAction(9, Review, type, 3, "Ann", date);
            Assert.IsType(kind, a);
            Assert.Equal(text, a.ActionText);
            Assert.Equal(date, a.ActionTakenDate);
            Assert.Equal(5, a.StageID);
            Assert.Equal(9, a.InvoiceID);
        }

        [Fact]
        public void FactoryActionsWithoutStage()
        {
            var f = new APAFactory();
            // With no stage, DEFAULT gives the creation text and StageID 0.
            var a = f.CreateAction(9, null, A.DEFAULT, 3, "Ann", DateTime.Today);
            Assert.Equal("Invoice Created", a.ActionText);
            Assert.Equal(0, a.StageID);
            // For this type the factory builds no action and returns null rather than throwing.
            Assert.Null(f.CreateAction(9, Review, A.CALIBER_DEV_FUTURE_REJECT, 3, "Ann", DateTime.Today));
        }

        [Theory]
        [InlineData(A.POSTED_TO_GL, typeof(APAPostToGL))]
        [InlineData(A.HOLD_ON, typeof(APAGeneric))]
        public void SavedActionRowIsReloaded(A type, Type kind)
        {
            var t = new DataTable();
            // Builds a one-row table shaped like a saved action: int id columns, a byte
            // ActionType, a bool Reversed, and text columns that include the date.
            foreach (var c in "ActionID InvoiceID StageID TakenBy ReversalID GLTransactionID".Split(' ')) t.Columns.Add(c, typeof(int));
            t.Columns.Add("ActionType", typeof(byte));
            t.Columns.Add("Reversed", typeof(bool));
            foreach (var c in "DateActionTaken ActionText TakenByEmployeeName DateCreated".Split(' ')) t.Columns.Add(c, typeof(string));
            var when = new DateTime(2024, 5, 6, 7, 8, 0);
            // Values are in column order: ActionID 1, InvoiceID 9, StageID 5, TakenBy 3,
            // ReversalID 0, GLTransactionID 44, the type, not reversed, the date as text,
            // ActionText, the name, and a null DateCreated.
            t.Rows.Add(1, 9, 5, 3, 0, 44, (byte)type, false, when.ToString(), "x", "Ann", DBNull.Value);
            // A POSTED_TO_GL row loads as APAPostToGL, and other types such as HOLD_ON load as
            // APAGeneric. The date text is parsed back to the same value, and a loaded row counts
            // as taken.
            var a = new APAFactory().LoadFromDataRow(t.Rows[0]);
            Assert.IsType(kind, a);
            Assert.Equal(type, a.ActionType);
            Assert.Equal(when, a.ActionTakenDate);
            Assert.Equal(44, a.GLTransactionID);
            Assert.True(a.IsTaken);
        }

        [Theory]
        [InlineData(A.Created, "Invoice Created")]
        [InlineData(A.Overridden, "'Review' overridden")]
        [InlineData(A.reverseApprove, "'Review' cleared")]
        [InlineData(A.Approved, "'Review' performed")]
        public void StaticFactoryActionText(A type, string text)
        {
            // Created ignores the stage. Every other type quotes the stage name: Overridden reads
            // "overridden", a reversal type reads "cleared", and a plain type reads "performed".
            Assert.Equal(text, APFactory.CreateInvoiceAction(type, Review).ActionText);
        }

        [Fact]
        public void ReversedActionsLeaveTheNetList()
        {
            // Approval 10 is marked as reversed by action 11. NetActions leaves out both the
            // reversed action and its reversal, so only the hold remains.
            var approval = new APAGeneric { ActionID = 10, StageID = 5, ActionType = A.Approved, Reversed = true, ReversalID = 11 };
            var reversal = new APAGeneric { ActionID = 11, StageID = 5, ActionType = A.reverseApprove };
            var hold = new APAGeneric { ActionID = 12, StageID = 5, ActionType = A.OnHold };
            var list = new APInvoiceActionList(new APInvoiceActionABS[] { approval, reversal, hold });
            Assert.Equal(new[] { hold }, list.NetActions(5).ToArray());
            // NetActions filters by stage, so stage 6 has no actions.
            Assert.Empty(list.NetActions(6));
        }

        /// <summary>
        /// An approvable stage needs ActionCount approvals added through AddApproval, so 1 of 2 is
        /// incomplete and 2 of 2 is complete. A Received stage completes here with 1 of 3, and a
        /// Validated stage with count 0 is complete with no actions at all.
        /// </summary>
        [Theory]
        [InlineData(W.APApproveable, 2, 1, false)]
        [InlineData(W.APApproveable, 2, 2, true)]
        [InlineData(W.Received, 3, 1, true)]   // one action receives
        [InlineData(W.Validated, 0, 0, true)]
        public void StageIsCompleteWithEnoughActions(W type, int needed, int pending, bool complete)
        {
            var s = new APWorkFlowStage { StageID = 5, Type = type, ActionCount = needed };
            for (int i = 0; i < pending; i++) s.AddApproval(new APAGeneric { StageID = 5 });
            // The action list is empty, so completion here comes only from the approvals added to
            // the stage.
            Assert.Equal(complete, s.IsComplete(new APInvoiceActionList()));
        }

        [Fact]
        public void ClearedActionCompletesAStageUntilReversed()
        {
            // The list holds a Cleared action for stage 5, and that alone completes the stage even
            // though no approvals were added.
            var list = new APInvoiceActionList(new APAGeneric { StageID = 5, ActionType = A.Cleared });
            var s = new APWorkFlowStage { StageID = 5, Type = W.MgrApproveable, ActionCount = 2 };
            Assert.True(s.IsComplete(list));
            // Adding a Reversed action makes the stage incomplete again, even though the Cleared
            // action is still in the list.
            s.AddApproval(new APAGeneric { StageID = 5, ActionType = A.Reversed });
            Assert.False(s.IsComplete(list));
            // For a manager stage, WorkFlowActionType returns MgrToggle when given true and
            // MgrNoAction when given false.
            Assert.Equal(A.MgrToggle, s.WorkFlowActionType(true));
            Assert.Equal(A.MgrNoAction, s.WorkFlowActionType(false));
            // The reversal itself is no approval, also where one action completes the stage.
            var one = new APWorkFlowStage { StageID = 5, Type = W.MgrApproveable, ActionCount = 1 };
            one.AddApproval(new APAGeneric { StageID = 5, ActionType = A.Reversed });
            Assert.False(one.IsComplete(list));
        }
    }
}
