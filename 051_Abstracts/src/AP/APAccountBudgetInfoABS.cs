/*
 * Holds an account's budget, current and remaining amounts plus a BudgetSet flag, all starting at
 * zero or false; subclasses supply cloning and the text shown for each amount.
 */
using System;
using Abstracts.General;

namespace Abstracts.AP
{
    [Serializable]
    public abstract class APAccountBudgetInfoABS : ICloneable
    {
        public abstract string BudgetAmountDisplayString();
        public abstract string RemainingAmountDisplayString();
        public abstract string CurrentAmountDisplayString();
        public abstract Object Clone();

        public AccountDisplayObjABS Account { get; set; }
        public decimal BudgetAmount { get; set; } = 0.00M;
        public decimal CurrentAmount { get; set; } = 0.00M;
        public decimal RemainingAmount { get; set; } = 0.00M;
        public bool BudgetSet { get; set; } = false;
    }
}
