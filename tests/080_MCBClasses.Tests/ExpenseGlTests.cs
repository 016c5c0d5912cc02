using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using MCBClasses.BillingImport;
using Xunit;

public class ExpenseGlTests
{
    // A row whose Client Expense GL Account is not one of the client's eligible accounts is reported:
    // with the issue the import recorded on it, or else as having no valid account. Columns the file
    // lacks, and empty text, read as "".
    [Fact]
    public void UnresolvedRows_CarryTheRecordedIssueOrNoValidAccount()
    {
        var t = new DataTable();
        t.Columns.Add("ClientID", typeof(int));
        t.Columns.Add("Name", typeof(string));
        t.Columns.Add("Amount", typeof(decimal));
        t.Columns.Add("GL", typeof(int));
        t.Columns.Add("Issue", typeof(int));
        t.Rows.Add(7, "Oak HOA", 12.5m, DBNull.Value, (int)ExpenseGlIssue.BillingMatrixItemDeleted);
        t.Rows.Add(8, DBNull.Value, DBNull.Value, 44, 0);

        var validator = new ExpenseGlValidator(null);
        validator.LoadEligibleAccounts(new List<int>());
        var found = validator.FindUnresolvedRows(t.Rows.Cast<DataRow>(), new ExpenseGlRowColumns
        {
            ClientIdColumn = "ClientID", ClientNameColumn = "Name", AmountColumn = "Amount",
            ExpenseGlAccountColumn = "GL", LinkIssueColumn = "Issue", DescriptionColumn = "Description"
        });

        Assert.Equal(new[] { ExpenseGlIssue.BillingMatrixItemDeleted, ExpenseGlIssue.NoValidExpenseGlAccount }, found.Select(f => f.Issue).ToArray());
        Assert.Equal(new object[] { 7, "Oak HOA", 12.5m, "", 8, "", 0m }, new object[] { found[0].ClientId, found[0].ClientName, found[0].Amount, found[0].Description, found[1].ClientId, found[1].ClientName, found[1].Amount });
        Assert.StartsWith("The Billing Matrix Item selected for this client no longer exists", found[0].Reason);
    }
}
