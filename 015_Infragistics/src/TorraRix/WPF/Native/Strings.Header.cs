// Stands in for the missing head of the generated Strings resource class (its .resx is not in the repo).
namespace TorraRix.WPF.Native {
    
    internal partial class Strings {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("TorraRix.WPF.Native.Strings", typeof(Strings).Assembly);
                }
                return resourceMan;
            }
        }
    }
}
