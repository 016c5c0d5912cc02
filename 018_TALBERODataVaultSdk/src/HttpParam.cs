/*
 * Holds one request parameter as a name and value; UrlEncodedValue percent-encodes only the value,
 * never the name.
 */
using System.Web;

namespace TALBERO.DataVault.Sdk
{
    //HttpParam
    public class HttpParam
    {
        //Name<string>
        public string Name { get; set; }
        
        //Value<string>
        public string Value { get; set; }

        public string UrlEncodedValue {
            get
            {
                return System.Net.WebUtility.UrlEncode(Value);
            }
        }

    }
}
