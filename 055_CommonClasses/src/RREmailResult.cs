/*
 * One recipient's e-mail outcome: a success flag that defaults to true, and report text.
 */
namespace CommonClasses
{
    public class RREmailResult
    {
        public string recipient { get; set; } = "";
        public bool result { get; set; } = true;
        public string report { get; set; } = "";
    }
}
