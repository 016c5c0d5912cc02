namespace CalveNix.Properties
{
    /// <summary>The part's own resources (Properties/Resources.resx).</summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new global::System.Resources.ResourceManager("CalveNix.Properties.Resources", typeof(Resources).Assembly));
    }
}
