/*
 * Defines the property attribute that carries each field's name, type, maximum length, requirement
 * and allowed values, plus subclasses that fix the type for each kind of field. FormHelper reads
 * these settings back through reflection, and Validate and FieldValueList act on them.
 */
namespace TALBERO.DataVault.Form
{
    using System;

    [AttributeUsage(AttributeTargets.Property)]
    public class FieldSetting : Attribute
    {
        private string fieldName;
        private FieldType type;
        private int length;
        private FieldRequired required;
        private string[] values;

        #region "Public Properties"

        public string FieldName
        {
            get { return this.fieldName; }
        }

        public FieldType Type
        {
            get { return this.type; }
        }

        public int Length
        {
            get { return this.length; }
        }

        public FieldRequired Required
        {
            get { return this.required; }
        }

        public string[] Values
        {
            get { return this.values; }
        }

        #endregion

        /// <summary>
        /// Stores the arguments as given without checks; the values array is kept by reference, not
        /// copied.
        /// </summary>
        public FieldSetting(string fieldName, FieldType type, int length, FieldRequired required, string[] values)
        {
            this.fieldName = fieldName;
            this.type = type;
            this.length = length;
            this.required = required;
            this.values = values;
        }
    }

    public class StringSetting : FieldSetting
    {
        public StringSetting(
            string fieldName, 
            int length, 
            FieldRequired required)
            : base(fieldName, FieldType.String, length, required, null)
        { }
    }

    public class NumericSetting : FieldSetting
    {
        public NumericSetting(
            string fieldName, 
            int length,
            FieldRequired required)
            : base(fieldName, FieldType.Numeric, length, required, null)
        { }
    }

    public class ValueSetting : FieldSetting
    {
        /// <summary>
        /// Length is fixed at 0, which Validate treats as no length limit; the values list is what
        /// Validate matches the field's trimmed value against.
        /// </summary>
        public ValueSetting(
            string fieldName,
            string[] values,
            FieldRequired required)
            : base(fieldName, FieldType.Value, 0, required, values)
        { }
    }

    public class ObjectSetting : FieldSetting
    {
        /// <summary>
        /// Object fields are skipped by FieldValueList and get no type-specific check in Validate,
        /// only the required check.
        /// </summary>
        public ObjectSetting(
            string fieldName,
            FieldRequired required)
            : base(fieldName, FieldType.Object, 0, required, null)
        { }
    }
}
