/*
 * Builds a query string: name=value pairs joined by '&' in list order, with encoded values and raw
 * names.
 */
using System.Linq;

namespace TALBERO.DataVault.Sdk
{
  public static class HttpParamCollectionExtensions
  {
    public static string ListUrlEncoded(this HttpParamCollection coll)
    {
      return string.Join("&", coll.HttpParams.Select(x => x.Name + "=" + x.UrlEncodedValue).ToList());
    }
  }
}
