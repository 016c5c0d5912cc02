/*
 * Base class for invoice actions. Clone makes a deep copy by binary-serializing the object into
 * memory and reading it back, so every referenced object must be serializable as well. It returns
 * null if the runtime type is not marked serializable.
 */
using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Abstracts.AP;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APInvoiceAction : APInvoiceActionABS, ICloneable
    {
        public override object Clone()
        {
            using (var memory = new MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    var bf = new BinaryFormatter();
                    bf.Serialize(memory, this);
                    memory.Position = 0;
                    return bf.Deserialize(memory);
                }
                return null;
            }
        }
    }
}
