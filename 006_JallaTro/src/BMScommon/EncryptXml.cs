/*
 * Encrypts text to Base64 and back with AES-256 in CBC mode, and reads or overwrites files in that
 * form. The password is UTF-8 encoded, hashed with SHA-256, and passed with a fixed salt through
 * PBKDF2 at 1000 iterations, whose output supplies both key and IV. Nothing but the ciphertext is
 * stored, so decryption must repeat exactly the same password, salt, iteration count and sizes.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace BMScommon
{
    public class EncryptXml
    {

        /// <summary>
        /// Overwrites the file with its own encrypted Base64 text; a second call encrypts that
        /// ciphertext again, and one ReadEncryptedFile call then returns the first ciphertext.
        /// </summary>
        public static void EncryptXMLFile(string Path)
        {
            string TempString = System.IO.File.ReadAllText(Path);   //You may need to change the text encoding
            EncryptTextAndSave(TempString, Path);
        }

        public static void EncryptTextAndSave(string Text, string Path)
        {
            string TempString = EncryptText(Text, "PASSWORD_PLACEHOLDER");
            File.WriteAllText(Path, TempString, Encoding.UTF8);
        }

        public static string ReadEncryptedFile(string Path)
        {
            return DecryptText(File.ReadAllText(Path, Encoding.UTF8), "PASSWORD_PLACEHOLDER");
        }

        /// <summary>
        /// Input that is not Base64 throws FormatException; a wrong password or altered text
        /// typically fails the padding check with a CryptographicException.
        /// </summary>
        public static string DecryptText(string input, string password)
        {
            // We need to convert the string back into a byte array for decryption, hence the convert.
            // Get the byte arrays of the string
            byte[] encryptBytes = Convert.FromBase64String(input);

            byte[] passwordBytes = Encoding.UTF8.GetBytes(password);
            // Hash the password with SHA256
            passwordBytes = SHA256.Create().ComputeHash(passwordBytes);

            byte[] bytesDecrypted = AES_Decrypt(encryptBytes, passwordBytes);

            string result = Encoding.UTF8.GetString(bytesDecrypted);

            return result;
        }

        /// <summary>
        /// Example: an empty Input pads to one 16-byte block, which is 24 Base64 characters; 20
        /// UTF-8 bytes pad to 32 bytes, which is 44 characters.
        /// </summary>
        public static string EncryptText(string Input, string Pass)
        {
            byte[] inputBytes = Encoding.UTF8.GetBytes(Input);
            byte[] passwordBytes = Encoding.UTF8.GetBytes(Pass);
            // Hash the password with SHA256
            passwordBytes = SHA256.Create().ComputeHash(passwordBytes);

            byte[] bytesEncrypted = AES_Encrypt(inputBytes, passwordBytes);

            return Convert.ToBase64String(bytesEncrypted);
        }

        //AES. Use one random/strong Salt per project
        private static byte[] AES_Encrypt(byte[] bytesToBeEncrypted, byte[] passwordBytes)
        {
            byte[] encryptedBytes = null;
            byte[] saltBytes = Encoding.UTF8.GetBytes("SALT_PLACEHOLDER");

            using (MemoryStream ms = new MemoryStream())
            {
                using (RijndaelManaged AES = new RijndaelManaged())
                {
                    AES.KeySize = 256;
                    AES.BlockSize = 128;

                    var key = new Rfc2898DeriveBytes(passwordBytes, saltBytes, 1000);

                    // Key and IV come from one PBKDF2 stream, the first 32 bytes then the next 16;
                    // swapping these calls would change both and leave earlier ciphertext
                    // unreadable.
                    AES.Key = key.GetBytes(AES.KeySize / 8);
                    AES.IV = key.GetBytes(AES.BlockSize / 8);

                    AES.Mode = CipherMode.CBC;

                    using (var cs = new CryptoStream(ms, AES.CreateEncryptor(), CryptoStreamMode.Write))
                    {
                        cs.Write(bytesToBeEncrypted, 0, bytesToBeEncrypted.Length);
                        // Closing flushes the final padded block into ms, so ms.ToArray must come
                        // after it.
                        cs.Close();
                    }
                    encryptedBytes = ms.ToArray();
                }
            }

            return encryptedBytes;
        }

        private static byte[] AES_Decrypt(byte[] bytesToBeDecrypted, byte[] passwordBytes)
        {
            byte[] decryptedBytes = null;
            byte[] saltBytes = Encoding.UTF8.GetBytes("SALT_PLACEHOLDER");

            using (MemoryStream ms = new MemoryStream())
            {
                using (RijndaelManaged AES = new RijndaelManaged())
                {
                    AES.KeySize = 256;
                    AES.BlockSize = 128;

                    var key = new Rfc2898DeriveBytes(passwordBytes, saltBytes, 1000);

                    AES.Key = key.GetBytes(AES.KeySize / 8);
                    AES.IV = key.GetBytes(AES.BlockSize / 8);

                    AES.Mode = CipherMode.CBC;

                    using (var cs = new CryptoStream(ms, AES.CreateDecryptor(), CryptoStreamMode.Write))
                    {
                        cs.Write(bytesToBeDecrypted, 0, bytesToBeDecrypted.Length);
                        // Here Close removes the padding and throws if it is malformed, so that
                        // error surfaces before ToArray is reached.
                        cs.Close();
                    }
                    decryptedBytes = ms.ToArray();
                }
            }

            return decryptedBytes;
        }
    }
}
