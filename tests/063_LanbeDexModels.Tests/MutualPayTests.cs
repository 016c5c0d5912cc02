/*
 * Exercises the bank client against a local HTTP host that returns canned replies and records each
 * request. The tests cover fetching a batch of lockbox postings, failed lookups, account-transfer
 * failures, stop-payment checks, and building query strings.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using LanbeDex;
using LanbeDex.Helpers;
using LanbeDex.Models;
using Newtonsoft.Json.Linq;
using Tests;
using Xunit;

public class MutualPayTests
{
    /// <summary>
    /// Three postings: two on lockbox LB1 (serials 1001 and 1003) and one on LB2 with a non-numeric
    /// sequence. Only the first posting carries a customer account number.
    /// </summary>
    private const string Postings = "{\"content\":[" +
        "{\"hoaCouponId\":\"LB1\",\"serial\":\"1001\",\"sequence\":\"42\",\"customerAccountNumber\":\"U-7\",\"amount\":125.5,\"dateReceived\":\"2024-03-05T00:00:00\"}," +
        "{\"hoaCouponId\":\"LB2\",\"serial\":\"1002\",\"sequence\":\"A12\",\"amount\":9,\"dateReceived\":\"2024-03-05T00:00:00\"}," +
        "{\"hoaCouponId\":\"LB1\",\"serial\":\"1003\",\"sequence\":\"43\",\"amount\":1,\"dateReceived\":\"2024-03-05T00:00:00\"}]}";

    [Fact]
    public void Batch_holds_the_postings_of_the_asked_lockboxes()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, Postings)))
        {
            // Only LB1 is asked for, so 1001 and 1003 are kept and 1002 is left out.
            var batch = new MutualPay(host.Url, "cid", "sec").GetBankBatch("PMC", new DateTime(2024, 3, 5), new List<string> { "LB1" }, 3);

            var records = batch.LockboxTransactions;
            Assert.Equal(new[] { "1001", "1003" }, records.Select(r => r.RefNumber));
            // The serial becomes RefNumber, customerAccountNumber the unit account, and the amount
            // a decimal. The numeric sequence 42 becomes both the bank primary key and the
            // external ID.
            Assert.Equal(new object[] { "U-7", 125.5m, 42L, 42L, "LB1" }, new object[] { records[0].UnitAccountNumber, records[0].ItemAmount, records[0].BankPrimaryKey, records[0].ExternalId, records[0].LockboxCode });
            var r0 = host.Requests.Single();
            // One POST is made, with the client ID in a client_id header and the date (without
            // time) and the PMC coupon in the JSON body.
            Assert.Equal("POST /ar-postings", r0.Method + " " + r0.Path);
            Assert.Equal("cid", r0.Headers["client_id"]);
            var body = JObject.Parse(r0.Body);
            Assert.Equal("2024-03-05", (string)body["fromDate"]);
            Assert.Equal("PMC", (string)body["pmcCouponId"]);
        }
    }

    [Theory]
    [InlineData(400, "{}", 0)]       // bad request means no postings
    [InlineData(500, "{}", -1)]      // anything else is an error
    public void Failed_posting_lookup(int status, string body, int count)
    {
        using (var host = new LocalHost(r => LocalHost.Reply(status, body)))
        {
            var bank = new MutualPay(host.Url, "cid", "sec");
            // This overload takes no lockbox list.
            if (count < 0) Assert.ThrowsAny<Exception>(() => bank.GetBankBatch("PMC", DateTime.Today, 3));
            else Assert.Empty(bank.GetBankBatch("PMC", DateTime.Today, 3).LockboxTransactions);
        }
    }

    [Theory]
    [InlineData("{\"code\":\"E1\",\"errorMessage\":\"Insufficient funds\"}", "Insufficient funds")]
    [InlineData("{\"errorDescription\":\"Bad account\"}", "Bad account")]
    [InlineData("<html>down</html>", "<html>down</html>")]
    public void Transfer_failure_message_comes_from_the_reply(string reply, string message)
    {
        using (var host = new LocalHost(r => LocalHost.Reply(400, reply)))
        {
            var result = new MutualPay(host.Url, "cid", "sec").PostAccountTransfer(new PostAccountTransferRequest { FromBankAccountNumber = "11", ToBankAccountNumber = "22", Amount = "5.00" });

            // The message is errorMessage or errorDescription when the reply is JSON holding one
            // of them; otherwise it is the raw reply text.
            Assert.False(result.Success);
            Assert.Equal(message, result.Message);
            // The transfer fields travel in the query string, in the order from, to, amount.
            Assert.Equal("/bankAccounts/accountTransfer?fromBankAccountNumber=11&toBankAccountNumber=22&amount=5.00", host.Requests.Single().Path);
        }
    }

    [Theory]
    [InlineData("XX", 10.0, "Account type (XX) is invalid.")]
    [InlineData("DD", 0.0, "Check must be greater than zero.")]
    public void Stop_payment_is_checked_before_it_is_sent(string accountType, double amount, string reason)
    {
        // Validation fails before any request, and the reason comes back as the inner exception of
        // a general stop-payment error.
        var ex = Assert.Throws<Exception>(() => new MutualPay("http://localhost/", "cid", "sec")
            .StopPayment("PMC", "HOA", accountType, amount, "123", new DateTime(2024, 3, 5), "1001", "Payee"));

        Assert.StartsWith("An error occurred while posting the stop payment.", ex.Message);
        Assert.StartsWith(reason, ex.InnerException.Message);
    }

    [Fact]
    public void Query_string_escapes_values_and_extends_a_query_already_in_the_url()
    {
        var url = new StringBuilder("http://localhost/bankAccounts/accountTransfer?page=2");
        // The builder is extended in place: since it already holds a query, fields are joined with
        // &, unset fields are skipped, a space becomes %20 and & becomes %26.
        new HttpHelper().BuildQueryString(url, new PostAccountTransferRequest { Amount = "5.00", Memo = "Rent & fees" });

        Assert.Equal("http://localhost/bankAccounts/accountTransfer?page=2&amount=5.00&memo=Rent%20%26%20fees", url.ToString());
    }
}
