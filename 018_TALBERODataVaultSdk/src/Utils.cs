/*
 * Shared static helpers for the SDK: null and empty checks, string conversion, XML serialization
 * and root-name lookup, text-file formatting, config lookup, a certificate check, file logging and
 * SecureString conversion. For text files, ListToTextFile takes its header from the first item and
 * one row per item from ToTextFileHeader and ToTextFileRow. Both sort public properties by name so
 * columns line up, and ToCSVField quotes each CSV cell. Most helpers catch their own exceptions,
 * pass the message to LogText and return an empty or default value, so callers see failure as
 * empty output, not as an exception.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Serialization;
using System.Xml.Linq;
using System.Security;
using System.Reflection;
using TALBERO.DataVault.Form;
using System.Configuration;
using System.Web;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;
using System.Net.Security;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Delimiter choice for the text-file builders; CSV cells are quoted, tab cells are written as
    /// they are.
    /// </summary>
    public enum TextFileType
    {
        CSV,
        Tab
    }

    public static class Utils
    {

        /// <summary>
        /// Checks run in order: null or DBNull, empty ToString text, then a zero-length
        /// SecureString and a zero-count IList. The last two need their own tests because ToString
        /// on them returns a non-empty type name; an empty List&lt;int&gt; passes IsEmpty and is
        /// caught only by Count == 0.
        /// </summary>
        public static bool IsNullOrEmpty(object value)
        {
            if (IsNull(value))
                return true;

            if (IsEmpty(value))
                return true;

            if (value is System.Security.SecureString)
            {
                if ((value as SecureString).Length == 0)
                    return true;
            }

            if (value is System.Collections.IList)
            {
                if ((value as System.Collections.IList).Count == 0)
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Extension form of the negation, callable as value.IsNotNullOrEmpty() even on a null
        /// reference, since an extension call does not dereference its receiver.
        /// </summary>
        public static bool IsNotNullOrEmpty(this object value)
        {
          if (IsNullOrEmpty(value))
            return false;

          return true;
        }

        /// <summary>
        /// DBNull.Value counts as null, so database cells with no value are treated the same as
        /// missing references.
        /// </summary>
        public static bool IsNull(object value)
        {
            if (value == DBNull.Value)
              return true;

            if (value == null)
              return true;

            return false;
        }

        /// <summary>
        /// Expects a non-null value, which IsNullOrEmpty guarantees by calling IsNull first; a
        /// string of spaces is not empty.
        /// </summary>
        public static bool IsEmpty(object value)
        {
            if (string.IsNullOrEmpty(value.ToString()))
              return true;

            return false;
        }

        /// <summary>
        /// Parses with double.TryParse under the current culture, so "12.5" and "1e3" are numeric
        /// and "abc" is not; null and empty input return false before parsing.
        /// </summary>
        public static bool IsNumeric(object value)
        {
            if (IsNullOrEmpty(value))
              return false;

            double dblOut;
            return double.TryParse(value.ToString(), out dblOut);
        }

        /// <summary>
        /// Extension that returns the ToString text; null, or a null ToString result, gives an
        /// empty string, so callers can concatenate or read Length without a null check.
        /// </summary>
        public static string AsString(this object stringIn)
        {
            if (stringIn == null)
            {
                return "";
            }
            else
            {
                string strOut = stringIn.ToString() ?? "";
                strOut.Trim();

                return strOut;
            }
        }

        /// <summary>
        /// Like AsString, but null stays null, so callers can tell a missing value from an empty
        /// one.
        /// </summary>
        public static string AsStringNull(this object stringIn)
        {
            if (stringIn == null)
            {
                return null;
            }
            else
            {
                return AsString(stringIn);
            }
        }

        /// <summary>
        /// Null input is encoded as an empty string.
        /// </summary>
        public static string AsUrlString(object stringIn)
        {
            return System.Web.HttpUtility.UrlEncode(AsString(stringIn));
        }

        /// <summary>
        /// The result starts as new T(), so after a failed parse or a null xml the error is logged
        /// and a default-constructed T comes back instead of an exception.
        /// </summary>
        public static T ConvertXMLToObject<T>(string xml) where T : new ()
        {
            T obj = new T();

            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(T));
                obj = (T)serializer.Deserialize(new StringReader(xml));

            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: ConvertXMLToObject: " + ex.Message);
            }

            return obj;
        }

        /// <summary>
        /// Serializes by obj's runtime type into indented XML and returns the text, or an empty
        /// string after logging a failure. GetType sits outside the try, so a null obj throws to
        /// the caller.
        /// </summary>
        public static string ConvertObjectToXML(object obj)
        {
            string strXml = string.Empty;
            Type t = obj.GetType();

            try
            {
                using (var stream = new MemoryStream())
                {
                    var writer = new StreamWriter(stream);
                    var xmlSettings = new System.Xml.XmlWriterSettings();
                    xmlSettings.Encoding = Encoding.UTF8;
                    xmlSettings.Indent = true;
                    using (var xmlWriter = System.Xml.XmlWriter.Create(writer, xmlSettings))
                    {
                        XmlSerializer serializer = new XmlSerializer(t);
                        serializer.Serialize(xmlWriter, obj);
                        // Flushing before the read pushes all buffered output into the
                        // MemoryStream.
                        xmlWriter.Flush();
                        xmlWriter.Close();
                    }

                    using (StreamReader reader = new StreamReader(stream))
                    {
                        // Writing left the position at the end; rewinding to 0 lets ReadToEnd
                        // return the whole document.
                        stream.Position = 0;
                        strXml = reader.ReadToEnd();
                        reader.Close();
                    }

                }
            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: ConvertObjectToXML: " + ex.Message);
            }

            return strXml;
        }

        /// <summary>
        /// Same steps as the overload above, but the serializer is built for typeof(T), so obj must
        /// be serializable as T; ResourceListResult passes List&lt;TResourceType&gt; here. Errors
        /// are logged and give an empty string.
        /// </summary>
        public static string ConvertObjectToXML<T>(object obj)
        {
            string strXml = string.Empty;

            try
            {
                using (var stream = new MemoryStream())
                {
                    var writer = new StreamWriter(stream);
                    var xmlSettings = new System.Xml.XmlWriterSettings();
                    xmlSettings.Encoding = Encoding.UTF8;
                    xmlSettings.Indent = true;
                    using (var xmlWriter = System.Xml.XmlWriter.Create(writer, xmlSettings))
                    {
                        XmlSerializer serializer = new XmlSerializer(typeof(T));
                        serializer.Serialize(xmlWriter, obj);
                        xmlWriter.Flush();
                        xmlWriter.Close();
                    }

                    using (StreamReader reader = new StreamReader(stream))
                    {
                        stream.Position = 0;
                        strXml = reader.ReadToEnd();
                        reader.Close();
                    }

                }
            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: ConvertObjectToXML: " + ex.Message);
            }

            return strXml;
        }

        /// <summary>
        /// Returns the root element name, e.g. "Result" for a document that starts with
        /// &lt;Result&gt;, or an empty string when the text is null or not well-formed XML.
        /// </summary>
        public static string GetXmlResultType(string xml)
        {
            string resultType = string.Empty;

            try
            {

                System.Xml.XmlDocument doc = new System.Xml.XmlDocument();
                doc.XmlResolver = null; //To address XXE Injection https://www.owasp.org/index.php/XML_External_Entity_(XXE)_Processing
                doc.Load(new StringReader(xml));
                resultType = doc.DocumentElement.Name; ;
            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: GetXmlResultType: " + ex.Message);
            }

            return resultType;
        }

        /// <summary>
        /// Matches the RemoteCertificateValidationCallback signature and accepts a server
        /// certificate only when the platform reported no SSL policy errors.
        /// </summary>
        public static bool ValidateRemoteCertificate(
                        object sender,
                        X509Certificate certificate,
                        X509Chain chain,
                        SslPolicyErrors policyErrors)
        {
            return policyErrors == SslPolicyErrors.None;
        }

        /// <summary>
        /// Strips one trailing slash so a path starting with '/' can be appended: "api/" becomes
        /// "api", but "api//" becomes "api/". Null, empty and whitespace input come back unchanged.
        /// </summary>
        public static string CleanBaseUrl(string baseUrl)
        {
            if (string.IsNullOrWhiteSpace(baseUrl))
                return baseUrl;

            if (!baseUrl.EndsWith("/"))
                return baseUrl;

            return baseUrl.Substring(0, baseUrl.Length - 1);
        }

        /// <summary>
        /// Reads appSettings; a missing key, an empty value or a configuration load error all yield
        /// defaultValue.
        /// </summary>
        public static string GetAppSetting(string settingName, string defaultValue)
        {
            string settingValue = string.Empty;

            try
            {
                settingValue = System.Configuration.ConfigurationManager.AppSettings[settingName];
            }
            catch {  }


            settingValue = string.IsNullOrEmpty(settingValue) ? defaultValue : settingValue;

            return settingValue;

        }

        /// <summary>
        /// Joins key=value pairs in the dictionary's enumeration order, skipping null or empty
        /// values, then trims the final delimiter: {a:"1", b:"", c:"3"} with ";" gives "a=1;c=3". A
        /// null delimiter adds and trims nothing, and a null dictionary is logged and gives an
        /// empty string.
        /// </summary>
        public static string DictionaryToString(Dictionary<string, string> dictionary, string delimeter)
        {
            string buffer = string.Empty;

            try
            {
                foreach (KeyValuePair<string, string> kvp in dictionary)
                {
                    if (!string.IsNullOrEmpty(kvp.Value))
                    {
                        buffer += kvp.Key + "=" + kvp.Value + delimeter;
                    }
                }

                if (!string.IsNullOrEmpty(buffer))
                    buffer = buffer.Substring(0, buffer.Length - (delimeter ?? string.Empty).Length);

            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: DictionaryToString: " + ex.Message);
            }

            return buffer;
        }

        /// <summary>
        /// Builds the whole file in memory, one line per item after an optional header. With an
        /// empty list and includeHeader, First throws, which is logged and gives an empty string.
        /// Each row is shaped by its own item's runtime type, not by the list's element type.
        /// </summary>
        public static string ListToTextFile<T>(List<T> list, bool includeHeader, TextFileType textFileType)
        {
            string result = string.Empty;

            StringBuilder buff = new StringBuilder();

            try
            {

                if (includeHeader)
                {
                    buff.AppendLine(ToTextFileHeader(list.First(), textFileType));
                }

                foreach (var item in list)
                {
                    buff.AppendLine(ToTextFileRow(item, textFileType));
                }

                result = buff.ToString();
            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: ListToTextFile: " + ex.Message);
            }

            return result;
        }

        /// <summary>
        /// Writes the item's public instance property values in name order, matching
        /// ToTextFileHeader, then drops the final delimiter: Id=7 and Name=a,b give "7","a,b" as
        /// CSV. Null values become empty cells. A type with no public properties makes
        /// Substring(-1) throw, which is logged and gives an empty string.
        /// </summary>
        public static string ToTextFileRow(object obj, TextFileType textFileType)
        {
            string result = string.Empty;

            Type t = obj.GetType();
            var properties = t.GetProperties(BindingFlags.Instance | BindingFlags.Public).OrderBy(p => p.Name);

            try
            {

                foreach (var item in properties)
                {
                    System.Reflection.PropertyInfo pi = t.GetProperty(item.Name);

                    switch (textFileType)
                    {
                        case TextFileType.CSV:
                            result += Utils.ToCSVField(AsString(pi.GetValue(obj, null))) + ",";
                            break;
                        case TextFileType.Tab:
                            result += AsString(pi.GetValue(obj, null)) + "\t";
                            break;
                        default:
                            break;
                    }
                }

                result = result.Substring(0, result.Length - 1);
            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: ToTextFileRow: " + ex.Message);
            }

            return result;
        }

        /// <summary>
        /// Writes property names in the same name-sorted order as ToTextFileRow so header cells
        /// line up with values; CSV mode quotes names just as it quotes values.
        /// </summary>
        public static string ToTextFileHeader(object obj, TextFileType textFileType) {
            string result = string.Empty;

            Type t = obj.GetType();

            var properties = t.GetProperties(BindingFlags.Instance | BindingFlags.Public).OrderBy(p => p.Name);

            try
            {

            foreach (var item in properties)
            {

                switch (textFileType)
                {
                    case TextFileType.CSV:
                        result += Utils.ToCSVField(AsString(item.Name)) + ",";
                        break;
                    case TextFileType.Tab:
                        result += AsString(item.Name) + "\t";
                        break;
                    default:
                        break;
                }
            }

            result = result.Substring(0, result.Length - 1);
            }
            catch (Exception ex)
            {
                LogText("EXCEPTION: ToTextFileHeader: " + ex.Message);
            }

            return result;
        }

        /// <summary>
        /// Wraps the value in double quotes and doubles any quote inside, so commas and line breaks
        /// stay in one cell: a"b becomes "a""b". Callers pass AsString output, which is never null.
        /// </summary>
        public static string ToCSVField(string value)
        {
            string result = value;
            result = result.Replace("\"", "\"\"");
            return "\"" + result + "\"";
        }

        /// <summary>
        /// Appends a timestamped line to a per-day file named yyyy-MM-dd.log under sdk-log in
        /// AppDirectory, creating the folder as needed; empty text writes a blank line. Any failure
        /// is printed to the console, not thrown to the calling helper.
        /// </summary>
        internal static void LogText(string text)
        {
            try
            {
                string logFile = DateTime.Now.ToString("yyyy-MM-dd") + ".log";
                string path = Utils.AppDirectory() + "\\sdk-log";

                System.IO.DirectoryInfo di = System.IO.Directory.CreateDirectory(path);

                using (System.IO.StreamWriter writer = new StreamWriter(di.FullName + "\\" + logFile, true))
                {
                    if (Utils.AsString(text).Length > 0)
                        writer.WriteLine(DateTime.Now.ToString() + " - " + text);
                    else
                        writer.WriteLine("");
                }

            }

            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
            }
        }

        /// <summary>
        /// Returns the folder of the executing assembly's file, falling back to the process's
        /// current directory if that lookup throws.
        /// </summary>
        public static string AppDirectory()
        {
            string s = Environment.CurrentDirectory;

            try
            {
                s = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            }
            catch
            {

            }

            return s;

        }

        /// <summary>
        /// Returns the last count characters: Right("abcdef", 2) is "ef", and count 0 gives an
        /// empty string. Null or empty value, a negative count or a count beyond the length all
        /// return value unchanged.
        /// </summary>
        public static string Right(string value, int count)
        {
            if (IsNullOrEmpty(value))
                return value;

            if (count < 0)
                return value;

            if (count > value.Length)
                return value;

            return value.Substring(value.Length - count, count);
        }

        /// <summary>
        /// Builds an XElement named after the form's runtime type, with one child per public
        /// property holding its value's text; a null value gives an empty element. The resulting
        /// XML is passed back through xml.
        /// </summary>
        public static bool ConvertFormToXML(BaseForm form, out string xml)
        {
            bool result = false;

            Type t = form.GetType();
            Type parent = t.BaseType;

            XElement xEl = new XElement(t.Name);

            foreach (var prop in t.GetProperties())
            {
                string name = prop.Name;

                object o = prop.GetValue(form, null);

                System.Console.Write(prop.PropertyType);

                xEl.Add(new XElement(name, o));
            }

            xml = xEl.ToString();
            return result;
        }

        /// <summary>
        /// Copies the secret into an unmanaged UTF-16 buffer and reads it back one 2-byte code unit
        /// at a time, i*2 being the byte offset. The finally block zeroes and frees that buffer
        /// even if reading fails; the returned value is an ordinary managed string.
        /// </summary>
        public static string SecureStringToString(SecureString value)
        {
            if (value == null) return null;
            var unmanagedString = IntPtr.Zero;
            try
            {
                unmanagedString = Marshal.SecureStringToGlobalAllocUnicode(value);
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < value.Length; i++)
                {
                    char c = (char)Marshal.ReadInt16(unmanagedString, i * 2);
                    sb.Append(c);
                }

                return sb.ToString();
            }
            finally
            {
                Marshal.ZeroFreeGlobalAllocUnicode(unmanagedString);
            }
        }

        /// <summary>
        /// Extension that copies each character and then seals the result with MakeReadOnly, so any
        /// later AppendChar on it, including through SetSecureString, throws. Null input returns
        /// null.
        /// </summary>
        public static SecureString StringToSecureString(this string value)
        {
            if (value == null) return null;
            SecureString secureString = new SecureString();
            foreach (char c in value)
            {
                secureString.AppendChar(c);
            }
            secureString.MakeReadOnly();
            return secureString;
        }

        /// <summary>
        /// Appends to the existing contents without clearing them, so two calls join both values;
        /// the target must still be writable, and an empty value leaves it unchanged.
        /// </summary>
        public static void SetSecureString(string value, SecureString secureString)
        {

            if (value.Length > 0)
            {
                foreach (char c in value.ToCharArray())
                {
                    secureString.AppendChar(c);
                }
            }

        }

    }// Class
}// NameSpace
