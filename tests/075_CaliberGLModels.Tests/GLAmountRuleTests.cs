using System;
using System.Data;
using Abstracts.GL;
using APStatic.Enums;
using Caliber.GLModels;
using Xunit;

namespace Caliber.GLModels.Tests
{
    public class GLAmountRuleTests
    {
        static GLRecord Line(bool debit, decimal amount, int accountId = 7) =>
            new GLRecord { Debit = debit, Amount = amount, Account = new GLAccountDisplayObj { AccountID = accountId } };

        [Theory]
        [InlineData(100, 50, 150, 7, true)]   // debits 100 + 50 against a credit of 150
        [InlineData(100, 50, 140, 7, false)]  // debits and credits differ
        [InlineData(100, -50, 50, 7, false)]  // balances, but a line is negative
        [InlineData(100, 50, 150, 0, false)]  // balances, but the credit has no account
        public void TransactionPostsOnlyWhenBalancedAndEveryLineIsValid(decimal d1, decimal d2, decimal credit, int creditAccount, bool valid)
        {
            var t = new GLTransaction(12, new GLRecordABS[] { Line(true, d1), Line(true, d2), Line(false, credit, creditAccount) });
            Assert.Equal(valid, t.Validate());
        }

        [Fact]
        public void SourceComesFromTheFirstLineOrIsGeneral()
        {
            Assert.Equal(APEnums.GLSources.General, new GLTransaction(1).GetGLSource());
            var t = new GLTransaction(1, Line(true, 5));
            t.GLRecords[0].Source = APEnums.GLSources.AP;
            Assert.Equal(APEnums.GLSources.AP, t.GetGLSource());
        }

        static DataTable Table()
        {
            var t = new DataTable();
            foreach (var c in "GLID ClientID TransactionID AccountID CostCenterID ReconciledID CreatedBy ModifiedBy Source".Split(' ')) t.Columns.Add(c, typeof(int));
            foreach (var c in "Debit IsDeleted Reconciled".Split(' ')) t.Columns.Add(c, typeof(bool));
            foreach (var c in "DateCreated PostingDate".Split(' ')) t.Columns.Add(c, typeof(DateTime));
            foreach (var c in "Description LongDescription AccountName AccountNumber".Split(' ')) t.Columns.Add(c, typeof(string));
            t.Columns.Add("Amount", typeof(decimal));
            t.Columns.Add("LastModified", typeof(object));
            return t;
        }

        [Fact]
        public void RecordIsReadFromItsRow()
        {
            var t = Table();
            t.Rows.Add(3, 4, 5, 6, 0, 0, 9, DBNull.Value, 1, true, false, false,
                new DateTime(2024, 1, 2), new DateTime(2024, 1, 3), "d", DBNull.Value, "Cash", "1000", 12.5m, DBNull.Value);
            var r = new GLRecord(t.Rows[0], new GLAccountDisplayObj());
            Assert.Equal(APEnums.GLSources.AP, r.Source);
            Assert.Equal(6, r.Account.AccountID);
            Assert.Equal("1000 - Cash", r.Account.DisplayName);
            Assert.Equal(12.5m, r.Amount);
            Assert.True(r.Debit);
            Assert.Equal(new DateTime(2024, 1, 2), r.CreatedDate);

            t.Columns.Remove("LongDescription");
            Assert.Throws<ArgumentException>(() => new GLRecord(t.Rows[0], new GLAccountDisplayObj()));
        }
    }
}
