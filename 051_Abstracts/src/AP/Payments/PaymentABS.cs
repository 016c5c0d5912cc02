/*
 * Abstract, serializable base for an accounts-payable payment record, carrying the payee,
 * accounts, check numbering, amount, status flags and linked invoice lists. It leaves cloning to
 * subclasses through ICloneable. Its only behavior is DoCheckNumbersMatch, which compares the
 * check number with the posted one.
 */
#region Using Directives

using System;
using System.Collections.Generic;

using AlmeVo;
using static AlmeVo.Enums;

using Abstracts.General;

#endregion

namespace Abstracts.AP.Payments;

[Serializable()]
public abstract class PaymentABS : ICloneable
{
	/// <summary>
	/// Clone is abstract, so each subclass decides how far its copy reaches into the lists and
	/// image byte arrays.
	/// </summary>
	public abstract object Clone();

        public int PaymentID
        { get; set; }

        public int ClientID
        { get; set; }

		public AccountDisplayObjABS APAccount
		{ get; set; }

		public AccountDisplayObjABS PaymentGLAccount
		{ get; set; }
               
        public APPayeeAbs Payee
        { get; set; }
               
        public int CheckNumberSeries
        { get; set; }
           
        public int CheckNumber
        { get; set; }
               
        public DateTime PaymentDate
        { get; set; }

        /// <summary>
        /// Amount starts at zero and strings start empty, but Payee, the accounts, PaymentCC and
        /// both byte arrays start null until set.
        /// </summary>
        public decimal Amount
        { get; set; } = 0.00m;

        public bool Printed
        { get; set; }
               
        public int GLTransactionID
        { get; set; }

        public string Memo
        { get; set; } = "";

		public AccountingBasis APBasis
		{ get; set; }

        public byte[] CheckImage
        { get; set; }
               
        public byte[] StubImage
        { get; set; }

        public bool Voided
        { get; set; }
               
        public int VoidGLTransactionID
        { get; set; }

        public int BatchID
        { get; set; }

        public string PayeeAddress
        { get; set; } = "";

		public CostCenterDisplayObjABS PaymentCC
		{ get; set; }

		public bool CentralDisburmentApplied
		{ get; set; }

        public bool FromAPI
        { get; set; }

        public PaymentTypes PaymentType
        { get; set; }

        public bool AcceptedAPI
        { get; set; }

        public int ACHBatchID
        { get; set; }

        public bool ACHCommitted
        { get; set; }

        /// <summary>
        /// Invoices and AppliedPayments start as empty lists. Payments and CDInvoices have no
        /// initializer and stay null until assigned, so only those two need a null check before
        /// use.
        /// </summary>
        public List<APInvoiceAbs> Invoices
        { get; set; } = new();

        public List<AppliedPaymentAPRecordABS> AppliedPayments
        { get; set; } = new();

        public bool QUAVENOPosPay
        { get; set; }

        public bool QUAVENOPosPayVoid
        { get; set; }

        public bool StopPayment
        { get; set; }
               
        public DateTime StopPaymentDate
        { get; set; }
               
        public int StopPaymentBy
        { get; set; }
               
        public string StopPaymentReason
        { get; set; } = "";

        public bool SubmittedMutualpay
        { get; set; }

		public bool IsDeleted
		{ get; set; }

        public List<PaymentABS> Payments
        { get; set; }

		public List<APCentralDisbursementInvoiceABS> CDInvoices
		{ get; set; }

        public int PostedCheckNumber
        { get; set; }

        /// <summary>
        /// True only when the two ints are equal. For example, 1001 against 1001 gives true, while
        /// an unset PostedCheckNumber of 0 against 1001 gives false.
        /// </summary>
        public bool DoCheckNumbersMatch()
        {
           return CheckNumber == PostedCheckNumber;
        }
}
