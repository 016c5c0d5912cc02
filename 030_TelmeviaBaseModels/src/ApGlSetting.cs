/*
 * Converts a string of '0'/'1' characters into six include flags and back again. The first five
 * positions are required. The sixth position is optional and sets the nullable invoice amount
 * flag, whose null state lets ToString reproduce the input's length.
 */
namespace Telmevia.Base.Models {
	/// <summary>
	///  The ApGlSetting class object contains the ApGlSetting table rows associated with the
	///  management company
	/// </summary>
	public class ApGlSetting {
		#region shared public members\

		public bool IncludePaymentString { get; set; }
		public bool IncludePayee { get; set; }
		public bool IncludeCheckNumber { get; set; }
		public bool IncludeInvoiceNumber { get; set; }
		public bool IncludeLineItemDescription { get; set; }
		public bool? IncludeInvoiceAmount { get; set; }

		#endregion


		/// <summary>
		/// Null or empty input throws ArgumentNullException, and input under five characters throws
		/// ArgumentException. A flag is true only for the character '1'. For example, "10110" sets
		/// payment string, check number and invoice number to true, and the other two to false.
		/// </summary>
		public ApGlSetting( string settings) {
			if( string.IsNullOrEmpty( settings))
				throw new System.ArgumentNullException();
			if( settings.Length < 5)
				throw new System.ArgumentException( "Settings must be at least five characters long.");
			if( settings.Substring( 0, 1) !=string.Empty)
				this.IncludePaymentString = settings.Substring( 0, 1) =="1";
			if( settings.Substring( 1, 1) != string.Empty)
				this.IncludePayee = settings.Substring( 1, 1) =="1";
			if( settings.Substring( 2, 1) != string.Empty)
				this.IncludeCheckNumber = settings.Substring( 2, 1) == "1";
			if( settings.Substring( 3, 1) != string.Empty)
				this.IncludeInvoiceNumber = settings.Substring( 3, 1) == "1";
			if( settings.Substring( 4, 1) != string.Empty)
				this.IncludeLineItemDescription = settings.Substring( 4, 1) == "1";
			// Characters after the sixth are ignored.
			if( settings.Length >=6 && settings.Substring( 5, 1) != string.Empty)
				this.IncludeInvoiceAmount = settings.Substring( 5, 1) == "1";
		}

		public override string ToString() {
			string setting = ( this.IncludePaymentString == true ? "1" : "0");
			setting += ( this.IncludePayee == true ? "1" : "0");
			setting += ( this.IncludeCheckNumber == true ? "1" : "0");
			setting += ( this.IncludeInvoiceNumber == true ? "1" : "0");
			setting += ( this.IncludeLineItemDescription == true ? "1" : "0");
			// Null means the source had no sixth character, so the output stays five characters
			// long.
			if( this.IncludeInvoiceAmount != null)
				setting += ( this.IncludeInvoiceAmount == true ? "1" : "0");

			return setting;
		}
	}
}
