/*
 * Concrete alert message error type with no members beyond AlertMessageErrorABS.
 */
using Abstracts.Alerts;

namespace Caliber.Models.Alerts
{
    public class AlertMessageError: AlertMessageErrorABS
    {
    }
}
