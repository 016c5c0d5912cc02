/*
 * String constants naming statement kinds; each value equals its own constant's name.
 */
using Newtonsoft.Json;
using Caliber.BankingIntegration.Converters;

namespace Caliber.BankingIntegration.Models
{
    public static class StatementTypes
    {
        public const string Statement = nameof(Statement);
        public const string FixedIncomeReport = nameof(FixedIncomeReport);
    }
}
