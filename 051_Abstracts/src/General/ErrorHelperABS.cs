/*
 * Carries an error flag, a message, a function name and a free tag; the text fields start empty.
 */
namespace Abstracts.General
{
    public class ErrorHelperABS
    {
        public bool SomethingWrong { get; set; }
        public object Tag { get; set; }
        public string Message { get; set; } = "";
        public string FunctionName { get; set; } = "";
    }
}
