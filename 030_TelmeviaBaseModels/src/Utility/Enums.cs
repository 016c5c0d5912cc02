namespace Telmevia.Base.Utility {
	/// <summary>
	/// Enumerations the bank-account request screens store as plain integers.
	/// </summary>
	public static class Enums {
		/// <summary>
		/// The state of a request to open an account at the bank; a request is SUBMITTED once the bank
		/// has opened the account it asked for.
		/// </summary>
		public enum BankAccountRequestStatus {
			SUBMITTED
		}
	}
}
