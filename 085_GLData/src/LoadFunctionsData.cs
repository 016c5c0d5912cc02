/*
 * Reads general-ledger data through a Data helper built from the user connection.
 * LoadGLTransactionFromID runs one stored procedure and fills a table in the caller's DataSet.
 * ClientClosingSettings returns client closing settings in a new DataSet. The first reports
 * failure through a bool and an error string, while the second throws.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using CaliberData;
using AlmeVo;
using static AlmeVo.Enums;
using Abstracts.General;

namespace GLData
{
        public class LoadFunctionsData
        {
                /// <summary>
                /// Built once in the constructor from the connection string, web service URL and
                /// connection type, and used for every query in the class.
                /// </summary>
                private Data _DT;
                /// <summary>
                /// Kept for its UserID, which is attached to logged errors.
                /// </summary>
                private UserConnectionABS _userConnection;

                public LoadFunctionsData(UserConnectionABS oUserConnection)
               {
                    _userConnection = oUserConnection;
                    _DT = new Data(oUserConnection.ConnectionString, oUserConnection.WebServiceUrl, (ConnectionTypes)oUserConnection.ConnectionType);
                }

                public OleDbParameter[] GetParams_LoadGLTransactionFromID(int iGLTransactionID)
                {
                    List<OleDbParameter> colParams = new List<OleDbParameter>();
                    colParams.Add(BuildParam.BuildParam(OleDbType.Integer, iGLTransactionID, "@GLTransactionID", ParameterDirection.Input));
                    return colParams.ToArray();
                }

                public bool LoadGLTransactionFromID(int iGLTransactionID, ref DataSet ds, ref string erMsg)
                {
                    try
                    {
                        OleDbParameter[] colParams = GetParams_LoadGLTransactionFromID(iGLTransactionID);
                        string sSP = "[APLoadGLTransactionFromTransactionID]";
                        string sTableName = "GLEntries";
                        // Fills a table named GLEntries in the caller's DataSet. A false result
                        // returns at once with erMsg as the helper set it.
                        if (!_DT.ExecuteSPFill(sSP, ref colParams, sTableName,ref ds, ref erMsg)) { return false; }
                    }
                    catch (Exception exc)
                    {
                        ErrorReporting.Functions functions = new ErrorReporting.Functions();
                        string sErr = "GLLD-01 : ";
                        functions.LogError(Enums.ObjectTypes.Other, 0, exc.ToString(), exc.StackTrace.ToString(), sErr + "LoadGLTransactionFromID", _userConnection.UserID);
                        // The details go to the error log under code GLLD-01, and the caller gets
                        // only this general message.
                        erMsg = "Error loading GL Transaction from the database.";
                        return false;
                    }
                    return true;
                }

                public DataSet ClientClosingSettings()
                {
                    DataSet ds = new DataSet();
                    string sMsg = "";
                    // The helper's message in sMsg is dropped, so callers see only this exception
                    // text.
                    if (!_DT.ExecuteSPFill("[LoadClientClosings]", "ClientClosings", ref ds, ref sMsg)) { throw new Exception("Error loading client closing settings from [LoadClientSettings]."); }
                    return ds;
                }
        }
}
