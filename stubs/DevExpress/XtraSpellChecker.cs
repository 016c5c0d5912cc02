// Stand-in for DevExpress.XtraSpellChecker: a spell checker over word-list dictionaries (Hunspell .dic files,
// plain custom word lists). Check(control) finds the control's words that no loaded dictionary holds; on
// demand it lists them in a message box, as-you-type it marks the control with an error icon listing them
// and checks again whenever the text changes. With no dictionary loaded every word passes.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace DevExpress.XtraSpellChecker
{
    public enum SpellCheckMode { OnDemand = 0, AsYouType = 1 }

    public class OptionsSpelling
    {
        public bool IgnoreUpperCaseWords { get; set; } = true;
        public bool IgnoreWordsWithNumbers { get; set; } = true;
    }

    public class CheckAsYouTypeOptions
    {
        public bool CheckControlsInParentContainer { get; set; }
    }

    /// <summary>A set of known words read from a file.</summary>
    public abstract class SpellCheckerDictionaryBase
    {
        HashSet<string> words;
        public string DictionaryPath { get; set; }
        public CultureInfo Culture { get; set; } = CultureInfo.InvariantCulture;
        protected abstract IEnumerable<string> ReadWords(string[] lines);
        internal bool Contains(string word)
        {
            if (words == null)
            {
                words = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                if (!string.IsNullOrEmpty(DictionaryPath) && File.Exists(DictionaryPath))
                    foreach (var w in ReadWords(File.ReadAllLines(DictionaryPath))) if (w.Length > 0) words.Add(w);
            }
            return words.Contains(word);
        }
        internal bool IsLoaded { get { Contains(""); return words.Count > 0; } }
    }

    /// <summary>A Hunspell dictionary: a count on the first line, then one word a line, its affix flags after '/'.</summary>
    public class HunspellDictionary : SpellCheckerDictionaryBase
    {
        public string GrammarPath { get; set; }
        protected override IEnumerable<string> ReadWords(string[] lines) => lines.Skip(1).Select(l => l.Split('/')[0].Trim());
    }

    /// <summary>A plain list of words, one a line.</summary>
    public class SpellCheckerCustomDictionary : SpellCheckerDictionaryBase
    {
        public string AlphabetPath { get; set; }
        protected override IEnumerable<string> ReadWords(string[] lines) => lines.Select(l => l.Trim());
    }

    public class DictionaryCollection : List<SpellCheckerDictionaryBase> { }

    /// <summary>Dictionaries that every spell checker with UseSharedDictionaries reads.</summary>
    public class SharedDictionaryStorage : Component
    {
        internal static readonly DictionaryCollection Shared = new DictionaryCollection();
        public SharedDictionaryStorage() { }
        public SharedDictionaryStorage(IContainer container) : this() { container?.Add(this); }
        public DictionaryCollection Dictionaries => Shared;
    }

    public enum SpellingFormType { Outlook = 0, Word }

    public class SpellChecker : Component
    {
        /// <summary>The look of the spelling dialog; the stand-in marks misspelt words beside the control in either case.</summary>
        public SpellingFormType SpellingFormType { get; set; }
        readonly ErrorProvider marks = new ErrorProvider { BlinkStyle = ErrorBlinkStyle.NeverBlink };
        readonly HashSet<Control> watched = new HashSet<Control>();
        readonly Dictionary<Control, OptionsSpelling> options = new Dictionary<Control, OptionsSpelling>();
        public SpellChecker() { }
        public SpellChecker(IContainer container) : this() { container?.Add(this); }
        public DictionaryCollection Dictionaries { get; } = new DictionaryCollection();
        public bool UseSharedDictionaries { get; set; } = true;
        public CultureInfo Culture { get; set; } = CultureInfo.CurrentCulture;
        public Control ParentContainer { get; set; }
        public SpellCheckMode SpellCheckMode { get; set; }
        public CheckAsYouTypeOptions CheckAsYouTypeOptions { get; } = new CheckAsYouTypeOptions();

        public void SetSpellCheckerOptions(Control control, OptionsSpelling value) { if (control != null) options[control] = value; }

        /// <summary>Gives the control a context menu item that checks its text on demand.</summary>
        public void SetShowSpellCheckMenu(Control control, bool value)
        {
            if (control == null || !value) return;
            var menu = control.ContextMenuStrip ?? (control.ContextMenuStrip = new ContextMenuStrip());
            menu.Items.Add("Check Spelling", null, (s, e) => ShowMisspelled(control));
        }

        IEnumerable<SpellCheckerDictionaryBase> AllDictionaries()
        {
            var all = Dictionaries.AsEnumerable();
            if (UseSharedDictionaries) all = all.Concat(SharedDictionaryStorage.Shared);
            return all.Where(d => Culture == CultureInfo.InvariantCulture || d.Culture == null || d.Culture == CultureInfo.InvariantCulture || d.Culture.Name == Culture.Name);
        }

        /// <summary>The words of the text that no dictionary holds (none when no dictionary could be read).</summary>
        List<string> Misspelled(Control control)
        {
            var dicts = AllDictionaries().Where(d => d.IsLoaded).ToList();
            var result = new List<string>();
            if (dicts.Count == 0) return result;
            options.TryGetValue(control, out var o);
            o = o ?? new OptionsSpelling();
            foreach (Match m in Regex.Matches(control.Text ?? "", @"[\p{L}\d']+"))
            {
                string w = m.Value.Trim('\'');
                if (w.Length == 0 || (o.IgnoreWordsWithNumbers && w.Any(char.IsDigit)) || (o.IgnoreUpperCaseWords && w.All(c => !char.IsLetter(c) || char.IsUpper(c)))) continue;
                if (!dicts.Any(d => d.Contains(w)) && !result.Contains(w, StringComparer.OrdinalIgnoreCase)) result.Add(w);
            }
            return result;
        }

        void ShowMisspelled(Control control)
        {
            var words = Misspelled(control);
            MessageBox.Show(words.Count == 0 ? "The spelling check is complete." : "Words not found in the dictionary:\r\n" + string.Join(", ", words), "Spelling");
        }

        void Mark(Control control)
        {
            var words = Misspelled(control);
            marks.SetError(control, words.Count == 0 ? "" : "Not in the dictionary: " + string.Join(", ", words));
        }

        /// <summary>Checks the control's text: on demand lists the unknown words, as you type marks them and keeps watching.</summary>
        public void Check(Control control)
        {
            if (control == null) return;
            if (SpellCheckMode == SpellCheckMode.OnDemand) { ShowMisspelled(control); return; }
            Mark(control);
            if (watched.Add(control)) control.TextChanged += (s, e) => { if (SpellCheckMode == SpellCheckMode.AsYouType) Mark(control); };
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) marks.Dispose();
            base.Dispose(disposing);
        }
    }
}
