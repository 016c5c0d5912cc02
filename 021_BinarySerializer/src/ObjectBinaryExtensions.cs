/*
 * Converts int arrays and single values to and from byte arrays with BinaryWriter and
 * BinaryReader, and offers loose numeric and date checks. An int array is stored as an int count
 * followed by the values. A single value starts with its type's full name; the reading side
 * resolves that name with Type.GetType and matches it against a fixed list of types to choose how
 * to decode the payload.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;

namespace BinarySerializer
{
    public static class ObjectBinaryExtensions
    {
        /// <summary>
        /// Example: [5, 7] gives 12 bytes: the count 2, then 5, then 7, each as four little-endian
        /// bytes.
        /// </summary>
        public static byte[] FromIntArrayToBinary(this int[] values)
        {
            // Null gives null, while an empty array still gives four bytes holding a count of 0.
            if (values == null)
                return null;

            MemoryStream stream = new MemoryStream();
            BinaryWriter writer = new BinaryWriter(stream, ASCIIEncoding.UTF8, true);

            writer.Write(values.Length);
            foreach (int tnt in values)
            {
                writer.Write(tnt);
            }

            return stream.ToArray();
        }

        public static int[] FromBinaryToIntArray(this byte[] value)
        {
            // Null or empty input gives null, and four bytes holding a count of 0 give an empty
            // array.
            if (value == null || value.Length == 0)
                return null;

            MemoryStream stream = new MemoryStream(value);
            BinaryReader reader = new BinaryReader(stream, ASCIIEncoding.UTF8, true);

            // Input shorter than the count promises makes ReadInt32 throw EndOfStreamException.
            int count = reader.ReadInt32();

            List<int> list = new List<int>();

            for (int i = 0; i < count; i++)
            {
                list.Add(reader.ReadInt32());
            }

            return list.ToArray();
        }

        public static byte[] ToBinaryContent(this object value)
        {
            if (value == null)
                return null;

            MemoryStream stream = new MemoryStream();
            BinaryWriter writer = new BinaryWriter(stream, ASCIIEncoding.UTF8, true);


            Type type = value.GetType();

            // The full name is written as a length-prefixed string. FromBinaryContent resolves it
            // with Type.GetType, which finds core types such as System.Int32 without an assembly
            // name.
            writer.Write(type.FullName);

            switch (value)
            {
                case int tnt:
                    writer.Write(tnt);
                    break;
                case long lng:
                    writer.Write(lng);
                    break;
                case short shrt:
                    writer.Write(shrt);
                    break;
                case byte bt:
                    writer.Write(bt);
                    break;
                case bool bl:
                    writer.Write(bl);
                    break;
                case float flt:
                    writer.Write(flt);
                    break;
                case double dbl:
                    writer.Write(dbl);
                    break;
                case decimal dec:
                    writer.Write(dec);
                    break;
                case string str:
                    writer.Write(str);
                    break;
                case string[] strArr:
                    writer.Write(strArr.Length);
                    for (int i = 0; i < strArr.Length; i++)
                    {
                        writer.Write(strArr[i]);
                    }
                    break;
                case DateTime dt:
                    // ToBinary keeps the DateTimeKind, which DateTime.FromBinary restores on read.
                    writer.Write(dt.ToBinary());
                    break;
                case byte[] arr:
                    writer.Write(arr.Length);
                    // The int length prefix tells the reading side how many raw bytes follow.
                    writer.Write(arr);
                    break;
                case Guid guid:
                    writer.Write(guid.ToByteArray());
                    break;
                case DateTimeOffset dto:
                    // dto.DateTime has Unspecified kind, so its ToBinary value equals its ticks
                    // and the reading side can rebuild it with new DateTime(t). The offset is
                    // stored in whole minutes, so +05:30 becomes 330.
                    writer.Write(dto.DateTime.ToBinary());
                    writer.Write((short)dto.Offset.TotalMinutes);
                    break;
                case TimeSpan ts:
                    writer.Write(ts.Ticks);
                    break;
                // A Type instance's runtime class is a subclass of Type, so that subclass's name
                // is what gets written. The reading side accepts it through IsAssignableFrom
                // rather than an equality check.
                case Type _:
                    // The text is stored as UTF-8 bytes with an int length prefix, not as a
                    // BinaryWriter string.
                    byte[] valueBytes = ASCIIEncoding.UTF8.GetBytes(value.ToString());
                    writer.Write(valueBytes.Length);
                    writer.Write(valueBytes);
                    break;
                default:
                    // Any type outside the list above, such as char or sbyte, throws.
                    throw new NotSupportedException($"Cannot serialize {value.GetType()}");
            }
            return stream.ToArray();
        }

        public static object FromBinaryContent(this byte[] value)
        {
            if (value == null || value.Length == 0)
                return null;

            MemoryStream stream = new MemoryStream(value);
            BinaryReader reader = new BinaryReader(stream, ASCIIEncoding.UTF8, true);

            string typeName = reader.ReadString();
            // Type.GetType returns null for a name it cannot resolve. Such a value fails every
            // check below and ends in NotSupportedException.
            var type = Type.GetType(typeName);

            if (type == typeof(int))
                return reader.ReadInt32();

            if (type == typeof(long))
                return reader.ReadInt64();

            if (type == typeof(short))
                return reader.ReadInt16();

            if (type == typeof(byte))
                return reader.ReadByte();

            if (type == typeof(bool))
                return reader.ReadBoolean();

            if (type == typeof(float))
                return reader.ReadSingle();

            if (type == typeof(double))
                return reader.ReadDouble();

            if (type == typeof(decimal))
                return reader.ReadDecimal();

            if (type == typeof(string))
                return reader.ReadString();

            if (type == typeof(string[]))
            {
                int count = reader.ReadInt32();
                string[] strArr = new string[count];

                for (int i = 0; i < count; i++)
                {
                    strArr[i] = reader.ReadString();
                }

                return strArr;
            }
            
            if (type == typeof(DateTime))
                return DateTime.FromBinary(reader.ReadInt64());

            if (type == typeof(byte[]))
            {
                int c = reader.ReadInt32();
                return reader.ReadBytes(c);
            }

            if (type == typeof(Guid))
                return new Guid(reader.ReadBytes(16));

            if (type == typeof(DateTimeOffset))
            {
                long t = reader.ReadInt64();
                short m = reader.ReadInt16();

                // The stored minutes become the offset again, so 330 gives +05:30.
                return new DateTimeOffset(new DateTime(t), new TimeSpan(0, m, 0));
            }
            if (type == typeof(TimeSpan))
                return new TimeSpan(reader.ReadInt64());

            if (type != null && typeof(Type).IsAssignableFrom(type))
            {
                int valueLength = reader.ReadInt32();
                byte[] valueBytes = reader.ReadBytes(valueLength);
                // The stored name is resolved again, and an unresolvable name yields null rather
                // than an exception.
                return Type.GetType(System.Text.Encoding.UTF8.GetString(valueBytes));
            }

            throw new NotSupportedException($"Cannot deserialize {typeName}");
        }

        /// <summary>
        /// True for the listed boxed numeric types, or for a string that decimal.TryParse accepts
        /// under the current culture. Char, null and non-numeric text give false.
        /// </summary>
        public static bool IsNumeric(this Object value)
        {
            if (value is int || value is double || value is float || value is long || value is short || value is decimal
         || value is byte || value is sbyte || value is uint || value is ulong || value is ushort)
            {
                return true;

            }
            else if (value is string text && decimal.TryParse(text, out _))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// True for a DateTime or for a string that DateTime.TryParse accepts; a DateTimeOffset
        /// value is not counted.
        /// </summary>
        public static bool IsDate(this Object value)
        {
            if (value is DateTime )
            {
                return true;

            }
            else if (value is string text && DateTime.TryParse(text, out _))
            {
                return true;
            }

            return false;

        }

    }

}
