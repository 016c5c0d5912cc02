/*
 * Keeps request parameters as an ordered list in which duplicate names stay as separate entries;
 * Add appends to the end, and enumeration walks that same list in insertion order.
 */
using System.Collections.Generic;
using System.Web;

namespace TALBERO.DataVault.Sdk
{
    public class HttpParamCollection : IEnumerable<HttpParam>
    {
        public HttpParamCollection()
        {
            // The list is created here so Add works right after construction.
            HttpParams = new List<HttpParam>();
        }

        //HttpParams<List<HttpParam>>
        public List<HttpParam> HttpParams { get; set; }

        public void Add(string name, string value)
        {
            HttpParams.Add( new HttpParam { Name = name, Value = value });
        }

        // Enumerable so that the resources can fill it with a collection initializer.
        public IEnumerator<HttpParam> GetEnumerator() => HttpParams.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();

    }
}
