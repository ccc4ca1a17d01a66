/*
 * Reads a chart text list style's level paragraph properties, stores them on the current
 * list-style object under a given property id, and pushes them onto the part manager's context
 * stack.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;

    internal partial class ChartDeserializer
    {
        private static T Get<T>(XmlPartManagerBase partManager, bool assert = false)
        {
            return SerializationUtils.Get<T>(partManager, assert);
        }
        private static void Push(XmlPartManagerBase partManager, object context)
        {
            partManager.ContextStack.Push(context);
        }

        #region LoadLvlpPrHelper
        public static void LoadLvlpPrHelper(XmlPartManagerBase partManager, ElementPropertyIds propId)
        {
            var om = partManager as ObjectModelChartPartManager;
            CT_TextListStyle_DML ts = Get<CT_TextListStyle_DML>(partManager);
            // Without a list-style object there is nothing to attach the properties to, so the
            // element is skipped and nothing is pushed.
            if (ts == null) { return; }

            var pTextPara = CT_TextParagraphProperties_DML.Read(partManager);
            ts.SetProperty(propId, pTextPara);

            // The object pushed is the same one just stored on the list style, so whatever next
            // reads the stack works on that stored instance.
            Push(partManager, pTextPara);
        }
        #endregion // LoadLvlpPrHelper
    }
}
