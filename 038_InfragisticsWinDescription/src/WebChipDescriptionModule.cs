/*
 * Entry point that registers the chip description by delegating to its metadata class.
 */
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.Description
{
    [DontObfuscate]
    public class WebChipDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebChipDescriptionMetadata.Register(context);
        }
    }
}
