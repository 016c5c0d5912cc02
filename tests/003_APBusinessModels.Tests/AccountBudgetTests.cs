using APBusiness.Models;
using Xunit;

namespace APBusiness.Tests
{
    // The budget figures an invoice line item shows for its expense account.
    public class AccountBudgetTests
    {
        // A copy of the figures holds the same amounts and account, apart from the original.
        [Fact]
        public void Clone_CopiesTheFiguresAndTheAccount()
        {
            var budget = new APAccountBudgetInfo { Account = new APAccountDisplayObj("Landscaping", 12), BudgetAmount = 5000m, CurrentAmount = 1250m, RemainingAmount = 3750m, BudgetSet = true };
            var copy = Assert.IsType<APAccountBudgetInfo>(budget.Clone());
            Assert.NotSame(budget.Account, copy.Account);
            Assert.Equal(new object[] { "Landscaping", 12, 5000m, 1250m, 3750m, true },
                new object[] { copy.Account.AccountName, copy.Account.AccountID, copy.BudgetAmount, copy.CurrentAmount, copy.RemainingAmount, copy.BudgetSet });
        }
    }
}
