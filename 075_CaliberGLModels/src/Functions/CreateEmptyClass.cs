/*
 * Supplies a new CostCenterDisplayObj, typed as its abstract base, for GLRecord's constructors.
 */
using Caliber.Models.General;
using Abstracts.General;

namespace Caliber.GLModels.Functions
{
    class CreateEmptyClass
    {
        public CostCenterDisplayObjABS GetCostCenterDisplayObj()
        {
            return new CostCenterDisplayObj();
        }
    }
}
