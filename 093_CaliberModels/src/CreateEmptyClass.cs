using Abstracts.General;
using Caliber.Models.Settings;
using Caliber.Models.General;

namespace Caliber.Models
{
    /// <summary>
    /// Factory for the model layer: every method returns a new instance typed as its shared
    /// abstract base, so callers depend only on the abstractions and never on these concrete
    /// classes.
    /// </summary>
    public static class CreateEmptyClass
    {
        #region General

        /// <summary>
        /// Creates a new, empty, CostCenterDisplayObj.
        /// </summary>
        /// <returns></returns>
        public static CostCenterDisplayObjABS GetCostCenterDisplay()
        {
            return new CostCenterDisplayObj();
        }

        /// <summary>
        /// Creates a new, empty, management company ABS.
        /// </summary>
        /// <returns>a new, empty, management company ABS.</returns>
        public static ManagementCompanyABS GetManagementCompany()
        {
            return new ManagementCompany();
        }


        /// <summary>
        /// Returns settings carrying the constructor defaults of GLDescriptionSettings, not a blank
        /// object: five parts on, invoice amount and long description off.
        /// </summary>
        public static GLDescriptionSettingsABS GetGLDescriptionSettings()
        {
            return new GLDescriptionSettings();
        }

        /// <summary>
        /// Returns an address with no fields set, whose ToString gives an empty string.
        /// </summary>
        public static AddressABS GetAddress()
        {
            return new Address();
        }

        #region Role Property 

        /// <summary>
        /// Creates a new, empty, RoleProperty object.
        /// </summary>
        /// <returns>a new, empty, RoleProperty object.</returns>
        public static RolePropertyABS GetRoleProperty()
        {
            return new RoleProperty();
        } //GetRoleProperty

        /// <summary>
        /// Creates a new, filled, RoleProperty object.
        /// </summary>
        /// <param name="iID">the ID to set on the new RoleProperty.</param>
        /// <param name="sName">the Name to set on the new RoleProperty.</param>
        /// <returns>a new RoleProperty object with the given information.</returns>
        public static RolePropertyABS GetRoleProperty(int iID, string sName)
        {
            // Display order, category and accounting function keep their type defaults on this
            // overload.
            return new RoleProperty(iID, sName);
        } //GetRoleProperty

        /// <summary>
        /// Creates a new, filled, RoleProperty object.
        /// </summary>
        /// <param name="iID">the ID to set on the new RoleProperty.</param>
        /// <param name="sName">the Name to set on the new RoleProperty.</param>
        /// <param name="iDisplayOrder">the display order to set on the new RoleProperty.</param>
        /// <param name="iCategoryID">the category to set on the new RoleProperty.</param>
        /// <param name="bAccountingFunction">the AF indicator to set on the new RoleProperty.</param>
        /// <returns>a new RoleProperty object with the given information.</returns>
        public static RolePropertyABS GetRoleProperty(int iID, string sName, int iDisplayOrder,
            int iCategoryID, bool bAccountingFunction)
        {
            return new RoleProperty(iID, sName, iDisplayOrder, iCategoryID, bAccountingFunction);
        } //GetRoleProperty


        /// <summary>
        /// Creates a new, empty, RolePropertyCollection object.
        /// </summary>
        /// <returns>a new, empty, RolePropertyCollection object.</returns>
        public static RolePropertiesCollectionABS GetRolePropertyCollection()
        {
            // Each call gives a separate, empty collection; instances are never shared between
            // callers.
            return new RolePropertyCollection();
        } //GetRolePropertyCollection

        #endregion
        #endregion
    }
}
