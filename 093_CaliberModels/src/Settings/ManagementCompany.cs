/*
 * Concrete management company type with no members beyond ManagementCompanyABS;
 * CreateEmptyClass.GetManagementCompany returns it.
 */
using Abstracts.General;

namespace Caliber.Models.Settings
{
    public class ManagementCompany : ManagementCompanyABS
    {
    }
}
