/*
 * Chooses a UI language code from a fixed list of supported locales, based on the locale string
 * that NativeEMLocalizeUtil reports, and falls back to "en".
 */
using System;
using System.Linq;

namespace Infragistics
{
    public class EMLocalizationHelper
    {
        /// <summary>
        /// Builds a new list of 13 lowercase codes on each call. The Chinese entries appear only
        /// with region suffixes, not as plain "zh".
        /// </summary>
        public static CPList GetSupportedLocales()
        { 
                CPList toReturn = new CPList();
                toReturn.Add("en");
                toReturn.Add("de");
                toReturn.Add("es");
                toReturn.Add("fr");
                toReturn.Add("it");
                toReturn.Add("ja");
                toReturn.Add("ko");
                toReturn.Add("ms");
                toReturn.Add("nl");
                toReturn.Add("pt");
                toReturn.Add("ru");
                toReturn.Add("zh-cn");
                toReturn.Add("zh-tw");

                return toReturn;
        }

        public static string GetCurrentSupportedLocale()
        {
            string locale = NativeEMLocalizeUtil.GetCurrentNativeLocale();

            if (locale != null && locale.Length > 0)
            {
                locale = locale.ToLower();
                // is it supported directly
                CPList supported = GetSupportedLocales();

                if (supported.Contains(locale))
                {
                    return locale;
                }
                else
                {
                    // split on - and get the first item
                    var split = NativeStringUtility.Split(locale, "-");
                    String temp = split[0];
                    if (supported.Contains(temp))
                    {
                        return temp;
                    }
                }
            }

            return "en";
        }
    }
}
