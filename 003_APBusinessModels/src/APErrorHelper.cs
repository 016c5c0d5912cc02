/*
 * Concrete AP error helper that adds nothing beyond ErrorHelperABS's parameterless construction.
 */
using Abstracts.General;

namespace APBusiness.Models
{
    public class APErrorHelper : ErrorHelperABS
    {
        public APErrorHelper() : base()
        {

        }
    }
}
