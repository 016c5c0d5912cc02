/*
 * Holds one field of a cron expression as text, together with the numeric range it may take;
 * IsValid checks the text against that range, and IsSet reports whether it holds a plain integer.
 */
namespace Caliber.TaskAgent.Models
{
    public class CronField
    {
        #region Properties
        public string Name { get; set; }
        public string Value { get; set; }
        public int MinValue { get; set; }
        public int MaxValue { get; set; }
        #endregion

        #region Constructors
        public CronField(int minValue, int maxValue)
        {
            MinValue = minValue;
            MaxValue = maxValue;
        }
        #endregion

        #region Methods
        public bool IsValid()
        {
            // A MaxValue of zero, the int default, turns off range checking, so a field built with
            // (0, 0) accepts any text.
            if (MaxValue == default(int))
                return true;
            
            // Wildcards count as valid, but ranges, lists and steps such as "1-5" or "0/5" fail
            // the parse below and are rejected, as is null.
            if (Value == "*" || Value == "?")
                return true;

            int result;
            
            if(int.TryParse(Value, out result))
            {
                if (result >= MinValue && result <= MaxValue)
                    return true;
            }

            return false;
        }

        public bool IsSet()
        {
            int result;

            // Only plain integers count as set: "*", "?" and "0/5" return false, which is how
            // QuartzCron.GetInterval tells fixed fields from open ones.
            if (!string.IsNullOrEmpty(Value))
                if (int.TryParse(Value, out result))
                    return true;

            return false;
        }
        #endregion
    }
}
