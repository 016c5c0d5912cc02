/*
 * Tests GL transaction validation, the choice of a transaction's source, and loading a stored GL
 * line from a DataRow. Line builds a minimal GLRecord from a debit flag, an amount and an account
 * ID. The validation theory varies the balance, the sign of a line and the presence of an account
 * one at a time.
 */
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
        /// <summary>
        /// Account 7 is the default valid account; passing 0 stands for a line with no account.
        /// </summary>
        static GLRecord Line(bool debit, decimal amount, int accountId = 7) =>
            new GLRecord { Debit = debit, Amount = amount, Account = new GLAccountDisplayObj { AccountID = accountId } };

        /// <summary>
        /// Worked case: debits 100 + 50 = 150 match the credit of 150, so it is valid. A credit of
        /// 140 leaves 10 unbalanced and fails.
        /// </summary>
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
            // A transaction with no lines falls back to General.
            Assert.Equal(APEnums.GLSources.General, new GLTransaction(1).GetGLSource());
            var t = new GLTransaction(1, Line(true, 5));
            // The source is set after construction, showing GetGLSource reads the first line when
            // asked.
            t.GLRecords[0].Source = APEnums.GLSources.AP;
            Assert.Equal(APEnums.GLSources.AP, t.GetGLSource());
        }

        [Fact]
        public void StoredLineWithEmptyCellsLoads()
        {
            var t = new DataTable();
            foreach (var c in new[] { "GLID", "ClientID", "TransactionID", "AccountID", "AccountName", "AccountNumber", "Debit", "Amount", "IsDeleted",
                "DateCreated", "PostingDate", "Source", "CostCenterID", "Description", "Reconciled", "ReconciledID", "CreatedBy", "LastModified",
                "ModifiedBy", "LongDescription" })
                t.Columns.Add(c, typeof(object));
            // Rows.Add fills only the first ten columns. CostCenterID, Reconciled and the rest
            // stay DBNull.
            var r = t.Rows.Add(5, 12, 40, 7, "Operating Cash", "1000", true, 25m, false, new DateTime(2024, 3, 1));
            r["Source"] = APEnums.GLSources.AP;

            var line = new GLRecord(r, new GLAccountDisplayObj());

            // The empty cost center reads as ID 0 and the empty Reconciled cell as false.
            Assert.Equal(new object[] { 5, 7, 25m, APEnums.GLSources.AP, 0, false }, new object[] { line.GLID, line.Account.AccountID, line.Amount, line.Source, line.CostCenterDisplay.CostCenterID, line.Reconciled });
        }

    }
}
