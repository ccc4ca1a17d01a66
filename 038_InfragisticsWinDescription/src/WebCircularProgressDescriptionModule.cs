/*
 * Registers the progress base module before the circular progress metadata, so the base type is in
 * the context as well.
 */
using Infragistics.Portable.Runtime;


namespace Infragistics.Win.Description
{
    [DontObfuscate]
    public class WebCircularProgressDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebProgressBaseDescriptionModule.Register(context);
            WebCircularProgressDescriptionMetadata.Register(context);
        }
    }
}
