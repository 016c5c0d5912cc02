/*
 * Concrete alert execute parameter type with no members beyond AlertExecuteParameterABS.
 */
using Abstracts.Alerts;

namespace Caliber.Models.Alerts
{
    public class AlertExecuteParameter: AlertExecuteParameterABS
    {
    }
}
