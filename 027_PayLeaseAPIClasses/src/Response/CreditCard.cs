/*
 * Maps one credit card row into a response object; all six columns are read unconditionally, so
 * each must exist in the row's table.
 */
using DataLib;
using System;
using System.Data;

namespace PayLeaseAPI.Classes.Response
{
    public class CreditCard
    {
        public string NameOnCard { get; set; }
        /// <summary>
        /// Stored as an int, so leading zeros are not kept: digits 0042 are held as 42.
        /// </summary>
        public int LastFour { get; set; }
        public int ExpirationMonth { get; set; }
        public int ExpirationYear { get; set; }
        public DateTime CreatedDate { get; set; }
        public string CreditCards_Id { get; set; }

        public CreditCard(DataRow dr)
        {
            NameOnCard = xNull.sNull(dr["NameOnCard"]);
            LastFour = xNull.iNull(dr["LastFour"]);
            ExpirationMonth = xNull.iNull(dr["ExpirationMonth"]);
            ExpirationYear = xNull.iNull(dr["ExpirationYear"]);
            CreatedDate = (DateTime)xNull.dNull(dr["CreatedDate"]);
            CreditCards_Id = xNull.sNull(dr["CreditCards_Id"]);
        }
    }
}
