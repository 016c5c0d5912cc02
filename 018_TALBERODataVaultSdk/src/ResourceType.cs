/*
 * Empty base type for API models, hidden from editor completion.
 */
using System.ComponentModel;

namespace TALBERO.DataVault.Sdk
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class ResourceType
    {
    }
}
