/*
 * Decides whether the SDK may run and which watermark applies, using a license token that the host
 * sets or that is read from a file in the user's home folder. ValidateL loads and verifies the
 * token once under a lock. It splits the token into three dot-separated parts, checks the product
 * claims, and checks an RSA-PSS SHA-512 signature over the first two parts. It then stores the end
 * date, a grace date 15 days later, and a trial flag in static fields that IsOnGracePeriod and
 * IsTrial read. Every call compares the current time with the grace date, including calls after
 * loading.
 */
using System;
using Infragistics.Core;
using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;
using System.Security.Policy;
using System.Security.Cryptography;
using System.ComponentModel;

namespace Infragistics.Reveal.Engine
{
    internal class LValidator
    {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger();
        private const int GRACE_DAYS = 15;

        /// <summary>
        /// Raw license token. It stays null until SetL supplies one or ValidateL falls back to the
        /// home-folder file.
        /// </summary>
        private static string? l;

        /// <summary>
        /// Set only after VerifyAndLoadLic returns without throwing, so a failed check is retried
        /// on the next ValidateL call.
        /// </summary>
        private static bool isVerifiedAndLoaded = false;
        /// <summary>
        /// Expiry instants in Unix milliseconds, taken from the verified claims. Both stay 0 until
        /// a token is loaded.
        /// </summary>
        private static long endDateMillis = 0;
        private static long graceDateMillis = 0;
        private static bool trial;

        private static readonly object _lock = new object();

        /// <summary>
        /// Stores the token only when none is stored yet. Later calls log a warning and keep the
        /// first token. If ValidateL has already read the file token, a host token passed here is
        /// ignored.
        /// </summary>
        public static void SetL(string l)
        {
            if (LValidator.l == null)
            {
                LValidator.l = l;
            }
            else
            {
                logger.Warn("License should only be set once.");
            }
        }

        public static void ValidateL()
        {
            // The lock makes the read, verify and store sequence run once, even when several
            // threads call at the same time.
            lock (_lock)
            {
                if (!isVerifiedAndLoaded)
                {
                    if (l == null)
                    {
                        l = ReadTokenFromUserHomeFile();
                        if (l != null)
                        {
                            logger.Info("License read from file.");
                        }
                    }

                    // Reached with null only when the host gave no token and the home-folder file
                    // is missing or unreadable.
                    if (l == null)
                    {
                        throw new Exception("License required.");
                    }

                    VerifyAndLoadLic(l);
                    isVerifiedAndLoaded = true;
                }
            }

            // This check runs on every call. A license that expires while the process runs
            // therefore starts throwing once the grace window has passed.
            if (NativeDateUtility.CurrentTimeMilliseconds() > graceDateMillis)
            {
                throw new Exception("The license has expired.");
            }
            return;
        }

        public static bool IsTrial
        {
            get
            {
                return trial;
            }
        }

        public static bool IsOnGracePeriod
        {
            get
            {
                // True from the end date through the grace limit, both inclusive. Before a token
                // is loaded both bounds are 0, so any current time gives false.
                long now = NativeDateUtility.CurrentTimeMilliseconds();
                return now >= endDateMillis && now <= graceDateMillis;
            }
        }

        private static string? ReadTokenFromUserHomeFile()
        {
            // The path is built with a forward slash. A missing file yields null, and ValidateL
            // then throws the license-required error.
            string licensePath = NativeFileUtility.GetUserHomePath() + "/.revealbi-sdk/license.key";

            if (!NativeFileUtility.FileExists(licensePath))
            {
                return null;
            }

            string? licenseKey = NativeFileUtility.ReadStringFromFile(licensePath);

            if (licenseKey != null)
            {
                // Trimming removes surrounding whitespace, such as a trailing newline saved in the
                // file, before the token is split.
                licenseKey = NativeStringUtility.Trim(licenseKey);
            }

            return licenseKey;
        }

        private static void VerifyAndLoadLic(string license)
        {
            // Tokens that begin with this prefix are rejected before any parsing, with a message
            // asking for a new license.
            if (NativeStringUtility.StartsWith(l, "A870"))
            {
                throw new Exception("The provided license is not valid for this version of the Reveal SDK. Please request a new license.");
            }

            // The expected shape is header.claims.signature. Fewer than three parts is rejected as
            // malformed.
            string[] tokenParts = NativeStringUtility.Split(license, ".");

            if (tokenParts.Length < 3)
            {
                throw new Exception("Malformed license.");
            }

            string claimsTokenB64Url = tokenParts[1];

            // The claims part is Base64Url-decoded, read as UTF-8 and parsed as JSON into a
            // dictionary. The product checks below run on these claims before the signature is
            // verified.
            var claims = (Dictionary<string, object?>?)NativeJSONUtility.Parse(NativeStringUtility.UTF8DecodeString(CPStringUtility.Base64UrlDecode(claimsTokenB64Url)));

            string productCode = (string?)claims!["product_code"];
            string productVersion = (string?)claims["product_version"];
            // Only product code A8 with version 70 or 69 passes. Version 69 later marks the
            // license as a trial.
            if (productCode != "A8" || (productVersion != "70" && productVersion != "69"))
            {
                throw new Exception("Invalid license for this product.");
            }

            // The signed data is the first two parts joined by a dot, exactly as they appear in
            // the token. The claims are therefore verified in their encoded form.
            byte[] dataBytes = NativeStringUtility.UTF8EncodeString(tokenParts[0] + "." + claimsTokenB64Url);
            byte[] signature = CPStringUtility.Base64UrlDecode(tokenParts[2]);
            byte[] publicExponent = CPStringUtility.Base64UrlDecode("AQAB");

            byte[] publicKey = CPStringUtility.Base64UrlDecode("sYxl8kG1hjmgxS5PSj-TGzIw2gRUHKM_zaeurUgUmoVbyxkrR-TpE4TQ1mc4oIzL9G0WxYdbZPQvzhL92p0PUbt9hRPi9nnHVQKrlE2k4Z1SMtuz1POg7uyGeBWAvGRRIYkKWDLHuIvDhaB16lQvfbIU-u1FQ62VDv56Wuy5_NT67r-SDiBVP6mwLosVyJE_yG1ICJXK8otyAXYF6UHDg2wV8-81jOkySlYUJuxTVwW_zIh4n6rZK4v1N9Aluq6QdOzLgFVIjbzXYU_dF0vbqb6baGnV7VPMRVVS5tU7gbboZWpm6ktCLKyPGeptyYmyCelxu7-9Jb2152N7NFzC-Q");

			// this is a 2048-bit RSA modulus

			if (!NativeCryptoUtility.VerifySignature_RSASSA_PSS_SHA512_2048(dataBytes, signature, publicKey, publicExponent))
            {
                throw new Exception("License verification failed.");
            }
            // service_end_date is parsed as ISO 8601 and converted to Unix milliseconds.
            endDateMillis = NativeDateUtility.ToUnixTimeMillis((DateTime)ISO8601DateParser.TryParse((string)claims["service_end_date"]!)!);
            // Example: an end date of 1,700,000,000,000 ms gives a grace limit of
            // 1,701,296,000,000 ms, because 15 days is 1,296,000,000 ms.
            graceDateMillis = endDateMillis + GRACE_DAYS * 24L * 60L * 60L * 1000L;

            // A license is a trial when its version is 69 or its service_level claim equals Trial.
            trial = productVersion == "69" || "Trial" == JsonUtility.LoadString(claims, "service_level");
        }
    }
}
