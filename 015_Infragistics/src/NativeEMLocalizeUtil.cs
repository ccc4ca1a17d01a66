/*
 * Looks up a key's display text in a string resource table, or returns the key itself, and reports
 * the current UI culture name.
 */
using System.Resources;
using System.Text;

namespace Infragistics
{
    public class NativeEMLocalizeUtil
    {
        public static string Localize(string val)
        {
            if (val == null)
            {
                return null;
            }
            string res = TorraRix.WPF.Native.Strings.ResourceManager.GetString(val);
            // A missing key gives null, so the key is returned unchanged.
            if (res == null)
            {
                res = val;
            }

            return res;

        }

        public static string GetCurrentNativeLocale()
        {
            return System.Globalization.CultureInfo.CurrentUICulture.Name;
        }
    }
}
