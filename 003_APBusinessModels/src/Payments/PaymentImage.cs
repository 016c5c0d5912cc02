/*
 * Payment image model whose Clone makes a deep copy by binary-serializing it to a memory stream
 * and deserializing it, returning null when the runtime type is not serializable.
 */
using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Abstracts.AP.Payments;

namespace APBusiness.Models.Payments
{
    [Serializable]
    public class PaymentImage : PaymentImageABS
    {
        #region Implementation of ICloneable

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

        #endregion
    }
}
