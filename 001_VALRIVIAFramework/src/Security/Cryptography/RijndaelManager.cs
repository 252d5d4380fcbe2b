/*
 * Encrypts and decrypts raw bytes, UTF-8 text carried as Base64, or results written to a stream,
 * using a key and IV both derived from the password. Every overload ends in Transform, so the same
 * password always rebuilds the same key and IV, and decryption reverses encryption.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace VALRIVIA.Framework.Security.Cryptography
{
    /// <summary>
    /// パスワードから作った鍵で、Rijndael (AES) による暗号化と復号化を行います。
    /// </summary>
    public class RijndaelManager : ICryptography
    {
        /// <summary>
        /// A fixed salt shared by every call; changing it would stop earlier ciphertext from
        /// decrypting with the same password.
        /// </summary>
        private static readonly byte[] _salt = Encoding.UTF8.GetBytes("VALRIVIA.Framework.Salt");

        /// <summary>
        /// 暗号文字列(Base64)を復号化します。
        /// </summary>
        public string Decrypt(string cipherText, string password)
        {
            // Reverses the string Encrypt: Base64 back to bytes, then UTF-8 decoding of the clear
            // bytes.
            return Encoding.UTF8.GetString(Decrypt(Convert.FromBase64String(cipherText), password));
        }

        /// <summary>
        /// 暗号バイト配列を復号化します。
        /// </summary>
        public byte[] Decrypt(byte[] cipherData, string password)
        {
            return Transform(cipherData, password, false);
        }

        /// <summary>
        /// 暗号バイト配列を復号化し、ストリームに書き込みます。ストリームは閉じません。
        /// </summary>
        public void Decrypt(Stream stream, byte[] cipherData, string password)
        {
            // The whole result is built in memory before a single write to the stream.
            byte[] data = Decrypt(cipherData, password);
            stream.Write(data, 0, data.Length);
        }

        /// <summary>
        /// テキストを暗号化し、Base64 文字列で返します。
        /// </summary>
        public string Encrypt(string clearText, string password)
        {
            return Convert.ToBase64String(Encrypt(Encoding.UTF8.GetBytes(clearText), password));
        }

        /// <summary>
        /// バイト配列を暗号化します。
        /// </summary>
        public byte[] Encrypt(byte[] clearData, string password)
        {
            return Transform(clearData, password, true);
        }

        /// <summary>
        /// バイト配列を暗号化し、ストリームに書き込みます。ストリームは閉じません。
        /// </summary>
        public void Encrypt(Stream stream, byte[] clearData, string password)
        {
            byte[] data = Encrypt(clearData, password);
            stream.Write(data, 0, data.Length);
        }

        private static byte[] Transform(byte[] data, string password, bool encrypt)
        {
            using (Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(password, _salt, 1000))
            using (RijndaelManaged algorithm = new RijndaelManaged())
            {
                // GetBytes continues the same derived stream, so the key is its first 32 bytes
                // (256 bits) and the IV the next 16, one block. Swapping these two calls would
                // change both values.
                algorithm.Key = key.GetBytes(32);
                algorithm.IV = key.GetBytes(16);
                using (ICryptoTransform transform = encrypt ? algorithm.CreateEncryptor() : algorithm.CreateDecryptor())
                {
                    // TransformFinalBlock processes all of the data, including padding, in one
                    // call.
                    return transform.TransformFinalBlock(data, 0, data.Length);
                }
            }
        }
    }
}
