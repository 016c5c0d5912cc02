/*
 * Sets the charge form's three input boxes through its private TextEdit fields and reads back the
 * total it shows, with no explicit recalculate call, so the form updates the total as the text
 * changes.
 */
using System.Reflection;
using CalveNix;
using DevExpress.XtraEditors;
using Xunit;

public class ChargeTests
{
    static TextEdit Field(object form, string name) =>
        (TextEdit)form.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);

    // A per-item charge bills the items above the floor only; text that doesn't read as a number gives 0.00.
    [Theory]
    [InlineData("2.50", "10", "4", "15.00")]
    [InlineData("2.50", "3", "4", "0.00")]
    [InlineData("2.50", "", "4", "0.00")]
    public void PerItemChargeTotal(string per, string count, string floor, string expected)
    {
        if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        var usr = new SharedObjects.Usr();
        var dt = new CaliberData.Data("", "", AlmeVo.Enums.ConnectionTypes.DirectOnly, usr);
        using (var form = new frmMCBCreateCharge(dt, usr))
        {
            Field(form, "txtAmountPer").Text = per;
            Field(form, "txtItemCount").Text = count;
            Field(form, "txtFloor").Text = floor;
            // First row: (10 - 4) × 2.50 = 15.00. In the second row the count of 3 is under the
            // floor of 4, and the total is 0.00 rather than a negative charge.
            Assert.Equal(expected, Field(form, "txtCalculatedTotal").Text);
        }
    }
}
