/*
 * Carries the AP-side data for one client: names, code, vendor IDs, AP account, workflow settings,
 * accounting basis and two behavior flags; subclasses supply cloning.
 */
using System;
using System.Collections.Generic;
using Abstracts.General;
using static AlmeVo.Enums;

namespace Abstracts.AP
{
    [Serializable]
    public abstract class APClientDisplayAbs : ICloneable
    {
        public abstract Object Clone();

        public int ClientID { get; set; }
        public string DisplayName { get; set; }
        public string ClientCode { get; set; }
        /// <summary>
        /// Null until assigned, as no initializer is given.
        /// </summary>
        public List<int> VendorIDs { get; set; }
        public CaliberMainModules MainModule { get; set; }
        public AccountDisplayObjABS APAccount { get; set; }
        public bool EnableCentralDisbursing { get; set; }
        public bool ForceCostCenters { get; set; }
        public APOldWorkflowDefinitionABS WorkflowSettings { get; set; }
        public AccountingBasis AccountingBasis { get; set; }

        /// <summary>
        /// Returns DisplayName, which is null until it is set.
        /// </summary>
        public override string ToString()
        {
            return DisplayName;
        }
    }
}
