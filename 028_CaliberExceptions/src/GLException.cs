/*
 * Reports an invalid general-ledger transaction and can keep the offending transaction on the
 * exception. When a transaction is given without a message, a static helper runs inside the
 * constructor initializer to build a multi-line text: a header, the transaction's TCID, then for
 * each GL record its source, optional description, debit, client, amount, account ID, creator and
 * creation date.
 */
using System;
using System.Text;
using Abstracts.GL;

namespace Caliber.Exceptions
{
	public class GLException : System.Exception
	{
		/// <summary>
		/// Null when the exception is built through a constructor that takes no transaction.
		/// </summary>
		public GLTransactionABS Transaction { get; private set; }

		public GLException()
		{
		}

		public GLException(string message)
			: base(message)
		{
		}

		public GLException(string message, Exception inner)
			: base(message, inner)
		{
		}

		public GLException(GLTransactionABS oTransaction)
			: base(TransactionErrorMessage(oTransaction))
		{
			Transaction = oTransaction;
		}

		public GLException(string message, GLTransactionABS oTransaction)
			: base(message)
		{
			Transaction = oTransaction;
		}

		public GLException(GLTransactionABS oTransaction, Exception inner)
			: base(TransactionErrorMessage(oTransaction), inner)
		{
			Transaction = oTransaction;
		}

		/// <summary>
		/// Runs before the base constructor, so oTransaction must be non-null; it is dereferenced
		/// for TCID before any check.
		/// </summary>
		private static string TransactionErrorMessage(GLTransactionABS oTransaction)
		{
			var oBuilder = new StringBuilder();
			oBuilder.Append("Invalid GL Transaction");
			oBuilder.AppendFormat("\nTCID: {0}", oTransaction.TCID);
			// With a null or empty record list the message holds only the header and TCID lines.
			if (oTransaction.GLRecords != null && oTransaction.GLRecords.Count > 0)
			{
				foreach (GLRecordABS record in oTransaction.GLRecords)
				{
					oBuilder.AppendFormat("\nSource: {0}", record.Source);
					if (!string.IsNullOrEmpty(record.Description))
					{
						oBuilder.AppendFormat("\nDescription: {0}", record.Description);
					}
					oBuilder.AppendFormat("\nDebit: {0}", record.Debit);
					oBuilder.AppendFormat("\nClientID: {0}", record.ClientID);
					oBuilder.AppendFormat("\nAmount: {0}", record.Amount);
					// A record without an account still gets an AccountID line, stating that the
					// account is null.
					if (record.Account != null)
					{
						oBuilder.AppendFormat("\nAccountID: {0}", record.Account.AccountID);
					}
					else
					{
						oBuilder.Append("\nAccountID: Account is null");
					}
					oBuilder.AppendFormat("\nCreatedBy: {0}\nCreatedDate: {1}", record.CreatedBy, record.CreatedDate);
				}
			}
			return oBuilder.ToString();
		}
	}
}
