/*
 * Entry point that registers the circular gradient description through its metadata class.
 */
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.Description
{
    [DontObfuscate]
    public class WebCircularGradientDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebCircularGradientDescriptionMetadata.Register(context);
        }
    }
}
