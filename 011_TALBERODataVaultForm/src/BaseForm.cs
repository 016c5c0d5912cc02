/*
 * Validates and serializes form objects by reflecting over their public properties and reading
 * each one's FieldSetting attribute through FormHelper. Validate applies the attribute rules to
 * each property's trimmed string value, then passes the same error list to the form's
 * ValidateConditional for rules that span fields. SerializeToXML runs Validate first and builds
 * XML only when no errors came back, so callers should check HasErrors before using Xml or XmlB64.
 */
namespace TALBERO.DataVault.Form
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Reflection;

    public abstract class BaseForm
    {
        /// <summary>
        /// Called by Validate after the attribute checks, with the same list; implementations
        /// append messages for rules the attributes cannot express, such as fields marked
        /// Conditional, which the built-in checks never treat as required.
        /// </summary>
        public abstract void ValidateConditional(List<string> errors);
    }

    public static class BaseFormExtensions
    {
        public static FormSerializeResult SerializeToXML(this BaseForm form)
        {
            var _result = new FormSerializeResult();

            var _formValidate = form.Validate();
            _result.Errors = _formValidate.Errors;

            // On errors Xml stays null, so XmlB64 also returns null. If serialization itself
            // fails, ConvertObjectToXML prints the message and returns an empty string instead of
            // throwing, so a result with no errors can still carry no XML.
            if (_result.HasErrors)
                return _result;

            _result.Xml = FormHelper.ConvertObjectToXML(form);

            return _result;
        }

        public static FormValidateResult Validate(this BaseForm form)
        {
            var _result = new FormValidateResult();

            Type _type = form.GetType();

            PropertyInfo[] _properties = _type.GetProperties();
            foreach (PropertyInfo _property in _properties)
            {
                string _fieldName = FormHelper.GetFieldName(_property);
                FieldType _fieldType = FormHelper.GetFieldType(_property);
                int _fieldLength = FormHelper.GetFieldLength(_property);
                FieldRequired _fieldRequired = FormHelper.GetFieldRequired(_property);
                string[] _fieldValidValues = FormHelper.GetFieldValidValues(_property);

                object _fieldVal = _property.GetValue(form, null);
                // AsString trims, so a value made only of spaces counts as having no content and
                // fails a Yes requirement.
                string _fieldValue = FormHelper.AsString(_fieldVal);
                bool _valueHasContent = FormHelper.IsNotNullOrEmpty(_fieldValue);

                // Process only on fields with defined type.
                if (_fieldType != FieldType.Unknown)
                {
                    // The branches are exclusive, so each field gets at most one message, and the
                    // required check is reached only for empty values. Example: a Numeric field of
                    // length 5 holding "12a" gets only the numeric error, while "123456" passes
                    // the numeric test and then fails the length test.
                    if (_fieldType == FieldType.Numeric && _valueHasContent && !FormHelper.IsNumeric(_fieldValue))
                    {
                        _result.Errors.Add(_fieldName + " must be numeric.");
                    }
                    else if (_fieldType == FieldType.Value && _valueHasContent && !_fieldValidValues.Any(x => x == _fieldValue))
                    {
                        // Matching uses ordinal, case-sensitive string equality against the
                        // trimmed value.
                        _result.Errors.Add(_fieldName + " must be one of these values: " + string.Join(",", _fieldValidValues));
                    }
                    else if ((_fieldType == FieldType.String || _fieldType == FieldType.Numeric) && _valueHasContent && (_fieldLength > 0 && _fieldValue.Length > _fieldLength))
                    {
                        // A configured length of 0 or less means no limit.
                        _result.Errors.Add(_fieldName + " cannot exceed " + _fieldLength + " characters.");
                    }
                    else if (!_valueHasContent && _fieldRequired == FieldRequired.Yes)
                    {
                        _result.Errors.Add(_fieldName + " is a required.");
                    }
                }
            }

            // Conditional validations in model.
            form.ValidateConditional(_result.Errors);

            return _result;
        }

        public static string MakeDoc(this BaseForm form)
        {
            var _documentLines = new List<string>();

            Type _type = form.GetType();


            // First line is the form name.
            _documentLines.Add(_type.Name);

            PropertyInfo[] _properties = _type.GetProperties();
            foreach (PropertyInfo _property in _properties)
            {
                string _fieldName = FormHelper.GetFieldName(_property);
                FieldType _fieldType = FormHelper.GetFieldType(_property);
                int _fieldLength = FormHelper.GetFieldLength(_property);
                FieldRequired _fieldRequired = FormHelper.GetFieldRequired(_property);
                string[] _fieldValidValues = FormHelper.GetFieldValidValues(_property);

                object _fieldVal = _property.GetValue(form, null);
                string _fieldValue = FormHelper.AsString(_fieldVal);
                bool _valueHasContent = FormHelper.IsNotNullOrEmpty(_fieldValue);
            }

            return string.Join(Environment.NewLine, _documentLines);
        }

        /// <summary>
        /// Maps each field name, or the property name when no attribute is present, to its trimmed
        /// string value, with "" for null. Object fields are left out. Two properties resolving to
        /// the same field name make Dictionary.Add throw ArgumentException.
        /// </summary>
        public static Dictionary<string, string> FieldValueList(this BaseForm form)
        {
            var _output = new Dictionary<string, string>();
            
            Type _type = form.GetType();

            PropertyInfo[] _properties = _type.GetProperties();
            foreach (PropertyInfo _property in _properties)
            {
                string _fieldName = FormHelper.GetFieldName(_property);
                FieldType _fieldType = FormHelper.GetFieldType(_property);
                int _fieldLength = FormHelper.GetFieldLength(_property);
                FieldRequired _fieldRequired = FormHelper.GetFieldRequired(_property);
                string[] _fieldValidValues = FormHelper.GetFieldValidValues(_property);

                object _fieldVal = _property.GetValue(form, null);
                string _fieldValue = FormHelper.AsString(_fieldVal);
                bool _valueHasContent = FormHelper.IsNotNullOrEmpty(_fieldValue);

                if (_fieldType != FieldType.Object)
                {
                    _output.Add(_fieldName, _fieldValue);
                }
            }

            return _output;
        }
    }

    public class FormValidateResult
    {
        public FormValidateResult()
        {
            this.Errors = new List<string>();
        }

        public bool HasErrors { get { return this.Errors.Count() > 0; } }
        public List<string> Errors { get; set; }
    }

    public class FormSerializeResult
    {
        /// <summary>
        /// This class leaves Errors unset, so it must be assigned before HasErrors is read, as
        /// SerializeToXML does from the validation result.
        /// </summary>
        public bool HasErrors { get { return this.Errors.Count() > 0; } }
        public List<string> Errors { get; set; }
        public string Xml { get; set; }
        /// <summary>
        /// Returns null for null or empty Xml; otherwise the Base64 of its UTF-8 bytes, so
        /// "&lt;a/&gt;" becomes "PGEvPg==".
        /// </summary>
        public string XmlB64 {
            get
            {
                if (FormHelper.IsNullOrEmpty(this.Xml)) return null;

                return System.Convert.ToBase64String(
                    System.Text.Encoding.UTF8.GetBytes(this.Xml));
            }
        }
    }
}
