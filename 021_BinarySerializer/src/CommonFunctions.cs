using System.Data;
using System.Data.OleDb;
using BinarySerializer.Encryption;

namespace BinarySerializer
{
    public static class CommonFunctions
    {
        /// <summary>Decrypts a value stored by the older scheme: the cipher text kept as text, not Base64.</summary>
        public static string DECRYPTOrig(string str)
        {
            var output = new Symmetric(Symmetric.Provider.TripleDES, true).Decrypt(new EncryptionData(str), new EncryptionData("YOUR_ENCRYPTION_KEY"));
            return output == null ? "" : output.Text;
        }

        /// <summary>The OLE DB type that stands for a DbType, as an OleDbParameter maps it.</summary>
        public static OleDbType MapDbTypeToOleDbTypeValue(DbType dbType)
        {
            return new OleDbParameter { DbType = dbType }.OleDbType;
        }
    }
}
