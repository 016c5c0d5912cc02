/*
 * Lists schedule categories; Custom is zero, the default, and QuartzCron.GetInterval chooses among
 * them.
 */
namespace Caliber.TaskAgent.Models
{
    public enum TaskIntervals
    {
        Custom,
        Hourly,
        Daily,
        Weekly,
        Monthly,
        Quarterly,
        Annually,
        OnDemand
    }
}
