using System;
using APBusiness.Models.InvoiceActions;
using APEmptyClasses.Functions;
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
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
            var stage = new CreateEmptyClass().GetEmptyStage();
            stage.StageID = 5;
            stage.StageName = "Manager";
            stage.ActionCount = required;
            stage.Overridden = overridden;
            var actions = new APAFactory().CreateInvoiceActionList();
            for (int i = 0; i < saved; i++)
                actions.Add(new APAGeneric { ActionID = 10 + i, StageID = 5, TakenBy = 2 + i, ActionType = APEnums.WorkFlowActionTypes.FullyApproved });
            for (int i = 0; i < pending; i++)
                stage.AddApproval(new APAGeneric { StageID = 5, TakenBy = 1, ActionType = APEnums.WorkFlowActionTypes.FullyApproved });
            var conn = new Caliber.Models.General.UserConnection("", "", 5, 1, "ann", "", "Ann");

            using (var item = new ucWorkFlowItem(stage, actions, conn, Caliber.Models.CreateEmptyClass.GetManagementCompany(), false))
                Assert.Equal(complete, item.IsStageComplete());
        }
    }
}
