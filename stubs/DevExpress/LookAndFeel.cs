// Stand-in for the DevExpress WinForms suite: DevExpress.LookAndFeel and DevExpress.Skins (skin names and colours).
// Only the members the project's files call; colours come from the WinForms system colours.
using System;
using System.Drawing;

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat = 0, UltraFlat, Style3D, Office2003, Skin }

    /// <summary>The look of a control; a skin is a name only, painting stays WinForms'.</summary>
    public class UserLookAndFeel
    {
        static UserLookAndFeel defaultLF;
        readonly object owner;
        string skinName = "DevExpress Style";
        public UserLookAndFeel(object owner) { this.owner = owner; }
        public static UserLookAndFeel Default => defaultLF ?? (defaultLF = new UserLookAndFeel(null));
        public UserLookAndFeel ActiveLookAndFeel => UseDefaultLookAndFeel && this != Default ? Default : this;
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public string SkinName { get => skinName; set { skinName = value; StyleChanged?.Invoke(this, EventArgs.Empty); } }
        public string ActiveSkinName => ActiveLookAndFeel.SkinName;
        public event EventHandler StyleChanged;
        public void SetSkinStyle(string skinName) { UseDefaultLookAndFeel = false; SkinName = skinName; }
    }

    public static class LookAndFeelHelper
    {
        /// <summary>A system colour as the current look paints it.</summary>
        public static Color GetSystemColor(UserLookAndFeel lookAndFeel, Color color) => color;
    }
}

namespace DevExpress.UserSkins
{
    /// <summary>The extra skin set: the stand-in paints with WinForms, so there is nothing to add.</summary>
    public static class BonusSkins
    {
        public static void Register() { }
    }
}

namespace DevExpress.Skins
{
    /// <summary>An element of a skin: its colours.</summary>
    public class SkinElement
    {
        public SkinElement(string name) { Name = name; }
        public string Name { get; }
        public SkinColor Color { get; } = new SkinColor();
        public SkinColor Border { get; } = new SkinColor();
        public SkinProperties Properties { get; } = new SkinProperties();
    }

    public class SkinColor
    {
        public Color BackColor { get; set; } = SystemColors.Window;
        public Color BackColor2 { get; set; } = SystemColors.Window;
        public Color ForeColor { get; set; } = SystemColors.WindowText;
        public Color All { get => ForeColor; set { ForeColor = value; } }
        public Color GetBackColor() => BackColor;
        public Color GetForeColor() => ForeColor;
    }

    public class SkinProperties : System.Collections.Generic.Dictionary<string, object>
    {
    }

    /// <summary>A named set of skin elements; unknown names give a new element with system colours.</summary>
    public class Skin
    {
        public string Name { get; internal set; } = "";
        readonly System.Collections.Generic.Dictionary<string, SkinElement> elements = new System.Collections.Generic.Dictionary<string, SkinElement>();
        public SkinElement this[string name]
        {
            get { if (!elements.TryGetValue(name, out var e)) elements[name] = e = new SkinElement(name); return e; }
        }
        public SkinProperties Properties { get; } = new SkinProperties();
        public SkinColors Colors { get; } = new SkinColors();
    }

    /// <summary>The skin's named colours: the system colour of that name (Highlight, HighlightText, Window ...).</summary>
    public class SkinColors
    {
        public Color this[string name] => Enum.TryParse(name, true, out KnownColor k) ? Color.FromKnownColor(k) : Color.Empty;
    }

    public static class GridSkins
    {
        public const string SkinHeader = "Header";
        public const string SkinHeaderSpecial = "HeaderSpecial";
        public const string SkinGridRow = "GridRow";
        public const string SkinGridOddRow = "GridOddRow";
        public const string SkinGridEvenRow = "GridEvenRow";
        public const string SkinGridLine = "GridLine";
        public const string SkinGridEmptyArea = "GridEmptyArea";
        static readonly System.Collections.Generic.Dictionary<string, Skin> skins = new System.Collections.Generic.Dictionary<string, Skin>();
        public static Skin GetSkin(LookAndFeel.UserLookAndFeel lookAndFeel)
        {
            string name = lookAndFeel?.ActiveSkinName ?? "";
            if (!skins.TryGetValue(name, out var s)) skins[name] = s = new Skin { Name = name };
            return s;
        }
    }

    public static class CommonSkins
    {
        public const string SkinForm = "Form";
        public const string SkinLabel = "Label";
        public static Skin GetSkin(LookAndFeel.UserLookAndFeel lookAndFeel) => GridSkins.GetSkin(lookAndFeel);
    }
}

namespace DevExpress.LookAndFeel
{
    /// <summary>The component that holds the application's default look (UserLookAndFeel.Default).</summary>
    public class DefaultLookAndFeel : System.ComponentModel.Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(System.ComponentModel.IContainer container) : this() { container?.Add(this); }
        public UserLookAndFeel LookAndFeel => UserLookAndFeel.Default;
    }
}

namespace DevExpress.Skins.Info
{
    /// <summary>Names a skin kept as XML resources in an assembly (the stand-in paints with WinForms, so only the name is used).</summary>
    public class SkinBlobXmlCreator
    {
        public SkinBlobXmlCreator(string skinName, string skinResourcePath, System.Reflection.Assembly assembly, object extraInfo)
        {
            SkinName = skinName; ResourcePath = skinResourcePath; Assembly = assembly;
        }
        public string SkinName { get; }
        public string ResourcePath { get; }
        public System.Reflection.Assembly Assembly { get; }
    }
}

namespace DevExpress.Skins
{
    /// <summary>The registered skins: a registered name can then be set as a look's SkinName.</summary>
    public class SkinManager
    {
        public static SkinManager Default { get; } = new SkinManager();
        readonly System.Collections.Generic.List<string> names = new System.Collections.Generic.List<string>();
        public static bool FormSkinsEnabled { get; private set; }
        /// <summary>Lets forms paint their title bars in the skin.</summary>
        public static void EnableFormSkins() => FormSkinsEnabled = true;
        public void RegisterSkin(Info.SkinBlobXmlCreator creator) { if (creator != null && !names.Contains(creator.SkinName)) names.Add(creator.SkinName); }
    }
}

namespace DevExpress.LookAndFeel.Design
{
    /// <summary>Runs the application's look set-up (such as registering its skins) once, before the first form builds.</summary>
    public static class ApplicationSettingsHelper
    {
        static bool loaded;
        public static void LoadSettings(Action setup)
        {
            if (loaded) return;
            loaded = true;
            setup?.Invoke();
        }
    }
}
