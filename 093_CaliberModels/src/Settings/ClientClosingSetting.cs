/*
 * Holds a client's AP, AR and GL closing dates and its posting options, built either empty or from
 * one database row.
 */
using System;
using System.Data;
using Abstracts.General;
using static AlmeVo.Enums;

namespace Caliber.Models.Settings
{
    public class ClientClosingSetting : ClientClosingSettingABS
    {
        #region Constructor

        public ClientClosingSetting()
        {
        }


        public ClientClosingSetting(DataRow oDataRow)
        {
            // These direct casts need non-null columns of exactly int or bool type, or an
            // InvalidCastException is thrown; the two cost center flags are true only when the
            // value equals 1, so a stored 2 reads as false.
            ClientID = (int) oDataRow["ClientID"];
            UsesCostCenters = (int) oDataRow["UsesCostCenters"] == 1;
            ForceCostCenters = (int) oDataRow["CostCenters"] == 1;
            RunAppliedPaymentsThroughToday = (bool) oDataRow["RunAutoApplicationThroughToday"];
            // Nullable columns are read only when they hold a value, otherwise the base defaults
            // stay; Enum.ToObject maps the stored number without checking that it is a defined
            // member.
            if (oDataRow["APClosingDate"] != DBNull.Value) APClosingDate = (DateTime) oDataRow["APClosingDate"];
            if (oDataRow["ARClosingDate"] != DBNull.Value) ARClosingDate = (DateTime) oDataRow["ARClosingDate"];
            if (oDataRow["GLCLosingDate"] != DBNull.Value) GLClosingDate = (DateTime) oDataRow["GLCLosingDate"];
            if (oDataRow["AppliedPaymentSortType"] != DBNull.Value)
                AppliedPaymentSortType =
                    (AppliedPaymentSorting) Enum.ToObject(typeof (AppliedPaymentSorting),
                        oDataRow["AppliedPaymentSortType"]);
            if (oDataRow["ForceBudgetedGL"] != DBNull.Value)
                ForceBudgetedGL =
                    (OptionalSettingSecurity) Enum.ToObject(typeof (OptionalSettingSecurity), oDataRow["ForceBudgetedGL"]);
        }

        #endregion
    }
}
