/*
 * Drives the ucWorkFlowItem control directly, without showing a form, to check when it counts a
 * workflow stage complete and what it reports when its complete box is cleared. Each test builds
 * an empty stage and sets its ID and required approval count. Saved approvals go in a separate
 * action list tied to the stage by StageID. The control is built from that stage, the list, a user
 * connection and an empty management company.
 */
using System;
using System.Reflection;
using APBusiness.Models.InvoiceActions;
using APEmptyClasses.Functions;
using APForms.EventArguments;
using APForms.UserControls;
using APStatic.Enums;
using Xunit;

namespace APForms.Tests
{
    /// <summary>When a workflow stage item counts its stage as complete.</summary>
    public class WorkFlowStageTests
    {
        // saved: approvals already saved for the stage; pending: approvals added in this edit.
        [Theory]
        [InlineData(2, 1, 1, false, true)]
        [InlineData(2, 0, 1, false, false)]
        [InlineData(0, 0, 0, false, false)]
        [InlineData(0, 0, 1, false, true)]
        [InlineData(3, 0, 0, true, true)]
        public void StageIsCompleteWhenItsApprovalsAreIn(int required, int saved, int pending, bool overridden, bool complete)
        {
            // The theory runs once per data row, so the guard keeps logging from being started
            // again.
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
            var stage = new CreateEmptyClass().GetEmptyStage();
            stage.StageID = 5;
            stage.StageName = "Manager";
            // ActionCount is the number of approvals the stage needs.
            stage.ActionCount = required;
            stage.Overridden = overridden;
            var actions = new APAFactory().CreateInvoiceActionList();
            // Each saved approval gets its own ActionID and approver.
            for (int i = 0; i < saved; i++)
                actions.Add(new APAGeneric { ActionID = 10 + i, StageID = 5, TakenBy = 2 + i, ActionType = APEnums.WorkFlowActionTypes.FullyApproved });
            // Pending approvals go on the stage itself through AddApproval and carry no ActionID.
            for (int i = 0; i < pending; i++)
                stage.AddApproval(new APAGeneric { StageID = 5, TakenBy = 1, ActionType = APEnums.WorkFlowActionTypes.FullyApproved });
            var conn = new Caliber.Models.General.UserConnection("", "", 5, 1, "ann", "", "Ann");

            // Worked cases: 2 needed with 1 saved and 1 pending is complete, but 1 pending alone
            // is not. With 0 needed, the stage is complete only once an approval is pending. An
            // overridden stage is complete with no approvals at all.
            using (var item = new ucWorkFlowItem(stage, actions, conn, Caliber.Models.CreateEmptyClass.GetManagementCompany(), false))
                Assert.Equal(complete, item.IsStageComplete());
        }

        // A stage shown complete (its one approval saved) that the user then unticks is reported to
        // the workflow as undone, so the steps after it are reset.
        [Fact]
        public void UntickingACompletedStageReportsItIncomplete()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
            var stage = new CreateEmptyClass().GetEmptyStage();
            stage.StageID = 5;
            stage.StageName = "Manager";
            stage.ActionCount = 1;
            var actions = new APAFactory().CreateInvoiceActionList();
            actions.Add(new APAGeneric { ActionID = 10, StageID = 5, TakenBy = 2, ActionTakenDate = new DateTime(2024, 3, 4), ActionType = APEnums.WorkFlowActionTypes.FullyApproved });
            var conn = new Caliber.Models.General.UserConnection("", "", 5, 1, "ann", "", "Ann");

            using (var item = new ucWorkFlowItem(stage, actions, conn, Caliber.Models.CreateEmptyClass.GetManagementCompany(), false))
            {
                // chkComplete is private, so it is read by reflection; renaming that field breaks
                // this test.
                var box = (DevExpress.XtraEditors.CheckEdit)typeof(ucWorkFlowItem).GetField("chkComplete", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(item);
                // One approval needed and one saved, so the box starts ticked.
                Assert.True(box.Checked);
                StageEventArgs reported = null;
                // Subscribed after construction, so only the change caused by unticking is
                // captured.
                item.StageChanged += (s, e) => reported = e;

                // The event has been raised by the time this assignment returns, since the
                // assertions follow directly.
                box.Checked = false;

                Assert.NotNull(reported);
                Assert.True(reported.Incompleted);
                Assert.False(reported.Completed);
            }
        }
    }
}
