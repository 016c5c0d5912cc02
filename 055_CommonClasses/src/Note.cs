/*
 * Holds a note attached to another object and persists it. Saving writes the note through
 * SaveNote, then saves or deletes its documents by their State, then raises an alert and an
 * optional reminder through EventFactory.Factory. The ConnectionParameters given to the
 * constructor are kept for every later database call, and each call first refreshes the user RefID
 * from them. Documents are read by NoteID, so a note needs a positive ID before its documents can
 * load. Copy, Clone and Duplicate differ in which IDs and states they carry over.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AlmeVo;
using CaliberData;
using System.Data.OleDb;
using System.Data;
using EventFactory;

namespace CommonClasses
{
	public class Note
	{
		private int _UserRefID;
		private ConnectionParameters _cp;
		/// <summary>
		/// Users and roles who receive the new-note alert; an entry in either list lets CreateAlert
		/// raise one.
		/// </summary>
		private List<int> _RoleIDs;
		private List<int> _UserIDs;
		/// <summary>
		/// A field, so a true value set by one CreateAlert call remains for later calls on the same
		/// note unless a client ID of 0 or less resets it.
		/// </summary>
		private bool _CreateAlert;
		private List<Document> _Documents;

		public int NoteID { get; set; }
		public Enums.ObjectTypes RefType { get; set; }
		public int RefID { get; set; }
		public int CategoryID { get; set; }
		public Enums.NoteTypes Type { get; set; }
		public string NoteText { get; set; }
		public DateTime NoteDate { get; set; }
		public bool InternalViewOnly { get; set; }
		public bool BoardMembersOK { get; set; }
		public int AlertID { get; set; }
		public int TaskID { get; set; }
		public int AuthorID { get; set; }
		public string Author { get; set; }
		public string ModifiedByName { get; set; }
		public string Category { get; set; }
		/// <summary>
		/// The getter queries the database only when the backing list is null. Both constructors
		/// start it as an empty list, so a load happens only after null is assigned.
		/// </summary>
		public List<Document> Documents
		{
			get
			{
				string _s = "";
				if (this._Documents == null)
				{
					this.LoadDocuments(ref _s);
				}
				return this._Documents;
			}
			set { this._Documents = value; }
		}
		public Enums.ObjectStates State { get; set; }
		public DateTime CreateDate { get; set; }
		public bool Recurring { get; set; }
		public string CreatedByName { get; set; }
		public string SendAlert { get; set; }
		public List<int> RoleIDs
		{
			get
			{
				if (this._RoleIDs == null)
				{
					this._RoleIDs = new List<int>();

				}
				return this._RoleIDs;
			}
			set { this._RoleIDs = value; }
		}
		public List<int> UserIDs
		{
			get
			{
				if (this._UserIDs == null)
				{
					this._UserIDs = new List<int>();
				}
				return this._UserIDs;
			}
			set { this._UserIDs = value; }
		}
		public bool Reminder { get; set; }
		public DateTime ReminderDate { get; set; }

		public bool UseAlertDate { get; set; }
		public DateTime AlertDate { get; set; }
		public bool EmailReviewers { get; set; }

		public bool EmailHomeowners { get; set; }
		/// <summary>
		/// Starts a new, unsaved note with the current local time as CreateDate.
		/// </summary>
		public Note(ConnectionParameters ocp)
		{
			this.InitializeObjects();
			this._cp = ocp;
			this._UserRefID = this._cp.User.RefID;
			this.State = Enums.ObjectStates.New;
			this.CreateDate = DateTime.Now;
		}
		/// <summary>
		/// Every column is optional, so partial result sets load and leave missing fields at their
		/// defaults. The Note column fills NoteText and DateCreated fills CreateDate. The note ends
		/// up marked NoChange.
		/// </summary>
		public Note(ConnectionParameters ocp, DataRow dr)
		{
			this.InitializeObjects();
			this._cp = ocp;
			this._UserRefID = this._cp.User.RefID;
			if (dr.Table.Columns.Contains("NoteID"))
			{
				this.NoteID = (int)xNullFunctions.iNull(dr["NoteID"], 0);
			}
			if (dr.Table.Columns.Contains("RefType"))
			{
				this.RefType = (Enums.ObjectTypes)xNullFunctions.iNull(dr["RefType"], 0);
			}
			if (dr.Table.Columns.Contains("RefID"))
			{
				this.RefID = (int)xNullFunctions.iNull(dr["RefID"], 0);
			}
			if (dr.Table.Columns.Contains("CategoryID"))
			{
				this.CategoryID = (int)xNullFunctions.iNull(dr["CategoryID"], 0);
			}
			if (dr.Table.Columns.Contains("Type"))
			{
				this.Type = (Enums.NoteTypes)xNullFunctions.iNull(dr["Type"], 0);
			}
			if (dr.Table.Columns.Contains("Note"))
			{
				this.NoteText = xNullFunctions.sNull(dr["Note"]);
			}
			if (dr.Table.Columns.Contains("NoteDate"))
			{
				this.NoteDate = (DateTime)xNullFunctions.dNull(dr["NoteDate"]);
			}
			if (dr.Table.Columns.Contains("InternalViewOnly"))
			{
				this.InternalViewOnly = (bool)xNullFunctions.bNull(dr["InternalViewOnly"]);
			}
			if (dr.Table.Columns.Contains("BoardMembersOK"))
			{
				this.BoardMembersOK = (bool)xNullFunctions.bNull(dr["BoardMembersOK"]);
			}
			if (dr.Table.Columns.Contains("AlertID"))
			{
				this.AlertID = (int)xNullFunctions.iNull(dr["AlertID"], 0);
			}
			if (dr.Table.Columns.Contains("TaskID"))
			{
				this.TaskID = (int)xNullFunctions.iNull(dr["TaskID"], 0);
			}
			if (dr.Table.Columns.Contains("AuthorID"))
			{
				this.AuthorID = (int)xNullFunctions.iNull(dr["AuthorID"], 0);
			}
			if (dr.Table.Columns.Contains("Author"))
			{
				this.Author = xNullFunctions.sNull(dr["Author"], 0);
			}
			if (dr.Table.Columns.Contains("ModifiedByName"))
			{
				this.ModifiedByName = xNullFunctions.sNull(dr["ModifiedByName"]);
			}
			if (dr.Table.Columns.Contains("Category"))
			{
				this.Category = xNullFunctions.sNull(dr["Category"]);
			}
			if (dr.Table.Columns.Contains("DateCreated"))
			{
				this.CreateDate = (DateTime)xNullFunctions.dNull(dr["DateCreated"]);
			}
			if (dr.Table.Columns.Contains("Recurring"))
			{
				this.Recurring = (bool)xNullFunctions.bNull(dr["Recurring"]);
			}
			if (dr.Table.Columns.Contains("CreatedByName"))
			{
				this.CreatedByName = xNullFunctions.sNull(dr["CreatedByName"]);
			}
			this.State = Enums.ObjectStates.NoChange;
		}

		private void InitializeObjects()
		{
			this._Documents = new List<Document>();
			this._RoleIDs = new List<int>();
			this._UserIDs = new List<int>();
		}
		private OleDbParameter[] LoadDBParameters()
		{
			List<OleDbParameter> op = new List<OleDbParameter>
			{
				BuildParam.BuildParam(OleDbType.Integer, this.NoteID, "@NoteID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.RefType, "@RefType", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.RefID, "@RefID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.Type, "@Type", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.LongVarChar,xNullFunctions.sNull(this.NoteText), "@Note", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Date, this.NoteDate, "@NoteDate", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Boolean, this.InternalViewOnly, "@InternalViewOnly", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Boolean, this.BoardMembersOK, "@BoardMembersOK", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.AlertID, "@AlertID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.TaskID, "@TaskID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.CategoryID, "@CategoryID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this.AuthorID, "@AuthorID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.ModifiedByName), "@ModifiedByName", ParameterDirection.Input, 100),
				BuildParam.BuildParam(OleDbType.Boolean, this.Recurring, "@Recurring", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this._UserRefID, "@UserID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
			};
			return op.ToArray();
		}

		/// <summary>
		/// Only the text and the acting user are sent, so other changes on the object are not
		/// written by UpdateNote.
		/// </summary>
		private OleDbParameter[] LoadUpdateDBParameters()
		{
			List<OleDbParameter> op = new List<OleDbParameter>
			{
				BuildParam.BuildParam(OleDbType.Integer, this.NoteID, "@NoteID", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.LongVarChar,xNullFunctions.sNull(this.NoteText), "@Note", ParameterDirection.Input, 0),
				BuildParam.BuildParam(OleDbType.Integer, this._UserRefID, "@UserID", ParameterDirection.Input, 0)
			};
			return op.ToArray();
		}

		/// <summary>
		/// Stops at the first failure of SaveNote, CreateAlert or CreateReminder and returns false
		/// with eMsg set. The returned ID is taken only for a new note (NoteID 0 or less). It must
		/// be set before SaveDocuments, which points documents at it. With the default _clientid of
		/// 0, no alert is raised.
		/// </summary>
		public virtual bool Save(ref string eMsg, int _clientid = 0)
		{
			eMsg = "";
			Data odata = new Data(this._cp);
			this._UserRefID = this._cp.User.RefID;
			try
			{
				OleDbParameter[] _params = this.LoadDBParameters();

				bool _b = odata.ExecuteSP("SaveNote", ref _params, ref eMsg);
				if (!_b)
				{
					return false;
				}
				if (this.NoteID <= 0)
				{
					this.NoteID = (int)xNullFunctions.iNull(_params[_params.Length - 1].Value);
				}

				this.SaveDocuments(ref eMsg);
				if (!this.CreateAlert(_clientid, ref eMsg))
				{
					return false;
				}
				// A reminder is raised only when Reminder is on and ReminderDate is later than
				// what dNull returns for null.
				if (this.Reminder && this.ReminderDate > (DateTime)xNullFunctions.dNull(null))
				{
					if (!this.CreateReminder(this.ReminderDate, ref eMsg))
					{
						return false;
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// New and Modified documents are pointed at this note and saved. Deleted ones are deleted,
		/// then removed in a second loop, because changing the list inside the first foreach would
		/// break its enumerator.
		/// </summary>
		private void SaveDocuments(ref string eMsg)
		{
			List<Document> RemoveDocs = new List<Document>();
			foreach (Document item in Documents)
			{
				switch (item.State)
				{
					case Enums.ObjectStates.New:
					case Enums.ObjectStates.Modified:
						item.ItemID = this.NoteID;
						item.ItemType = Enums.ObjectTypes.Note;
						item.Save(this._cp, ref eMsg);
						this.State = Enums.ObjectStates.NoChange;
						break;
					case Enums.ObjectStates.Deleted:
						item.Delete(this._cp, ref eMsg);
						RemoveDocs.Add(item);
						break;
					default:
						break;
				}
			}
			foreach (Document item in RemoveDocs)
			{
				Documents.Remove(item);
			}
		}

		/// <summary>
		/// Raises an alert only when there is at least one user or role ID and _clientid is
		/// positive. For UserIDs [5] with _clientid 0, nothing is raised and true is returned. An
		/// exception from the factory gives false with an "Alert failed:" message.
		/// </summary>
		public bool CreateAlert(int _clientid, ref string eMsg)
		{
			try
			{
				if (this._UserIDs == null)
				{
					this._UserIDs = new List<int>();
				}
				if (this._RoleIDs == null)
				{
					this._RoleIDs = new List<int>();
				}

				if (this._UserIDs.Count > 0)
				{
					this._CreateAlert = true;
				}
				if (this._RoleIDs.Count > 0)
				{
					this._CreateAlert = true;
				}
				if (_clientid <= 0)
				{
					this._CreateAlert = false;
				}


				if (this._CreateAlert)
				{
					Factory.RaiseNewNoteAlert((int)this.RefType, this.RefID, this._UserIDs, this._RoleIDs, _clientid, this.NoteID,
						this.UseAlertDate, this.AlertDate);
				}
			}
			catch (Exception ex)
			{
				eMsg = "Alert failed: " + ex.Message;
				return false;
			}
			return true;
		}
		/// <summary>
		/// Passes an empty string and rDate to the factory. Any exception gives false with its
		/// message in eMsg.
		/// </summary>
		public bool CreateReminder(DateTime rDate, ref string eMsg)
		{
			try
			{
				Factory.RaiseNewReminderAlert((int)this.RefType, this.RefID, "", rDate, this.NoteID);
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
			return true;
		}
		/// <summary>
		/// The command is built only from integers: the Note object type, NoteID and the user
		/// RefID.
		/// </summary>
		public bool Delete(ref string eMsg)
		{
			eMsg = "";
			Data odata = new Data(this._cp);
			this._UserRefID = this._cp.User.RefID;
			try
			{
				string _sSQL = "EXEC DeleteObject " + (int)Enums.ObjectTypes.Note + ", " + this.NoteID + ", " + this._UserRefID;
				return odata.ExecuteSQL(_sSQL, ref eMsg);
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
		}

		public bool UpdateNote(ref string eMsg)
		{
			eMsg = "";
			Data odata = new Data(this._cp);
			this._UserRefID = this._cp.User.RefID;
			try
			{
				OleDbParameter[] _params = this.LoadUpdateDBParameters();
				bool _b = odata.ExecuteSP("UpdateNoteText", ref _params, ref eMsg);

				return _b;
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Makes a new, unsaved note. NoteID, RefID, Author, ModifiedByName and Recurring are not
		/// carried over, and AlertID and TaskID are reset to 0. Each document copy is marked New so
		/// that a later Save inserts it. Reading this.Documents may load them first.
		/// </summary>
		public Note Copy()
		{
			Note item = new Note(this._cp)
			{
				RefType = this.RefType,
				CategoryID = this.CategoryID,
				Type = this.Type,
				NoteText = this.NoteText,
				NoteDate = this.NoteDate,
				InternalViewOnly = this.InternalViewOnly,
				BoardMembersOK = this.BoardMembersOK,
				AlertID = 0,
				TaskID = 0,
				AuthorID = this.AuthorID,
				Category = this.Category,
				CreateDate = this.CreateDate
			};
			foreach (Document doc in this.Documents)
			{
				Document newdoc = doc.Copy();
				newdoc.State = Enums.ObjectStates.New;
				item.Documents.Add(newdoc);
			}
			return item;
		}

		/// <summary>
		/// Also copies NoteID, RefID and State, so the clone refers to the same stored note.
		/// Documents go through Document.Clone and are not re-marked New.
		/// </summary>
		public Note Clone()
		{
			Note item = new Note(this._cp)
			{
				RefType = this.RefType,
				CategoryID = this.CategoryID,
				Type = this.Type,
				NoteText = this.NoteText,
				NoteDate = this.NoteDate,
				InternalViewOnly = this.InternalViewOnly,
				BoardMembersOK = this.BoardMembersOK,
				AlertID = this.AlertID,
				TaskID = this.TaskID,
				AuthorID = this.AuthorID,
				Author = this.Author,
				Category = this.Category,
				CreateDate = this.CreateDate,
				State = this.State,
				NoteID = this.NoteID,
				RefID = this.RefID,
				ModifiedByName = this.ModifiedByName,
				Recurring = this.Recurring
			};
			foreach (Document doc in this.Documents)
			{
				Document newdoc = doc.Clone();
				item.Documents.Add(newdoc);
			}
			return item;
		}

		/// <summary>
		/// Creates and saves a note under _reftype and _refid with this note's content, keeping
		/// AlertID and TaskID, unlike Copy. Its NoteID starts at 0, so Save inserts it and stores
		/// the new ID on _newnote. Save gets no client ID here, so no alert is raised.
		/// </summary>
		public bool Duplicate(Enums.ObjectTypes _reftype, int _refid, ref Note _newnote, ref string eMsg)
		{
			eMsg = "";
			Data odata = new Data(this._cp);
			this._UserRefID = this._cp.User.RefID;
			try
			{
				_newnote = new Note(this._cp)
				{
					AlertID = this.AlertID,
					Author = this.Author,
					AuthorID = this.AuthorID,
					BoardMembersOK = this.BoardMembersOK,
					Category = this.Category,
					CategoryID = this.CategoryID,
					CreateDate = this.CreateDate,
					CreatedByName = this.CreatedByName,
					InternalViewOnly = this.InternalViewOnly,
					ModifiedByName = this.ModifiedByName,
					NoteText = this.NoteText,
					NoteDate = this.NoteDate,
					Recurring = this.Recurring,
					RefID = _refid,
					RefType = _reftype,
					TaskID = this.TaskID,
					Type = this.Type
				};
				bool _b = _newnote.Save(ref eMsg);
				if (!_b)
				{
					return false;
				}
				// The Documents getter never returns null, so this always reloads the source
				// note's documents, which the caller then duplicates onto the new note.
				if (this.Documents != null)
				{
					return this.LoadDocuments(ref eMsg);
				}

				return true;
			}
			catch (Exception ex)
			{
				eMsg = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Documents load under the VendorNote object type when the runtime class is named
		/// VendorNote, otherwise under Note.
		/// </summary>
		public bool LoadDocuments(ref string eMsg)
		{
			eMsg = "";
			Data odata = new Data(this._cp);
			this._UserRefID = this._cp.User.RefID;
			string _sSQL = "";
			DataSet ds = new DataSet();
			Enums.ObjectTypes _refType = Enums.ObjectTypes.Note;
			try
			{
				// Assigned through the property setter, so the getter sees a non-null list and
				// does not reload while rows are added below.
				this.Documents = new List<Document>();
				try
				{
					if ((this.GetType().Name == "VendorNote"))
					{
						_refType = Enums.ObjectTypes.VendorNote;
					}
				}
				catch (Exception)
				{

				}
				// An unsaved note (NoteID 0) gets an empty list without a query. A failed fill
				// leaves the list empty and returns false.
				if (this.NoteID > 0)
				{
					// Only integers are concatenated: the object type and NoteID.
					_sSQL = "EXEC LoadDocuments " + (int)_refType + ", " + this.NoteID.ToString();
					if (odata.SelectFill(_sSQL, "Docs", ref ds, ref eMsg))
					{
						foreach (DataRow dr in ds.Tables["Docs"].Rows)
						{
							Documents.Add(new Document(dr));
						}
					}
					else
					{
						return false;
					}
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
}
