/*
 * Abstract base for the spreadsheet drawing anchor types; subclasses implement Accept to dispatch
 * to a visitor, and all of them share the ClientData property.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    /// <summary>
    /// Unmanaged object corresponding to EG_Anchor
    /// </summary>
    abstract class EG_Anchor
    {
        #region Methods

        public abstract TResult Accept<TArg, TResult>(IEG_AnchorVisitor<TArg, TResult> visitor, TArg argument = default(TArg));

        #endregion // Methods

        #region Properties

        public CT_AnchorClientData ClientData { get; set; }

        #endregion // Properties
    }
}
