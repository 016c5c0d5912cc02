/*
 * Raw outcome of one HttpTask call: the request sent, the response, and the body as bytes and as
 * UTF-8 text.
 */
using System.Net;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk
{
    public class HttpTaskInfo : TaskInfo
    {
        public HttpWebRequest Request { get; set; }

        public HttpWebResponse Response { get; set; }

        public string ResponseString { get; set; }

        public byte[] ResponseArray { get; set; }

    } // HttpTaskInfo
}
