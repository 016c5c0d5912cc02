/*
 * Concrete GL error helper whose behavior all comes from ErrorHelperABS.
 */
using Abstracts.General;

namespace Caliber.GLModels
{
    public class GLErrorHelper : ErrorHelperABS
    {
    }
}
