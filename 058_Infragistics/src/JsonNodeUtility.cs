/*
 * Gives a display title for a JSON tree node: "root" for a parentless node, else its key, or its
 * index when the key is null.
 */
using Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor;

namespace Infragistics {

    public class JsonNodeUtility {


        public static string GetNodeTitle(JSONTreeNode node) {

            if (node.Parent == null) {
                return "root";
            }

            if (node.Key == null)
                return node.Index.ToString();

            return node.Key;

        }

    }
}
