/*
 * Holds in-memory records for compliance violations, the actions logged against them and a code
 * entry attached to each violation. Violation and ViolationAction are each filled from one DataRow
 * by reading named columns and converting them through the xNull extension helpers. Apart from
 * that, they carry plain get/set properties over private fields. Violation.DBParams goes the other
 * way: it turns the current property values into an ordered list of SQL parameters for the caller
 * to execute. The enums nested in these classes are stored as integers, and ViolationAction reuses
 * Violation's source enum for its own Source.
 */
using System;
using xNull;
using AlmeVo;
using static AlmeVo.Enums;

using System.Data;
using System.Collections;
using System.Collections.Generic;
using NotesClasses;
using ComplianceMaintenance.Violations;

namespace ComplianceMaintenance
{
    //Basic global classes for Violations

    #region Violations

    public class Violation
    {
        #region local
        private int mViolationID = 0;
        private string mViolationNumber = "";
        private int mClientID;
        private int mGroupID;
        /// <summary>
        /// Every DateTime field in this class starts at the same fixed early date rather than
        /// DateTime.MinValue, so an unset date still formats and stays within the range a
        /// SqlDbType.DateTime parameter accepts.
        /// </summary>
        private DateTime mViolationDate = new DateTime(1900, 1, 1);
        private DateTime mNextActionDate = new DateTime(1900, 1, 1);
        private int mKBCatID;
        private string mKBCategory = "";
        private int mKBItemID;
        private string mKBItem = "";
        /// <summary>
        /// Cast straight from the stored integer in the DataRow constructor, so any number is
        /// accepted even when no ViolationStatuses member matches it.
        /// </summary>
        private ViolationStatuses mStatus;
        private string mStatusText = "";
        private int mStatusSort;
        private int mUnitID;
        private int mUnitAccountID;
        private int mInspectorID;
        private DateTime mClosedDate = new DateTime(1900, 1, 1);
        /// <summary>
        /// True for objects built with the parameterless constructor; the DataRow constructor
        /// replaces it from the Print column.
        /// </summary>
        private bool mPrint = true;
        private string mLatitude = "";
        private string mLongitude = "";
        private string mDescription = "";
        private int mSource;
        private int mActualStatus;
        private DateTime mAppealDate = new DateTime(1900, 1, 1);

        /// <summary>
        /// Backing list for ArchitecturalItemIDs; left null here and created on first read by that
        /// property's getter.
        /// </summary>
        private List<int> marcItems;

        private string mRequiredAction = "";
        private string mOverrideRequiredAction = "";
        private bool mUseDefaultNotificationProcess = true;

        private DateTime mDueDate = new DateTime(1900, 1, 1);
        /// <summary>
        /// Notes and Actions start as empty lists and neither constructor fills them, so they stay
        /// empty until a caller assigns or adds to them.
        /// </summary>
        private List<Note> mNotes = new List<Note>();

        private int mCreatedBy;
        private int mCurrentStageID;
        private int mViolationActionID;
        private string mNextAction = "";
        /// <summary>
        /// Read from the ActionCount column and kept apart from Actions.Count, so the two can
        /// differ whenever the Actions list is not loaded.
        /// </summary>
        private int mActionCount;
        private List<ViolationAction> mActions = new List<ViolationAction>();
        /// <summary>
        /// Starts as an empty CCRItem, so CCR is non-null unless a caller sets it to null; the
        /// DataRow constructor does not fill it.
        /// </summary>
        private CCRItem mCCR = new CCRItem();
        private int mPicRecCount;
        private string mDefaultAction = "";

        #endregion
        #region public
        public Violation()
        {
        }
        /// <summary>
        /// Reads one result row. Every column read outside a guard must exist in the row's table,
        /// because the DataRow indexer throws for an unknown column name and that fails the whole
        /// construction. Each value passes through the xNull helpers with the same (0, true)
        /// arguments.
        /// </summary>
        public Violation(DataRow dr)
        {
            mViolationID = dr["ViolationID"].iNull(0, true);
            mViolationNumber = dr["ViolationNumber"].sNull(0, true);
            mClientID = dr["ClientID"].iNull(0, true);
            mGroupID = dr["GroupID"].iNull(0, true);
            mUnitID = dr["UnitID"].iNull(0, true);
            mUnitAccountID = dr["UnitAccountID"].iNull(0, true);
            mKBCatID = dr["KBCatID"].iNull(0, true);
            mKBCategory = dr["CategoryName"].sNull(0, true);
            mKBItemID = dr["KBItemID"].iNull(0, true);
            mKBItem = dr["ItemName"].sNull(0, true);
            mInspectorID = dr["InspectorID"].iNull(0, true);
            // The cast to DateTime is explicit, so whatever dNull returns must convert to DateTime
            // or construction fails; AppealDate, ClosedDate, NextActionDate and DueDate follow the
            // same pattern.
            mViolationDate = (DateTime)dr["ViolationDate"].dNull(0, true);
            mDescription = dr["Description"].sNull(0, true);
            mSource = dr["Source"].iNull(0, true);
            mAppealDate = (DateTime)dr["AppealDate"].dNull(0, true);
            mStatus = (ViolationStatuses)dr["Status"].iNull(0, true);
            mUseDefaultNotificationProcess = dr["UseDefaultNP"].bNull(0, true);
            mRequiredAction = dr["requiredAction"].sNull(0, true);
            mOverrideRequiredAction = dr["OverrideRequiredAction"].sNull(0, true);
            mCreatedBy = dr["CreatedBy"].iNull(0, true);
            mClosedDate = (DateTime)dr["ClosedDate"].dNull(0, true);

            // CurrentStageID is read under an empty catch, so a row without that column, or any
            // conversion error, leaves the field at 0 instead of failing construction.
            try
            {
                mCurrentStageID = dr["CurrentStageID"].iNull(0, true);
            }
            catch
            {
            }
            mViolationActionID = dr["ViolationActionID"].iNull(0, true);
            mPrint = dr["Print"].bNull(0, true);
            mLatitude = dr["Latitude"].sNull(0, true);
            mLongitude = dr["Longitude"].sNull(0, true);
            // Same pattern as CurrentStageID: a missing or unreadable NextAction column leaves
            // mNextAction as the empty string.
            try
            {
                mNextAction = dr["NextAction"].sNull(0, true);
            }
            catch
            {
            }
            
            mNextActionDate = (DateTime)dr["NextActionDate"].dNull(0, true);

            mDueDate = (DateTime)dr["DueDate"].dNull(0, true);
            mActionCount = dr["ActionCount"].iNull(0, true);
            mActualStatus = dr["ActualStatus"].iNull(0, true);
            mStatusText = dr["StatusText"].sNull(0, true);
            // StatusText and StatusSort are taken from the row as they are; changing Status
            // through its setter later does not update them.
            mStatusSort = dr["StatusSort"].iNull(0, true);

            // Architectural item IDs arrive as one comma-separated column, for example "3,7,12",
            // which gives [3, 7, 12]. OpenArcCount is read only when ArcIDS exists, and it is set
            // before parsing, so it survives a parse failure. Any exception is swallowed, such as
            // a missing OpenArcCount column or a piece int.Parse rejects. IDs added before the
            // failure stay in the list. Empty text splits into one empty piece, so the list stays
            // empty.
            try
            {
                if (dr.Table.Columns.Contains("ArcIDS"))
                {
                    ArcItemCount = dr["OpenArcCount"].iNull(0, true);
                    string[] sa = dr["ArcIDS"].sNull(0, true).Split(',');
                    for (int i = 0; i < sa.Length; i++)
                    {
                        ArchitecturalItemIDs.Add(int.Parse(sa[i]));
                    }
                }
            }
            catch
            {
            }

            // DefaultAction is optional: when the column is absent, the field keeps its
            // empty-string default instead of throwing.
            if (dr.Table.Columns.Contains("DefaultAction"))
            {
                mDefaultAction = dr["DefaultAction"].sNull(0, true);
            }

            // PicRecCount has no column check, so every row passed in needs a PicRecCount column.
            mPicRecCount = dr["PicRecCount"].iNull(0, true);
        }
        /// <summary>
        /// Builds the parameters for saving this violation, one BuildParam entry per field in a
        /// fixed order; executing them is left to the caller. On any exception it puts the message
        /// in ermsg and returns null, so callers must check for null. On success ermsg is left
        /// untouched.
        /// </summary>
        public ArrayList DBParams(int userid, ref string ermsg)
        {
            try
            {
                UtilityFunctions uf = new UtilityFunctions();
                ArrayList al = new ArrayList();
                al.Add(uf.BuildParam(SqlDbType.Int, ViolationID, "@ViolationID", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.VarChar, ViolationNumber, "@ViolationNumber", System.Data.ParameterDirection.Input));

                al.Add(uf.BuildParam(SqlDbType.Int, UnitID, "@UnitID", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Int, UnitAccountID, "@UnitAccountID", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Int, KBCatID, "@KBCatID", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Int, KBItemID, "@KBItemID", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Int, InspectorID, "@InspectorID", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.DateTime, ViolationDate, "@ViolationDate", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.DateTime, ClosedDate, "@ClosedDate", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Bit, Print, "@Print", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.VarChar, Latitude, "@Latitude", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.VarChar, Longitude, "@Longitude", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.NVarChar, Description, "@Description", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Int, Source, "@Source", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Int, Status, "@Status", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.DateTime, AppealDate, "@AppealDate", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.NVarChar, RequiredAction, "@RequiredAction", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.Bit, UseDefaultNotificationProcess, "@UseDefaultNP", System.Data.ParameterDirection.Input));
                al.Add(uf.BuildParam(SqlDbType.DateTime, DueDate.dNull(0,true), "@DueDate", System.Data.ParameterDirection.Input));

                // @IsDeleted is always sent as false from here, so this list never marks a
                // violation deleted.
                al.Add(uf.BuildParam(SqlDbType.Bit, false.bNull(0,true), "@IsDeleted", System.Data.ParameterDirection.Input));

                // userid comes from the caller and is not a property of the violation.
                al.Add(uf.BuildParam(SqlDbType.Int, userid, "@UserID", System.Data.ParameterDirection.Input));
                // @NewID starts at 0 and is InputOutput, so after execution the caller can read
                // from this parameter object any value the database writes back.
                al.Add(uf.BuildParam(SqlDbType.Int, 0, "@NewID", System.Data.ParameterDirection.InputOutput));
                uf = null;
                return al;
            }
            catch (System.Exception e)
            {
                ermsg = e.Message;
                return null;
            }
        }

        /// <summary>
        /// Lazy getter: a null backing list, including a null assigned through the setter, is
        /// replaced by a new empty list on the next read, so readers never get null.
        /// </summary>
        public List<int> ArchitecturalItemIDs
        {
            get
            {
                if(marcItems==null)
                {
                    marcItems = new List<int>();
                }
                return marcItems;
            }
            set{marcItems=value;}
        }
        /// <summary>
        /// Filled from OpenArcCount and independent of ArchitecturalItemIDs.Count; nothing here
        /// keeps the two in step.
        /// </summary>
        public int ArcItemCount { get; set; }
        #endregion
        #region properties
        public int ViolationID { get { return mViolationID; } set { mViolationID = value; } }
        public string ViolationNumber { get { return mViolationNumber; } set { mViolationNumber = value; } }
        public int ClientID { get { return mClientID; } set { mClientID = value; } }
        public int GroupID { get { return mGroupID; } set { mGroupID = value; } }
        public DateTime ViolationDate { get { return mViolationDate; } set { mViolationDate = value; } }
        /// <summary>
        /// The F properties format a date as two-digit month and day plus four-digit year. The '/'
        /// becomes the current culture's date separator, and an unset date shows the class's
        /// default early date rather than a blank.
        /// </summary>
        public string ViolationDateF { get { return mViolationDate.ToString("MM/dd/yyyy"); } }
        public DateTime NextActionDate { get { return mNextActionDate; } set { mNextActionDate = value; } }
        public string NextActionDateF { get { return mNextActionDate.ToString("MM/dd/yyyy"); } }
        public int KBCatID { get { return mKBCatID; } set { mKBCatID = value; } }
        public string KBCategory { get { return mKBCategory; } set { mKBCategory = value; } }
        public int KBItemID { get { return mKBItemID; } set { mKBItemID = value; } }
        public string KBItem { get { return mKBItem; } set { mKBItem = value; } }
        public ViolationStatuses Status { get { return mStatus; } set { mStatus = value; } }
        public string StatusText { get { return mStatusText; } set { mStatusText = value; } }
        public int StatusSort { get { return mStatusSort; } set { mStatusSort = value; } }
        public int UnitID { get { return mUnitID; } set { mUnitID = value; } }
        public int UnitAccountID { get { return mUnitAccountID; } set { mUnitAccountID = value; } }
        public int InspectorID { get { return mInspectorID; } set { mInspectorID = value; } }
        public DateTime ClosedDate { get { return mClosedDate; } set { mClosedDate = value; } }
        public string ClosedDateF { get { return mClosedDate.ToString("MM/dd/yyyy"); } }
        public bool Print { get { return mPrint; } set { mPrint = value; } }
        public string Latitude { get { return mLatitude; } set { mLatitude = value; } }
        public string Longitude { get { return mLongitude; } set { mLongitude = value; } }
        public string Description { get { return mDescription; } set { mDescription = value; } }
        public int Source { get { return mSource; } set { mSource = value; } }
        public int ActualStatus { get { return mActualStatus; } set { mActualStatus = value; } }
        public DateTime AppealDate { get { return mAppealDate; } set { mAppealDate = value; } }
        public string AppealDateF { get { return mAppealDate.ToString("MM/dd/yyyy"); } }

        public string RequiredAction { get { return mRequiredAction; } set { mRequiredAction = value; } }
        public string OverrideRequiredAction { get { return mOverrideRequiredAction; } set { mOverrideRequiredAction = value; } }
        public bool UseDefaultNotificationProcess { get { return mUseDefaultNotificationProcess; } set { mUseDefaultNotificationProcess = value; } }
        
        public DateTime DueDate { get { return mDueDate; } set { mDueDate = value; } }
        public string DueDateF { get { return mDueDate.ToString("MM/dd/yyyy"); } }
        public List<Note> Notes { get { return mNotes; } set { mNotes = value; } }
        public int CreatedBy { get { return mCreatedBy; } set { mCreatedBy = value; } }
        public int CurrentStageID { get { return mCurrentStageID; } set { mCurrentStageID = value; } }
        public int ViolationActionID { get { return mViolationActionID; } set { mViolationActionID = value; } }
        public string NextAction { get { return mNextAction; } set { mNextAction = value; } }
        public int ActionCount { get { return mActionCount; } set { mActionCount = value; } }
        public List<ViolationAction> Actions { get { return mActions; } set { mActions = value; } }
        public CCRItem CCR { get { return mCCR; } set { mCCR = value; } }
        public int PicRecCount { get { return mPicRecCount; } set { mPicRecCount = value; } }
        public string DefaultAction { get { return mDefaultAction; } set { mDefaultAction = value; } }
        #endregion

        #region Nested calsses
        /// <summary>
        /// ViolationAction casts its stored Source integer to this type, so renumbering members
        /// would reinterpret saved rows.
        /// </summary>
        public enum ViolationSources
        {
            Mobile = 0,
            Desktop = 1,
            Web = 2,
            CaliberAnywhere = 3,
            CamMobile = 4
        }

        
        #endregion


    }
    /// <summary>
    /// One logged action on a violation, linked by ViolationID and, through RefType and RefID,
    /// optionally to another referenced record.
    /// </summary>
    public class ViolationAction
    {

        #region local
        private int mID;
        private int mViolationID;
        private ViolationActions mActionType;
        private string mAction = "";
        private int mTemplateID;
        private string mTemplateName = "";
        private ViolationActionReferenceTypes mRefType;
        private int mRefID;
        private DateTime mRefDate = new DateTime(1900, 1, 1);
        private int mStageID;
        private int mPDocID;
        private DateTime mActionDate = new DateTime(1900, 1, 1);
        private DateTime mManualNextActionDate = new DateTime(1900, 1, 1);
        private string mAuthor = "";
        private bool mPrinted;
        /// <summary>
        /// Desktop for a new action; the DataRow constructor overwrites it with the stored Source
        /// value.
        /// </summary>
        private Violation.ViolationSources mSource = Violation.ViolationSources.Desktop;
        /// <summary>
        /// No constructor fills PDocIDList, so it is null until a caller assigns it.
        /// </summary>
        private ArrayList mPDocIDList;
        private string mExtendedProperties = "";
        #endregion
        #region public
       
        /// <summary>
        /// A new, unsaved action: ID and ViolationID start at 0 and the other fields keep their
        /// declared defaults.
        /// </summary>
        public ViolationAction()
        {
            mID = 0;
            mViolationID = 0;
        }
        /// <summary>
        /// Reads one action row. PDocID and ExtendedProperties are optional and checked with
        /// Columns.Contains; every other column named here must exist, or the indexer throws.
        /// </summary>
        public ViolationAction(DataRow dr)
        {
            mID = dr["VActionID"].iNull(0, true);
            mViolationID = dr["ViolationID"].iNull(0, true);
            mAction = dr["Action"].sNull(0, true);
            // ActionType, RefType and Source are cast from stored integers, so they depend on the
            // explicit enum numbers below.
            mActionType = (ViolationActions)(dr["ActionType"].iNull(0, true));
            mActionDate = (DateTime)dr["ActionDate"].dNull(0, true);
            mAuthor = dr["Author"].sNull(0, true);
            mStageID = dr["StageID"].iNull(0, true);
            mTemplateID = dr["TemplateID"].iNull(0, true);
            mTemplateName = dr["TemplateName"].sNull(0, true);
            mRefType = (ViolationActionReferenceTypes)dr["RefType"].iNull(0, true);
            mRefID = dr["RefID"].iNull(0, true);
            mRefDate = (DateTime)dr["RefDate"].dNull(0, true);
            mManualNextActionDate = (DateTime)dr["ManualNextActionDate"].dNull(0, true);
            mPrinted = dr["Printed"].bNull(0, true);
            mSource = (Violation.ViolationSources)dr["Source"].iNull(0, true);
            if (dr.Table.Columns.Contains("PDocID"))
            {
                mPDocID = dr["PDocID"].iNull(0, true);
            }
            if (dr.Table.Columns.Contains("ExtendedProperties"))
            {
                mExtendedProperties = dr["ExtendedProperties"].sNull(0, true);
            }
        }

        #endregion

        #region properties
        public int ID { get { return mID; } set { mID = value; } }
        public int ViolationID { get { return mViolationID; } set { mViolationID = value; } }
        public ViolationActions ActionType { get { return mActionType; } set { mActionType = value; } }
        public string Action { get { return mAction; } set { mAction = value; } }
        public int TemplateID { get { return mTemplateID; } set { mTemplateID = value; } }
        public string TemplateName { get { return mTemplateName; } set { mTemplateName = value; } }
        public ViolationActionReferenceTypes RefType { get { return mRefType; } set { mRefType = value; } }
        public int RefID { get { return mRefID; } set { mRefID = value; } }
        public DateTime RefDate { get { return mRefDate; } set { mRefDate = value; } }
        public int StageID { get { return mStageID; } set { mStageID = value; } }
        public int PDocID { get { return mPDocID; } set { mPDocID = value; } }
        
        public DateTime ActionDate { get { return mActionDate; } set { mActionDate = value; } }
        /// <summary>
        /// Unlike the Violation date strings, these include a 12-hour time with an AM/PM marker, h
        /// giving no leading zero, as in 2:05 PM.
        /// </summary>
        public string ActionDateF { get { return mActionDate.ToString("MM/dd/yyyy h:mm tt"); } }
        public DateTime ManualNextActionDate { get { return mManualNextActionDate; } set { mManualNextActionDate = value; } }
        public string ManualNextActionDateF { get { return mManualNextActionDate.ToString("MM/dd/yyyy h:mm tt"); } }
        public string Author { get { return mAuthor; } set { mAuthor = value; } }
        public bool Printed { get { return mPrinted; } set { mPrinted = value; } }
        public Violation.ViolationSources Source { get { return mSource; } set { mSource = value; } }
        public ArrayList PDocIDList { get { return mPDocIDList; } set { mPDocIDList = value; } }
        public string ExtendedProperties { get { return mExtendedProperties; } set { mExtendedProperties = value; } }
        #endregion


        #region nested classes
        /// <summary>
        /// The explicit numbers are what the RefType column holds, so they must stay fixed.
        /// </summary>
        public enum ViolationActionReferenceTypes
        {
            None = 0,
            Fine = 1,
            Hearing = 2
        }

        /// <summary>
        /// Persisted as integers through ActionType; keep existing numbers unchanged when adding
        /// members.
        /// </summary>
        public enum ViolationActions
        {
            Created = 0,
            ChangedStatus = 1,
            ReadyToSendLetter = 2,
            PrintedLetter = 3,
            Fined = 4,
            ChangedDeadline = 5,
            SetHearing = 6,
            ResetNotificationProcess = 7,
            ReprintedLetter = 8,
            Deleted = 9
        }
        #endregion
        /// <summary>
        /// Returns the action text, so converting an action to a string shows Action.
        /// </summary>
        public override string ToString()
        {
            return mAction;
        }
    }

    #endregion

    #region Common Class Library

    namespace Violations
    {
        /// <summary>
        /// One code entry referenced by a violation, with a DataRow constructor following the same
        /// column-reading pattern as Violation.
        /// </summary>
        public class CCRItem
        {
            private int mUserID;
            private int mCCRID;
            public int CCRID { get { return mCCRID; } set { mCCRID = value; } }

            private string mCode = "";
            private string mText = "";
            private string mComment = "";
            private string mPageNumber = "";

            public string Code { get { return mCode; } set { mCode = value; } }
            public string Text { get { return mText; } set { mText = value; } }
            public string Comment { get { return mComment; } set { mComment = value; } }
            public string PageNumber { get { return mPageNumber; } set { mPageNumber = value; } }

            public CCRItem()
            {
            }
            /// <summary>
            /// Requires CCRID, Code, Text, Comment and PageNumber columns; none is guarded, so a
            /// missing one makes the indexer throw.
            /// </summary>
            public CCRItem(DataRow dr)
            {
                mCCRID = dr["CCRID"].iNull(0, true);
                mCode = dr["Code"].sNull(0, true);
                mText = dr["Text"].sNull(0, true);
                mComment = dr["Comment"].sNull(0, true);
                mPageNumber = dr["PageNumber"].sNull(0, true);
            }
        }
    }


    #endregion
}
