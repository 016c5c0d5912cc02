/*
 * Models one stored email send report, holding HTML, JSON lists of successful and failed sends,
 * the alert and campaign details, and the user who saved it. It is built from explicit values,
 * from a data row, or empty with DateCreated set to now. LoadReportData refills the large text
 * columns for a known ReportID through the "LoadEmailReportDataByID" procedure. Save writes every
 * field through "SaveEmailReport" and adopts the new id from its output parameter. The list and
 * client properties are derived on each read by deserializing the stored JSON.
 */
namespace CommonClasses {
    using AlmeVo;
    using static AlmeVo.Enums;
    using EmailLibrary.Classes;

    using System.Data;
    using System.Data.OleDb;
    using CaliberData;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    using Newtonsoft.Json;
    using BuildParam = AlmeVo.BuildParam;


    public class EmailAlertReportHelper {
        int UserRefID;

        public int ReportID { get; set; }
        public EmailReportTypes ReportType { get; set; }
        public bool HasSuccess { get; set; }
        public bool HasFailures { get; set; }
        public string HTML { get; set; }
        public string JsonSuccessful { get; set; }
        public string JsonFailure { get; set; }
        public bool IsDeleted { get; set; }
        public string User { get; set; }
        public DateTime DateCreated { get; set; }

        public int AlertID { get; set; }
        public string Subject { get; set; }
        public string CampaignID { get; set; }
        public bool CampaignIdInHeader { get; set; }

        /// <summary>
        /// Summarizes ClientList in one phrase, e.g. ["A","B","C"] gives "A and 2 others",
        /// ["A","B"] gives "A and 1 other", and an empty list gives "[unknown]".
        /// </summary>
        public string Client {
            get {
                // Read once into a local because each ClientList access deserializes both JSON
                // strings again.
                var o = ClientList;
                if (o.Count == 0) {
                    return "[unknown]";
                } else if (o.Count == 1) {
                    return o[0];
                } else {
                    return o[0] + " and " + (o.Count - 1).ToString() + " other" + (o.Count == 2 ? "" : "s");
                }
            }
        }

        public EmailAlertReportHelper() {
            DateCreated = DateTime.Now;
        }

        public EmailAlertReportHelper(EmailReportTypes reportType, bool hasSuccess, bool hasFailures,
                                      string jsonSuccessful, string jsonFailure, int alertID, string subject,
                                      string campaignID, bool campaignIdInHeader, string hTML, string user) {
            ReportType = reportType;
            HasSuccess = hasSuccess;
            HasFailures = hasFailures;
            HTML = hTML;
            JsonSuccessful = jsonSuccessful;
            JsonFailure = jsonFailure;
            AlertID = alertID;
            Subject = subject;
            CampaignID = campaignID;
            CampaignIdInHeader = campaignIdInHeader;
            User = user;
        }

        /// <summary>
        /// Column names must match the row's schema, and the "HasSuccessful" column feeds
        /// HasSuccess. IsDeleted is not read here and keeps its default.
        /// </summary>
        public EmailAlertReportHelper(DataRow dr) {
            ReportID = (int)xNullFunctions.iNull(dr["ReportID"], 0, true);
            ReportType = (EmailReportTypes)(int)xNullFunctions.iNull(dr["ReportType"], 0, true);
            HasSuccess = (bool)xNullFunctions.bNull(dr["HasSuccessful"], 0, true);
            HasFailures = (bool)xNullFunctions.bNull(dr["HasFailures"], 0, true);
            HTML = xNullFunctions.sNull(dr["HTML"], 0, true);
            User = xNullFunctions.sNull(dr["User"], 0, true);
            JsonSuccessful = xNullFunctions.sNull(dr["JsonSuccessful"], 0, true);
            JsonFailure = xNullFunctions.sNull(dr["JsonFailure"], 0, true);
            AlertID = (int)xNullFunctions.iNull(dr["AlertID"], 0, true);
            Subject = xNullFunctions.sNull(dr["Subject"], 0, true);
            CampaignID = xNullFunctions.sNull(dr["CampaignID"], 0, true);
            CampaignIdInHeader = (bool)xNullFunctions.bNull(dr["CampaignIdInHeader"], 0, true);
            DateCreated = (DateTime)xNullFunctions.dNull(dr["DateCreated"], 0, true);
        }

        /// <summary>
        /// Deserializes a fresh list on every read, so changes made to the returned list are not
        /// written back to JsonSuccessful. A null or empty string yields an empty list.
        /// </summary>
        public List<EmailAlertHelper> SuccessList {
            get {
                if (!string.IsNullOrEmpty(JsonSuccessful)) {
                    return JsonConvert.DeserializeObject<List<EmailAlertHelper>>(JsonSuccessful);
                } else {
                    return new List<EmailAlertHelper>();
                }
            }
        }

        /// <summary>
        /// Same as SuccessList but over JsonFailure, giving a new list per read.
        /// </summary>
        public List<EmailAlertHelper> FailureList {
            get {
                if (!string.IsNullOrEmpty(JsonFailure)) {
                    return JsonConvert.DeserializeObject<List<EmailAlertHelper>>(JsonFailure);
                } else {
                    return new List<EmailAlertHelper>();
                }
            }
        }

        /// <summary>
        /// Distinct client names in first-seen order, successes before failures, compared with the
        /// default string equality, so names differing only in case both appear.
        /// </summary>
        public List<string> ClientList {
            get {
                var clientList = new List<string>();

                foreach(var e in SuccessList) {
                    if (!clientList.Contains(e.ClientName)) {
                        clientList.Add(e.ClientName);    
                    }
                }
                foreach (var e in FailureList) {
                    if (!clientList.Contains(e.ClientName)) {
                        clientList.Add(e.ClientName);
                    }
                }
                return clientList;
            }
        }

        public bool DataLoaded { get; set; }

        /// <summary>
        /// Builds a display label: "MM/dd/yyyy hh:mm tt - " unless DateCreated is exactly
        /// 2000-01-01 00:00, followed by User when set.
        /// </summary>
        public override string ToString() {
            var retStr = "";
            if (DateCreated != new DateTime(2000, 1, 1)) {
                retStr = DateCreated.ToString("MM/dd/yyyy hh:mm tt") + " - ";
            }
            if (!string.IsNullOrEmpty(User)) {
                retStr += User;    
            }
            // Only when neither date nor user was added; report types other than the two named
            // ones leave just "Unnamed Report - ".
            if (retStr == "") {
                retStr = "Unnamed Report - ";
                if (ReportType == EmailReportTypes.EmailAlert) {
                    retStr += "Email Alert";
                } else if (ReportType == EmailReportTypes.StatementEmails) {
                    retStr += "Statements";
                }
            }
            return retStr;
        }

        /// <summary>
        /// Only the key is needed to look up a stored report.
        /// </summary>
        OleDbParameter[] LoadDataParams() {
            var p = new List<OleDbParameter>() {
                BuildParam.BuildParam(OleDbType.Integer, ReportID, "@ReportID", ParameterDirection.Input)
            };
            return p.ToArray();
        }

        OleDbParameter[] LoadDBParameters() {
            var p = new List<OleDbParameter>() {
                BuildParam.BuildParam(OleDbType.Integer, ReportID, "@ReportID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, ReportType, "@ReportType", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, HasSuccess, "@HasSuccess", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, HasFailures, "@HasFailure", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(HTML), "@HTML", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(JsonSuccessful), "@JsonSuccessful", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(JsonFailure), "@JsonFailure", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, AlertID, "@AlertID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, Subject, "@Subject", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.LongVarChar, CampaignID, "@CampaignID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, CampaignIdInHeader, "@CampaignIdInHeader", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@UserID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            };
            return p.ToArray();
        }

        /// <summary>
        /// Does nothing for an unsaved report (ReportID zero or less). A failed call throws with
        /// the message from the data layer.
        /// </summary>
        public void LoadReportData(ConnectionParameters cp) {
            if (ReportID <= 0) {
                return;
            }

            var e = "";

            var x = new Data(cp);

            var ds = new DataSet();

            var parameters = LoadDataParams();

            if (!x.ExecuteSPFill("[LoadEmailReportDataByID]", ref parameters, "data", ref ds, ref e)) {
                throw new Exception(e);
            }

            // Each missing level, whether no data set, no "data" table or no rows, leaves the
            // object unchanged without error.
            if ( ds == null ) {
                return;
            }
            if ( ds.Tables["data"] == null ) {
                return;
            }
            if ( ds.Tables["data"].Rows.Count == 0 ) {
                return;
            }

            // Only the first row is used, and a column overwrites its property only when it is not
            // DBNull, so existing values survive null columns.
            var dr = ds.Tables["data"].Rows[0];
            if (dr["HTML"] != System.DBNull.Value) { HTML = (string)dr["HTML"]; }
            if (dr["JsonSuccessful"] != System.DBNull.Value) { JsonSuccessful = (string)dr["JsonSuccessful"]; }
            if (dr["JsonFailure"] != System.DBNull.Value) { JsonFailure = (string)dr["JsonFailure"]; }
        }

        /// <summary>
        /// Returns false with eMsg set on a failed call or an exception, and eMsg is cleared first
        /// so a success leaves it empty.
        /// </summary>
        public bool Save(ConnectionParameters cp, ref string eMsg) {
            eMsg = "";
            var x = new Data(cp);

            UserRefID = cp.User.RefID;

            try {
                var parameters = LoadDBParameters();
                    
                if (!x.ExecuteSP("SaveEmailReport", ref parameters, ref eMsg)) {
                    return false;
                }
                // Only a new report adopts the output id, and an existing ReportID is never
                // replaced.
                if (ReportID <= 0) {
                    ReportID = (int)xNullFunctions.iNull(parameters[parameters.Length - 1].Value, 0, true);    
                }
                return true;
            }
            catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }
        }
    }
}
