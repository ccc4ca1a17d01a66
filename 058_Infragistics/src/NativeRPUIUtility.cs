using Infragistics.ReportPlus.DataLayer;

namespace Infragistics {
    public class NativeRPUIUtility {
        /// <summary>
        /// Runs block on the main thread via NativeThreadUtility.
        /// </summary>
        public static void ExecuteOnMainThread(DataLayerBlock block) {
            NativeThreadUtility.ExecuteOnMainThread(delegate() {
                block();
                return;
            });
        }
    }
}
