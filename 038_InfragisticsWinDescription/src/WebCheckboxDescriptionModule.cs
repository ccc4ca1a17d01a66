/*
 * Registers the base checkbox module first, bringing in the base type and its event argument
 * types, then the checkbox metadata.
 */
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.Description
{
    [DontObfuscate]
    public class WebCheckboxDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebCheckboxBaseDescriptionModule.Register(context);
            WebCheckboxDescriptionMetadata.Register(context);
        }
    }
}
