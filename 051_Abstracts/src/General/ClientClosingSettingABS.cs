/*
 * Holds one client's AP, AR and GL closing dates, which only this class and its subclasses can
 * set, along with posting options. ClosingDate picks the date for a closing type.
 * AllowPostingToThisPeriod compares a posting date against that date by calendar day.
 */
using System;
using static AlmeVo.Enums;

namespace Abstracts.General
{
    public abstract class ClientClosingSettingABS
    {
        public int ClientID { get; protected set; }
        public DateTime ARClosingDate { get; protected set; }
        public DateTime APClosingDate { get; protected set; }
        public DateTime GLClosingDate { get; protected set; }

        protected ClientClosingSettingABS() { }

        public bool ForceCostCenters { get; set; }

        public AppliedPaymentSorting AppliedPaymentSortType { get; set; }
        public bool RunAppliedPaymentsThroughToday { get; set; }
        public OptionalSettingSecurity ForceBudgetedGL { get; set; }
        public bool UsesCostCenters { get; set; }

        

        public bool AllowPostingToThisPeriod(ClosingTypes eClosingType, DateTime dtPostingDate)
        {
            try
            {
                // The posting date must be strictly later, by date only: posting on the closing
                // date itself is refused, the next day is allowed, and time of day is ignored.
                return dtPostingDate.Date > ClosingDate(eClosingType).Date;
            }
            catch
            {
                // An unsupported closing type throws in ClosingDate and ends up here as a refusal.
                return false;
            }
        }
        public DateTime ClosingDate(ClosingTypes eClosingType)
        {
            switch (eClosingType)
            {
                case ClosingTypes.AP:
                    return this.APClosingDate;
                case ClosingTypes.AR:
                    return this.ARClosingDate;
                case ClosingTypes.GL:
                    return this.GLClosingDate;
            }
            throw new ArgumentException("Unsupported closing type.", "eClosingType");
        }
    }
}
