/*
 * Pairs a client ID and name with a selection flag that starts as true.
 */
#region Imports

#endregion

namespace MCBClasses
{
    public class MCBPropagateHelper
    {
        public int clientid { get; set; }
        public bool selected { get; set; } = true;
        public string clientname { get; set; } = "";
    }
}
