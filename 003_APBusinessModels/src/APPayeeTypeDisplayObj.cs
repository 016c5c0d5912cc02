/*
 * Pairs a payee ObjectTypes value with its display name, either left empty or set through the
 * two-argument constructor.
 */
using Abstracts.AP;
using static AlmeVo.Enums;

namespace APBusiness.Models
{
    public class APPayeeTypeDisplayObj : APPayeeTypeDisplayObjABS
    {
        public APPayeeTypeDisplayObj()
            : base()
        {
        }
        public APPayeeTypeDisplayObj(ObjectTypes eType, string sDisplayName)
        {
            PayeeType = eType;
            DisplayName = sDisplayName;
        }
    }
}
