/*
 * Adds a deep Clone to the account display object by round-tripping it through binary
 * serialization, and returns null instead of throwing when that fails.
 */
using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Abstracts.General;

namespace Caliber.GLModels
{
    [Serializable()]
    public class GLAccountDisplayObj : AccountDisplayObjABS
    {
        /// <summary>
        /// Create a deep copy of the GLAccountDisplayObj
        /// </summary>
        /// <returns></returns>
        public override object Clone()
        {
            try
            {
                using (MemoryStream m = new MemoryStream())
                {
                    // IsSerializable reflects the [Serializable] attribute on the runtime type, so
                    // a subclass without that attribute gets null back.
                    if (this.GetType().IsSerializable)
                    {
                        BinaryFormatter formatter = new BinaryFormatter();
                        formatter.Serialize(m, this);
                        // Rewind so Deserialize reads from the start of what Serialize just wrote.
                        m.Position = 0;
                        return formatter.Deserialize(m);
                    }
                    else
                        return null;
                }
            }
            catch
            {
                return null;
            }
        }
    }
}
