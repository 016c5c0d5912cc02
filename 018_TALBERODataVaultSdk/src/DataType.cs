using System;

namespace TALBERO.DataVault.Sdk
{

    /// <summary>
    /// Class representing a wrapper around a string value that all custom data types extend.
    /// 
    /// This class is not meant to be instantiated directly.
    /// </summary>
    public class DataType
    {
        /// <summary>
        /// Holds the raw code value; it stays null when the parameterless constructor is used.
        /// </summary>
        internal string dataTypeValue;

        internal string ToStringValue
        {
            get
            {
                return dataTypeValue;
            }
        }

        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public DataType()
        {
            dataTypeValue = null;
        }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public DataType(string value)
        {
            dataTypeValue = value;
        }

        /// <summary>
        /// Converts a DataType object to a string.
        /// </summary>
        /// <param name="obj">The DataType object to convert.</param>
        public static implicit operator string(DataType obj)
        {
            // A null reference converts to an empty string rather than null.
            if (obj == null)
                return "";
            return obj.ToStringValue;
        }

        /// <inheritdoc />
        public override bool Equals(object obj)
        {
            // Compares by the wrapped string only, so AccountType "DD" equals any other DataType
            // or plain string "DD". Throws when this value is null.
            if (obj is DataType)
                return ToStringValue.Equals(((DataType)obj).ToStringValue);

            string val = obj as string;
            if (val != null)
                return ToStringValue.Equals(val);

            return false;
        }

        /// <inheritdoc />
        public override int GetHashCode()
        {
            // Hashes the wrapped string, matching Equals; throws when the value is null.
            return ToStringValue.GetHashCode();
        }

        /// <inheritdoc />
        public override string ToString()
        {
            return ToStringValue;
        }
    }

}
