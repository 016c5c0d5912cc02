extern alias xNullPart;

namespace DataLib
{
    /// <summary>
    /// The files read database values through DataLib.xNull; that class is built in 026_xNull (namespace
    /// xNull), so each call goes to it.
    /// </summary>
    internal static class xNull
    {
        public static string sNull(object value) => xNullPart::xNull.xNull.sNull(value);
        public static int iNull(object value) => xNullPart::xNull.xNull.iNull(value);
        public static decimal decNull(object value) => xNullPart::xNull.xNull.decNull(value);
        public static bool bNull(object value) => xNullPart::xNull.xNull.bNull(value);
        public static object dNull(object value) => xNullPart::xNull.xNull.dNull(value);
    }
}
