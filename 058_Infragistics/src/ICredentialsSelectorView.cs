/*
 * A header view is given label and identifier pairs to show, plus a write-only callback that
 * receives the chosen item.
 */
namespace Infragistics
{
    public interface ICredentialsSelectorView: IBaseHeaderView
    {
        void SetItems(System.Collections.Generic.List<Infragistics.Reveal.LabelIdentifierPair> editorAttributes);
        ObjectBlock ItemSelected { set; }
    }
}
