/*
 * Declares Decrypt and Encrypt entry points. Each one throws an Exception on every call, whatever
 * arguments it receives, and processes no data.
 */
using System;
using System.Security.Cryptography;


namespace Infragistics.ReportPlus.DataLayer
{
    public static class NativeDataLayerCryptographyUtility
    {
        public static string Decrypt(string protectedData, string key, string salt)
        {
            throw new Exception("Decrypt method is not supported");
        }

        public static string Encrypt(string dataToProtect, byte[] key, string salt)
        {
            throw new Exception("Encrypt method is not supported");
        }
    }
}
