using System;
using System.IO;

namespace UtilityClasses
{
    /// <summary>
    /// Line edits on text files, such as the report HTML that gets the client's logo block.
    /// </summary>
    public class TextFileFunctions
    {
        /// <summary>
        /// Each line that holds findText is replaced, whole, by replacement; the rest of the file
        /// stays as it was. Returns false, with erMsg set, when no line holds it or the file can't
        /// be read or written.
        /// </summary>
        public bool ReplaceLineTextFile(string findText, string replacement, string filePath, ref string erMsg)
        {
            try
            {
                string[] lines = File.ReadAllLines(filePath);
                bool found = false;
                for (int i = 0; i < lines.Length; i++)
                {
                    if (lines[i].Contains(findText))
                    {
                        lines[i] = replacement;
                        found = true;
                    }
                }
                if (!found)
                {
                    erMsg = "\"" + findText + "\" was not found in " + filePath;
                    return false;
                }
                File.WriteAllLines(filePath, lines);
                return true;
            }
            catch (Exception ex)
            {
                erMsg = ex.Message;
                return false;
            }
        }
    }
}
