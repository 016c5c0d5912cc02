/*
 * Empty abstract base for payee data; declares no members.
 */
namespace Abstracts.AP.Payments
{
    public abstract class CheckImagePayeeABS
    {
    }
}
