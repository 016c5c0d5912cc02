/*
 * Checks that a reversal line item, which differs from the original only in the sign of Amount and
 * in tempindex, counts as equal to it. That equality lets the reversal be found in a hash set that
 * holds the original.
 */
using System.Collections.Generic;
using Abstracts.AP;
using APBusiness.Models;
using Xunit;

namespace APBusiness.Tests
{
    public class LineItemMatchingTests
    {
        [Fact]
        public void ALineItemIsFoundInASetByItsReversal()
        {
            var item = new APInvoiceLineItem { LineItemID = 7, InvoiceID = 3, ShortDesc = "Pool service", Amount = 125.50m, tempindex = 1 };
            var reversal = new APInvoiceLineItem { LineItemID = 7, InvoiceID = 3, ShortDesc = "Pool service", Amount = -125.50m, tempindex = 2 };
            Assert.Contains(reversal, new HashSet<APInvoiceLineItemAbs> { item });
        }
    }
}
