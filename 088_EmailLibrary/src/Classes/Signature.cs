/*
 * Stores an employee's named email signature, with its RTF text and flags for default use and
 * automatic adding. It loads from a DataRow. It saves through the SaveEmployeeEmailSignature
 * stored procedure on a Data object supplied by the caller, and deletes through a DeleteObject
 * call. ToString returns the name.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Linq;

namespace EmailLibrary.Classes
{
    public class Signature
    {
        public int SignatureID { get; set; }
        public int EmployeeID { get; set; }
        public string Name { get; set; }
        public string RTF { get; set; }
        public bool IsDefault { get; set; }
        public bool AutoAdd { get; set; }

        public override string ToString()
        {
            return Name;
        }
        public Signature()
        {
        }
        public Signature(string _name)
        {
            this.Name = _name;
        }
        public Signature(System.Data.DataRow dr)
        {
            this.SignatureID = (int)AlmeVo.xNullFunctions.iNull(dr["SignatureID"]);
            this.EmployeeID = (int)AlmeVo.xNullFunctions.iNull(dr["EmployeeID"]);
            this.Name = AlmeVo.xNullFunctions.sNull(dr["Name"]);
            this.RTF = AlmeVo.xNullFunctions.sNull(dr["RTF"]);
            this.IsDefault = (bool)AlmeVo.xNullFunctions.bNull(dr["IsDefault"]);
            this.AutoAdd = (bool)AlmeVo.xNullFunctions.bNull(dr["AutoAdd"]);
        }

        private OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> parameters = new List<OleDbParameter>();
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, this.SignatureID, "@SignatureID", System.Data.ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, this.EmployeeID, "@EmployeeID", System.Data.ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, this.Name, "@Name", System.Data.ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, this.RTF ?? "", "@RTF", System.Data.ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, this.IsDefault, "@IsDefault", System.Data.ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, this.AutoAdd, "@AutoAdd", System.Data.ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, this.EmployeeID, "@UserID", System.Data.ParameterDirection.Input, 0));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", System.Data.ParameterDirection.Output, 0));

            return parameters.ToArray();
        }

        public bool Save(CaliberData.Data _dt, ref string eMsg)
        {
            try
            {
                OleDbParameter[] parameters = LoadDBParameters();

                if (!_dt.ExecuteSP("SaveEmployeeEmailSignature", ref parameters, ref eMsg))
                {
                    return false;
                }
                else
                {
                    if (this.SignatureID == 0)
                    {
                        this.SignatureID = (int)parameters[parameters.Length - 1].Value;
                    }
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                eMsg = ex.Message;
            }
            return false;
        }
        /// <summary>
        /// Builds a DeleteObject call from a fixed object type number, the signature ID and the
        /// employee ID. Each ID goes through iNull before ToString, and if that result is null, ?.
        /// leaves an empty piece in the string.
        /// </summary>
        public bool Delete(CaliberData.Data _dt, ref string eMsg)
        {
            string parseSQL = "EXEC DeleteObject 94, " + AlmeVo.xNullFunctions.iNull(this.SignatureID)?.ToString() +
                ", " + AlmeVo.xNullFunctions.iNull(this.EmployeeID)?.ToString();
            return _dt.ExecuteSQL(parseSQL, ref eMsg, null);
        }
    }
}
