/*
 * Turns strings into Base64 ciphertext and back through a Symmetric instance set up for TripleDES,
 * keyed either by the class constant or by a key the caller passes. Decryption reports bad input
 * as an empty string. MASK and the DECRYPT64_MASKED overloads build on decryption to hide all but
 * the last few characters. A second group creates salted PBKDF2 hashes with Rfc2898DeriveBytes,
 * and ValidateHash repeats that derivation with the stored salt and compares the bytes. The
 * methods share only constants, never mutable state.
 */
using System;
using System.Web;
using System.Security.Cryptography;

namespace BinarySerializer.Encryption
{
    public static class Encryption
    {
        private const string gBrandName = "BRAND_KEY_PLACEHOLDER";
        #region ASP PBKDF2 Hashing      
        private const int SALT_BYTE_SIZE = 24;
        private const int HASH_BYTE_SIZE = 24;
        /// <summary>
        /// CreateHash and ValidateHash must use the same value, so changing this makes every stored
        /// hash fail to match.
        /// </summary>
        private const int PBKDF2_ITERATIONS = 9863;        
        #endregion

        public static string ENCRYPT64(string str)
        {
            Symmetric myEncr = new
            BinarySerializer.Encryption.Symmetric(BinarySerializer.Encryption.Symmetric.Provider.TripleDES, true);

            EncryptionData key = new EncryptionData(gBrandName);
            EncryptionData attempt = new EncryptionData();

            attempt.Text = str; 

            attempt = myEncr.Encrypt(attempt, key);
            return attempt.ToBase64();

        }

        public static string ENCRYPT64(string str, string k)
        {
            Symmetric myEncr = new Symmetric(Symmetric.Provider.TripleDES, true);

            EncryptionData key = new EncryptionData(k);
            EncryptionData attempt = new EncryptionData();

            attempt.Text = str;

            attempt = myEncr.Encrypt(attempt, key);
            return attempt.ToBase64();

        }



        public static string DECRYPT64(string str)
        {
            Symmetric myEncr = new
            Symmetric(Symmetric.Provider.TripleDES, true);
            EncryptionData key = new EncryptionData(gBrandName);
            EncryptionData attempt = new EncryptionData();
            byte[] bytes = null;

            try
            {
                // A null or non-Base64 string throws here and is turned into "", so callers cannot
                // tell bad input apart from a null result from Decrypt below.
                bytes = System.Convert.FromBase64String(str);
            }
            catch (System.Exception e)
            {
                return "";
            }

            //Convert the imported byte array to an
            //encryption object.
            attempt.Bytes = bytes;
            attempt = myEncr.Decrypt(attempt, key);

            if (attempt != null)
            {
                return attempt.Text;
            }
            return "";
        } // DECRYPT64(string)

        public static string DECRYPT64(string str, string k)
        {
            Symmetric myEncr = new
            Symmetric(Symmetric.Provider.TripleDES, true);
            EncryptionData key = new EncryptionData(k);
            EncryptionData attempt = new EncryptionData();
            byte[] bytes = null;

            try
            {
                bytes = System.Convert.FromBase64String(str);
            }
            catch (System.Exception e)
            {
                return "";
            }

            //Convert the imported byte array to an
            //encryption object.
            attempt.Bytes = bytes;
            attempt = myEncr.Decrypt(attempt, key);

            if (attempt != null)
            {
                return attempt.Text;
            }
            return "";
        } // DECRYPT64(string, string)      

        public static string DECRYPT64_MASKED(string str, int lenOfUnmaskedCharacters, char maskCharacter = '*')
        {
            // If decryption fails, MASK gets "", which comes back unchanged for any non-negative
            // length because 0 is then at least the string length.
            return MASK(DECRYPT64(str), lenOfUnmaskedCharacters, maskCharacter);
        }

        public static string DECRYPT64_MASKED(string str, string k, int lenOfUnmaskedCharacters, char maskCharacter = '*')
        {
            return MASK(DECRYPT64(str, k), lenOfUnmaskedCharacters, maskCharacter);
        }

        public static string MASK(string str, int lenOfUnmaskedCharacters, char maskCharacter = '*' )
        {
            // -1, or a count at least the string length, leaves the string whole. For example,
            // "123456789" with 4 keeps "6789", and PadLeft(9, '*') gives "*****6789".
            if (lenOfUnmaskedCharacters == -1 || lenOfUnmaskedCharacters >= str.Length)
            {
                return str;
            }

            int strLength = str.Length;
            str = str.Substring(str.Length - lenOfUnmaskedCharacters);

            return str.PadLeft(strLength, maskCharacter);
        }

        #region ASP PBKDF2 Hashing      

        public static bool CreateHash(string password, ref string retSalt, ref string retHash, ref string erMsg)
        {
            try
            {
                // Each call gets 24 fresh bytes from the cryptographic generator, so the same
                // password gives a different salt and hash every time.
                byte[] salt = new byte[SALT_BYTE_SIZE];
                using (RNGCryptoServiceProvider csprng = new RNGCryptoServiceProvider())
                {
                    csprng.GetBytes(salt);
                }

                byte[] hash = PBKDF2(password, salt, PBKDF2_ITERATIONS, HASH_BYTE_SIZE);
                
                // Both parts are stored as Base64. ValidateHash decodes s as this salt and s2 as
                // this hash.
                retSalt = Convert.ToBase64String(salt);
                retHash = Convert.ToBase64String(hash);
            }
            catch(Exception ex)
            {
                erMsg = ex.ToString();
                // On failure erMsg holds the exception text, and retSalt and retHash may keep
                // whatever they held when passed in.
                return false;
            }

            return true;            
        }

        public static bool ValidateHash(string password, string s, string s2, ref string e, ref bool bMatch, ref string erMsg)
        {
            try
            {
                byte[] salt = Convert.FromBase64String(s);
                byte[] hash = Convert.FromBase64String(s2);
                byte[] testHash = PBKDF2(password, salt, PBKDF2_ITERATIONS, HASH_BYTE_SIZE);
                // If decoding throws, bMatch is never assigned and keeps its incoming value.
                bMatch = SlowEquals(hash, testHash);

                if(bMatch)
                {
                    // On a match, e is s2 encrypted with s (the salt text) as key. On a mismatch,
                    // a different fixed key is used.
                    e = ENCRYPT64(s2, s);
                }
                else
                {
                    e = ENCRYPT64(s2, "MISMATCH_KEY_PLACEHOLDER");
                }                
            }
            catch(Exception ex)
            {
                erMsg = ex.ToString();
                return false;
            }


            return true;
        }

        private static byte[] PBKDF2(string password, byte[] salt, int iterations, int outputBytes)
        {
            using (Rfc2898DeriveBytes pbkdf2 = new Rfc2898DeriveBytes(password, salt))
            {
                // The count is set before GetBytes so that the derivation uses it.
                pbkdf2.IterationCount = iterations;
                return pbkdf2.GetBytes(outputBytes);
            }
        }

        private static bool SlowEquals(byte[] a, byte[] b)
        {
            // Different lengths make diff non-zero from the start. The loop then runs over the
            // whole shorter length with no early exit. For example, {1,2} against {1,3} gives 0,
            // then 0, then 2^3=1, so the result is false.
            uint diff = (uint)a.Length ^ (uint)b.Length;
            for (int i = 0; i < a.Length && i < b.Length; i++)
            {
                diff |= (uint)a[i] ^ (uint)b[i];
            }
            return diff == 0;
        }
        #endregion
    }
}
