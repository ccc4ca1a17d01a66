/*
 * Entry point that registers the checkbox base description by delegating to its metadata class.
 */
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.Description
{
    [DontObfuscate]
    public class WebCheckboxBaseDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebCheckboxBaseDescriptionMetadata.Register(context);
        }
    }
}
