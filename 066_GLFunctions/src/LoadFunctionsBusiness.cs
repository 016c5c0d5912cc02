/*
 * Reads GL data through a UserConnection created once in the constructor from the caller's
 * credentials. Transaction objects come from CreateEmptyClasses. Their records are rebuilt from
 * the "GLEntries" table that LoadFunctionsData returns, and a cost-center display is attached when
 * a row names a nonzero cost center. Client closing settings are found by filtering the full
 * closings table by client ID.
 */
using System;
using System.Collections.Generic;
using Caliber.GLModels;
using Abstracts.GL;
using GLEmtpyClasses;
using GLData;
using System.Data;
using Caliber.Models;
using Caliber.Models.General;
using Abstracts.General;

namespace GLFunctions
{
    public class LoadFunctionsBusiness
    {
        /// <summary>
        /// Shared by every LoadFunctionsData instance that the methods create.
        /// </summary>
        private UserConnectionABS _conn;

        public LoadFunctionsBusiness(string sConnectionString, string sWSURL, int iConnType, int iUserID, string sUsername, string sPassword, string sDisplayName)
        {
            _conn = new UserConnection(sConnectionString, sWSURL, iConnType, iUserID, sUsername, sPassword, sDisplayName);
        }

        public GLTransactionABS GetGLTransactionFromTransactionID(int iGLTransactionID)
        {
            // The object comes from CreateEmptyClasses; no dataset query appears in this method.
            return new CreateEmptyClasses().GetGLTransaction(iGLTransactionID);
        }

        public GLTransactionABS GetGLTransactionFromTransactionIDFull(int iGLTransactionID, Abstracts.General.ErrorHelperABS helper)
        {
            Abstracts.GL.GLTransactionABS oGl = GetGLTransactionFromTransactionID(iGLTransactionID);

            // Records are loaded by the returned object's TCID, not by the id passed in.
            oGl.GLRecords = GetGLTransactionRecordsFromTransactionID(oGl.TCID, helper);

            return oGl;
        }

        public List<GLRecordABS> GetGLTransactionRecordsFromTransactionID(int iGLTransactionID, Abstracts.General.ErrorHelperABS helper)
        {
            string sErrorMsg = "";

            System.Data.DataSet ds = new DataSet();
            List<GLRecordABS> lst = new List<GLRecordABS>();

            // query GL / data
            LoadFunctionsData oLFD = new LoadFunctionsData(this._conn);

            // A failed load does not stop the method. It sets the helper's flag and message, which
            // requires helper to be non-null, and then reads whatever the dataset holds.
            if (!oLFD.LoadGLTransactionFromID(iGLTransactionID, ref ds, ref sErrorMsg))
            {
                helper.SomethingWrong = true;
                helper.Message = sErrorMsg;
            }

            // A missing dataset or table leaves the list empty instead of throwing.
            if (ds?.Tables?["GLEntries"] != null)
            {
                CreateEmptyClasses oCEC_CreateEmpty = new CreateEmptyClasses();

                foreach (DataRow oRow_GLEntries in ds.Tables["GLEntries"].Rows)
                {
                    // Each row gets its own new account object, which the GLRecord constructor
                    // fills along with the other fields.
                    GLAccountDisplayObj oGAO_Acct = (GLAccountDisplayObj)oCEC_CreateEmpty.GetAccountObj();

                    GLRecord oGL_Entry = new GLRecord(oRow_GLEntries, oGAO_Acct);

                    // DBNull is checked first so the int cast is never tried on a null column. A
                    // value of 0 counts as no cost center.
                    if ((oRow_GLEntries["CostCenterID"] != DBNull.Value) && ((int)oRow_GLEntries["CostCenterID"] != 0))
                    {
                        oGL_Entry.CostCenterDisplay = Caliber.Models.CreateEmptyClass.GetCostCenterDisplay();

                        oGL_Entry.CostCenterDisplay.CostCenterID = (int)oRow_GLEntries["CostCenterID"];
                    }

                    lst.Add(oGL_Entry);
                }
            }

            return lst;
        }

        public ClientClosingSettingABS GetClientClosingSetting(int iClientID)
        {
            LoadFunctionsData oLFD = new LoadFunctionsData(_conn);
            DataSet ds = oLFD.ClientClosingSettings();

            if (ds?.Tables?["ClientClosings"] != null)
            {
                CreateEmptyClasses oCEC_CreateEmpty = new CreateEmptyClasses();

                // For client 42 the filter is "ClientID = 42". Only the first matching row is
                // used.
                DataRow[] rows = ds?.Tables?["ClientClosings"].Select($"ClientID = {iClientID.ToString()}");
                if (rows != null && rows.Length > 0)
                    return oCEC_CreateEmpty.GetClientClosingSetting(rows[0]);
            }

            // Thrown both when the table is absent and when no row matches the client.
            throw new Exception("No client closing settings for the specified client.");
        }

    }
}
