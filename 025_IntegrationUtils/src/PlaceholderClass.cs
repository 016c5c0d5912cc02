/*
 * Declares an empty public class with no members in IntegrationUtils.
 */
namespace IntegrationUtils
{
    public class PlaceholderClass
    {

    }
}
