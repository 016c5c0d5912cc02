/*
 * Maps mailing-matrix rows between DataRows and stored-procedure parameters. MailingMatrixItem and
 * MailingMatrixSetting each build themselves from a DataRow and save one at a time through
 * SaveMailingMatrixSetting. MailingMatrixSettings sends a whole list of settings in one
 * table-valued call to SaveMailingMatrixSettings. Each save takes the current user's RefID from
 * the ConnectionParameters before it builds the parameters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.OleDb;
using AlmeVo;
using CaliberData;
using System.Data;

namespace CommonClasses
{
	/// <summary>
	/// One row of the mailing matrix as read from the database. The stored UserType integer is cast
	/// straight to the enum, so 0, 1 and 2 map to Contact, ClientContact and Vendor.
	/// </summary>
	public class MailingMatrixItem
	{
		public enum UserTypes
		{
			Contact,
			ClientContact,
			Vendor
		}
		private int UserRefID;
		public int MailingMatrixID { get; set; }
		public string Correspondence { get; set; }
		public UserTypes UserType { get; set; }
		public bool Fixed { get; set; }
		public int ClientID { get; set; }
		public MailingMatrixItem()
		{

		}
		/// <summary>
		/// Null columns fall back to 0 or empty through xNullFunctions. Each column named here must
		/// exist in the row's table, or the DataRow indexer throws.
		/// </summary>
		public MailingMatrixItem(DataRow dr)
		{
			this.MailingMatrixID = (int)xNullFunctions.iNull(dr["MailingMatrixID"], 0);
			this.Correspondence = xNullFunctions.sNull(dr["Correspondence"]);
			this.UserType = (UserTypes)xNullFunctions.iNull(dr["UserType"], 0);
			this.Fixed = (bool)xNullFunctions.bNull(dr["Fixed"], 0);
			this.ClientID = (int)xNullFunctions.iNull(dr["ClientID"], 0);
		}
		private OleDbParameter[] LoadDBParameters()
		{
			List<OleDbParameter> op = new List<OleDbParameter>
			{
				BuildParam.BuildParam(OleDbType.Integer, this.MailingMatrixID, "@MailingMatrixID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Boolean, false, "@Mail", ParameterDirection.Input, 50),
				BuildParam.BuildParam(OleDbType.Boolean, false, "@Email", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.UserType, "@UserType", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, -1, "@RefID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.UserRefID, "@UserID", ParameterDirection.Input, 0)
			};
			return op.ToArray();
		}
		/// <summary>
		/// Returns false with eMsg filled when the procedure reports failure or throws. An item
		/// whose MailingMatrixID is 0 or less takes its ID from the value of the last parameter
		/// after the call.
		/// </summary>
		public bool Save(ConnectionParameters cp, ref string eMsg)
		{
			eMsg = "";
			Data odata = new Data(cp);
			// Must come before LoadDBParameters, which sends this value as @UserID.
			this.UserRefID = cp.User.RefID;
			try
			{
				OleDbParameter[] _params = this.LoadDBParameters();

				bool _b = odata.ExecuteSP("SaveMailingMatrixSetting", ref _params, ref eMsg);
				if (!_b)
				{
					return false;
				}
				if (this.MailingMatrixID <= 0)
				{
					this.MailingMatrixID = (int)xNullFunctions.iNull(_params[_params.Length - 1].Value);
				}

				return true;
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
		}
	}

	/// <summary>
	/// Holds one recipient's mail and email choices for a correspondence. Two bit masks are decoded
	/// into which channels are offered and which are on by default.
	/// </summary>
	public class MailingMatrixSetting
	{
		private int UserRefID;
		private bool mEnableMail, mEnableEmail;
		private bool mDefaultMail, mDefaultEmail;
		public int MailingMatrixID { get; set; }
		public string Correspondence { get; set; }
		public bool Mail { get; set; }
		public bool Email { get; set; }
		public bool EnableMail
		{
			get { return this.mEnableMail; }
		}
		public bool EnableEmail
		{
			get { return this.mEnableEmail; }
		}
		public int EnabledBitMask { get; set; }
		public int DefaultBitMask { get; set; }
		public MailingMatrixItem.UserTypes UserType { get; set; }
		public int RefID { get; set; }
		public Enums.ObjectStates State { get; set; }
		public bool IsSet { get; set; }
		public MailingMatrixSetting()
		{
			this.State = Enums.ObjectStates.New;
		}
		/// <summary>
		/// Correspondence is optional, so result sets without that column still load. The other
		/// columns are required.
		/// </summary>
		public MailingMatrixSetting(DataRow dr)
		{
			this.MailingMatrixID = (int)xNullFunctions.iNull(dr["MailingMatrixID"], 0);
			if (dr.Table.Columns.Contains("Correspondence"))
			{
				this.Correspondence = xNullFunctions.sNull(dr["Correspondence"]);
			}
			this.Mail = (bool)xNullFunctions.bNull(dr["Mail"]);
			this.Email = (bool)xNullFunctions.bNull(dr["Email"]);
			this.EnabledBitMask = (int)xNullFunctions.iNull(dr["EnabledBitMask"], 0);
			this.DefaultBitMask = (int)xNullFunctions.iNull(dr["DefaultBitMask"], 0);
			this.UserType = (MailingMatrixItem.UserTypes)xNullFunctions.iNull(dr["UserType"], 0);
			this.RefID = (int)xNullFunctions.iNull(dr["RefID"], 0);
			this.IsSet = (bool)xNullFunctions.bNull(dr["IsSet"], 0);

			// Decodes EnabledBitMask by subtracting place values from the top: 4 is discarded, 2
			// enables email, and a remainder of exactly 1 enables mail. For 7, the value becomes
			// 3, email is enabled and 3 becomes 1, then mail is enabled. Afterwards the property
			// holds only that remainder.
			if (this.EnabledBitMask >= 4)
			{
				this.EnabledBitMask -= 4;
			}
			if (this.EnabledBitMask >= 2)
			{
				this.mEnableEmail = true;
				this.EnabledBitMask -= 2;
			}
			if (this.EnabledBitMask == 1)
			{
				this.mEnableMail = true;
			}

			// Default Settings
			if (this.DefaultBitMask >= 4)
			{
				this.DefaultBitMask -= 4;
			}
			// Same decoding for the defaults. For 6, the 4 is dropped, 2 turns on the email
			// default, and the remainder 0 leaves the mail default off.
			if (this.DefaultBitMask >= 2)
			{
				this.mDefaultEmail = true;
				this.DefaultBitMask -= 2;
			}
			if (this.DefaultBitMask == 1)
			{
				this.mDefaultMail = true;
			}

			// A channel stored as false on a row whose IsSet is false takes the decoded default. A
			// stored false is therefore kept only once IsSet is true.
			if (!this.Mail && !this.IsSet)
			{
				this.Mail = this.mDefaultMail;
			}
			if (!this.Email && !this.IsSet)
			{
				this.Email = this.mDefaultEmail;
			}
		}
		private OleDbParameter[] LoadDBParameters()
		{
			List<OleDbParameter> op = new List<OleDbParameter>
			{
				BuildParam.BuildParam(OleDbType.Integer, this.MailingMatrixID, "@MailingMatrixID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Boolean, this.Mail, "@Mail", ParameterDirection.Input, 50),
				BuildParam.BuildParam(OleDbType.Boolean, this.Email, "@Email", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, (int)this.UserType, "@UserType", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.RefID, "@RefID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.UserRefID, "@UserID", ParameterDirection.Input, 0)
			};
			return op.ToArray();
		}
		/// <summary>
		/// Saves one setting and passes back the procedure's success flag. Unlike
		/// MailingMatrixItem.Save, it reads no ID back.
		/// </summary>
		public bool Save(ConnectionParameters cp, ref string eMsg)
		{
			eMsg = "";
			Data odata = new Data(cp);
			this.UserRefID = cp.User.RefID;
			try
			{
				OleDbParameter[] _params = this.LoadDBParameters();

				return odata.ExecuteSP("SaveMailingMatrixSetting", ref _params, ref eMsg);
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
		}
	}

	public static class MailingMatrixSettings
	{
		public static bool BulkSave(ConnectionParameters cp, List<MailingMatrixSetting> settings, ref string errMsg)
		{
			Data ocdata = new Data(cp);

			// Construct Bulk Data SetTable in .Net
			Dictionary<string, DataTable> TableInputs = new Dictionary<string, DataTable>();
			DataTable tempDT = new DataTable("Settings");
			tempDT.Columns.Add("MailingMatrixID", typeof(int));
			tempDT.Columns.Add("Mail", typeof(bool));
			tempDT.Columns.Add("Email", typeof(bool));
			tempDT.Columns.Add("UserType", typeof(int));
			tempDT.Columns.Add("RefID", typeof(int));
			tempDT.Columns.Add("UserID", typeof(int));

			foreach (MailingMatrixSetting item in settings)
			{
				tempDT.Rows.Add(item.MailingMatrixID, item.Mail, item.Email, (int)item.UserType, item.RefID, cp.User.RefID);
			}

			TableInputs.Add("@settings", tempDT);
			OleDbParameter[] _params = new List<OleDbParameter>().ToArray();

			return ocdata.ExecuteSPWithTableInputs(TableInputs, ref _params, "[SaveMailingMatrixSettings]", ref errMsg);
		}
	}
}
