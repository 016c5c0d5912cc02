/*
 * Represents a maintenance problem loaded from one row that also carries category, item and vendor
 * names and a picture count next to the problem's own columns. The row constructor fills scalar
 * values only: Notes and Actions start as empty lists for callers to fill, and ClosedDate is never
 * read from the row. Each date has a companion text property that formats it as month/day/year.
 * Several fields keep a raw integer or name next to a richer value (ActualStatus and StatusText
 * beside Status, KBCategory beside KBCatID), and nothing here keeps them in step.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using xNull;
using static AlmeVo.Enums;

namespace ComplianceMaintenance
{
    public class Problem
    {

        private int mProblemID;
        private string mWorkOrderNumber = "";
        private DateTime mProblemDate;
        private int mGroupID;
        /// <summary>
        /// Starts as Unit for objects built with the parameterless constructor; the row constructor
        /// replaces it with the integer RefType column cast to the enum.
        /// </summary>
        private ObjectTypes mRefType = ObjectTypes.Unit;
        private int mRefID;
        private int mActualStatus;
        private string mStatusText = "";
        private int mKBCatID;
        private string mKBCategory = "";
        private int mKBItemID;
        private string mKBItem = "";
        private MaintenanceStatuses mStatus;
        private int mInspectorID;
        /// <summary>
        /// Not read by the row constructor, so it stays DateTime.MinValue unless assigned, and
        /// ClosedDateF then gives "01/01/0001".
        /// </summary>
        private DateTime mClosedDate;
        private DateTime mDeadlineDate;
        private bool mPrint;
        private int mLocX;
        private int mLocY;
        private string mLatitude = "";
        private string mLongitude = "";
        private string mDescription = "";
        private int mVendorID;
        private string mVendorName = "";
        private int mPicRecCount;
        /// <summary>
        /// Starts as Desktop; the row constructor overwrites it from the Source column.
        /// </summary>
        private Violation.ViolationSources mSource = Violation.ViolationSources.Desktop;
        /// <summary>
        /// Both lists are created up front so callers can add to them without a null check; their
        /// setters can still replace them with any list.
        /// </summary>
        private List<NotesClasses.Note> mNotes = new List<NotesClasses.Note>();
        private List<ProblemAction> mActions = new List<ProblemAction>();

        public Problem()
        {
        }

        public Problem(DataRow dr)
        {
            // Some columns are assigned through properties and others straight into fields; every
            // setter here only stores the value, so the result is the same either way.
            ProblemID = dr["ProblemID"].iNull();
            GroupID = dr["GroupID"].iNull();
            WorkOrderNumber = dr["WorkOrderNumber"].sNull();
            ProblemDate = (DateTime)dr["ProblemDate"].dNull();
            ActualStatus = dr["ActualStatus"].iNull();
            StatusText = dr["StatusText"].sNull();
            KBCatID = dr["KBCatID"].iNull();
            // Column names differ from the property names here: CategoryName feeds KBCategory and
            // ItemName feeds KBItem, so the row must come from a query that supplies those joined
            // columns.
            KBCategory = dr["CategoryName"].sNull();
            KBItemID = dr["KBItemID"].iNull();
            KBItem = dr["ItemName"].sNull();
            // The integer is cast to the enum without a range check, so a stored value with no
            // named member is kept as is.
            Status = (MaintenanceStatuses)dr["Status"].iNull();
            DeadlineDate = (DateTime)dr["DeadlineDate"].dNull();
            mDescription = dr["Description"].sNull();
            mInspectorID = dr["InspectorID"].iNull();
            mLatitude = dr["Latitude"].sNull();
            mLongitude = dr["Longitude"].sNull();
            mLocX = dr["LocX"].iNull();
            mLocY = dr["LocY"].iNull();
            mPrint = dr["Print"].bNull();
            mRefID = dr["RefID"].iNull();
            mRefType = (ObjectTypes)dr["RefType"].iNull();
            mSource = (Violation.ViolationSources)dr["Source"].iNull();
            mVendorID = dr["VendorID"].iNull();
            // VendorName is filled from the CompanyName column.
            VendorName = dr["CompanyName"].sNull();
            // The count is taken from the row as stored; it is not derived from any loaded picture
            // records.
            mPicRecCount = dr["PicRecCount"].iNull();
        }

        public int ProblemID
        {
            get { return mProblemID; }
            set { mProblemID = value; }
        }

        public string WorkOrderNumber
        {
            get { return mWorkOrderNumber; }
            set { mWorkOrderNumber = value; }
        }

        public DateTime ProblemDate
        {
            get { return mProblemDate; }
            set { mProblemDate = value; }
        }

        /// <summary>
        /// Month and day are zero-padded to two digits and the year to four; in a .NET custom
        /// format "/" is replaced by the current culture's date separator, so the text can differ
        /// between cultures.
        /// </summary>
        public string ProblemDateF
        {
            get { return mProblemDate.ToString("MM/dd/yyyy"); }
        }

        public int GroupID
        {
            get { return mGroupID; }
            set { mGroupID = value; }
        }

        public ObjectTypes RefType
        {
            get { return mRefType; }
            set { mRefType = value; }
        }

        public int RefID
        {
            get { return mRefID; }
            set { mRefID = value; }
        }

        /// <summary>
        /// Kept separately from Status and StatusText; all three come from their own columns.
        /// </summary>
        public int ActualStatus
        {
            get { return mActualStatus; }
            set { mActualStatus = value; }
        }

        public string StatusText
        {
            get { return mStatusText; }
            set { mStatusText = value; }
        }

        public int KBCatID
        {
            get { return mKBCatID; }
            set { mKBCatID = value; }
        }

        public string KBCategory
        {
            get { return mKBCategory; }
            set { mKBCategory = value; }
        }

        public int KBItemID
        {
            get { return mKBItemID; }
            set { mKBItemID = value; }
        }

        public string KBItem
        {
            get { return mKBItem; }
            set { mKBItem = value; }
        }

        public MaintenanceStatuses Status
        {
            get { return mStatus; }
            set { mStatus = value; }
        }

        public int InspectorID
        {
            get { return mInspectorID; }
            set { mInspectorID = value; }
        }

        public DateTime ClosedDate
        {
            get { return mClosedDate; }
            set { mClosedDate = value; }
        }

        /// <summary>
        /// Formats ClosedDate the same way as ProblemDateF.
        /// </summary>
        public string ClosedDateF
        {
            get { return mClosedDate.ToString("MM/dd/yyyy"); }
        }

        public DateTime DeadlineDate
        {
            get { return mDeadlineDate; }
            set { mDeadlineDate = value; }
        }

        /// <summary>
        /// Same format as ProblemDateF, applied to DeadlineDate.
        /// </summary>
        public string DeadlineDateF
        {
            get { return mDeadlineDate.ToString("MM/dd/yyyy"); }
        }

        /// <summary>
        /// Read from the Print column.
        /// </summary>
        public bool Print
        {
            get { return mPrint; }
            set { mPrint = value; }
        }

        public string Latitude
        {
            get { return mLatitude; }
            set { mLatitude = value; }
        }

        public string Longitude
        {
            get { return mLongitude; }
            set { mLongitude = value; }
        }

        public int LocX
        {
            get { return mLocX; }
            set { mLocX = value; }
        }

        public int LocY
        {
            get { return mLocY; }
            set { mLocY = value; }
        }

        public string Description
        {
            get { return mDescription; }
            set { mDescription = value; }
        }

        public int VendorID
        {
            get { return mVendorID; }
            set { mVendorID = value; }
        }

        public string VendorName
        {
            get { return mVendorName; }
            set { mVendorName = value; }
        }

        public Violation.ViolationSources Source
        {
            get { return mSource; }
            set { mSource = value; }
        }

        /// <summary>
        /// Filled by callers rather than by the row constructor.
        /// </summary>
        public List<NotesClasses.Note> Notes
        {

            get { return mNotes; }
            set { mNotes = value; }
        }

        public List<ProblemAction> Actions
        {
            get { return mActions; }
            set { mActions = value; }
        }

        public int PicRecCount
        {
            get { return mPicRecCount; }
            set { mPicRecCount = value; }
        }
    }
}
