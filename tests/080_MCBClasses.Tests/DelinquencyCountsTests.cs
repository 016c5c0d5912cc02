using System.Data;
using MCBClasses;
using Xunit;

public class DelinquencyCountsTests
{
    // The corporate delinquency report shows the share of a client's owners who are delinquent,
    // as a percentage.
    [Theory]
    [InlineData(200, 10, 5.00)]
    [InlineData(3, 1, 33.33)]
    [InlineData(0, 0, 0.00)]
    public void DelinquentPercent_IsTheShareOfOwnersInDelinquency(int owners, int delinquent, double percent)
    {
        var t = new DataTable();
        t.Columns.Add("ClientID", typeof(int));
        t.Columns.Add("ClientName", typeof(string));
        t.Columns.Add("CurrentOwnerCount", typeof(int));
        t.Columns.Add("CurrentOwnersInDelinquencyCount", typeof(int));
        t.Rows.Add(7, "Oak HOA", owners, delinquent);

        Assert.Equal((decimal)percent, decimal.Round(new DelinquencyCounts(t.Rows[0]).DelinquentPercent, 2));
    }
}
