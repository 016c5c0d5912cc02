/*
 * Records one action taken on a maintenance problem, either read back from a row or started with
 * only a user id set. The ActionType column holds an integer that is cast to the nested
 * MaintenanceActions enum, and each date has a text form that includes time of day.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using xNull;
using System.Collections;

namespace ComplianceMaintenance
{
    public class ProblemAction
    {
        /// <summary>
        /// Members take the implicit values 0 to 6 in order, Created being 0 and Deleted 6; stored
        /// ActionType integers map by position, so inserting or reordering members changes what
        /// existing rows mean.
        /// </summary>
        public enum MaintenanceActions
        {
            Created,
            ChangedStatus,
            ReadyToSendWorkOrder,
            PrintedWorkOrder,
            ChangedDeadline,
            ReprintedWorkOrder,
            Deleted,
        }

        /// <summary>
        /// Set only by the UserID constructor and exposed by no property; the row constructor
        /// leaves it 0.
        /// </summary>
        private int mUserID;
        /// <summary>
        /// Neither constructor creates this list, so PDocIDList is null until a caller assigns it.
        /// </summary>
        private ArrayList mPDocIDList;

        private int mID;
        private int mProblemID;
        private string mAction = "";
        private MaintenanceActions mActionType;
        private int mTemplateID;
        private string mTemplateName = "";
        private DateTime mActionDate;
        private DateTime mDeadlineDate;
        private string mAuthor = "";
        private bool mPrinted;
        /// <summary>
        /// Not read from the row; StageID keeps 0 unless set.
        /// </summary>
        private int mStageID;
        private int mPDocID;

        /// <summary>
        /// Every field other than the user id keeps its default, e.g. the empty action text and
        /// DateTime.MinValue dates.
        /// </summary>
        public ProblemAction(int UserID)
        {
            mUserID = UserID;
        }

        public ProblemAction(DataRow dr)
        {
            mID = dr["PActionID"].iNull();
            mProblemID = dr["ProblemID"].iNull();
            mAction = dr["Action"].sNull();
            // The integer is cast straight to the enum, so a value outside 0 to 6 is kept without
            // error.
            mActionType = (MaintenanceActions)dr["ActionType"].iNull();
            mTemplateID = dr["TemplateID"].iNull();
            mTemplateName = dr["TemplateName"].sNull();
            mActionDate = (DateTime)dr["ActionDate"].dNull();
            mAuthor = dr["Author"].sNull();
            mDeadlineDate = (DateTime)dr["DeadlineDate"].dNull();
            mPDocID = dr["PDocID"].iNull();
            mPrinted = dr["Printed"].bNull();
        }

        public int ID
        {
            get { return mID; }
            set { mID = value; }
        }

        public int ProblemID
        {
            get { return mProblemID; }
            set { mProblemID = value; }
        }

        public string Action
        {
            get { return mAction; }
            set { mAction = value; }
        }

        public MaintenanceActions ActionType
        {
            get { return mActionType; }
            set { mActionType = value; }
        }

        public int TemplateID
        {
            get { return mTemplateID; }
            set { mTemplateID = value; }
        }

        public string TemplateName
        {
            get { return mTemplateName; }
            set { mTemplateName = value; }
        }

        public DateTime ActionDate
        {
            get { return mActionDate; }
            set { mActionDate = value; }
        }

        /// <summary>
        /// "h:mm tt" gives a 12-hour clock with no leading zero on the hour and the culture's AM/PM
        /// designator, so 14:05 becomes "2:05 PM" under an English culture.
        /// </summary>
        public string ActionDateF
        {
            get { return mActionDate.ToString("MM/dd/yyyy h:mm tt"); }
        }

        public DateTime DeadlineDate
        {
            get { return mDeadlineDate; }
            set { mDeadlineDate = value; }
        }

        public string DeadlineDateF
        {
            get { return mDeadlineDate.ToString("MM/dd/yyyy h:mm tt"); }
        }

        public string Author
        {
            get { return mAuthor; }
            set { mAuthor = value; }
        }

        public bool Printed
        {
            get { return mPrinted; }
            set { mPrinted = value; }
        }

        public int StageID
        {
            get { return mStageID; }
            set { mStageID = value; }
        }

        public int PDocID
        {
            get { return mPDocID; }
            set { mPDocID = value; }
        }

        public ArrayList PDocIDList
        {
            get { return mPDocIDList; }
            set { mPDocIDList = value; }
        }

        /// <summary>
        /// Anything that formats the object as text shows the action text rather than the type
        /// name.
        /// </summary>
        public override string ToString()
        {
            return mAction;
        }
    }
}
