/*
 * Maps a per-resident outcome row: ResidentID and UserImported are required columns, while
 * RegistrationURL and Message are read only when present and otherwise stay null. Values are
 * public fields rather than properties.
 */
using DataLib;
using System;
using System.Data;
using System.Linq;

namespace PayLeaseAPI.Classes.Response
{
    public class Result
    {
        public string ResidentID;
        public bool UserImported;
        public string RegistrationURL;
        public string Message;

        public Result(DataRow dr)
        {
            ResidentID = xNull.sNull(dr["ResidentID"]);
            UserImported = xNull.bNull(dr["UserImported"]);
            if (dr.Table.Columns.Contains("RegistrationURL"))
            {
                RegistrationURL = xNull.sNull(dr["RegistrationURL"]);
            }
            if (dr.Table.Columns.Contains("Message"))
            {
                Message = xNull.sNull(dr["Message"]);
            }
        }
    }

}
