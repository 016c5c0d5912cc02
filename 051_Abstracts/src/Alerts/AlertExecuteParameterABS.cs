/*
 * Abstract name-value pair whose ParamName and ParamValue both start as empty strings.
 */
namespace Abstracts.Alerts
{
    public abstract class AlertExecuteParameterABS
    {
        public string ParamName
        { get; set; } = "";

        public object ParamValue
        { get; set; } = "";
    }
}
