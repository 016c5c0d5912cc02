/*
 * Declares the common shape of an MCB transaction: its dates, total, applied and open amounts,
 * payment type, reference and void state, linked AR transactions, and queries for reversal,
 * dispute and display. Members that have only a getter, such as PostingDate, RefNumber and
 * TransactionType, cannot be assigned through the interface.
 */
using Common_Objects;
using static AlmeVo.Enums;
using System;
using System.Collections.Generic;

namespace MCBClasses.MCBTransactions
{
    public interface IMcbTransaction
    {
        DateTime DateCreated { get; set; }
        string Description { get; }

        List<ARTransaction> ARTransactions { get; set; }
        int RefundInvoiceID { get; set; }
        decimal Amount { get; set; }
        decimal AppliedAmount { get; set; }
        decimal OpenAmount { get; set; }
        bool Refund { get; set; }
        DateTime PostingDate { get; }
        PaymentTypes PaymentType { get; set; }
        string RefNumber { get; }
        MCBTransactionType TransactionType { get; }
        bool IsTransactionVoided { get; }
        string VoidMessage { get; }
        string DescriptionDetails { get; }

        bool IsReversed();
        bool IsInDispute();
        bool ShowReversal();
        decimal FormattedAmount();
        string TransactionTypeDescription();
    }
}
