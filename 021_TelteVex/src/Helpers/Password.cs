/*
 * Converts a password to and from a Base64 string using DES with one static key and IV, so only
 * Encrypt output decrypts correctly. Encrypt passes the UTF-8 bytes through the encryptor and
 * Base64-encodes the result; Decrypt undoes these steps in reverse. Null and empty strings pass
 * through unchanged in both directions.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace TelteVex.Helpers
{
    public class Password
    {
        /// <summary>
        /// Shared by both methods; changing either array stops earlier Encrypt output from
        /// decrypting correctly.
        /// </summary>
        private static byte[] key = { 1, 2, 3, 4, 5, 6, 7, 8 };
        private static byte[] iv = { 8, 7, 6, 5, 4, 3, 2, 1 };

        /// <summary>
        /// Entschlüsselungsroutine für das Password.
        /// Verschlüsselung mit DESCryptoService
        /// </summary>
        /// <param name="value">verschlüsseltes Password</param>
        /// <returns>unverschlüsseltes Password</returns>
        public static string Decrypt(string value)
        {
            if ((value == null) || (value == ""))
                return value;

            SymmetricAlgorithm provider = new DESCryptoServiceProvider();
            provider.Key = key;
            provider.IV = iv;
            ICryptoTransform transform = provider.CreateDecryptor(
                provider.Key, provider.IV);
            // Throws FormatException if value is not valid Base64.
            byte[] bytesValue = Convert.FromBase64String(value);
            MemoryStream ms = new MemoryStream();
            CryptoStream encStream = new CryptoStream(ms, transform,
                CryptoStreamMode.Write);
            encStream.Write(bytesValue, 0, bytesValue.Length);
            // Removes the padding; a wrong key or corrupted input typically fails here with a
            // CryptographicException.
            encStream.FlushFinalBlock();
            encStream.Close();
            return Encoding.UTF8.GetString(ms.ToArray());
        }

        /// <summary>
        /// Verschlüsselungsroutine für das Password.
        /// Verschlüsselung mit DESCryptoService
        /// </summary>
        /// <param name="value">unverschlüsseltes Password</param>
        /// <returns>verschlüsseltes Password</returns>
        public static string Encrypt(string value)
        {
            if ((value == null) || (value == ""))
                return value;

            SymmetricAlgorithm provider = new DESCryptoServiceProvider();
            provider.Key = key;
            provider.IV = iv;
            ICryptoTransform transform = provider.CreateEncryptor(
                provider.Key, provider.IV);
            byte[] bytes = Encoding.UTF8.GetBytes(value);
            MemoryStream ms = new MemoryStream();
            CryptoStream encStream = new CryptoStream(ms, transform,
                CryptoStreamMode.Write);
            encStream.Write(bytes, 0, bytes.Length);
            // Pads and emits the last 8-byte block: a 5-byte password becomes 8 bytes (12 Base64
            // characters), and an 8-byte one becomes 16 bytes (24 characters).
            encStream.FlushFinalBlock();
            encStream.Close();
            return Convert.ToBase64String(ms.ToArray());
        }
    }
}
