/*
 * Entry point that registers the child grid row description through its metadata class.
 */
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.Description
{
    [DontObfuscate]
    public class WebChildGridRowDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebChildGridRowDescriptionMetadata.Register(context);
        }
    }
}
