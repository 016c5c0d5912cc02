/*
 * Holds one time-tracking entry and saves or deletes it through the TT_SaveTimeEntry and
 * TT_DeleteTimeEntry stored procedures. An entry comes from a query row, from an id alone, or
 * empty to be filled in by hand. It keeps no accessor of its own: Save and Delete receive the
 * connection settings and user on each call and create a Data accessor then. Errors are appended
 * to the caller's StringBuilder and signalled by a false return.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.OleDb;
using System.Text;
using CaliberData;
using static AlmeVo.Enums;
using AlmeVo;
using SharedObjects;

namespace MCBClasses.TimeTracking
{
    public class TimeEntry
    {
        public int TimeID { get; set; }
        public int ClientID { get; set; }
        public string ClientName { get; set; } = "";
        /// <summary>
        /// Length of the entry in seconds, which is how FormattedTimeSpan reads it.
        /// </summary>
        public int TimeSpan { get; set; }
        public DateTime? EntryDate { get; set; }
        public string Description { get; set; } = "";

        
        /// <summary>
        /// Not read from a row; in this class it is only sent to the database by Save.
        /// </summary>
        public bool IsDeleted { get; set; }
        public bool IsBillable { get; set; }
        public int Rate { get; set; }
        public string Status { get; set; } = "";
        public int TimeTypeID { get; set; }
        public string WorkUser { get; set; } = "";

        public int WorkUserID { get; set; }

        public string FormattedTimeSpan
        {
            get
            {
                // Converts the seconds to h:m:s without zero padding, so 3725 gives "1:2:5". Whole
                // days go into ts.Days, which the text leaves out, so 90000 seconds shows as
                // "1:0:0".
                TimeSpan ts = new TimeSpan(0,0,this.TimeSpan);

                return $"{ts.Hours}:{ts.Minutes}:{ts.Seconds}" ;
            }
        }

        /// <summary>
        /// Several properties come from columns with other names: Client, Entry Date, Employee and
        /// EmployeeID. IsDeleted is not read and stays false.
        /// </summary>
        public TimeEntry(DataRow dr)
        {
            this.TimeID = dr.FieldOrDefault<int>("TimeID");
            this.ClientID = dr.FieldOrDefault<int>("ClientID");
            this.ClientName = dr.FieldOrDefault<string>("Client");
            this.TimeSpan = dr.FieldOrDefault<int>("TimeSpan");
            // Read as a non-nullable DateTime and then stored in the nullable property.
            this.EntryDate = dr.FieldOrDefault<DateTime>("Entry Date");
            this.Description = dr.FieldOrDefault<string>("Description");

            this.IsBillable = dr.FieldOrDefault<bool>("IsBillable");
            this.Rate = dr.FieldOrDefault<int>("Rate");
            this.Status = dr.FieldOrDefault<string>("Status");
            this.TimeTypeID = dr.FieldOrDefault<int>("TimeTypeID");
            this.WorkUser = dr.FieldOrDefault<string>("Employee");
            this.WorkUserID = dr.FieldOrDefault<int>("EmployeeID");
            
        }

        public TimeEntry() { }
        /// <summary>
        /// An id-only entry is enough for Delete, which sends nothing but TimeID.
        /// </summary>
        public TimeEntry(int id)
        {
            this.TimeID = id;
        }


        public bool Save(string cnstr, string wsurl, ConnectionTypes cnt, Usr usr, StringBuilder ermsg)
        {

            try
            {
                // The acting user's RefID goes in as @UserID. @NewID is an Output parameter and
                // must stay last, because the new id is read from the final element.
                OleDbParameter[] param = (OleDbParameter[])new ArrayList
                   {
                BuildParam.BuildParam(OleDbType.Integer, this.TimeID, "@TimeID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, this.ClientID, "@ClientID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, this.TimeSpan, "@TimeSpan", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Date, this.EntryDate, "@EntryDate", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, this.WorkUserID, "@WorkUserID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, this.Description, "@Description", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, this.IsBillable, "@IsBillable", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.VarChar, this.Status, "@Status", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, this.TimeTypeID, "@TimeTypeID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, this.Rate, "@Rate", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, this.IsDeleted, "@IsDeleted", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, usr.RefID, "@UserID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output),

            }.ToArray(typeof(OleDbParameter));

                Data lDT = new Data(cnstr, wsurl, cnt, usr);
                string ermsg2 = "";
                // On failure, the accessor's message is appended to ermsg and TimeID keeps its old
                // value.
                if (!lDT.ExecuteSP("[TT_SaveTimeEntry]", ref param, ref ermsg2))
                {
                    ermsg.Append(ermsg2);
                    return false;
                }

                // A null returned value sets TimeID to 0; otherwise the id from the procedure
                // replaces the one sent in.
                this.TimeID = param?[param.Length - 1]?.Value == null ? 0 : (int)param[param.Length - 1].Value;
            }
            catch (Exception e)
            {
                // Exceptions become a false result, with their message appended after any text
                // already in the builder.
                ermsg.Append(e.Message);
                return false;
            }

            return true;
        }


        public bool Delete(string cnstr, string wsurl, ConnectionTypes cnt, Usr usr, StringBuilder ermsg)
        {

            try
            {
                OleDbParameter[] param = (OleDbParameter[])new ArrayList
                   {
                BuildParam.BuildParam(OleDbType.Integer, this.TimeID, "@TimeID", ParameterDirection.Input),
            }.ToArray(typeof(OleDbParameter));

                Data lDT = new Data(cnstr, wsurl, cnt, usr);
                string ermsg2 = "";
                // Deletion is keyed on TimeID alone; no other field is sent.
                if (!lDT.ExecuteSP("[TT_DeleteTimeEntry]", ref param, ref ermsg2))
                {
                    ermsg.Append(ermsg2);
                    return false;
                }
            }
            catch (Exception e)
            {
                ermsg.Append(e.Message);
                return false;
            }

            return true;
        }
    }
}
