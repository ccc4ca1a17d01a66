/*
 * Exposes the application version as a single static string.
 */
namespace Infragistics
{
    public class RPAppVersion
    {
        public static string Version = "1.0.0.0";
    }
}
