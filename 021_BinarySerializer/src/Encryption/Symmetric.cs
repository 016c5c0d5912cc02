using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace BinarySerializer.Encryption
{
    /// <summary>Bytes to encrypt or decrypt, or a key; read and written as text (UTF-8) or Base64.</summary>
    public class EncryptionData
    {
        private byte[] _bytes = new byte[0];

        public EncryptionData()
        {
        }

        public EncryptionData(string text)
        {
            Text = text;
        }

        public byte[] Bytes
        {
            get { return _bytes; }
            set { _bytes = value ?? new byte[0]; }
        }

        public string Text
        {
            get { return Encoding.UTF8.GetString(_bytes); }
            set { _bytes = Encoding.UTF8.GetBytes(value ?? ""); }
        }

        public string ToBase64() => Convert.ToBase64String(_bytes);
    }

    /// <summary>
    /// Symmetric encryption with a key and IV taken from the SHA-256 hash of the key data
    /// (useHashing), else from the key bytes themselves, cut or padded to the algorithm's sizes.
    /// </summary>
    public class Symmetric
    {
        public enum Provider
        {
            TripleDES
        }

        private readonly Provider _provider;
        private readonly bool _useHashing;

        public Symmetric(Provider provider, bool useHashing)
        {
            _provider = provider;
            _useHashing = useHashing;
        }

        public EncryptionData Encrypt(EncryptionData data, EncryptionData key)
        {
            using (var alg = CreateAlgorithm(key))
            using (var enc = alg.CreateEncryptor())
                return new EncryptionData { Bytes = enc.TransformFinalBlock(data.Bytes, 0, data.Bytes.Length) };
        }

        /// <summary>Returns null when the data does not decrypt with this key.</summary>
        public EncryptionData Decrypt(EncryptionData data, EncryptionData key)
        {
            using (var alg = CreateAlgorithm(key))
            using (var dec = alg.CreateDecryptor())
            {
                try
                {
                    return new EncryptionData { Bytes = dec.TransformFinalBlock(data.Bytes, 0, data.Bytes.Length) };
                }
                catch (CryptographicException)
                {
                    return null;
                }
            }
        }

        private SymmetricAlgorithm CreateAlgorithm(EncryptionData key)
        {
            SymmetricAlgorithm alg = TripleDES.Create();
            alg.KeySize = 192;
            byte[] k = key.Bytes, iv = key.Bytes;
            if (_useHashing)
            {
                using (var sha = SHA256.Create())
                {
                    k = sha.ComputeHash(key.Bytes);
                    iv = sha.ComputeHash(k);
                }
            }
            alg.Key = Fit(k, alg.KeySize / 8);
            alg.IV = Fit(iv, alg.BlockSize / 8);
            return alg;
        }

        private static byte[] Fit(byte[] b, int size) => b.Concat(new byte[size]).Take(size).ToArray();
    }
}
