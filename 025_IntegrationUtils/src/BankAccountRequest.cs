/*
 * Maps one bank-account request between a database row and the SaveBankAccountRequest stored
 * procedure. The DataRow constructor loads a saved request. Save sends the current values and then
 * writes the new row's ID back into RequestID.
 */
using System;
using System.Collections;
using System.Linq;
using SharedObjects;
using CaliberData;
using System.Data;
using System.Data.OleDb;
using AlmeVo;

namespace IntegrationUtils
{
    public class BankAccountRequest
    {
        public BankAccountRequest(){}
        /// <summary>
        /// Every column except SubmittedBy must exist in the row. SubmittedBy is optional because
        /// it is checked first.
        /// </summary>
        public BankAccountRequest(DataRow dr) 
        {
            RequestID = (int)AlmeVo.xNullFunctions.iNull(dr["RequestID"],0,true);
            AccountID = (int)AlmeVo.xNullFunctions.iNull(dr["AccountID"], 0, true);
            SubmittedDate = (DateTime)AlmeVo.xNullFunctions.dNull(dr["SubmittedDate"],0,true);
            AccountNumber = AlmeVo.xNullFunctions.sNull(dr["AccountNumber"],0,true);
            Status = (int)AlmeVo.xNullFunctions.iNull(dr["Status"], 0, true);
            // The DataRow indexer throws for an unknown column name, so rows from queries without
            // SubmittedBy would fail without this check.
            if (dr.Table.Columns.Contains("SubmittedBy"))
            {
                SubmittedBy = AlmeVo.xNullFunctions.sNull(dr["SubmittedBy"],0,true);
            }
            UserID = (int)AlmeVo.xNullFunctions.iNull(dr["UserID"], 0, true);
        }

        public int RequestID { get; set; }
        public int AccountID { get; set; }
        public DateTime SubmittedDate { get; set; }
        public string AccountNumber { get; set; }
        public int Status { get; set; }
        public string SubmittedBy { get; set; }
        public int UserID { get; set; }

        public bool Save(string cnstring, string wsurl, AlmeVo.Enums.ConnectionTypes cnt, ref string ermsg)
        {
            try
            {
                // @NewID must stay the last parameter, because the line that reads the new ID
                // takes p[p.Length - 1].
                OleDbParameter[] p = new ArrayList() {AlmeVo.BuildParam.BuildParam(OleDbType.Integer,RequestID,"@RequestID",ParameterDirection.Input),
                                                      AlmeVo.BuildParam.BuildParam(OleDbType.Integer,AccountID,"@AccountID",ParameterDirection.Input),
                                                      AlmeVo.BuildParam.BuildParam(OleDbType.VarChar,xNullFunctions.sNull(AccountNumber,0,true),"@AccountNumber",ParameterDirection.Input,50),
                                                      AlmeVo.BuildParam.BuildParam(OleDbType.Integer,Status,"@Status",ParameterDirection.Input),
                                                      AlmeVo.BuildParam.BuildParam(OleDbType.Integer,UserID,"@UserID",ParameterDirection.Input),
                                                      AlmeVo.BuildParam.BuildParam(OleDbType.Integer,0,"@NewID",ParameterDirection.Output)
                                                     }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];

                Data ldt = new Data(cnstring,wsurl,cnt);
                if (!ldt.ExecuteSP("[SaveBankAccountRequest]", ref p, ref ermsg))
                {
                    return false;
                }
                // RequestID is updated only after ExecuteSP reports success.
                RequestID = (int)xNullFunctions.iNull(p[p.Length - 1].Value,0,true);
            }
            catch(Exception ex)
            {
                ermsg = ex.Message;
                return false;
            }
            return true;
        }

    }
}
