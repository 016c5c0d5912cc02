/*
 * Holds one note record in memory: its identity, the object it is attached to through RefType and
 * RefID, its category and type, its text, two visibility flags, linked alert and task ids, and who
 * created and last changed it. A Note is either built empty and filled through its setters, or
 * filled in one pass from a DataRow, with each column passed through an xNullFunctions helper and
 * then cast to the property's type. Each of the three dates has a companion read-only string
 * property that formats it for display.
 */
using System;
using System.Data;
using AlmeVo;

namespace NotesClasses
{
    public class Note
    {
        /// <summary>
        /// Starts at 0, so a note made with the parameterless constructor has ID 0 until it is set.
        /// </summary>
        private int mNoteID = 0;
        public int NoteID
        {
            get { return this.mNoteID; }
            set { this.mNoteID = value; }
        }

        private AlmeVo.Enums.ObjectTypes mRefType;
        public AlmeVo.Enums.ObjectTypes RefType
        {
            get { return this.mRefType; }
            set { this.mRefType = value; }
        }

        private int mRefID = 0;
        public int RefID
        {
            get { return this.mRefID; }
            set { this.mRefID = value; }
        }

        private int mCategoryID = 0;
        public int CategoryID
        {
            get { return this.mCategoryID; }
            set { this.mCategoryID = value; }
        }

        private AlmeVo.Enums.NoteTypes mType;
        public AlmeVo.Enums.NoteTypes Type
        {
            get { return this.mType; }
            set { this.mType = value; }
        }
        private string mNoteText = "";
        public string NoteText
        {
            get { return this.mNoteText; }
            set { this.mNoteText = value; }
        }

        /// <summary>
        /// New notes start with InternalViewOnly true and BoardMembersOK false, and the DataRow
        /// constructor overwrites both from the row.
        /// </summary>
        private bool mInternalViewOnly = true;
        public bool InternalViewOnly
        {
            get { return this.mInternalViewOnly; }
            set { this.mInternalViewOnly = value; }
        }

        private bool mBoardMembersOK = false;
        public bool BoardMembersOK
        {
            get { return this.mBoardMembersOK; }
            set { this.mBoardMembersOK = value; }
        }

        public int AlertID { get; set; }
        public int TaskID { get; set; }
        public int AuthorID { get; set; }
        public int xID { get; set; }
        public bool IsDeleted { get; set; }
        public int CreatedBy { get; set; }
        public int ModifiedBy { get; set; }
        public string ModifiedByName { get; set; }
        public bool Recurring { get; set; }
        public string CreatedByName { get; set; }
        public string Author { get; set; }
        public string Category { get; set; }
        /// <summary>
        /// An unset DateTime is DateTime.MinValue, so a default Note's formatted strings show
        /// 01/01/0001 12:00 AM.
        /// </summary>
        private DateTime mDateCreated;
        public DateTime DateCreated
        {
            get { return this.mDateCreated; }
            set { this.mDateCreated = value; }
        }
        /// <summary>
        /// Uses a 12-hour clock with no leading zero on the hour plus an AM/PM marker, so 14:07
        /// renders as 2:07 PM. The / and : placeholders take the current culture's separators.
        /// </summary>
        public string DateCreatedF
        {
            get { return this.mDateCreated.ToString("MM/dd/yyyy h:mm tt"); }
        }
        private DateTime mLastModified;
        public DateTime LastModified
        {
            get { return this.mLastModified; }
            set { this.mLastModified = value; }
        }
        public string LastModifiedF
        {
            get { return this.mLastModified.ToString("MM/dd/yyyy h:mm tt"); }
        }
        private DateTime mNoteDate;
        public DateTime NoteDate
        {
            get { return this.mNoteDate; }
            set { this.mNoteDate = value; }
        }
        public string NoteDateF
        {
            get { return this.mNoteDate.ToString("MM/dd/yyyy h:mm tt"); }
        }

        public Note()
        {
        }

        /// <summary>
        /// Every named column must exist in the row, because the DataRow indexer throws for an
        /// unknown column name. The text comes from the column "Note", not "NoteText".
        /// </summary>
        public Note(DataRow dr)
        {
            this.NoteID = (int)xNullFunctions.iNull(dr["NoteID"]);
            // The stored integer is cast straight to the enum with no range check, so a number
            // that matches no named member still becomes an enum value.
            this.RefType = (AlmeVo.Enums.ObjectTypes)xNullFunctions.iNull(dr["RefType"]);
            this.RefID = (int)xNullFunctions.iNull(dr["RefID"]);
            this.CategoryID = (int)xNullFunctions.iNull(dr["CategoryID"]);
            this.Type = (AlmeVo.Enums.NoteTypes)xNullFunctions.iNull(dr["Type"]);
            this.NoteText = xNullFunctions.sNull(dr["Note"]);
            this.InternalViewOnly = (bool)xNullFunctions.bNull(dr["InternalViewOnly"]);
            this.BoardMembersOK = (bool)xNullFunctions.bNull(dr["BoardMembersOk"]);
            this.AlertID = (int)xNullFunctions.iNull(dr["AlertID"]);
            this.TaskID = (int)xNullFunctions.iNull(dr["TaskID"]);
            this.AuthorID = (int)xNullFunctions.iNull(dr["AuthorID"]);
            this.xID = (int)xNullFunctions.iNull(dr["xID"]);
            this.IsDeleted = (bool)xNullFunctions.bNull(dr["IsDeleted"]);
            this.CreatedBy = (int)xNullFunctions.iNull(dr["CreatedBy"]);
            this.CreatedByName = xNullFunctions.sNull(dr["CreatedByName"]);
            this.ModifiedBy = (int)xNullFunctions.iNull(dr["ModifiedBy"]);
            this.ModifiedByName = xNullFunctions.sNull(dr["ModifiedByName"]);
            this.Recurring = (bool)xNullFunctions.bNull(dr["Recurring"]);
            this.Category = xNullFunctions.sNull(dr["Category"]);
            this.Author = xNullFunctions.sNull(dr["Author"]);
            // The dates are written to their backing fields directly, which has the same effect as
            // the plain setters.
            this.mNoteDate = (DateTime)xNullFunctions.dNull(dr["NoteDate"]);
            this.mLastModified = (DateTime)xNullFunctions.dNull(dr["LastModified"]);
            this.mDateCreated = (DateTime)xNullFunctions.dNull(dr["DateCreated"]);
        }

        public bool Save(ref string erMsg)
        {
            return true;
        }
    }
}
