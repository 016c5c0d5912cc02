/*
 * Invoice status model that starts its on-hold, rejected, void and posting dates at one fixed
 * value and deep copies itself through BinaryFormatter.
 */
using Abstracts.AP;
using APStatic.Enums;
using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace APBusiness.Models
{
    [Serializable()]
    public class APInvoiceStatus : APInvoiceStatusAbs
    {
        public APInvoiceStatus()
        {
            // All four status dates start at this same value rather than DateTime.MinValue, so a
            // date that was never set equals it.
            var sqlDate = new DateTime(1899, 12, 30);
            this.OnHoldDate = sqlDate;
            this.RejectedDate = sqlDate;
            this.VoidDate = sqlDate;
            this.APPostingDate = sqlDate;
        }

        public override object Clone()
        {
            using (var ms = new MemoryStream())
            {
                if (this.GetType().IsSerializable)
                {
                    var formatter = new BinaryFormatter();
                    formatter.Serialize(ms, this);
                    // Rewinds so Deserialize reads the bytes just written.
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
