/*
 * Holds an account's name and ID for display and deep copies itself by serializing to a memory
 * stream with BinaryFormatter and deserializing a new instance.
 */
using Abstracts.General;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace APBusiness.Models
{
    [System.Serializable]
    public class APAccountDisplayObj : AccountDisplayObjABS
    {
        public APAccountDisplayObj() { }
        public APAccountDisplayObj(string sAccountName, int iAccountID)
        {
            this.AccountName = sAccountName;
            this.AccountID = iAccountID;
        }

        public override object Clone()
        {
            // Any exception from serialization or deserialization is caught and Clone returns
            // null, so callers must check the result.
            try
            {

                using (var ms = new MemoryStream())
                {
                    if (this.GetType().IsSerializable)
                    {
                        var formatter = new BinaryFormatter();
                        formatter.Serialize(ms, this);
                        // Rewinds the stream before reading the copy back.
                        ms.Position = 0;
                        return formatter.Deserialize(ms);
                    }
                    else
                    {
                        return null;
                    }
                }
            }
            catch { return null; }

        }
    }
}
