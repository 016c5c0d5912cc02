/*
 * Options record loaded from a row: ID, client, threshold and an all-accounts flag. When the flag
 * is false, the pipe-delimited SelectedAccounts column is split into a list.
 */
using Abstracts.AP;
using Abstracts.General;
using System.Collections.Generic;
using System.Data;

namespace APBusiness.Models
{
    public class APOldBoardAdvancedOptions : APOldBoardAdvancedOptionsABS
    {
        public APOldBoardAdvancedOptions()
        {
            this.SelectedAccounts = new List<string>();
        }

        public APOldBoardAdvancedOptions(DataRow dr)
        {
            this.ID = (int)dr["ID"];
            this.ClientID = (int)dr["ClientID"];
            this.Threshold = (decimal)dr["Threshold"];
            this.AllAccounts = (bool)dr["AllAccounts"];
            // When AllAccounts is true this constructor does not create SelectedAccounts, unlike
            // the parameterless one.
            if (!this.AllAccounts)
            {
                LoadSelectedAccounts((string)dr["SelectedAccounts"]);
            }
        }

        private void LoadSelectedAccounts(string strAccounts)
        {
            // Blank and whitespace entries are dropped, so "100||200| " yields ["100", "200"].
            string[] astrAccounts = strAccounts.Split('|');
            this.SelectedAccounts = new List<string>();

            for (int i = 0; i < astrAccounts.Length; i++)
            {
                if (!string.IsNullOrWhiteSpace(astrAccounts[i])) this.SelectedAccounts.Add(astrAccounts[i]);
            }
        }
        
    }
}
