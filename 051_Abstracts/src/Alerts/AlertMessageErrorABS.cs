/*
 * Abstract record of one alert message error: its type, the to, from and reply-to addresses,
 * outgoing server, message text and a batch number, with every string starting empty.
 */
#region Using Directives


using AlmeVo;
using static AlmeVo.Enums;

#endregion

namespace Abstracts.Alerts;

public abstract class AlertMessageErrorABS
{
	public AlertMessageErrorTypes ErrorType { get; set; }
			
	public string ToAddress { get; set; } = "";
			
	public string FromAddress { get; set; } = "";
			
	public string ErrorMessage { get; set; } = "";
						
	public string ReplyToAddress { get; set; } = "";
			
	public string OutgoingServer { get; set; } = "";

    public int BatchNumber { get; set; }
}
