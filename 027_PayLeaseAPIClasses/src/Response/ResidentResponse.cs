/*
 * Maps a resident row into a response object, as Property.LoadResidents does for each matching
 * Resident row. Name, unit, both resident ids and phone are required columns; the rent and late
 * amounts and their update times are read only when their columns exist, otherwise staying 0 and
 * DateTime.MinValue.
 */
using DataLib;
using System.Data;
using System.Linq;

namespace PayLeaseAPI.Classes.Response
{
    public class ResidentResponse
    {

        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string Unit { get; set; }
        public string ResidentID { get; set; }
        public string SecondaryResidentID { get; set; }
        public decimal RentAmount { get; set; }
        public System.DateTime RentAmountLastUpdated { get; set; }
        public decimal LateAmount { get; set; } //late amount
        public System.DateTime LateAmountLastUpdated { get; set; }
        public string Phone { get; set; }

        public ResidentResponse()
        {

        }

        public ResidentResponse(DataRow dr)
        {
            FirstName = xNull.sNull(dr["FirstName"]);
            LastName = xNull.sNull(dr["LastName"]);
            Unit = xNull.sNull(dr["Unit"]);
            ResidentID = xNull.sNull(dr["ResidentID"]);
            SecondaryResidentID = xNull.sNull(dr["SecondaryResidentID"]);
            if (dr.Table.Columns.Contains("RentAmount"))
            {
                RentAmount = xNull.decNull(dr["RentAmount"]);
            }
            if (dr.Table.Columns.Contains("RentAmountLastUpdated"))
            {
                // The value goes through its default text form and DateTime.Parse, both under the
                // current culture; that text form carries no fractional seconds, so any sub-second
                // part is dropped.
                RentAmountLastUpdated = System.DateTime.Parse(xNull.dNull(dr["RentAmountLastUpdated"]).ToString());
            }
            if (dr.Table.Columns.Contains("LateAmount"))
            {
                LateAmount = xNull.decNull(dr["LateAmount"]);
            }
            if (dr.Table.Columns.Contains("LateAmountLastUpdated"))
            {
                // Same text round trip as RentAmountLastUpdated.
                LateAmountLastUpdated = System.DateTime.Parse(xNull.dNull(dr["LateAmountLastUpdated"]).ToString());
            }
            Phone = xNull.sNull(dr["Phone"]);
        }
    }

}
