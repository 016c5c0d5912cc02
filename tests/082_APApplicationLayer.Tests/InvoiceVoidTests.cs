using System;
using System.Linq;
using Caliber.Exceptions;
using Xunit;

namespace APApplicationLayer.Tests
{
    /// <summary>Voiding an invoice (invoice entry's Void Invoice) whose payment came in through the API.</summary>
    public class InvoiceVoidTests : IClassFixture<LocalDatabase>
    {
        private readonly LocalDatabase _db;
        private readonly APInvoiceEntry _entry;

        public InvoiceVoidTests(LocalDatabase db)
        {
            _db = db;
            _entry = new APInvoiceEntry(LocalDatabase.ConnectionString, "http:////wsCaliber.asmx", (int)AlmeVo.Enums.ConnectionTypes.DirectOnly, 7, "ann", "pw", "Ann");
        }

        // Sample invoice BSE-1990 (Harbor View Rentals, Bright Spark Electric, 180), paid by check 2001, here imported through
        // the API: such a payment is voided with its invoice, so nothing stops the invoice's void.
        [Fact]
        public void InvoiceWithAnImportedPayment_CanBeVoided()
        {
            long invoiceID = 0; string msg = "";
            Assert.True(_db.Data.SelectScalarInteger("SELECT InvoiceID FROM Invoices WHERE InvoiceNumber = 'BSE-1990'", ref invoiceID, ref msg));
            Assert.True(_db.Data.ExecuteSQL("UPDATE Payments SET FromAPI = true WHERE ClientID = 2 AND CheckNumber = '2001'", ref msg), msg);

            var errors = _entry.ValidationErrors(_entry.GetInvoice((int)invoiceID), new DateTime(2026, 3, 1), ValidationErrorSeverity.Warning);

            Assert.DoesNotContain(errors, e => e.Severity == ValidationErrorSeverity.Critical);
        }
    }
}
