/*
 * Invoice options model whose own behavior is a deep copy: Clone serializes it with
 * BinaryFormatter into a memory stream, rewinds and deserializes, returning null when the type is
 * not serializable.
 */
using Abstracts.AP;
using static AlmeVo.Enums;
using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace APBusiness.Models
{
    [Serializable()]
    public class APInvoiceOptions : APInvoiceOptionsAbs
    {
        public override object Clone()
        {
            using (var ms = new MemoryStream())
            {
                if (this.GetType().IsSerializable)
                {
                    var formatter = new BinaryFormatter();
                    formatter.Serialize(ms, this);
                    ms.Position = 0;
                    return formatter.Deserialize(ms);
                }
                else
                {
                    return null;
                }
            }
        }
    }
}
