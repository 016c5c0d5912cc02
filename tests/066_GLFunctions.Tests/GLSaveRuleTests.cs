/*
 * Checks that the GL save functions refuse bad input. A record with transaction ID 0 makes the
 * save return false with a message, and linking a transaction to invoice 0 throws
 * ArgumentException.
 */
using System;
using APStatic.Enums;
using Caliber.GLModels;
using GLFunctions;
using Xunit;

namespace GLFunctions.Tests
{
    public class GLSaveRuleTests
    {
        // the program starts its logging before any data object is made
        public GLSaveRuleTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
        }

        /// <summary>
        /// Empty connection text is enough here, since both checks fail on their input before any
        /// data is read.
        /// </summary>
        static SaveFunctionsBusiness Save() => new SaveFunctionsBusiness("", 5, "Ann", "", 3, "ann", "");

        [Fact]
        public void RecordWithoutTransactionIsRefusedBeforeTheDatabase()
        {
            int id = 0;
            string msg = "";
            Assert.False(Save().SaveGLRecord(0, 1, 0, 7, DateTime.Today, APEnums.GLSources.AP, true, 10m, 0, "d", false, 0, "", false, ref id, ref msg));
            Assert.Equal("Transaction ID of 0 not allowed", msg);
        }

        [Theory]
        [InlineData(0)]
        public void TransactionIsLinkedOnlyToARealInvoice(int invoiceId)
        {
            var t = new GLTransaction(12) { InvoiceID = invoiceId };
            Assert.Throws<ArgumentException>(() => Save().LinkGLTransactionToInvoice(t, DateTime.Today));
        }
    }
}
