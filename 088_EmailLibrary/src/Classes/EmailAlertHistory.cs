/*
 * Records one sent alert email and writes it to the database. An instance is filled either by hand
 * or from a DataRow. Save builds an ordered OLE DB parameter array from the properties, runs the
 * SaveEmailAlert stored procedure, and for a new record reads the generated ID back from the final
 * output parameter. The user ID sent with the record is taken from the connection's user inside
 * Save, just before the parameters are built.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using static AlmeVo.Enums;
using System.Data;
using System.Data.OleDb;
using AlmeVo;

namespace EmailLibrary.Classes
{
    public class EmailAlertHistory
    {
        private int UserRefID;
        public int AlertID { get; set; }
        public string Sender { get; set; }
        public string DisplayName { get; set; }
        public string ReplyTo { get; set; }
        public int Priority { get; set; }
        public bool ReturnReceipt { get; set; }
        public string Subject { get; set; }
        public string Body { get; set; }
        public string ToSuccess { get; set; }
        public string ToFailed { get; set; }
        public string SMTPServer { get; set; }
        public string AuthorName { get; set; }
        public bool HTML { get; set; }
        public bool Cancelled { get; set; }

        public EmailAlertHistory()
        {
        }
        /// <summary>
        /// Maps the named columns onto properties. HTML and Cancelled are not read from the row, so
        /// they stay false.
        /// </summary>
        public EmailAlertHistory(DataRow dr)
        {
            AlertID = (int)xNullFunctions.iNull(dr["AlertID"]);
            Sender = xNullFunctions.sNull(dr["Sender"]);
            DisplayName = xNullFunctions.sNull(dr["DisplayName"]);
            ReplyTo = xNullFunctions.sNull(dr["ReplyTo"]);
            Priority = (int)xNullFunctions.iNull(dr["Priority"]);
            ReturnReceipt = (bool)xNullFunctions.bNull(dr["ReturnReceipt"]);
            Subject = xNullFunctions.sNull(dr["Subject"]);
            Body = xNullFunctions.sNull(dr["Body"]);
            ToSuccess = xNullFunctions.sNull(dr["ToSuccess"]);
            ToFailed = xNullFunctions.sNull(dr["ToFailed"]);
            SMTPServer = xNullFunctions.sNull(dr["SMTPServer"]);
            AuthorName = xNullFunctions.sNull(dr["AuthorName"]);
        }
        private OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> parameters = new List<OleDbParameter>();
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, AlertID, "@AlertID", ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Sender), "@Sender", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(DisplayName), "@DisplayName", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(ReplyTo), "@ReplyTo", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, Priority, "@Priority", ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, ReturnReceipt, "@ReturnReceipt", ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Subject), "@Subject", ParameterDirection.Input, 1000));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(Body), "@Body", ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(ToSuccess), "@ToSuccess", ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(ToFailed), "@ToFailed", ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(SMTPServer), "@SMTPServer", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(AuthorName), "@AuthorName", ParameterDirection.Input, 100));
            parameters.Add(BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@UserID", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0));

            return parameters.ToArray();
        }

        /// <summary>
        /// Returns true on success. It returns false with eMsg set when the stored procedure fails
        /// or an exception is thrown, and eMsg is cleared first so an old message is never handed
        /// back.
        /// </summary>
        public bool Save(CaliberData.ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            CaliberData.Data dt = new CaliberData.Data(cp);
            // Must run before LoadDBParameters, which reads UserRefID into @UserID.
            UserRefID = cp.User.RefID;
            try
            {
                OleDbParameter[] parameters = LoadDBParameters();

                if (!dt.ExecuteSP("SaveEmailAlert", ref parameters, ref eMsg))
                {
                    return false;
                }
                else
                {
                    // Only a record without a positive ID takes the generated one. An existing
                    // AlertID such as 42 stays 42 whatever @NewID returns.
                    if (AlertID <= 0)
                    {
                        AlertID = (int)xNullFunctions.iNull(parameters[parameters.Length - 1].Value);
                    }
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
    }
}
