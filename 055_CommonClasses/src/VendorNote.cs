/*
 * Represents a note filed against a vendor that also carries a job rating and an admin rating. An
 * instance is either created blank in the New state or loaded from a data row in the NoChange
 * state. Save sends the fields to the SaveVendorNote stored procedure using parameters from
 * LoadDBParameters, then processes attachments, alerts and reminders in that order. Delete runs a
 * DeleteObject command instead. Both methods reuse the stored connection parameters and refresh
 * the user id from them first.
 */
#region

using LoggingService;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using CaliberData;
using Encryption = BinarySerializer.Encryption;
using AlmeVo;

#endregion

namespace CommonClasses
{
	public class VendorNote : Note
	{
		public int VendorID { get; set; }
		public bool IsJobRated { get; set; }
		public int JobRating { get; set; }
		public bool IsAdminRated { get; set; }
		public int AdminRating { get; set; }
		public int GroupID { get; set; }
		/// <summary>
		/// Job part shows JobRating if either flag is set, admin part only if IsAdminRated:
		/// job-rated 4 with no admin rating gives "4 / -", admin-only 3 gives "0 / 3" when
		/// JobRating is 0, neither gives "- / -".
		/// </summary>
		public string DisplayRating
		{
			get
			{
				string _result = "";
				if (IsJobRated || IsAdminRated)
					_result = JobRating.ToString() + " / ";
				else
					_result = "- / ";
				if (IsAdminRated)
					_result += AdminRating.ToString();
				else
					_result += "-";
				return _result;
			}
		}

		private int UserRefID;

		private ConnectionParameters cp;

		public VendorNote( ConnectionParameters _cp ) : base( _cp )
		{
			cp = _cp;
			UserRefID = cp.User.RefID;
			State = Enums.ObjectStates.New;
		}

		/// <summary>
		/// Every named column must exist in the row, because DataRow indexing throws on an unknown
		/// column; nulls are turned into defaults by the xNullFunctions helpers.
		/// </summary>
		public VendorNote( ConnectionParameters _cp, DataRow dr ) : base( _cp )
		{
			cp = _cp;
			UserRefID = cp.User.RefID;
			NoteID = (int)xNullFunctions.iNull(dr["VendorNoteID"]);
			VendorID = (int)xNullFunctions.iNull(dr["VendorID"]);
			RefType = Enums.ObjectTypes.Vendor;
			RefID = VendorID;
			CategoryID = (int)xNullFunctions.iNull(dr["CategoryID"]);
			Type = Enums.NoteTypes.Vendor;
			NoteText = xNullFunctions.sNull(dr["Note"]);
			NoteDate = (DateTime)xNullFunctions.dNull(dr["NoteDate"]);
			InternalViewOnly = (bool)xNullFunctions.bNull(dr["InternalViewOnly"]);
			BoardMembersOK = (bool)xNullFunctions.bNull(dr["BoardMembersOK"]);
			AlertID = (int)xNullFunctions.iNull(dr["AlertID"]);
			TaskID = (int)xNullFunctions.iNull(dr["TaskID"]);
			AuthorID = (int)xNullFunctions.iNull(dr["AuthorID"]);
			Author = xNullFunctions.sNull(dr["Author"]);
			Category = xNullFunctions.sNull(dr["Category"]);
			IsJobRated = (bool)xNullFunctions.bNull(dr["IsJobRated"]);
			IsAdminRated = (bool)xNullFunctions.bNull(dr["IsAdminRated"]);
			JobRating = (int)xNullFunctions.iNull(dr["JobRating"]);
			AdminRating = (int)xNullFunctions.iNull(dr["AdminRating"]);
			GroupID = (int)xNullFunctions.iNull(dr["GroupID"]);
			State = Enums.ObjectStates.NoChange;
		}

		private OleDbParameter[] LoadDBParameters()
		{
			OleDbParameter[] _params =
			{
				BuildParam.BuildParam( OleDbType.Integer, NoteID, "@NoteID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, VendorID, "@VendorID", ParameterDirection.Input ),

				BuildParam.BuildParam
					( OleDbType.LongVarChar, xNullFunctions.sNull( NoteText ), "@Note", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Date, NoteDate, "@NoteDate", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Boolean, InternalViewOnly, "@InternalViewOnly", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Boolean, BoardMembersOK, "@BoardMemberOK", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, AlertID, "@AlertID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, TaskID, "@TaskID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, CategoryID, "@CategoryID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, AuthorID, "@AuthorID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Boolean, IsJobRated, "@IsJobRated", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Boolean, IsAdminRated, "@IsAdminRated", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, JobRating, "@JobRating", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, AdminRating, "@AdminRating", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, GroupID, "@GroupID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, UserRefID, "@UserID", ParameterDirection.Input ),

				BuildParam.BuildParam( OleDbType.Integer, 0, "@NewID", ParameterDirection.Output )
			};

			return _params.ToArray();
		}

		public override bool Save( ref string eMsg, int _clientid = 0 )
		{
			eMsg = "";

			Data data = new Data( cp );

			UserRefID = cp.User.RefID;

			try
			{
				OleDbParameter[] _params = LoadDBParameters();
				// On success the @NewID output has been filled, and a note with NoteID of zero or
				// less takes its id from it.
				if( !data.ExecuteSP( "SaveVendorNote", ref _params, ref eMsg ) )
					return false;

				//add NoteID if new created
				if( NoteID <= 0 )
					NoteID = (int)xNullFunctions.iNull(_params[_params.Length - 1].Value);

				//Save Attachments
				List<Document> removeList = new List<Document>();
				// Failures are recorded instead of returning early, so every attachment is
				// attempted before Save reports false.
				bool docsOK = true;
				foreach( Document document in Documents )
				{
					if( document.State == Enums.ObjectStates.New || document.State == Enums.ObjectStates.Modified )
					{
						// Attachments are keyed to NoteID, so this must run after the id has been
						// read back for a new note.
						document.ItemID = NoteID;
						document.ItemType = Enums.ObjectTypes.VendorNote;
						if( !document.Save( cp, ref eMsg ) )
							docsOK = false;
						// This sets the note's own State, not the document's.
						State = Enums.ObjectStates.NoChange;
					}
					else if( document.State == Enums.ObjectStates.Deleted )
					{
						// An attachment whose delete fails keeps its Deleted state and stays in
						// Documents for a later Save.
						if( document.Delete( cp, ref eMsg ) )
							removeList.Add( document );
						else
							docsOK = false;
					}
				}
				// Removal waits for a second loop so Documents is not changed while it is being
				// enumerated.
				foreach( Document document in removeList )
				{
					Documents.Remove( document );
				}
				// Alerts and reminders are created only if every attachment succeeded; a reminder
				// also needs ReminderDate later than what dNull returns for null.
				if( !docsOK )
					return false;

				//Create Alerts
				if( !CreateAlert( _clientid, ref eMsg ) )
					return false;

				//Create Reminder
				if( Reminder && ReminderDate > (DateTime)xNullFunctions.dNull( null ) )
					if( !CreateReminder( ReminderDate, ref eMsg ) )
						return false;

				return true;
			}
			catch( Exception ex )
			{
				// Work already done before the exception, such as the stored procedure call or
				// saved attachments, is left in place.
				eMsg = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Leaves State and Documents untouched; only the database row is affected.
		/// </summary>
		public bool Delete( ref string eMsg )
		{
			eMsg = "";

			Data data = new Data( cp );

			UserRefID = cp.User.RefID;

			try
			{
				// Object type, note id and user id are passed positionally to DeleteObject, each
				// run through iNull.
				string sql = "EXEC DeleteObject " + xNullFunctions.iNull(Enums.ObjectTypes.VendorNote, 1) + ", " + xNullFunctions.iNull(NoteID, 1) +
							 ", " + xNullFunctions.iNull(UserRefID, 1);
				return data.ExecuteSQL( sql, ref eMsg );
			}
			catch( Exception ex )
			{
				eMsg = ex.Message;
				return false;
			}
		}
	}
}
