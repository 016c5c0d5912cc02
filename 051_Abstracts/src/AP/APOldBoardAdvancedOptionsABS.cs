using System.Collections.Generic;

namespace Abstracts.AP
{
    /// <summary>
    /// Options for the advanced board view. AllAccounts and SelectedAccounts together choose which
    /// accounts the view covers.
    /// </summary>
    public abstract class APOldBoardAdvancedOptionsABS
    {
        #region Properties

        /// <summary>
        /// Gets or sets the id of the advanced options object stored in the database
        /// </summary>
        public int ID { get; set; }
        /// <summary>
        /// Gets or sets the client id for the advanced options object
        /// </summary>
        public int ClientID { get; set; }
        public bool AllAccounts { get; set; } = true;
        /// <summary>
        /// Threshold is a public field rather than a property, so binding or serialization that
        /// only looks at properties will skip it.
        /// </summary>
        public decimal Threshold = 0.0M;
        /// <summary>
        /// SelectedAccounts is never initialized here and stays null until it is set.
        /// </summary>
        public List<string> SelectedAccounts { get; set; }//this holds the selected accounts

        #endregion
    }
}
