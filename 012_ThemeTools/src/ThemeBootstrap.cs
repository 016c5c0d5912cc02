/*
 * Declares ThemeBootstrap, a public class with no members and no behaviour.
 */
namespace ThemeTools {
    public class ThemeBootstrap {
    }
}
