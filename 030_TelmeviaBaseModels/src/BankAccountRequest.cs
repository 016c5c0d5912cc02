using System;

namespace Telmevia.Base.Models {
	/// <summary>
	///  The BankAccountRequest class object contains the BankAccountRequest table rows associated with the
	///  Bank Account Request table
	///  table row
	/// </summary>
	public class BankAccountRequest {
		/// <summary>
		/// Fields of one bank account request row; Status and UserId are stored as plain integers.
		/// </summary>
		public int RequestId { get; set; }
		public int AccountId { get; set; }
		public DateTime SubmittedDate { get; set; }
		public string AccountNumber { get; set; }
		public int Status { get; set; }
		public int UserId { get; set; }
	}
}
