/*
 * Checks that DX.ActionsGridView orders invoice actions by ActionTakenDate and that
 * GetSelectedAction follows the grid's focused row, including after Add and after Clear.
 */
using System;
using APBusiness;
using APStatic.Enums;
using Xunit;

namespace Caliber.Desktop.Controls.Tests
{
    public class ActionsGridViewTests
    {
        /// <summary>
        /// Builds a comment action whose id and taken date are set afterward; the other factory
        /// arguments are the same for every action, so dates alone decide row order.
        /// </summary>
        private static Abstracts.AP.APInvoiceActionABS Action(int id, DateTime taken)
        {
            var action = APFactory.CreateInvoiceAction(7, APEnums.WorkFlowActionTypes.WorkFlow_Comment, 1, "Ann", "Comment " + id);
            action.ActionID = id;
            action.ActionTakenDate = taken;
            return action;
        }

        // Rows run by the date each action was taken; the focused row, an added action and a cleared grid give the action shown.
        [Fact]
        public void ActionsRunByDateAndTheFocusedRowGivesTheActionShown()
        {
            var later = Action(1, new DateTime(2024, 3, 3));
            var earlier = Action(2, new DateTime(2024, 3, 1));
            using (var grid = new DX.ActionsGridView())
            {
                grid.LoadActions(APFactory.EmptyInvoiceActionList(new[] { later, earlier }));
                grid.GridView.FocusedRowHandle = 0;
                // later was loaded first, yet row 0 holds earlier, so the oldest action comes
                // first.
                Assert.Same(earlier, grid.GetSelectedAction());

                var added = Action(0, new DateTime(2024, 2, 1));
                grid.Add(added);
                Assert.Same(added, grid.GetSelectedAction());

                grid.Clear();
                Assert.Null(grid.GetSelectedAction());
            }
        }
    }
}
