/*
 * Builds the XML body of a PayLease API request by filling placeholders in a fixed template with
 * credentials, mode, action type, action data and extra action attributes. The constructor does
 * all the work, and ToString returns the finished string.
 */
using System;
using System.Security;

namespace PayLeaseAPI.Classes.Request
{
    public class PayLeaseRequest
    {
        private string _xml = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>" +
            "<PayLeaseRequest>" +
                "<Credentials>" +
                    "<UserID>[USERID]</UserID>" +
                    "<Username>[USERNAME]</Username>" +
                    "<Password>[PASSWORD]</Password>" +
                    "<ApiKey>[APIKEY]</ApiKey>" +
                "</Credentials>" +
                "<Mode>[MODE]</Mode>" +
                "<Action Type=\"[ACTIONTYPE]\"[OTHERACTIONATTRIBUTES]>" +
                    "[ACTIONDATA]" +
                "</Action>" +
            "</PayLeaseRequest>";

        /// <summary>
        /// Only the four credential values are escaped; the other arguments go in as given, so
        /// action data must already be well-formed XML. With the default empty attributes the tag
        /// reads &lt;Action Type="X"&gt;; extra attributes need a leading space, like " Foo=\"1\"".
        /// </summary>
        public PayLeaseRequest(CredentialsRequest _credentials, string _mode, string _actionType, string _actionData, string _otherActionAttributes = "")
        {
            _xml = _xml.Replace("[USERID]", SecurityElement.Escape(_credentials.UserID))
                .Replace("[USERNAME]", SecurityElement.Escape(_credentials.Username))
                .Replace("[PASSWORD]", SecurityElement.Escape(_credentials.Password))
                .Replace("[APIKEY]", SecurityElement.Escape(_credentials.ApiKey))
                .Replace("[MODE]", _mode)
                .Replace("[ACTIONTYPE]", _actionType)
                .Replace("[ACTIONDATA]", _actionData)
                .Replace("[OTHERACTIONATTRIBUTES]", _otherActionAttributes);
        }

        public override string ToString()
        {
            return _xml;
        }
    }
}
