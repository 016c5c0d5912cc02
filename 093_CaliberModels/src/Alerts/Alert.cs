/*
 * Concrete alert type that adds no members to its base, AlertABS.
 */
using Abstracts.Alerts;

namespace Caliber.Models.Alerts
{
    public class Alert: AlertABS
    {
    }
}
