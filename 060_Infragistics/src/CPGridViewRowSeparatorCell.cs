/*
 * Separator cell between grid rows that neither takes focus nor handles UI interaction: the
 * constructor clears IsFocusable and both overrides return false.
 */
using System.Windows.Markup;

namespace Infragistics
{
    public class CPGridViewRowSeparatorCell : CPGridViewCellBase
    {
        public CPGridViewRowSeparatorCell(string contextId, string identifier) : base(contextId, identifier)
        {
            IsFocusable = false;

        }

        public override bool CapturesFocus()
        {
            return false;
        }

        protected override bool HandlesUIInteraction()
        {
            return false;
        }
    }
}
