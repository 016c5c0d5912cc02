/*
 * Holds the field type and requirement enums and FormHelper, which reads FieldSetting attributes
 * from properties, tests values for emptiness and numeric form, and converts objects to and from
 * XML with XmlSerializer. The attribute readers never throw: each returns a fixed default when a
 * property has no FieldSetting, so an unannotated property comes back as Unknown type and is
 * skipped by Validate. The serializers likewise catch every exception, print its message to the
 * console and return a fallback value.
 */
namespace TALBERO.DataVault.Form
{
    using System;
    using System.Collections;
    using System.IO;
    using System.Reflection;
    using System.Text;
    using System.Xml;
    using System.Xml.Serialization;

    /// <summary>
    /// Only String is given explicitly as 1; the rest follow, so Numeric is 2, Value 3 and Object
    /// 4. Unknown, 0, is what GetFieldType returns for a property with no attribute.
    /// </summary>
    public enum FieldType : short
    {
        Unknown = 0,
        String = 1,
        Numeric,
        Value,
        Object
    }

    public enum FieldRequired : short
    {
        /// <summary>
        /// Validate treats only Yes as required; Conditional and Future get no built-in check.
        /// </summary>
        Yes = 1,
        No,
        Conditional,
        Future,
        // The names the form parts use for the same rules.
        REQUIRED_ALWAYS = Yes,
        OPTIONAL = No,
        REQUIRED_EXISTING_CUSTOMER = Conditional
    }

    public static class FormHelper
    {
        #region Attribute Value Retrievers For Properties

        /// <summary>
        /// Each reader follows the same pattern: the as-cast yields null when no FieldSetting or
        /// subclass of it is found, the member access then throws, and the empty catch leaves the
        /// default assigned first. Here that default is the property's own name.
        /// </summary>
        internal static string GetFieldName(PropertyInfo property)
        {
            var fieldName = property.Name;

            try
            {
                fieldName = (property.GetCustomAttribute(typeof(FieldSetting), true) as FieldSetting).FieldName;
            }
            catch { }

            return fieldName;
        }

        internal static FieldType GetFieldType(PropertyInfo property)
        {
            var fieldType = FieldType.Unknown;

            try
            {
                fieldType = (property.GetCustomAttribute(typeof(FieldSetting), true) as FieldSetting).Type;
            }
            catch { }

            return fieldType;
        }

        internal static int GetFieldLength(PropertyInfo property)
        {
            int fieldLength = 0;

            try
            {
                fieldLength = (property.GetCustomAttribute(typeof(FieldSetting), true) as FieldSetting).Length;
            }
            catch { }

            return fieldLength;
        }

        /// <summary>
        /// Without an attribute the default is Conditional, not No, so such a field is never
        /// flagged as required by Validate.
        /// </summary>
        internal static FieldRequired GetFieldRequired(PropertyInfo property)
        {
            var fieldRequired = FieldRequired.Conditional;

            try
            {
                fieldRequired = (property.GetCustomAttribute(typeof(FieldSetting), true) as FieldSetting).Required;
            }
            catch { }

            return fieldRequired;
        }

        internal static string[] GetFieldValidValues(PropertyInfo property)
        {
            string[] valueList = null;

            try
            {
                valueList = (property.GetCustomAttribute(typeof(FieldSetting), true) as FieldSetting).Values;
            }
            catch { }

            return valueList;
        }

        /// <summary>
        /// Returns false when the property has no attribute (the resulting exception is caught),
        /// when a Yes field's value is empty, or when the trimmed value is longer than Length.
        /// </summary>
        internal static bool IsFieldValid(object value, PropertyInfo property)
        {
            var isValid = true;

            try
            {
                var fs = property.GetCustomAttribute(typeof(FieldSetting), true) as FieldSetting;

                if (fs.Required == FieldRequired.Yes && IsNullOrEmpty(value))
                    isValid = false;

                if (AsString(value).Length > fs.Length)
                    isValid = false;
            }
            catch
            {
                isValid = false;
            }

            return isValid;
        }

        #endregion

        #region Common Value Handling

        /// <summary>
        /// Null, DBNull, a value whose ToString is empty, and an IList with no elements all count
        /// as empty. A string of spaces is not empty here; callers that pass it through AsString
        /// first see it as empty.
        /// </summary>
        public static bool IsNullOrEmpty(object value)
        {
            if (IsNull(value)) return true;
            if (IsEmpty(value)) return true;
            if (value is IList && (value as IList).Count == 0) return true;

            return false;
        }

        public static bool IsNotNullOrEmpty(object value)
        {
            if (IsNullOrEmpty(value)) return false;

            return true;
        }

        public static bool IsNull(object value)
        {
            if (value == System.DBNull.Value) return true;
            if (value == null) return true;

            return false;
        }

        /// <summary>
        /// Expects a non-null value, since ToString is called on it directly; IsNullOrEmpty guards
        /// this by testing IsNull first.
        /// </summary>
        public static bool IsEmpty(object value)
        {
            if (String.IsNullOrEmpty(value.ToString())) return true;

            return false;
        }

        public static bool IsNumeric(object value)
        {
            var isnumeric = false;

            if (IsNullOrEmpty(value)) return false;

            double convertedValue = 0;
            // double.TryParse with the current culture accepts signs, decimals and exponents, so
            // "-1.5e3" counts as numeric.
            isnumeric = double.TryParse(value.ToString(), out convertedValue);

            return isnumeric;
        }

        public static string AsString(object stringIn)
        {
            if (stringIn == null)
                return "";

            string return_value = stringIn.ToString() ?? "";
            return_value = return_value.Trim();

            return return_value;
        }

        #endregion

        #region Serializers

        /// <summary>
        /// On any deserialization failure the message is printed and a freshly constructed T is
        /// returned, so a failed parse yields a default object rather than an exception.
        /// </summary>
        public static T ConvertXMLToObject<T>(string xml) where T : new()
        {
            T x = new T();

            try
            {
                var serializer = new XmlSerializer(typeof(T));
                x = (T)serializer.Deserialize(new StringReader(xml));
            }
            catch (Exception ex)
            {
                Console.WriteLine("EXCEPTION: ConvertXMLToObject: " + ex.Message);
            }

            return x;
        }

        /// <summary>
        /// Serializes with the object's runtime type, so derived forms keep their own properties.
        /// XmlSerializer requires a public parameterless constructor on that type. On failure the
        /// message is printed and an empty string is returned.
        /// </summary>
        public static string ConvertObjectToXML(object obj)
        {
            string xml = String.Empty;

            Type _type = obj.GetType();
            
            try
            {
                using (MemoryStream memoryStream = new MemoryStream())
                {
                    StreamWriter stream = new StreamWriter(memoryStream);

                    var xmlWriterSettings = new XmlWriterSettings();
                    xmlWriterSettings.Encoding = Encoding.UTF8;
                    xmlWriterSettings.Indent = true;

                    using (var writer = XmlWriter.Create(stream, xmlWriterSettings))
                    {
                        var serializer = new XmlSerializer(_type);
                        serializer.Serialize(writer, obj);
                        writer.Flush();
                        writer.Close();
                    }

                    using (var reader = new StreamReader(memoryStream))
                    {
                        // The position is reset before reading so ReadToEnd starts at the
                        // beginning of what the serializer wrote rather than at its end.
                        memoryStream.Position = 0;
                        xml = reader.ReadToEnd();
                        reader.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("EXCEPTION: ConvertObjectToXML: " + ex.Message);
            }

            return xml;
        }

        /// <summary>
        /// Builds the serializer for the type argument T rather than obj's runtime type; otherwise
        /// the steps and the empty-string result on failure match the untyped overload.
        /// </summary>
        public static string ConvertObjectToXML<T>(object obj)
        {
            string xml = String.Empty;

            try
            {
                using (MemoryStream memoryStream = new MemoryStream())
                {
                    StreamWriter stream = new StreamWriter(memoryStream);

                    var xmlWriterSettings = new XmlWriterSettings();
                    xmlWriterSettings.Encoding = Encoding.UTF8;
                    xmlWriterSettings.Indent = true;

                    using (var writer = XmlWriter.Create(stream, xmlWriterSettings))
                    {
                        var serializer = new XmlSerializer(typeof(T));
                        serializer.Serialize(writer, obj);
                        writer.Flush();
                        writer.Close();
                    }

                    using (var reader = new StreamReader(memoryStream))
                    {
                        memoryStream.Position = 0;
                        xml = reader.ReadToEnd();
                        reader.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("EXCEPTION: ConvertObjectToXML: " + ex.Message);
            }

            return xml;
        }
        #endregion
    }
}
