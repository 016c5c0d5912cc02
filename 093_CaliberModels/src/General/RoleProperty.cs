using System;
using Abstracts.General;

namespace Caliber.Models.General
{
    /// <summary>
    /// Object that represents a role property and its associated actions.
    /// </summary>
    [Serializable]
    public class RoleProperty : RolePropertyABS
    {
        /// <summary>
        /// Standard constructor.
        /// </summary>
        public RoleProperty()
        {
        }

        /// <summary>
        /// Constructor that sets the ID and the name.
        /// </summary>
        /// <param name="iID">the ID to give to this role property.</param>
        /// <param name="sName">the name to give to this role property.</param>
        public RoleProperty(int iID, string sName)
        {
            // Other properties keep their type defaults: display order 0, category 0, accounting
            // function false.
            ID = iID;
            Name = sName;
        }

        /// <summary>
        /// Constructor that sets all the data.
        /// </summary>
        /// <param name="iID">the ID to give to this role property.</param>
        /// <param name="sName">the name to give to this role property.</param>
        /// <param name="iDisplayOrder">the display order to give to this role property.</param>
        /// <param name="iCategoryID">the ID of the category to give to this role property.</param>
        /// <param name="bAccountingFunction">the accounting function to give to this role property.</param>
        public RoleProperty(int iID, string sName, int iDisplayOrder, int iCategoryID, bool bAccountingFunction)
        {
            // Sets every field the factory can supply; the factory's full overload passes its
            // arguments straight through in this order.
            ID = iID;
            Name = sName;
            DisplayOrder = iDisplayOrder;
            CategoryID = iCategoryID;
            AccountingFunction = bAccountingFunction;
        }
    }
}
