/*
 * Pairs a field code with its replacement value. The one-argument constructor sets the value to an
 * empty string.
 */
namespace EmailLibrary.Classes
{
    public class FieldCodeHelper
    {
        public string FieldCode { get; set; }
        public string Value { get; set; }

        /// <summary>
        /// Leaves both properties null.
        /// </summary>
        public FieldCodeHelper()
        {
        }
        /// <summary>A field code with no value yet.</summary>
        public FieldCodeHelper(string fieldCode) : this(fieldCode, "") { }
        public FieldCodeHelper(string fieldCode, string value)
        {
            this.FieldCode = fieldCode;
            this.Value = value;
        }
    }
}
