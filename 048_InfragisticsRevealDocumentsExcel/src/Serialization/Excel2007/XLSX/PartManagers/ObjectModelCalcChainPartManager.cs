/*
 * Writes nothing for the calculation chain part on save, since SaveCore returns no work item,
 * while loading keeps the inherited CalcChainPartManager behaviour.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed class ObjectModelCalcChainPartManager : CalcChainPartManager
    {
        public static readonly ObjectModelCalcChainPartManager Instance = new ObjectModelCalcChainPartManager();

        private ObjectModelCalcChainPartManager()
        {
        }

        protected override WorkItem SaveCore(object context)
        {
            return null;
        }
    }
}
